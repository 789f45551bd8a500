using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    /// <summary>
    /// A piece of a window's top bar. The windows have no system frame, so dragging the bar with
    /// the left button moves the window that holds it.
    /// </summary>
    public class Bar : UserControl
    {
        private bool _bMoveWindow;
        private Point _ptMouseLocation;
        private Point _ptWindowLocation;

        public Bar()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            DoubleBuffered = true;
            BackColor = Color.Transparent;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left)
            {
                return;
            }
            _bMoveWindow = true;
            _ptMouseLocation = Cursor.Position;
            _ptWindowLocation = FindForm().DesktopLocation;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _bMoveWindow = false;
            _ptMouseLocation = new Point();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!_bMoveWindow)
            {
                return;
            }

            // Screen coordinates are used, not e.Location, because the bar moves with the window
            // and its own coordinates would shift mid-drag.
            var ptCursor = Cursor.Position;
            var nX = (ptCursor.X - _ptMouseLocation.X);
            var nY = (ptCursor.Y - _ptMouseLocation.Y);
            FindForm().DesktopLocation = new Point(_ptWindowLocation.X + nX, _ptWindowLocation.Y + nY);
        }
    }
}
