/*
 * Paints a fixed line layout on a Panel, recomputed from Width and Height on each paint: a
 * full-width horizontal line at mid-height, two verticals splitting the top half into thirds, and
 * in the bottom half a horizontal line along the bottom edge with three verticals hanging down to
 * it.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace Renriren.Controls
{
    public class GasProScreen : Panel
    
    {
        /// <summary>
        /// For Width 600 and Height 400: midline y 200; top verticals at x 200 and 400 from y 10 to
        /// 200; bottom line y 399 from x 100 to 500; lower verticals at x 100, 300 and 500 from y
        /// 210 to 399.
        /// </summary>
        protected override void OnPaint(PaintEventArgs e)
        {
            // Horizontal Mid line
            Point p1 = new Point(0, System.Convert.ToInt32(Height / 2.0d));
            Point p2 = new Point(Width, System.Convert.ToInt32(Height / 2.0d));
            //Top Vertical Lines
            Point p3 = new Point(System.Convert.ToInt32(Width / 3.0d), 10);
            Point p4 = new Point(System.Convert.ToInt32(2.0d * Width / 3.0d), 10);
            //Mid Vertical Lines
            Point p5 = new Point(System.Convert.ToInt32(Width / 3.0d), System.Convert.ToInt32(Height / 2.0d));
            Point p6 = new Point(System.Convert.ToInt32(2.0d * Width / 3.0d), System.Convert.ToInt32(Height / 2.0d));
            //Upper Bottom Vertical Lines
            Point p7 = new Point(System.Convert.ToInt32(Width / 6.0d), Height - 1);
            Point p8 = new Point(System.Convert.ToInt32(5.0d * Width / 6.0d), Height - 1);
            Point p9 = new Point(System.Convert.ToInt32(Width / 6.0d), System.Convert.ToInt32(Height / 2.0d + 10.0d));
            Point p10 = new Point(System.Convert.ToInt32(Width / 2.0d), System.Convert.ToInt32(Height / 2.0d + 10.0d));
            Point p11 = new Point(System.Convert.ToInt32(5.0d * Width / 6.0d), System.Convert.ToInt32(Height / 2.0d + 10.0d));
            //Lower Bottom Vertical Lines
            Point p12 = new Point(System.Convert.ToInt32(Width / 6.0d), Height - 1);
            Point p13 = new Point(System.Convert.ToInt32(Width / 2.0d), Height - 1);
            Point p14 = new Point(System.Convert.ToInt32(5.0d * Width / 6.0d), Height - 1);
            using (Pen bigPen = new Pen(Brushes.Black, 1.0f))
            {
                e.Graphics.DrawLine(bigPen, p1, p2);
                e.Graphics.DrawLine(bigPen, p3, p5);
                e.Graphics.DrawLine(bigPen, p4, p6);
                e.Graphics.DrawLine(bigPen, p7, p8);
                e.Graphics.DrawLine(bigPen, p9, p12);
                e.Graphics.DrawLine(bigPen, p10, p13);
                e.Graphics.DrawLine(bigPen, p11, p14);
            }
        }
    }
}
