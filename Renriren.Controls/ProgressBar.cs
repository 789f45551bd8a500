/*
 * Draws a themed bar in layers: a vertical gradient background, a translucent fill, an optional
 * border and centred text. In Normal mode the fill is Value, clamped to 0..Max, scaled to the
 * width. In Continuous mode a timer moves a block position kept in percent, and each tick
 * invalidates the control so OnPaint draws the block at its new place. Every property setter
 * invalidates, so any change redraws the bar.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Windows.Forms;

namespace Renriren.Controls
{
    /// <summary>
    /// Themed progress bar with its text drawn across the middle. Normal mode fills Value out of
    /// Max; Continuous mode is for work of unknown length and runs a block to and fro until the
    /// mode is set back to Normal.
    /// </summary>
    public class ProgressBar : Control, ITranslatable
    {
        public enum ProgressBarMode
        {
            Normal,
            Continuous
        }

        // The Continuous block is a fifth of the width and moves 2% of the width each tick.
        private const int BlockPercent = 20;
        private const int StepPercent = 2;

        /// <summary>
        /// Created in the constructor and switched on or off only by the Mode setter.
        /// </summary>
        private Timer tmrContinuous;
        private int _Value;
        private int _Max = 100;
        private bool _HasBorder;
        private ProgressBarMode _Mode = ProgressBarMode.Normal;
        /// <summary>
        /// BlockPosition is the block's left edge as a percent of the width, from 0 to 80.
        /// BlockDirection is +1 or -1.
        /// </summary>
        private int BlockPosition;
        private int BlockDirection = 1;

        public ProgressBar() : base()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
            DoubleBuffered = true;
            BackColor = Color.Transparent;
            tmrContinuous = new Timer();
            // With 2% steps every 30 ms, one sweep across the 80% of travel takes 40 ticks, about
            // 1.2 seconds.
            tmrContinuous.Interval = 30;
            tmrContinuous.Tick += tmrContinuous_Tick;
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // The timer is released together with the control.
                tmrContinuous.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Values above Max draw as a full bar and values below 0 as an empty one.
        /// </summary>
        public int Value
        {
            get
            {
                return _Value;
            }
            set
            {
                _Value = value;
                Invalidate();
            }
        }

        public int Max
        {
            get
            {
                return _Max;
            }
            set
            {
                _Max = value;
                Invalidate();
            }
        }

        public bool HasBorder
        {
            get
            {
                return _HasBorder;
            }
            set
            {
                _HasBorder = value;
                Invalidate();
            }
        }

        public ProgressBarMode Mode
        {
            get
            {
                return _Mode;
            }
            set
            {
                _Mode = value;
                // The block starts again from the left each time Continuous is set.
                BlockPosition = 0;
                BlockDirection = 1;
                // In design mode the timer stays off, so the block is drawn still at the left
                // edge.
                tmrContinuous.Enabled = value == ProgressBarMode.Continuous && !AppGlobalsModule.IsDesignMode();
                Invalidate();
            }
        }

        public override string Text
        {
            get
            {
                return base.Text;
            }
            set
            {
                base.Text = value;
                Invalidate();
            }
        }

        private void tmrContinuous_Tick(object sender, EventArgs e)
        {
            // Bounces between 0 and 100 - BlockPercent, so the block never leaves the bar.
            BlockPosition += StepPercent * BlockDirection;
            // Example: at 78 moving right, the next tick gives 80, which reaches the limit and
            // turns the block back. At 2 moving left, it reaches 0 and turns right. 80 is a
            // multiple of 2, so the block lands exactly on each end.
            if (BlockPosition >= 100 - BlockPercent)
            {
                BlockPosition = 100 - BlockPercent;
                BlockDirection = -1;
            }
            else if (BlockPosition <= 0)
            {
                BlockPosition = 0;
                BlockDirection = 1;
            }
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            Rectangle r = new Rectangle(0, 0, Width, Height);
            // A gradient brush cannot be made from an empty rectangle, so a control with no area
            // paints nothing.
            if (r.Width <= 0 || r.Height <= 0)
            {
                return;
            }

            using (LinearGradientBrush lgb = new LinearGradientBrush(r, AppGlobalsModule.ActiveColourTheme.Standard.Top, AppGlobalsModule.ActiveColourTheme.Standard.Bottom, LinearGradientMode.Vertical))
            {
                e.Graphics.FillRectangle(lgb, r);
            }

            Rectangle fill;
            if (Mode == ProgressBarMode.Continuous)
            {
                // Example: with a width of 300 and a position of 40, the block starts at x 120 and
                // is 60 pixels wide.
                fill = new Rectangle(Width * BlockPosition / 100, 0, Width * BlockPercent / 100, Height);
            }
            else
            {
                int val = Math.Max(0, Math.Min(Value, Max));
                // The multiply is done in long so a large Value times Width cannot overflow. A Max
                // of 0 or less gives no fill. Example: width 250, Value 30, Max 120 gives
                // 250*30/120 = 62 pixels.
                int w = Max > 0 ? Convert.ToInt32((long)Width * val / Max) : 0;
                fill = new Rectangle(0, 0, w, Height);
            }
            if (fill.Width > 0)
            {
                Color c = Enabled ? AppGlobalsModule.ActiveColourTheme.Primary : AppGlobalsModule.ActiveColourTheme.Disabled;
                // An alpha of 200 lets the gradient show faintly through the fill.
                using (SolidBrush sb = new SolidBrush(Color.FromArgb(200, c)))
                {
                    e.Graphics.FillRectangle(sb, fill);
                }
            }

            if (HasBorder)
            {
                using (Pen pen = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
                {
                    // One is taken off each size because DrawRectangle also paints the right and
                    // bottom edge pixels.
                    e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1);
                }
            }

            // Text is drawn last so it stays readable on top of the fill and the border.
            if (!string.IsNullOrEmpty(Text))
            {
                e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;
                using (StringFormat sf = new StringFormat())
                using (SolidBrush textBrush = new SolidBrush(Enabled ? ForeColor : Color.DimGray))
                {
                    sf.Alignment = StringAlignment.Center;
                    sf.LineAlignment = StringAlignment.Center;
                    sf.Trimming = StringTrimming.EllipsisCharacter;
                    // The text stays on one line and is cut with an ellipsis when it is wider than
                    // the bar.
                    sf.FormatFlags = StringFormatFlags.NoWrap;
                    e.Graphics.DrawString(Text, Font, textBrush, r, sf);
                }
            }
        }

        /// <summary>
        /// Identifier, Prefix and Suffix are only read by LoadString.
        /// </summary>
        public string Identifier { get; set; }

        public string Prefix { get; set; }

        public string Suffix { get; set; }

        public void LoadString()
        {
            // The three properties are handed to AppGlobalsModule.LoadStr, with this bar as the
            // target.
            AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
        }
    }
}
