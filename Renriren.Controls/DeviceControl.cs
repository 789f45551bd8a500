/*
 * A sidebar item that shows one device's icon, two-line type and serial text, a link-state dot and
 * hover-revealed action labels, and turns clicks, buttons and context-menu picks into
 * ActiveRequest, DisconnectRequest and ReleaseCOMPortRequest events for its owner. Two position
 * animators drive the painting: SlideThread slides the icon and reveals a label from the left
 * while hiding the type text behind it, and MouseOverTextSlideThread scrolls a vertical stack of
 * five labels so that the label for MouseOverMode lands in view. Muting flips Muted, sends the
 * state to the device on a BackgroundWorker, and while muted resends it on a 30-second timer. The
 * Device constructor must run after the parameterless one, because the Device and Active setters
 * use buttons, menu items and the ColourThread that it creates.
 */
using Renriren.Device;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Runtime.CompilerServices;
using System.Windows.Forms;

namespace Renriren.Controls {
    [DesignerGenerated]
    public partial class DeviceControl : SidebarObject {
        /// <summary>
        /// Shown on hover with the friendly type name and serial on two lines.
        /// </summary>
        private readonly ToolTip tt = new ToolTip();
        private bool _Active;

        /// <summary>
        /// Lets the TxRx handler run Refresh on the control's own thread.
        /// </summary>
        private delegate void InvokeRefresh();

        private TextMode _MouseOverMode = TextMode.Disconnect;
        /// <summary>
        /// Supplies OutputColour for the background band in OnPaint; it is switched off while the
        /// control is active.
        /// </summary>
        private ColourThread ColourThread;

        public DeviceControl() {
            MuteTimer = new Timer();
            MuteThread = new BackgroundWorker();
            // Double buffering keeps the frequent Refresh calls from the slide animations from
            // flickering.
            DoubleBuffered = true;
            InitializeComponent();

            AutoScaleMode = AutoScaleMode.None;

            // Width is the designer's 200 here, so the close button sits at x=176 and the mute
            // button 23 px to its left at x=153, both 5 px from the top.
            var iXpos = Width - 24;
            Button = new Button {
                Size = new Size(20, 20),
                Font = new Font("Segoe UI", 11f, FontStyle.Regular, GraphicsUnit.Pixel),
                ForeColor = Color.Black,
                Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_clear_black_18dp),
                Location = new Point(iXpos, 5)
            };
            Button.Click += btnClose_Click;
            Button.MouseEnter += btnClose_MouseEnter;
            Button.MouseLeave += item_MouseLeave;

            MuteButton = new Button {
                Size = new Size(20, 20),
                Font = new Font("Segoe UI", 11f, FontStyle.Regular, GraphicsUnit.Pixel),
                ForeColor = Color.Black,
                Image = null,
                Location = new Point(iXpos - 23, 5)
            };
            MuteButton.Click += btnMute_Click;
            MuteButton.MouseEnter += btnMute_MouseEnter;
            MuteButton.MouseLeave += item_MouseLeave;

            MuteTimer.Interval = 30000;
            Controls.Add(Button);
            Controls.Add(MuteButton);
            // The base class receives the control itself as its fade target; OnPaint reads
            // FadeOffset back.
            FadeObject = this;
            BackColor = Color.Transparent;
            // The list handed to ColourThread holds only this control.
            var controls = new System.Collections.Generic.List<Control> {
                this
            };
            mnuContext.Renderer = new RenrirenRenderer();
            // Only top-level items whose exact type is ToolStripMenuItem are recoloured, so the
            // separator is skipped.
            foreach (ToolStripItem item in mnuContext.Items) {
                if (item.GetType() == typeof(ToolStripMenuItem)) {
                    InitTSColours(item);
                }
            }

