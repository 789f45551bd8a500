/*
 * Provides a transparent, double-buffered sidebar header whose subclasses paint through DrawText.
 * DrawText shortens the string to fit, places it by TextAlign and shifts it right to make room for
 * an optional image. It also draws a border line down the right edge. Collapsed looks for the
 * nearest SideBar ancestor and is false when there is none. The SizeChanged handler uses Collapsed
 * to snap the height to 30 or 40 pixels, whatever height was requested.
 */
using System;
using System.Drawing;
using System.Drawing.Text;
using System.Windows.Forms;


namespace Renriren.Controls
{
	public partial class SidebarBanner
	{
		protected SideBar Sidebar {
			get {
				// The loop tests sb.Parent rather than sb, so the search starts at the direct
				// parent and the control itself is never returned.
				for (System.Windows.Forms.Control sb = this; sb.Parent != null; sb = sb.Parent) {
					if (sb.Parent is SideBar)
						return (SideBar)sb.Parent;
				}
				return null;
			}
		}

		/// <summary>
		/// Is the sidebar collapsed?
		/// </summary>
		protected bool Collapsed {
			get {
				var sb = this.Sidebar;
				return ((sb != null) && (sb.Collapsed));
			}
		}

		private System.Drawing.ContentAlignment _TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
		public System.Drawing.ContentAlignment TextAlign {
			get { return _TextAlign; }
			set {
				_TextAlign = value;
			}
		}

		private System.Drawing.Image _Image;
		public System.Drawing.Image Image {
			get { return _Image; }
			set {
				_Image = value;
			}
		}


		private void Initialize()
		{
			// Double buffering and such
			this.SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
			this.DoubleBuffered = true;

			// InitializeComponent has already hooked SizeChanged, so this assignment runs the
			// handler. With no parent yet, Collapsed is false and the height becomes 40; only the
			// 34 width sticks.
			this.Size = new System.Drawing.Size(34, 34);
			this.BackColor = Color.Transparent;

			this.Text = "";
			this.Font = new System.Drawing.Font("Segoe UI", 10f, System.Drawing.GraphicsUnit.Pixel);
		}

		public SidebarBanner() : base()
		{
			InitializeComponent();
			this.Initialize();
		}



		/// <summary>
		/// Low-level function to actually draw a string in the given colour, with an optional image
		/// </summary>
		protected void DrawText(string str, System.Drawing.Graphics g, System.Drawing.Color col, Image img = default(Image), int offset = 0)
		{
			g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;

			// Disabled colours
			if (!this.Enabled) {
				col = System.Drawing.Color.DimGray;
			}


			// Work out if the text fits, and abbreviate if necessary
			string txt = AppGlobals.ResizeText(str, this.Font, g, this);

			// Work out position
			int w = 0;
			// This is the vertical midpoint, and LineAlignment Center centres the text on it; a
			// height of 40 gives y 20.
			int y = Convert.ToInt32(this.Height / 2d);
			var align = default(StringAlignment);
			// The anchor x depends on the alignment: 4 pixels in from the left for Near, the
			// middle for Center, and 4 pixels in from the right for Far.
			switch (this.TextAlign) {
				case ContentAlignment.TopLeft:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.BottomLeft:
					align = StringAlignment.Near;
					w = 4;
					break;

				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					align = StringAlignment.Center;
					w = Convert.ToInt32(this.Width / 2d);
					break;

				case ContentAlignment.TopRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.BottomRight:
					align = StringAlignment.Far;
					w = this.Width - 4;
					break;
			}

			// With an image, the anchor moves right by the image width plus 6. For a left-aligned
			// string and an 18-pixel image, w becomes 28, the text starts there and the image sits
			// at 10.
			if (img != null) {
				w += img.Width + 6;
            }

			// Draw the string
			using (StringFormat sf = new StringFormat()) {
				using (SolidBrush br = new SolidBrush(col)) {
					sf.Alignment = align;
					sf.LineAlignment = StringAlignment.Center;
					// Offset is subtracted from x, so a positive offset moves the text left;
					// subclasses pass an animated value here to slide content sideways.
					g.DrawString(txt, this.Font, br, (float)(w - offset), (float)y, sf);
				}
			}

			if (img != null) {
				Point imgPos = default(Point);
				imgPos.X = w - img.Width - offset;
				imgPos.Y = Convert.ToInt32(this.Height / 2d - img.Height / 2d);

				// The position uses the image's own width and height, but the image is always
				// drawn 18 by 18.
				g.DrawImage(img, imgPos.X, imgPos.Y, 18, 18);
            }

			// Draw a line at the right (we'll ignore the parent sidebar's bg)
			using (Pen pen = new Pen(AppGlobalsModule.ActiveColourTheme.Border)) {
				// The line is drawn at Width - 1 so it stays inside the client area. Even a call
				// with an empty string draws it.
				g.DrawLine(pen, new Point(this.Width - 1, 0), new Point(this.Width - 1, this.Height - 1));
			}
		}


		public override string Text {
			get { return base.Text; }
			set {
				base.Text = value;

				// This is used by the designer only
				if (AppGlobalsModule.IsDesignMode()) {
					return;
				}

				// Refresh repaints straight away so the new text shows immediately.
				Refresh();
			}
		}

		private bool InternalSizeChange = false;
		private void SidebarBanner_SizeChanged(object sender, System.EventArgs e)
		{
			// Setting Height below raises SizeChanged again. The flag makes that nested call
			// return at once instead of recursing.
			if (InternalSizeChange)
				return;

			InternalSizeChange = true;

			// Only a collapsed sidebar in desktop mode gets 30; tablet mode, an expanded sidebar
			// or no sidebar gets 40.
			this.Height = (this.Collapsed && (AppGlobalsModule.TabletMode == Settings.TabletModeSetting.Disabled)) ? 30 : 40;

			InternalSizeChange = false;
		}

	}
}
