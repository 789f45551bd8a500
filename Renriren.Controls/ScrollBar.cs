using System;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    /// <summary>
    /// Themed scroll bar that scrolls another control, Control, through Value. The range comes
    /// from that control: rows of a ListViewEx smart panel, lines of a text box, or pixels of a
    /// scrollable control's content.
    /// </summary>
    public class ScrollBar : System.Windows.Forms.Control
    {
        public enum ScrollBarOrientation
        {
            Vertical,
            Horizontal
        }

        private System.Windows.Forms.Control _Control;
        private int _Value;
        private bool Dragging;
        private int DragOffset;

        public ScrollBar() : base()
        {
            SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
            DoubleBuffered = true;
        }

        public ScrollBarOrientation Orientation { get; set; }

        /// <summary>
        /// The control this bar scrolls. A scrollable control is switched to AutoScroll so its
        /// content can be moved; its mouse wheel moves the bar with it.
        /// </summary>
        public System.Windows.Forms.Control Control
        {
            get
            {
                return _Control;
            }
            set
            {
                if (_Control != null)
                {
                    _Control.MouseWheel -= Control_MouseWheel;
                }
                _Control = value;
                if (_Control != null)
                {
                    _Control.MouseWheel += Control_MouseWheel;
                    if (_Control is ScrollableControl && !(_Control is ListViewEx.SmartPanel))
                    {
                        ((ScrollableControl)_Control).AutoScroll = true;
                    }
                }
                Invalidate();
            }
        }

        /// <summary>
        /// The furthest Value: rows or lines beyond the first page, or pixels of content below the
        /// visible area; 0 when everything fits.
        /// </summary>
        public int Maximum
        {
            get
            {
                int max = 0;
                if (_Control is ListViewEx.SmartPanel)
                {
                    ListViewEx.SmartPanel smart = (ListViewEx.SmartPanel)_Control;
                    max = smart.Count - smart.ItemsPerPage;
                }
                else if (_Control is TextBoxBase)
                {
                    TextBoxBase txt = (TextBoxBase)_Control;
                    max = txt.Lines.Length - VisibleLines(txt);
                }
                else if (_Control is ScrollableControl)
                {
                    ScrollableControl sc = (ScrollableControl)_Control;
                    if (Orientation == ScrollBarOrientation.Vertical)
                    {
                        max = sc.DisplayRectangle.Height - sc.ClientSize.Height;
                    }
                    else
                    {
                        max = sc.DisplayRectangle.Width - sc.ClientSize.Width;
                    }
                }
                return Math.Max(0, max);
            }
        }

        /// <summary>
        /// Kept between 0 and Maximum; setting it scrolls Control to match.
        /// </summary>
        public int Value
        {
            get
            {
                return _Value;
            }
            set
            {
                _Value = Math.Max(0, Math.Min(value, Maximum));
                ScrollControl();
                Invalidate();
            }
        }

        /// <summary>
        /// Re-reads the range after the content of ctrl changed; a bar without a Control takes
        /// ctrl as its Control.
        /// </summary>
        public void Init(System.Windows.Forms.Control ctrl)
        {
            if (_Control == null)
            {
                Control = ctrl;
            }
            _Value = Math.Max(0, Math.Min(_Value, Maximum));
            Invalidate();
        }

        private static int VisibleLines(TextBoxBase txt)
        {
            return Math.Max(1, txt.ClientSize.Height / Math.Max(1, txt.Font.Height));
        }

        private void ScrollControl()
        {
            if (_Control is ListViewEx.SmartPanel)
            {
                ((ListViewEx.SmartPanel)_Control).TopIndex = _Value;
            }
            else if (_Control is TextBoxBase)
            {
                // A text box has no way to set its top line, so the caret is put on the line that
                // should show and the box scrolls to it.
                TextBoxBase txt = (TextBoxBase)_Control;
                int line = _Value;
                if (line > 0)
                {
                    line = Math.Min(txt.Lines.Length - 1, line + VisibleLines(txt) - 1);
                }
                txt.SelectionStart = txt.GetFirstCharIndexFromLine(line);
                txt.SelectionLength = 0;
                txt.ScrollToCaret();
            }
            else if (_Control is ScrollableControl)
            {
                ScrollableControl sc = (ScrollableControl)_Control;
                // AutoScrollPosition reads back negative but is set with positive values.
                if (Orientation == ScrollBarOrientation.Vertical)
                {
                    sc.AutoScrollPosition = new Point(-sc.AutoScrollPosition.X, _Value);
                }
                else
                {
                    sc.AutoScrollPosition = new Point(_Value, -sc.AutoScrollPosition.Y);
                }
            }
        }

        private void Control_MouseWheel(object sender, MouseEventArgs e)
        {
            // The control has already scrolled itself; the bar only follows it.
            if (_Control is ScrollableControl && !(_Control is ListViewEx.SmartPanel))
            {
                ScrollableControl sc = (ScrollableControl)_Control;
                _Value = Orientation == ScrollBarOrientation.Vertical ? -sc.AutoScrollPosition.Y : -sc.AutoScrollPosition.X;
                Invalidate();
            }
        }

        private int TrackLength
        {
            get
            {
                return Orientation == ScrollBarOrientation.Vertical ? Height : Width;
            }
        }

        /// <summary>
        /// The thumb shrinks as the range grows, down to the bar's thickness.
        /// </summary>
        private Rectangle ThumbBox
        {
            get
            {
                int max = Maximum;
                int thickness = Orientation == ScrollBarOrientation.Vertical ? Width : Height;
                int length = Math.Max(thickness, TrackLength * TrackLength / Math.Max(1, TrackLength + max));
                int pos = max == 0 ? 0 : (TrackLength - length) * _Value / max;
                if (Orientation == ScrollBarOrientation.Vertical)
                {
                    return new Rectangle(0, pos, Width, length);
                }
                return new Rectangle(pos, 0, length, Height);
            }
        }

        private int PositionOf(MouseEventArgs e)
        {
            return Orientation == ScrollBarOrientation.Vertical ? e.Y : e.X;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Rectangle thumb = ThumbBox;
            int thumbStart = Orientation == ScrollBarOrientation.Vertical ? thumb.Top : thumb.Left;
            int thumbLength = Orientation == ScrollBarOrientation.Vertical ? thumb.Height : thumb.Width;
            if (thumb.Contains(e.Location))
            {
                Dragging = true;
                DragOffset = PositionOf(e) - thumbStart;
            }
            else
            {
                // A click on the track moves a page towards the click.
                int page = Math.Max(1, Maximum * thumbLength / Math.Max(1, TrackLength - thumbLength));
                Value += PositionOf(e) < thumbStart ? -page : page;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!Dragging)
            {
                return;
            }
            Rectangle thumb = ThumbBox;
            int thumbLength = Orientation == ScrollBarOrientation.Vertical ? thumb.Height : thumb.Width;
            int free = TrackLength - thumbLength;
            if (free > 0)
            {
                Value = (PositionOf(e) - DragOffset) * Maximum / free;
            }
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            Dragging = false;
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            // One notch (a delta of 120) moves 3 rows or lines, or 3 font heights of pixels.
            int step = 3;
            if (_Control is ScrollableControl && !(_Control is ListViewEx.SmartPanel))
            {
                step = 3 * Font.Height;
            }
            Value -= e.Delta / 120 * step;
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            using (SolidBrush track = new SolidBrush(AppGlobalsModule.ActiveColourTheme.BackGround))
            {
                e.Graphics.FillRectangle(track, ClientRectangle);
            }
            using (Pen border = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
            {
                e.Graphics.DrawRectangle(border, 0, 0, Width - 1, Height - 1);
            }
            // Nothing to scroll: only the empty track shows.
            if (Maximum == 0)
            {
                return;
            }
            Rectangle thumb = ThumbBox;
            thumb.Inflate(-2, -2);
            Color c = Enabled ? AppGlobalsModule.ActiveColourTheme.Secondary : AppGlobalsModule.ActiveColourTheme.Disabled;
            using (SolidBrush sb = new SolidBrush(c))
            {
                e.Graphics.FillRectangle(sb, thumb);
            }
        }
    }
}
