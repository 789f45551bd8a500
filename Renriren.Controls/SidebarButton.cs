/*
 * Draws one sidebar entry as an owner-painted strip: a gradient band coloured by ColourThread, an
 * icon and a label that the PositionThread in SlideThread offsets sideways. Selecting the entry
 * makes the label bold and nudges it right. Hiding it first slides the label out; when that slide
 * completes, HeightThread shrinks the row to zero height, and only then is the control really
 * hidden. The Visible and Height members declared here hide the Control ones, so code holding a
 * plain Control reference bypasses this logic. When the parent SideBar is collapsed, only the icon
 * is drawn, greyed when the entry is Selectable but not selected.
 */
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using System.Collections.Generic;
using Renriren.Device;
using System;

namespace Renriren.Controls
{
    public partial class SidebarButton : Control, ITranslatable
    {

        bool _Selected;
        /// <summary>
        /// Greyscale copies of Image and ImageLarge, built on first use by the BWImage and
        /// BWImageLarge getters and cached from then on.
        /// </summary>
        private Image _BWImage;
        private Image _BWImageLarge;
        private PositionThread _SlideThread;
        public bool Selectable { get; set; } = true;
        protected ColourThread ColourThread;
        public string Identifier { get; set; }
        public string Prefix { get; set; }
        public string Suffix { get; set; }
        public void LoadString()
        {
            AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
        }
        /// <summary>
        /// Shows the button Text when the mouse hovers over the control, wired in
        /// InitializeComponent through SidebarButton_MouseHover.
        /// </summary>
        private System.Windows.Forms.ToolTip tt = new System.Windows.Forms.ToolTip();
        public event EventHandler<EventArgs> ButtonSelected;
        public Image Image { get; set; }
        public Image ImageLarge { get; set; }
        private Image BWImage
        {
            get
            {
                if (_BWImage == null && Image != null)
                    _BWImage = AppGlobals.GreyScaleImage(Image);
                return _BWImage;
            }
        }

        private Image BWImageLarge
        {
            get
            {
                if (_BWImageLarge == null && ImageLarge != null)
                    _BWImageLarge = AppGlobals.GreyScaleImage(ImageLarge);
                return _BWImageLarge;
            }
        }
        /// <summary>
        /// Walks up the parent chain and returns the nearest SideBar ancestor, however deeply the
        /// button is nested, or null when there is none.
        /// </summary>
        protected SideBar Sidebar
        {
            get
            {
                Control ctl = this;
                while (ctl.Parent != null)
                {
                    if (ctl.Parent is SideBar)
                        return (SideBar)ctl.Parent;
                    ctl = ctl.Parent;
                }
                return null;
            }
        }
        /// <summary>
        /// With no SideBar ancestor, this is false and the button draws as expanded.
        /// </summary>
        protected bool Collapsed
        {
            get
            {
                SideBar sb = Sidebar;
                return sb != null && sb.Collapsed;
            }
        }
        public Page Page { get; set; }
        protected PositionThread SlideThread
        {
            get
            {
                return _SlideThread;
            }

            // Synchronized locks on the instance, so two threads swapping the slide thread cannot
            // interleave the unsubscribe and subscribe steps.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // Moves the ThreadComplete subscription to the new thread, so only the current
                // slide thread can start the height shrink in SlideComplete.
                if (_SlideThread != null)
                    _SlideThread.ThreadComplete -= SlideComplete;
                _SlideThread = value;
                if (value != null)
                    _SlideThread.ThreadComplete += SlideComplete;
            }
        }

        /// <summary>
        /// True while a hide is in progress: the label is sliding out or the row is shrinking.
        /// Visible and Selected clear it to cancel the hide.
        /// </summary>
        private bool SlideOut { get; set; }

