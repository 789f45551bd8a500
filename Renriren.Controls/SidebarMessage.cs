/*
 * A sidebar notification row built on SidebarButton, with a severity icon chosen by level and one
 * or two response options. Hovering slides the message text away to reveal the options and grows
 * the row to two BaseHeight rows when there is a second option. A click acknowledges the option
 * under the pointer on the bgwAcknowledge worker thread. The completion handler then either
 * removes the row from its parent or raises the navigation event matching the notification type.
 * Height changes go through HeightSlideThread, or straight to SetHeight when transitions are
 * disabled, and each change asks the owning SideBar to resize its messages.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using Renriren.Device;

using Renriren.Controls.My_Project;
using System;

namespace Renriren.Controls
{
    public class SidebarMessage : SidebarButton
    {
        internal BackgroundWorker bgwAcknowledge;
        public event EventHandler<EventArgs> AcknowledgeOccurred;
        public event EventHandler<EventArgs> GoToBumpPage;
        public event EventHandler<EventArgs> GoToCalibrationPage;
        public event EventHandler<EventArgs> GoToStatusPage;
        public event EventHandler<EventArgs> GoToLicensePage;
        public event EventHandler<EventArgs> GoToFirmware;
        public Renriren.Device.Device Device { get; set; }
        public int MessageLevel { get; set; }
        public NotificationType Type { get; set; }
        public bool AlternativeOption { get; set; }
        public TranslatableString MouseOverTextPosResult { get; set; } = new TranslatableString();
        public TranslatableString MouseOverTextNegResult { get; set; } = new TranslatableString();
        /// <summary>
        /// Set from the constructor and used by SetHeight. It hides the base property, which
        /// instead searches the parent chain for a SideBar.
        /// </summary>
        public new SideBar Sidebar { get; set; }
        private PositionThread _HeightSlideThread;

        private bool SuppressMouseEvents { get; set; } = false;
        /// <summary>
        /// Which row the pointer is over: 0 none, 1 the top row (positive option), 2 the second row
        /// (negative option). It is passed to the acknowledge worker, where 1 means the positive
        /// answer.
        /// </summary>
        private int MouseOverType { get; set; } = 0;
        public SidebarMessage(Renriren.Device.Device dev, string strMessage, string strPositive, string strNegative, int level, NotificationType t, SideBar sidebar) : base()
        {
            // Wires this class's own worker; the base constructor has already run SidebarButton's
            // InitializeComponent.
            InitializeComponent();
            // Used for expanding the message height on mouse over.
            HeightSlideThread = new PositionThread(this);
            // The height animation starts from the nominal single-row height.
            HeightSlideThread.Val = BaseHeight;

            Sidebar = sidebar;

            // Negative, so a hide moves the text right. With the 200-pixel width set by the base,
            // this is -400 and the label is drawn at x = 404, past the right edge.
            SlideOutPosition = -2 * Width;
            Device = dev;
            Text = AppGlobalsModule.LoadStr(strMessage);
            Type = t;
            MouseOverTextPosResult.Identifier = strPositive;
            MouseOverTextNegResult.Identifier = strNegative;
            // A second option row exists only when a negative response identifier is given.
            AlternativeOption = !string.IsNullOrEmpty(strNegative);
            Font = new Font("Segoe UI", 12 , FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            MessageLevel = level;
            // Level picks the icon: 1 info, 2 warning, 3 error, 4 a darkened info icon, anything
            // else none. Tablet mode uses the larger icon set.
            switch (AppGlobalsModule.TabletMode)
            {
                case Settings.TabletModeSetting.Disabled:
                    switch (level)
                    {
                        case 1:
                            {
                                Image = Resources.ic_info_blue_18dp;
                                break;
                            }

                        case 2:
                            {
                                Image = Resources.ic_warning_amber_18dp;
                                break;
                            }

                        case 3:
                            {
                                Image = Resources.ic_error_red_18dp;
                                break;
                            }

                        case 4:
                            {
                                Image = AppGlobalsModule.DarkImage(Resources.ic_info_black_18dp);
                                break;
                            }

                        default:
                            {
                                Image = null;
                                break;
                            }
                    }

                    break;
                default:
                    switch (level)
                    {
                        case 1:
                            {
                                Image = Resources.ic_info_tablet;
                                break;
                            }

                        case 2:
                            {
                                Image = Resources.ic_warning_amber_tablet;
                                break;
                            }

                        case 3:
                            {
                                Image = Resources.ic_error_tablet;
                                break;
                            }

                        case 4:
                            {
                                Image = AppGlobalsModule.DarkImage(Resources.ic_info_36pt);
                                break;
                            }

                        default:
                            {
                                Image = null;
                                break;
                            }
                    }

                    break;
            }

            // Matches the hidden state the base constructor set, so the base Visible setter
            // returns without starting a slide.
            Visible = false;
            Dock = DockStyle.Top;
        }
        /// <summary>
        /// Raises AcknowledgeOccurred, then hands the current row choice to the worker. Callers
        /// must check bgwAcknowledge.IsBusy first, because starting a BackgroundWorker that is busy
        /// throws.
        /// </summary>
        public void Acknowledge()
        {
            if (AcknowledgeOccurred is object)
                AcknowledgeOccurred(this, null);
            // note: suppress mouseover until acknowledgement complete to prevent double ack and incorrect display. also hide the message because it's in the act of being acknowledged.
            SuppressMouseEvents = true;
            bgwAcknowledge.RunWorkerAsync(MouseOverType);
        }
        /// <summary>
        /// The base OnClick is not called, so a message row never becomes selected.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            // Acknowledging on click, not on mouse leave, keeps the acknowledgement from happening
            // slightly after the mouse left the control.
            if (bgwAcknowledge.IsBusy)
                return;
            Acknowledge();
        }
        /// <summary>
        /// Outside tablet mode, the slide moves to -Width: the message text moves a full width
        /// right, out of view, and the option text, drawn at Width plus the slide, reaches offset
        /// 0. Height becomes BaseHeight, or twice that with two options, for example 25 to 50.
        /// </summary>
        protected override void OnMouseEnter(EventArgs e)
        {
            if (SuppressMouseEvents)
                return;
            MouseOverType = 1;
            base.OnMouseEnter(e);

            if (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)
                SlideThread.Update(-Width, true);

            // With transitions disabled the height changes at once, without a slide.
            if (AppGlobalsModule.AppSettings.DisableTransitions)
            {
                SetHeight(BaseHeight * (AlternativeOption ? 2 : 1));
            }
            else
            {
                HeightSlideThread.Update(BaseHeight * (AlternativeOption ? 2 : 1), true);
            }
        }
        /// <summary>
        /// Reverses the mouse-enter effect: the text slides back to 0 and the row returns to a
        /// single BaseHeight.
        /// </summary>
        protected override void OnMouseLeave(EventArgs e)
        {
            if (SuppressMouseEvents)
                return;
            MouseOverType = 0;
            base.OnMouseLeave(e);

            if (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)
                SlideThread.Update(0, true);

            // With transitions disabled the height changes at once, without a slide.
            if (AppGlobalsModule.AppSettings.DisableTransitions)
            {
                SetHeight(BaseHeight);
            }
            else
            {
                HeightSlideThread.Update(BaseHeight, true);
            }
        }
        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (SuppressMouseEvents)
                return;
            // Picks the row under the pointer. With BaseHeight 25, Y = 30 selects row 2, the
            // negative option.
            MouseOverType = e.Y < BaseHeight ? 1 : 2;
            base.OnMouseMove(e);
            Refresh();
        }

        protected override void OnPaint(PaintEventArgs e)
        {

            using (var br = new LinearGradientBrush(e.ClipRectangle, Color.Black, Color.Black, 90))
            {
                var blend = new ColorBlend();
                // Outside tablet mode, a hovered row gets a Primary-coloured (alpha 100) gradient
                // over the clip area, transparent at its top and bottom edges.
                if (MouseOverType != 0 && AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)
                {
                    // no highlight for tablet mode
                    Color tCol1 = Color.FromArgb(0, 0, 0, 0);
                    Color tCol2 = Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary);
                    blend.Colors = new[] { tCol1, tCol2, tCol2, tCol1 };
                    blend.Positions = new[] { 0.0F, 0.1F, 0.9F, 1.0F };
                    br.InterpolationColors = blend;
                    e.Graphics.FillRectangle(br, e.ClipRectangle);
                }
            }
            // Highlights the hovered row: the band is drawn at y 0 for row 1, and at BaseHeight
            // for any other value, 0 included.
            if (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)
                DrawBackground(e, MouseOverType == 1 ? 0 : BaseHeight);
            DrawText(e, Text, Image, SlideThread.Value);
            // Option rows are centred at half and one and a half times the nominal height: 12 and
            // 38 for BaseHeight 25 (37.5 rounds to even 38), or 20 and 60 in tablet mode.
            if (AlternativeOption)
            {
                DrawText(e, MouseOverTextPosResult.Text, AppGlobalsModule.DarkImage(Resources.ic_check_black_18dp), Width + SlideThread.Value, Convert.ToInt32(Height / 2d));
                DrawText(e, MouseOverTextNegResult.Text, AppGlobalsModule.DarkImage(Resources.ic_clear_black_18dp), Width + SlideThread.Value, Convert.ToInt32(Height / (double)2 * 3));
            }
            else
                DrawText(e, MouseOverTextPosResult.Text, AppGlobalsModule.DarkImage(Resources.ic_check_black_18dp), Width + SlideThread.Value);
        }



        private void InitializeComponent()
        {
            bgwAcknowledge = new BackgroundWorker();
            SuspendLayout();
            ResumeLayout(false);
            bgwAcknowledge.DoWork += bgwAcknowledge_DoWork;
            bgwAcknowledge.RunWorkerCompleted += bgwAcknowledge_RunWorkerCompleted;
        }
        /// <summary>
        /// Result false means the message stays and the UI should navigate; true means the device
        /// accepted the acknowledgement. A null result, as after opening the update link, converts
        /// to false on completion.
        /// </summary>
        private void bgwAcknowledge_DoWork(object sender, DoWorkEventArgs e)
        {
            // Returns with no result. RunWorkerCompleted removes level-4 messages by checking
            // MessageLevel, not the result.
            if (MessageLevel == 4) // System message.
                return;

            // No attempt can be made to process these messages here.
            if (Type == NotificationType.BumpDue || Type == NotificationType.CalibrationRequired || Type == NotificationType.CalibrationOverdue || Type == NotificationType.LicenseExpiry || Type == NotificationType.LicenseInvalid || Type == NotificationType.BatteryLow || Type == NotificationType.Pump ||
                Type == NotificationType.FirmwareUpdate)
            {
                e.Result = false;
                return;
            }
            else if (Type == NotificationType.Rental_Expired)
            {
                // This one is only for trauma licenses
                if (AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.Trauma)
                {
                    e.Result = false;
                    return;
                }
                // Passes true when the top (positive) row was chosen.
                e.Result = Device.AcknowledgeNotification(Type, Convert.ToInt32(e.Argument) == 1);
            }
            else if (Type == NotificationType.SoftwareUpdate)
            {
                AppGlobals.OpenUpdateLink();
            }
            else
                e.Result = Device.AcknowledgeNotification(Type, Convert.ToInt32(e.Argument) == 1);
        }
        /// <summary>
        /// On error the row stays and hover is re-enabled, so the user can try again.
        /// </summary>
        private void bgwAcknowledge_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (e.Error is object)
            {
                SuppressMouseEvents = false;
                return;
            }

            // Level-4 messages and device-accepted acknowledgements remove the row. This uses the
            // Visible setter, so the hide may still be sliding when the row is removed from its
            // parent.
            if (MessageLevel == 4 || Convert.ToBoolean(e.Result))
            {
                // remove the message... will never appear again.
                Visible = false;
                Parent.Controls.Remove(this);
                return;
            }

            // wait until the mouse is over the control again to hightlight for another acknowledgement
            if (!Convert.ToBoolean(e.Result))
                SuppressMouseEvents = false;

            // Maps the notification type to the event for the page where the user can deal with
            // it. Other types raise no event.
            if (Type == NotificationType.BumpDue)
            {
                if (GoToBumpPage is object)
                    GoToBumpPage(this, null);
            }
            else if (Type == NotificationType.CalibrationRequired || Type == NotificationType.CalibrationOverdue)
            {
                if (GoToCalibrationPage is object)
                    GoToCalibrationPage(this, null);
            }
            else if (Type == NotificationType.LicenseExpiry || Type == NotificationType.LicenseInvalid)
            {
                if (GoToLicensePage is object)
                    GoToLicensePage(this, null);
            }
            else if (Type == NotificationType.Pump || Type == NotificationType.BatteryLow || Type == NotificationType.Rental_Expired)
            {
                if (GoToStatusPage is object)
                    GoToStatusPage(this, null);
            }
            else if (Type == NotificationType.FirmwareUpdate)
            {
                if (GoToFirmware is object)
                    GoToFirmware(this, null);
            }
        }

        protected PositionThread HeightSlideThread
        {
            get
            {
                return _HeightSlideThread;
            }

            // Synchronized locks on the instance while the ProgressChanged subscription moves from
            // the old thread to the new one.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_HeightSlideThread != null)
                    _HeightSlideThread.ProgressChanged -= HeightSlideThread_ProgressChanged;
                _HeightSlideThread = value;
                if (value != null)
                    _HeightSlideThread.ProgressChanged += HeightSlideThread_ProgressChanged;
            }
        }

        /// <summary>
        /// Each progress report applies the thread's current value as the new row height.
        /// </summary>
        private void HeightSlideThread_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            SetHeight(HeightSlideThread.Value);
        }
        /// <summary>
        /// The assignment goes to SidebarButton's Height setter, which writes base.Height. Sidebar
        /// must have been supplied, because the owning SideBar is asked to re-lay its messages
        /// after every height change.
        /// </summary>
        private void SetHeight(int hgt)
        {
            Height = hgt;
            Refresh();

            Sidebar.SetMessagesSize();
        }
    }
}