            tsiSerial.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_label_outline_18pt);
            tsiType.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_developer_mode_18pt);

            // In tablet mode the close button is hidden and the context menu is the way to close.
            Button.Visible = AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled;

            // These three are created last; MouseOverMode and Active must not be set before them.
            ColourThread = new ColourThread(this, controls);
            SlideThread = new PositionThread(this);
            MouseOverTextSlideThread = new PositionThread(this);
        }

        /// <summary>
        /// Recursively gives a menu item and all its nested drop-down items the theme's secondary
        /// text colour; anything that is not a ToolStripMenuItem is ignored.
        /// </summary>
        private void InitTSColours(object ctrl) {
            if (!(ctrl is ToolStripMenuItem)) {
                return;
            }
            ((ToolStripMenuItem)ctrl).ForeColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            foreach (ToolStripItem item in ((ToolStripMenuItem)ctrl).DropDownItems) {
                InitTSColours(item);
            }
        }

        /// <summary>
        /// Chains to the parameterless constructor first so that buttons, menus and animators exist
        /// before the setters below use them.
        /// </summary>
        public DeviceControl(Renriren.Device.Device dev) : this() {
            Height = AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 40 : 30;
            // Device must be assigned before Active, because the Active setter calls SetImage,
            // which reads Device.IsVirtual.
            Device = dev;
            Active = Device == AppGlobalsModule.ActiveDevice;

            tsiType.Text = AppGlobalsModule.GetFriendlyName(dev.Type);
            tsiSerial.Text = dev.Serial;

            MuteButton.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_volume_up_black_18dp);
            tsiMute.Image = MuteButton.Image;
            // The mute menu item is shown only for a non-virtual device and when the main form
            // type is neither FGA nor Panel.
            tsiMute.Visible = !dev.IsVirtual & !(AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA) && !(AppGlobalsModule.MainForm.Type == frmMain.AppType.Panel);

            tsiClose.Text = CloseText.Text;
            tsiClose.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_clear_black_18dp);
        }

        /// <summary>
        /// The getter always returns the theme's secondary colour, and the setter ignores the
        /// assigned value and stores that colour instead.
        /// </summary>
        public override Color ForeColor {
            get => AppGlobalsModule.ActiveColourTheme.Secondary;

            set => base.ForeColor = AppGlobalsModule.ActiveColourTheme.Secondary;
        }

        /// <summary>
        /// Setting a device rewires the TxRx event through _Device, recomputes the text, and
        /// rebuilds the coloured and greyscale icons; a null value throws at the Type access.
        /// </summary>
        public Renriren.Device.Device Device {
            get => _Device;

            set {
                _Device = value;
                // The mute button appears only outside tablet mode for a Portable device that is
                // not virtual; OnPaint shifts its layout by this visibility.
                MuteButton.Visible = AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled && value is Portable && !value.IsVirtual;
                UpdateTypeText();
                var Six = false;
                if (_Device.Type == DeviceType.Six) {
                    Six = true;
                }
                if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                    // Tablet mode uses the 32 px icon and other modes use the 24 px icon; the copy
                    // goes through the TypeImage setter, which also builds the greyscale variant.
                    TypeImage = new Bitmap(AppGlobals.GetDeviceImage(_Device.Type, AppGlobalsModule.ImageSize.Normal_32, Six));
                } else {
                    TypeImage = new Bitmap(AppGlobals.GetDeviceImage(_Device.Type, AppGlobalsModule.ImageSize.Small_24, Six));
                }
                SetImage();
            }
        }


        /// <summary>
        /// Tablet mode shows only the serial; otherwise the text has two lines, for example the
        /// friendly name above the serial, and the two disabled menu items are refreshed as well.
        /// </summary>
        public void UpdateTypeText() {
            if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                TypeText = _Device.Serial;
            } else {
                TypeText = AppGlobalsModule.GetFriendlyName(_Device.Type) + Environment.NewLine + _Device.Serial;
            }
            tsiType.Text = AppGlobalsModule.GetFriendlyName(_Device.Type);
            tsiSerial.Text = _Device.Serial;
        }

        /// <summary>
        /// Switching state disables or enables the background colour animation, relabels the
        /// connect item, and picks a new TxRx image before repainting.
        /// </summary>
        public bool Active {
            get => _Active;
            set {
                _Active = value;
                ColourThread.Disable = value;
                tsiConnect.Text = _Active ? DisconnectText.Text : ConnectText.Text;
                tsiConnect.Image = AppGlobalsModule.DarkImage(_Active ? My_Project.Resources.ic_flash_off_black_18dp : My_Project.Resources.ic_flash_off_black_18dp);

                SetImage();
                Refresh();
            }
        }

        public event EventHandler<DeviceEventArgs> ActiveRequest;

        public event EventHandler<DeviceEventArgs> DisconnectRequest;
        public event EventHandler<DeviceEventArgs> ReleaseCOMPortRequest;

        /// <summary>
        /// A click on the device that is already active does nothing; otherwise the owner is asked
        /// to activate this device and the slide is reset to its resting position.
        /// </summary>
        private void DeviceControl_Click(object sender, EventArgs e) {
            if (Device == AppGlobalsModule.ActiveDevice) {
                return;
            }
            if (ActiveRequest != null) {
                ActiveRequest(this, new DeviceEventArgs(Device));
            }
            SlideThread.Update(0, true);
        }

        private void btnMute_Click(object sender, EventArgs e) {
            HandleMute();
        }

        /// <summary>
        /// Shared by the mute button and the menu item, so both stay in step: each call toggles
        /// Muted, swaps the icons, points the hover label at the next action, and sends the new
        /// state.
        /// </summary>
        public void HandleMute() {
            Muted = !Muted;
            MouseOverMode = Muted ? TextMode.Unmute : TextMode.Mute;
            MuteButton.Image = AppGlobalsModule.DarkImage(Muted ? My_Project.Resources.ic_volume_off_black_18dp : My_Project.Resources.ic_volume_up_black_18dp);
            tsiMute.Image = MuteButton.Image;
            tsiMute.Text = Muted ? MuteText.Text : UnMuteText.Text;
            // While muted the timer resends the mute every 30 seconds through MuteTimer_Tick;
            // unmuting stops it.
            if (Muted) {
                MuteTimer.Start();
            } else {
                MuteTimer.Stop();
            }
            DoMute();
            Refresh();
        }
        /// <summary>
        /// For the active device the owner is first asked to release its COM port and then to clear
        /// the active device with a null device; for any other device it is asked to disconnect it.
        /// </summary>
        private void btnClose_Click(object sender, EventArgs e) {
            if (Device == AppGlobalsModule.ActiveDevice) {
                ReleaseCOMPortRequest.Invoke(this, new DeviceEventArgs(Device));
                if (ActiveRequest != null) {
                    ActiveRequest(this, new DeviceEventArgs(null));
                }
                MouseOverMode = TextMode.Close;
            } else if (DisconnectRequest != null) {
                DisconnectRequest(this, new DeviceEventArgs(Device));
            }
            Refresh();
        }

        /// <summary>
        /// A virtual device shows no link image; an active one starts with the grey dot until TxRx
        /// events replace it, and an inactive one shows the USB icon.
        /// </summary>
        private void SetImage() {
            if (Device.IsVirtual) {
                TxRxImage = null;
            } else {
                if (Active) {
                    TxRxImage = My_Project.Resources.ic_brightness_1_grey600_18dp;
                } else {
                    TxRxImage = (Bitmap)AppGlobalsModule.DarkImage(My_Project.Resources.ic_usb_black_18dp);
                }
            }
        }

        protected override void OnPaint(PaintEventArgs e) {
            // With transitions disabled the fade offset is forced to zero, so nothing is drawn
            // shifted.
            if (AppGlobalsModule.AppSettings.DisableTransitions) {
                FadeOffset = 0;
            }

            var iXpos = FadeOffset;
            // A fade coming from the right moves content the other way, so the offset is negated.
            if (SlideSource == SlideSourceType.Right) {
                iXpos *= -1;
            }

            e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;

            try {
                var txtCol = Active ? AppGlobalsModule.ActiveColourTheme.PrimaryText : AppGlobalsModule.ActiveColourTheme.SecondaryText;
                var MouseOverCol = Enabled ? AppGlobalsModule.ActiveColourTheme.SecondaryText : Color.DimGray;
                if (Enabled == false) {
                    txtCol = Color.DimGray;
                }
                // The vertical gradient fades to transparent at the top and bottom 10% of the
                // height; with Height 30 the full colour covers y=3 to y=27.
                using (var shadowBrush = new LinearGradientBrush(ClientRectangle, Color.Black, Color.Black, 90f)) {
                    var cBlend = new ColorBlend();

                    var c0 = Color.FromArgb(0, 0, 0, 0);
                    var c = ColourThread.OutputColour;
                    cBlend.Colors = new[] {
                        c0,
                        c,
                        c,
                        c0
                    };
                    cBlend.Positions = new[] {
                        0.0f,
                        0.10f,
                        0.9f,
                        1.0f
                    };
                    shadowBrush.InterpolationColors = cBlend;
                    e.Graphics.FillRectangle(shadowBrush, ClientRectangle);

                    FontStyle sty = Active ? FontStyle.Bold : FontStyle.Regular;
                    using (var fnt = new Font(TypeFont, sty)) {
                        using (var fontBrush = new LinearGradientBrush(ClientRectangle, Color.Black, Color.Black, 0f)) {
                            var btnOffset = MuteButton.Visible ? 30 : 0;
                            var xOffset = MuteButton.Visible ? 26 : 2;
                            if (!Collapsed) {
                                // The text brush switches from transparent to the text colour at
                                // this fraction of the width, so the sliding label hides the type
                                // text; SlideThread at 95 gives 0.73, which hides about the left
                                // 146 px of a 200 px control.
                                var sliderProgress = (float)(SlideThread.Value / 130.0);
                                cBlend.Colors = new[] {
                                    Color.Transparent,
                                    Color.Transparent,
                                    txtCol,
                                    txtCol
                                };
                                cBlend.Positions = new[] {
                                    0f,
                                    sliderProgress,
                                    sliderProgress,
                                    1f
                                };
                                fontBrush.InterpolationColors = cBlend;
                                e.Graphics.DrawString(TypeText, fnt, fontBrush, AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 40 - iXpos : 30 - iXpos, AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 10 : 1);
                                if (TxRxImage != null) {
                                    // With Width 200, no tablet mode, the mute button visible and
                                    // no fade, the dot is drawn at x=200-40-26=134.
                                    e.Graphics.DrawImage(TxRxImage, Width - (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 25 : 40) - iXpos - xOffset, AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 10 : 6, 18, 18);
                                }
                                using (var newFont = new Font("Segoe UI", 14, FontStyle.Bold, GraphicsUnit.Pixel)) {
                                    // The labels start 121 px left of the edge; at the slide
                                    // target (95 with the mute button, which adds 30, or 125
                                    // without it) both cases put them at x=4.
                                    var iSlideProgress = (SlideThread.Value - iXpos + btnOffset);
                                    using (var Brush = new SolidBrush(MouseOverCol)) {
                                        // Five labels are stacked one Height apart in TextMode
                                        // order; MouseOverTextSlideThread moves the stack up so
                                        // that only the current mode's label sits at y=5.
                                        e.Graphics.DrawString(ConnectText.Text, newFont, Brush, -121 + iSlideProgress, 5 + MouseOverTextSlideThread.Value);
                                        e.Graphics.DrawString(DisconnectText.Text, newFont, Brush, -121 + iSlideProgress, Height + 5 + MouseOverTextSlideThread.Value);
                                        e.Graphics.DrawString(CloseText.Text, newFont, Brush, -121 + iSlideProgress, Height * 2 + 5 + MouseOverTextSlideThread.Value);
                                        e.Graphics.DrawString(MuteText.Text, newFont, Brush, -121 + iSlideProgress, Height * 3 + 5 + MouseOverTextSlideThread.Value);
                                        e.Graphics.DrawString(UnMuteText.Text, newFont, Brush, -121 + iSlideProgress, Height * 4 + 5 + MouseOverTextSlideThread.Value);
                                    }
                                }
                            } else {
                                // When collapsed, no text is drawn, and the active device is
                                // marked by a translucent fill and a 3 px outline in the primary
                                // colour.
                                if (Device == AppGlobalsModule.ActiveDevice) {
                                    var outlineBox = new Rectangle(0, 0, Width - 1, Height - 1);
                                    using (var brsh = new SolidBrush(Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary))) {
                                        e.Graphics.FillRectangle(brsh, outlineBox);
                                    }
                                    using (var brsh = new SolidBrush(Color.FromArgb(150, AppGlobalsModule.ActiveColourTheme.Primary))) {
                                        using (var pen = new Pen(brsh)) {
                                            pen.Width = 3f;
                                            e.Graphics.DrawRectangle(pen, outlineBox);
                                        }
                                    }
                                }
                            }
                            if (TypeImage != null) {
                                // The icon moves right along with the slide, so it travels
                                // together with the revealed label.
                                e.Graphics.DrawImageUnscaled(TypeImage, (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 8 : 2) + SlideThread.Value - iXpos, 3);
                            }
                        }
                    }
                }
            } catch (Exception Exp) {
                // Any exception while painting is written to the console and the frame is left
                // partly drawn.
                Console.WriteLine(Exp.Message);
            }
        }

        private void SlideThread_ThreadUpdated(object sender, ProgressChangedEventArgs e) {
            Refresh();
        }

        /// <summary>
        /// Shared by the control and both buttons; it slides the label away except in tablet mode,
        /// where nothing slides.
        /// </summary>
        private void item_MouseLeave(object sender, EventArgs e) {
            if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                return;
            }
            SlideThread.Update(0, true);
        }

        private void btnClose_MouseEnter(object sender, EventArgs e) {
            // An active device's close button means disconnect, and an inactive one's means close.
            MouseOverMode = Active ? TextMode.Disconnect : TextMode.Close;
            if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                return;
            }
            // The target stops 30 px short when the mute button is visible, leaving room for both
            // buttons.
            SlideThread.Update(MuteButton.Visible ? 95 : 125, true);
        }

        private void btnMute_MouseEnter(object sender, EventArgs e) {
            MouseOverMode = Muted ? TextMode.Unmute : TextMode.Mute;
            if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                return;
            }
            SlideThread.Update(MuteButton.Visible ? 95 : 125, true);
        }

        /// <summary>
        /// Hovering over the body offers Connect only for an inactive, expanded item.
        /// </summary>
        private void DeviceControl_MouseEnter(object sender, EventArgs e) {
            if (Active) {
                return;
            }
            if (Collapsed) {
                return;
            }
            MouseOverMode = TextMode.Connect;
            if (AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled) {
                return;
            }
            SlideThread.Update(MuteButton.Visible ? 95 : 125, true);
        }

        private void DeviceControl_EnabledChanged(object sender, EventArgs e) {
            Refresh();
        }

        /// <summary>
        /// Only the active device shows traffic: Disabled gives grey, matching pairs give green,
        /// mixed pairs give red, and any other state keeps the current image.
        /// </summary>
        private void _Device_TxRxStateChanged(object sender, TxRxEventArgs e) {
            if (!Active) {
                return;
            }

            if (e.State == TxRxState.Disabled) {
                TxRxImage = My_Project.Resources.ic_brightness_1_grey600_18dp;
            } else if (e.State == TxRxState.TxTx || e.State == TxRxState.RxRx) {
                TxRxImage = My_Project.Resources.ic_lens_green600_18dp;
            } else if (e.State == TxRxState.RxTx || e.State == TxRxState.TxRx) {
                TxRxImage = My_Project.Resources.ic_error_red_18dp;
            }
            // The device may raise this event from another thread, so Refresh is marshalled onto
            // the control's thread.
            if (InvokeRequired) {
                Invoke(new InvokeRefresh(Refresh));
                return;
            }
            Refresh();
        }

        public bool Muted;
        /// <summary>
        /// A hidden control sends nothing, and a request made while the worker is busy is dropped
        /// instead of queued; the timer or the next toggle sends the state again.
        /// </summary>
        private void DoMute() {
            if (!Visible) {
                return;
            }
            if (!MuteThread.IsBusy) {
                MuteThread.RunWorkerAsync();
            }
        }

        private void MuteTimer_Tick(object sender, EventArgs e) {
            DoMute();
        }

        private void MuteThread_DoWork(object sender, DoWorkEventArgs e) {
            // Runs on the worker thread and sends 1 for muted and 0 for unmuted; the call's result
            // becomes e.Result for the completion handler.
            e.Result = _Device.SetProcessState(FeatureType.Mute, Convert.ToUInt16(Muted ? 1 : 0));
        }

        private void MuteThread_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e) {
            // The first and second consecutive failures each pause 500 ms and retry; the third one
            // logs a message and stops, and only a success resets the counter to zero.
            if (!Convert.ToBoolean(e.Result)) {
                MuteFailures += 1;
                System.Threading.Thread.Sleep(500);
                if (MuteFailures < 3) {
                    DoMute();
                } else {
                    AppGlobalsModule.OutMsg("> 3 Mute Failures...", false);
                }
            } else {
                MuteFailures = 0;
            }
        }

        private void DeviceControl_MouseHover(object sender, EventArgs e) {
            tt.Show(AppGlobalsModule.GetFriendlyName(Device.Type) + Environment.NewLine + Device.Serial, this);
        }

        private void tsiMute_Click(object sender, EventArgs e) => HandleMute();

        /// <summary>
        /// Acts like connect and disconnect: for the active device it asks the owner to clear the
        /// active device with a null device, otherwise it asks to activate this one.
        /// </summary>
        private void tsiConnect_Click(object sender, EventArgs e) {
            if (Device == AppGlobalsModule.ActiveDevice) {
                if (ActiveRequest != null) {
                    ActiveRequest(this, new DeviceEventArgs(null));
                }
                MouseOverMode = TextMode.Close;
            } else if (ActiveRequest != null) {
                ActiveRequest(this, new DeviceEventArgs(Device));
            }
            Refresh();
        }

        /// <summary>
        /// Clears the active device first if needed, then always asks the owner to disconnect this
        /// device.
        /// </summary>
        private void tsiClose_Click(object sender, EventArgs e) {
            if (Device == AppGlobalsModule.ActiveDevice) {
                if (ActiveRequest != null) {
                    ActiveRequest(this, new DeviceEventArgs(null));
                }
                MouseOverMode = TextMode.Close;
            }
            //Disconnect has the same meaning from a GUI perspecive
            if (DisconnectRequest != null) {
                DisconnectRequest(this, new DeviceEventArgs(Device));
            }
            Refresh();
        }

        private bool Exitted {
            get; set;
        }

        private PositionThread _SlideThread;

        /// <summary>
        /// The setter moves the ThreadUpdated handler from the old animator to the new one, so each
        /// position step of the slide triggers a repaint; the MuteTimer, MuteThread and _Device
        /// setters below follow the same pattern.
        /// </summary>
        private PositionThread SlideThread {
            [DebuggerNonUserCode]
            get => _SlideThread;
            [DebuggerNonUserCode]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (_SlideThread != null) {
                    _SlideThread.ThreadUpdated -= SlideThread_ThreadUpdated;
                }
                _SlideThread = value;
                if (_SlideThread != null) {
                    _SlideThread.ThreadUpdated += SlideThread_ThreadUpdated;
                }
            }
        }

        private TextMode MouseOverMode {
            set {
                _MouseOverMode = value;
                // The target offset is the mode's ordinal times minus Height; Close (2) with
                // Height 30 goes to -60, which puts the Close label, drawn at 60+5, at y=5.
                MouseOverTextSlideThread.Update((int)value * Height * -1, true);
            }

            get => _MouseOverMode;
        }


        private PositionThread MouseOverTextSlideThread;

        /// <summary>
        /// The ordinals set each label's vertical slot in OnPaint, so reordering these members
        /// changes which label is shown.
        /// </summary>
        private enum TextMode {
            Connect,
            Disconnect,
            Close,
            Mute,
            Unmute
        }



        private Button Button;
        private Button MuteButton;

        private Timer _MuteTimer;

        /// <summary>
        /// Moves the Tick handler when the timer is replaced.
        /// </summary>
        private Timer MuteTimer {
            [DebuggerNonUserCode]
            get => _MuteTimer;
            [DebuggerNonUserCode]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (_MuteTimer != null) {
                    _MuteTimer.Tick -= MuteTimer_Tick;
                }
                _MuteTimer = value;
                if (_MuteTimer != null) {
                    _MuteTimer.Tick += MuteTimer_Tick;
                }
            }
        }

        private BackgroundWorker _MuteThread;

        /// <summary>
        /// Moves the DoWork and RunWorkerCompleted handlers to the new worker.
        /// </summary>
        private BackgroundWorker MuteThread {
            [DebuggerNonUserCode]
            get => _MuteThread;
            [DebuggerNonUserCode]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (_MuteThread != null) {
                    _MuteThread.DoWork -= MuteThread_DoWork;
                    _MuteThread.RunWorkerCompleted -= MuteThread_RunWorkerCompleted;
                }
                _MuteThread = value;
                if (_MuteThread != null) {
                    _MuteThread.DoWork += MuteThread_DoWork;
                    _MuteThread.RunWorkerCompleted += MuteThread_RunWorkerCompleted;
                }
            }
        }

        private int MuteFailures;

        private Renriren.Device.Device __Device;

        /// <summary>
        /// Swapping the device moves the TxRxStateChanged subscription, so events from the previous
        /// device stop reaching this control.
        /// </summary>
        private Renriren.Device.Device _Device {
            [DebuggerNonUserCode]
            get => __Device;
            [DebuggerNonUserCode]
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (__Device != null) {
                    __Device.TxRxStateChanged -= _Device_TxRxStateChanged;
                }
                __Device = value;
                if (__Device != null) {
                    __Device.TxRxStateChanged += _Device_TxRxStateChanged;
                }
            }
        }


        /// <summary>
        /// Reads the coloured icon while active and the greyscale icon otherwise; setting it stores
        /// both variants from one bitmap.
        /// </summary>
        private Bitmap TypeImage {
            get {
                if (Active) {
                    return TypeImageActive;
                } else {
                    return TypeImageNotActive;
                }
            }
            set {
                TypeImageActive = value;
                TypeImageNotActive = (Bitmap)AppGlobals.GreyScaleImage(value);
            }
        }
        private Bitmap TypeImageActive;
        private Bitmap TypeImageNotActive;

        private Bitmap TxRxImage;
        /// <summary>
        /// Evaluated once when the control is created, so a later change of tablet mode keeps the
        /// old size of 14 px or 10.5 px.
        /// </summary>
        private Font TypeFont = new Font("Segoe UI", (float)(AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 14d : 10.5d), FontStyle.Regular, GraphicsUnit.Pixel);
        private string TypeText = "";


        /// <summary>
        /// Every label drawn in OnPaint and shown in the menus comes from these translatable
        /// strings.
        /// </summary>
        private TranslatableString ConnectText = new TranslatableString("Connect");
        private TranslatableString DisconnectText = new TranslatableString("Disconnect");
        private TranslatableString CloseText = new TranslatableString("Close");
        private TranslatableString MuteText = new TranslatableString("Mute");
        private TranslatableString UnMuteText = new TranslatableString("UnMute");
    }
}
