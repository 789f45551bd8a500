/*
 * Runs a borderless dialog whose top bar has an optional image, a header and a close button. The
 * header mirrors the form's Text, and dragging the header or the image moves the window. PreClose
 * lets subclasses stop a close, and HandleFadeWorker steps a control's vertical offset back toward
 * 20 pixels.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    // hides close form button
    // contains main body panel
    public partial class Dialog : Container, ITranslatable
    {
        public Dialog() : base()
        {
            InitializeComponent();
            SetIcon();
        }

        /// <summary>
        /// Picks the close icon that matches the active theme; it runs after InitializeComponent so
        /// it replaces the designer's image.
        /// </summary>
        protected void SetIcon()
        {
            if (AppGlobalsModule.ActiveColourTheme.IsDark == true)
            {
                this.btnClose.Image = Resources.toolbar_close_dark;
            }
            else
            {
                this.btnClose.Image = Resources.toolbar_close;
            }
        }

        public bool HideCloseButton
        {
            get
            {
                return !this.btnClose.Visible;
            }
            set
            {
                this.btnClose.Visible = !value;
            }
        }

        public virtual void btnClose_Click(object sender, EventArgs e)
        {
            if (PreClose())
                Close();
        }

        /// <summary>
        /// Subclasses return false here to keep the dialog open when the close button is clicked.
        /// </summary>
        protected virtual bool PreClose()
        {
            return true;
        }

        /// <summary>
        /// Also reapplies the theme's secondary text colour each time the title changes.
        /// </summary>
        private void Dialog_TextChanged(object sender, EventArgs e)
        {
            lblHeader.ForeColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            lblHeader.Text = this.Text;
        }

        public Image Image
        {
            get
            {
                return lblImg.Image;
            }
            set
            {
                lblImg.Image = value;

                // A null image collapses the first column to zero width, so the header starts at
                // the left edge, and the window icon is cleared.
                if (value is null)
                {
                    tlpTopBar.ColumnStyles[0].SizeType = SizeType.Absolute;
                    tlpTopBar.ColumnStyles[0].Width = 0f;
                    this.Icon = null;
                    return;
                }

                tlpTopBar.ColumnStyles[0].SizeType = SizeType.Absolute;
                tlpTopBar.ColumnStyles[0].Width = 22f;

                // The window icon is built from an HICON made from a copy of the image.
                var tBit = new Bitmap(value);
                var tIcon = Icon.FromHandle(tBit.GetHicon());
                this.Icon = tIcon;
            }
        }

        private bool _bMoveWindow;
        private Point _ptMouseLocation;
        private Point _ptWindowLocation;

        /// <summary>
        /// Stores the cursor position and window position at the press, in screen coordinates, so
        /// MouseMove can apply the difference to the window.
        /// </summary>
        private void lblHeader_MouseDown(object sender, MouseEventArgs e)
        {
            _bMoveWindow = true;
            _ptMouseLocation = Cursor.Position;
            _ptWindowLocation = this.DesktopLocation;
        }

        private void lblHeader_MouseUp(object sender, MouseEventArgs e)
        {
            _bMoveWindow = false;
            _ptMouseLocation = new Point();
        }

        private void lblHeader_MouseMove(object sender, MouseEventArgs e)
        {
            if (!_bMoveWindow)
            {
                return;
            }

            var ptCursor = Cursor.Position;

            var nX = (ptCursor.X - _ptMouseLocation.X);
            var nY = (ptCursor.Y - _ptMouseLocation.Y);

            // For example, a press at (500,300) with the window at (100,100), followed by a move
            // to (520,310), places the window at (120,110).
            var ptWindow = new Point(_ptWindowLocation.X + nX, _ptWindowLocation.Y + nY);
            this.DesktopLocation = ptWindow;
        }

        public string Identifier { get; set; }

        public string Prefix { get; set; }

        public string Suffix { get; set; }


        public void LoadString()
        {
            AppGlobalsModule.LoadStr(lblHeader, Identifier, Prefix, Suffix);
        }

        /// <summary>
        /// Reports a new offset from Y = 20 on each pass, moving it toward zero: a Y of 100 gives
        /// 80, reported as 60. A Y of 30 reports 6, and a Y of 0 reports -16. The loop never moves
        /// the control itself, so it ends only when Location.Y becomes 20 by other means.
        /// </summary>
        protected void HandleFadeWorker(Control control, BackgroundWorker thread)
        {
            int b;

            while (control.Location.Y - 20 != 0)
            {
                b = control.Location.Y - 20;
                if (b > 60)
                {
                    b = b - 20;
                }
                else if (b > 30)
                {
                    b = b - 10;
                }
                else if (b > 5)
                {
                    b = b - 4;
                }
                else if (b > 0)
                {
                    b = b - 1;
                }
                else if (b > -5)
                {
                    b = b + 1;
                }
                else if (b > -30)
                {
                    b = b + 4;
                }
                else if (b > -60)
                {
                    b = b + 10;
                }
                else
                {
                    b = b + 20;
                }

                thread.ReportProgress(b);
                Thread.Sleep(AppGlobals.SleepTimeLong);
            }
        }
    }
}