        /// <summary>
        /// Slide offset the label moves to while hiding. DrawText draws the label at 4 minus the
        /// offset, so a positive value moves it left.
        /// </summary>
        protected int SlideOutPosition { get; set; }
        /// <summary>
        /// Set just before this class changes base.Visible, then cleared by OnVisibleChanged, so
        /// only those changes reach base.OnVisibleChanged.
        /// </summary>
        private bool CustomVisible { get; set; } = false;
        private bool Exitted { get; set; } = false;
        /// <summary>
        /// Nominal row height: 25 pixels normally, 40 in tablet mode. Height returns this value
        /// rather than the real size, and painting centres on it.
        /// </summary>
        protected int BaseHeight
        {
            get
            {
                return AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled ? 25 : 40;
            }
        }
        /// <summary>
        /// True until the first time the button is made visible. That first show places the label
        /// off to the side before sliding it in.
        /// </summary>
        private bool First { get; set; } = true;
        public SidebarButton() : base()
        {
            // Read before Initialize sets the 200-pixel size, so it holds whatever width the
            // control had at construction.
            SlideOutPosition = this.Width;
            this.Initialize();
        }
        private void Initialize()
        {
            this.InitializeComponent();

            this.SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
            this.Size = new System.Drawing.Size(200, AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 50 : 25);
            DoubleBuffered = true;
            this.BackColor = Color.Transparent;
            this.Text = "";
            // Larger font in tablet mode
            this.Font = new System.Drawing.Font("Segoe UI", AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 18 : 12, System.Drawing.GraphicsUnit.Pixel);

            // The sidebar button starts off hidden
            base.Visible = false;

            // ColourThread receives a list holding only this control.
            List<Control> cList = new List<Control> { this };
            ColourThread = new ColourThread(this, cList);

            // Assigned through the property so the new thread's ThreadComplete is wired to
            // SlideComplete.
            SlideThread = new PositionThread(this);
        }
        protected override void OnEnabledChanged(EventArgs e)
        {
            base.OnEnabledChanged(e);
            Refresh();
        }
        /// <summary>
        /// A click on an already-selected button is ignored entirely, including the base Click
        /// event. Otherwise the click selects the button and gives it focus.
        /// </summary>
        protected override void OnClick(EventArgs e)
        {
            if (Selected)
                return;
            base.OnClick(e);

            // This controls the selection highlight effect.

            this.Selected = true;
            Select();
        }
        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
        }
        protected override void OnLostFocus(EventArgs e)
        {
            base.OnLostFocus(e);
        }
        /// <summary>
        /// Drops every visibility change not flagged through CustomVisible, and clears the flag so
        /// each flagged change passes exactly once.
        /// </summary>
        protected override void OnVisibleChanged(EventArgs e)
        {
            if (!CustomVisible)
                return; // to prevent designer being evil.
            CustomVisible = false;
            base.OnVisibleChanged(e);

        }
        protected override void OnPaint(PaintEventArgs e)
        {
            try
            {
                DrawBackground(e, 0);
                // Tablet mode uses the large icon. A collapsed sidebar swaps in the greyscale copy
                // unless the button is selected or cannot be selected.
                Image img = AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? ImageLarge : Image;
                if (Collapsed && !Selected && Selectable)
                    img = AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? BWImageLarge : BWImage;
                DrawText(e, Text, img, SlideThread.Value);
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Always reports the theme's SecondaryText colour; the setter ignores the value it is
        /// given and stores that colour instead.
        /// </summary>
        public override Color ForeColor
        {
            get
            {
                return AppGlobalsModule.ActiveColourTheme.SecondaryText;
            }
            set
            {
                base.ForeColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            }
        }

        public override string Text
        {
            get
            {
                return base.Text;
            }
            // Repaints at once, so a new label appears without waiting for another invalidation.
            set
            {
                base.Text = value;
                Refresh();
            }
        }
        /// <summary>
        /// Fills a band BaseHeight tall starting at yPos with a vertical gradient: transparent at
        /// the top and bottom edges and ColourThread.OutputColour from 10% to 90% of the band. The
        /// right-edge border line spans the actual height, not the nominal one.
        /// </summary>
        protected void DrawBackground(PaintEventArgs e, int yPos = 0)
        {
            using (var br = new LinearGradientBrush(new Rectangle(new Point(0, yPos), new Size(e.ClipRectangle.Width, BaseHeight)), Color.Black, Color.Black, 90))
            using (var pen = new Pen(AppGlobalsModule.ActiveColourTheme.Border, 1))
            {
                var blend = new ColorBlend();
                Color tCol1 = Color.FromArgb(0, 0, 0, 0);
                Color tCol2 = ColourThread.OutputColour;
                blend.Colors = new[] { tCol1, tCol2, tCol2, tCol1 };
                blend.Positions = new[] { 0.0F, 0.1F, 0.9F, 1.0F };
                br.InterpolationColors = blend;
                e.Graphics.FillRectangle(br, new Rectangle(new Point(0, yPos), new Size(e.ClipRectangle.Width, BaseHeight)));
                e.Graphics.DrawLine(pen, new Point(Width - 1, 0), new Point(Width - 1, ActualHeight - 1));
                // A collapsed sidebar shows no labels, so the selected button is marked with a
                // translucent Primary fill (alpha 100) and a 3-pixel Primary outline (alpha 150).
                if (Collapsed && Selected)
                {
                    Rectangle r = new Rectangle(0, 0, Width - 1, Height - 1);
                    using (SolidBrush myBrush = new SolidBrush(Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Primary)))
                        e.Graphics.FillRectangle(myBrush, r);
                    using (SolidBrush myBrush = new SolidBrush(Color.FromArgb(150, AppGlobalsModule.ActiveColourTheme.Primary)))
                    {
                        using (Pen myPen = new Pen(myBrush))
                        {
                            myPen.Width = 3;
                            e.Graphics.DrawRectangle(myPen, r);
                        }
                    }
                } // selected
            }
        }
        /// <summary>
        /// Draws the label and the icon for one row. offset is the slide position: 0 is the resting
        /// place and negative values move content right. yOffset of -1 means use the vertical
        /// centre of Height.
        /// </summary>
        protected void DrawText(PaintEventArgs e, string str, Image img, int offset, int yOffset = -1)
        {
            e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

            // Positioning the text accounting for the start position and the apparent position (when sliding)
            int xPos = 4 - offset;
            // Height returns BaseHeight, so this is the nominal row's centre: 25 gives 12.5, which
            // Convert.ToInt32 rounds to even, giving 12; 40 gives 20.
            int yPos = Convert.ToInt32(Height / 2d);

            if (yOffset != -1)
            {
                yPos = yOffset;
            }
            // The label starts after the icon's own width plus 6 pixels. For example, a selected
            // button (offset -15) with an 18-pixel-wide icon puts the label at 4 + 15 + 18 + 6 =
            // 43.
            if (img != null)
                xPos = xPos + img.Width + 6;

            var col = ForeColor;
            // Greys text out if the button is disabled.
            if (!Enabled)
            {
                col = Color.DimGray;
            }

            // Labels are drawn only when the sidebar is expanded; collapsed buttons show just the
            // icon.
            if (!Collapsed)
            {
                using (StringFormat strFormat = new StringFormat())
                {
                    using (SolidBrush myBrush = new SolidBrush(col))
                    {
                        strFormat.Alignment = StringAlignment.Near;
                        // Centre line alignment makes yPos the label's vertical middle rather than
                        // its top.
                        strFormat.LineAlignment = StringAlignment.Center;
                        e.Graphics.DrawString(str, Font, myBrush, xPos, yPos, strFormat);
                    }
                }
            }
            if (img != null)
            {
                var imgPos = default(Point);
                // The icon is always scaled to this square size, 18 or 36 pixels, whatever its
                // real dimensions.
                int imgSize = AppGlobalsModule.TabletMode != Settings.TabletModeSetting.Disabled ? 36 : 18;
                // A collapsed sidebar pins the icon at x = 6 and ignores the slide offset, so
                // selecting or hiding does not move it sideways.
                if (Collapsed)
                {
                    imgPos = new Point(6, yPos);
                }
                else
                    imgPos = new Point(6 - offset, yPos);

                // Centres using the image's real height, although it is drawn at imgSize.
                imgPos.Y = Convert.ToInt32(imgPos.Y - img.Height / 2d);
                e.Graphics.DrawImage(img, imgPos.X, imgPos.Y, imgSize, imgSize);
            }
        }
        /// <summary>
        /// Runs when a slide finishes. If that slide was a hide, the height shrink starts next,
        /// unless it is already running.
        /// </summary>
        private void SlideComplete(object sender, RunWorkerCompletedEventArgs e)
        {
            if (SlideOut && !HeightThread.IsBusy)
                HeightThread.RunWorkerAsync();
        }
        /// <summary>
        /// Runs on a worker thread and only reports new heights; ProgressChanged applies them on
        /// the UI thread. Each step waits SleepTimeShort. A 25-pixel row goes 20, 15, 12, 9, 6, 3,
        /// 2, 1, 0. The loop ends at zero height or as soon as SlideOut is cleared.
        /// </summary>
        private void HeightThread_DoWork(object sender, DoWorkEventArgs e)
        {
            while (base.Height > 0 && SlideOut)
            {
                int nHgt = base.Height;
                if (nHgt <= 3)
                    nHgt -= 1;
                else if (nHgt <= 15)
                    nHgt -= 3;
                else if (nHgt <= 50)
                    nHgt -= 5;
                HeightThread.ReportProgress(nHgt);
                System.Threading.Thread.Sleep(AppGlobals.SleepTimeShort);
            }
        }
        private void HeightThread_ProgressChanged(object sender, ProgressChangedEventArgs e)
        {
            // A show or selection that clears SlideOut mid-shrink stops the height updates here.
            if (!SlideOut)
                return;
            Height = e.ProgressPercentage;
            Refresh();
        }
        /// <summary>
        /// Finishes the hide by really hiding the control. The CustomVisible flag lets this change
        /// through OnVisibleChanged.
        /// </summary>
        private void HeightThread_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            if (!SlideOut)
                return;
            CustomVisible = true;
            base.Visible = false;
        }
        public new bool Visible
        {
            get
            {
                return base.Visible;
            }
            set
            {
                if (AppGlobalsModule.AppSettings == null)
                    return; // Can't work without app settings
                // Returns when nothing changes, except when showing a button that is still visible
                // but sliding out: that case cancels the hide.
                if (value == base.Visible && !(value && SlideOut))
                    return; // Nothing to do
                if (value)
                {
                    if (First)
                    {
                        // first time this button will be enabled so fast slide it out of the list.
                        First = false;
                        // Starts the label at the full width away, aiming at offset 0.
                        SlideThread.Val = Width;
                        SlideThread.Target = 0;
                        SlideThread.Update(0, true);
                    }
                    // Restores the full row height, which a previous hide may have shrunk to zero.
                    base.Height = BaseHeight;    // fix for message button which might draw with size 0
                    SlideOut = false;
                }
                Refresh();
                CustomVisible = true; // To prevent designer being evil.
                                      // if not enabled then visible forced to false (in sidebar) at the beginning
                                      // and then the sidebar is at 200,000 px height. Though not displayed we want
                                      // to do the processing below.

                // With transitions disabled the change applies at once, without a slide.
                if (AppGlobalsModule.AppSettings.DisableTransitions)
                {
                    SlideThread.Update(0, true);
                    base.Visible = value;
                }
                else
                {
                    base.Visible = true;
                    SlideOut = !value;
                    if (value)
                        SlideThread.Update(0, true);
                    else
                        SlideThread.Update(SlideOutPosition, true);
                }
            }
        }
        public bool Selected
        {
            get
            {
                return _Selected;
            }
            // Does nothing without app settings, for a button that is not Selectable, or when the
            // value is unchanged.
            set
            {
                if (AppGlobalsModule.AppSettings == null)
                    // Can't do much here at all
                    return;
                if (!Selectable)
                    // Can't do much here at all
                    return;
                if (value == _Selected)
                    // no point
                    return;
                _Selected = value;
                if (_Selected)
                {
                    // Listeners are notified before the font and slide change.
                    if (ButtonSelected is object)
                        ButtonSelected(this, null);
                    Font = new Font(Font, FontStyle.Bold);
                    // Nudges the label 15 pixels right as the selection effect.
                    SlideThread.Update(-15, true);
                }
                else
                {
                    Font = new Font(Font, FontStyle.Regular);
                    // During a hide the label is left on its outward slide, and SlideOut stays
                    // set.
                    if (SlideOut) // I.e. we're currently closing
                        return;
                    SlideThread.Update(0, true);
                }
                // Selecting cancels any hide in progress.
                SlideOut = false;
            }
        }

        /// <summary>
        /// Hides Control.Height. It reads the nominal BaseHeight even while the row is shrinking,
        /// so layout and text centring stay on the normal row. ActualHeight gives the real size.
        /// </summary>
        public int Height
        {
            get
            {
                return BaseHeight;
            }
            set
            {
                base.Height = value;
            }
        }
        public int ActualHeight
        {
            get
            {
                return base.Height;
            }
        }
        private void SidebarButton_MouseHover(object sender, EventArgs e)
        {
            tt.Show(Text, this);
        }
    }
}
