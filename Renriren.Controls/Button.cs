/*
 * Draws a themed, owner-painted push button whose look follows a style state. Mouse events set the
 * stored style, and the Style getter adjusts it for disabled, flashing and tablet mode. Each style
 * or text change forces an immediate repaint. OnPaint draws in a fixed order: the gradient canvas
 * with border and shadow, then the text, then a centered image, so the image sits on top. A
 * Windows Forms timer, created before the designer setup, flips a flash flag on each tick to make
 * the button blink.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Text;
using Microsoft.VisualBasic;
using System.Runtime.CompilerServices;

namespace Renriren.Controls
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
	public class Button : Control, IButtonControl, ITranslatable, ILicensable
	{

		private IContainer components;
		private bool InstanceFieldsInitialized;
		private Image _Image;
		private bool _Selected;
		private ButtonStyleType _Style;
		private bool _MenuStyle;
		private System.Windows.Forms.Timer _FlashTimer;
		private bool FlashState;

		/// <summary>
		/// The designer container is disposed first; base.Dispose runs in finally so the control
		/// itself is still released if that throws.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing && components != null)
				{
					components.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		/// <summary>
		/// The Font assigned here does not change what Font returns, because the override below
		/// always supplies the shared medium font.
		/// </summary>
		private void InitializeComponent()
		{
			this.SuspendLayout();
			this.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
			this.ResumeLayout(false);
		}

		private void InitializeInstanceFields()
		{
			// A 500 ms interval flips the flash flag twice a second, so one full blink cycle takes
			// one second. Assigning through the property also wires the Tick handler.
			FlashTimer = new System.Windows.Forms.Timer() { Interval = 500 };
		}

		/// <summary>
		/// Stores a new Bitmap built from the given image rather than the caller's object; null
		/// clears the image.
		/// </summary>
		public System.Drawing.Image Image
		{
			set
			{
				if (value != null)
				{
					Bitmap b = new Bitmap(value);
					int x, y;

					for (x = 0; x < b.Width; x++)
					{
						for (y = 0; y < b.Height; y++)
						{
							Color c = b.GetPixel(x, y);
							b.SetPixel(x, y, Color.FromArgb(c.A, c.R, c.G, c.B));
						}
					}

					_Image = b;
				}
				else
				{
					_Image = null;
				}
			}
			get { return _Image; }
		}



		public LicenseManager.LicenseAction LicenseAction { get; set; }

		public LicenseManager.LicenseType LicenseType { get; set; }

		/// <summary>
		/// The stored style is what mouse events set, and the getter maps it for painting. Disabled
		/// wins over everything. While flashing, a Standard button shows MouseOver on every other
		/// tick, and in tablet mode MouseOver is shown as Standard. Example: enabled, Flash on,
		/// FlashState true and stored Standard gives MouseOver.
		/// </summary>
		protected virtual ButtonStyleType Style
		{
			get
			{
				if (this.Enabled)
				{
					if (this.Flash && this.FlashState && _Style == ButtonStyleType.Standard)
					{
						return ButtonStyleType.MouseOver;
					}
					else
					{
						if (Convert.ToBoolean(AppGlobalsModule.TabletMode) && _Style == ButtonStyleType.MouseOver)
						{
							return ButtonStyleType.Standard;
						}
						else
						{
							return _Style;
						}
					}
				}
				else
				{
					return ButtonStyleType.Disabled;
				}
			}
			set
			{
				// Refresh repaints at once, so each mouse transition shows without waiting for a
				// later invalidation.
				_Style = value;
				this.Refresh();
			}
		}

		/// <summary>
		/// Picks the text colour from the effective style; an unmatched value yields the empty
		/// default Color.
		/// </summary>
		private Color TextColor
		{
			get
			{
				switch (this.Style)
				{
					case ButtonStyleType.Standard:
						return AppGlobalsModule.ActiveColourTheme.Standard.Text;
					case ButtonStyleType.MouseOver:
						return AppGlobalsModule.ActiveColourTheme.MouseOver.Text;
					case ButtonStyleType.MouseDown:
						return AppGlobalsModule.ActiveColourTheme.MouseDown.Text;
					case ButtonStyleType.Disabled:
						return Color.DimGray;
				}
				return default(Color);
			}
		}

		/// <summary>
		/// Reads always return the shared medium font, and writes store that font instead of the
		/// given one, so setting Font in code or the designer does not change it.
		/// </summary>
		public override Font Font
		{
			get
			{
				return AppGlobalsModule.MedFont;
			}
			set
			{
				base.Font = AppGlobalsModule.MedFont;
			}
		}

		#region Partial Access
		/// <summary>
		/// Only the horizontal part is used when painting; text is always centered vertically.
		/// </summary>
		public System.Drawing.ContentAlignment TextAlign { get; set; } = System.Drawing.ContentAlignment.MiddleCenter;
		/// <summary>
		/// When true, each paint sets Width to the measured text plus PadAutosizeWidth on both
		/// sides, never below MinimumAutosizeWidth.
		/// </summary>
		public bool AutosizeWidthOnText { get; set; }
		public int MinimumAutosizeWidth { get; set; } = 20;
		public int PadAutosizeWidth { get; set; } = 5;
		/// <summary>
		/// Set on leave and cleared on enter, so a mouse-up after the pointer has left does not
		/// restore the hover look.
		/// </summary>
		private bool Exitted { get; set; }
		public bool Selected
		{
			get
			{
				return _Selected;
			}
			set
			{
				_Selected = value;
				this.Refresh();
			}
		}
		public bool MenuStyle
		{
			get
			{
				return _MenuStyle;
			}
			set
			{
				_MenuStyle = value;
				this.Refresh();
			}
		}
		#endregion

		/// <summary>
		/// Moves the Tick subscription with the timer, so only the current timer drives the flash.
		/// </summary>
		private System.Windows.Forms.Timer FlashTimer
		{
			get
			{
				return _FlashTimer;
			}
			set
			{
				if (_FlashTimer != null)
				{
					_FlashTimer.Tick -= FlashTimer_Tick;
				}
				_FlashTimer = value;
				if (value != null)
				{
					_FlashTimer.Tick += FlashTimer_Tick;
				}
			}
		}

		/// <summary>
		/// Flashing is just the timer's Enabled flag; turning it off leaves FlashState as it was,
		/// so the next flash may start on either phase.
		/// </summary>
		public bool Flash
		{
			get
			{
				return FlashTimer.Enabled;
			}
			set
			{
				FlashTimer.Enabled = value;
			}
		}

		private void Initialize()
		{
			// UserPaint with AllPaintingInWmPaint and double buffering lets OnPaint draw
			// everything. ResizeRedraw repaints when Width changes, including the autosize change
			// made inside OnPaint.
			this.SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);
			this.DoubleBuffered = true;
			this.Size = new Size(34, 34);
			this.BackColor = Color.Transparent;
			this.Text = "";
			this.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
		}

		public Button()
		{
			// The timer must exist before InitializeComponent and Initialize, because Flash and
			// the Style getter read it.
			if (!InstanceFieldsInitialized)
			{
				InitializeInstanceFields();
				InstanceFieldsInitialized = true;
			}

			//This call is required by the designer.
			InitializeComponent();

			//Add any initialization after the InitializeComponent() call.
			this.Initialize();

		}

		protected override void OnEnabledChanged(EventArgs e)
		{
			base.OnEnabledChanged(e);
			this.Refresh();
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown(e);
			// Shows the pressed style; on release, OnMouseUp restores hover only if the pointer is
			// still over the button.
			this.Style = ButtonStyleType.MouseDown;
		}

		protected override void OnMouseEnter(EventArgs e)
		{
			base.OnMouseEnter(e);
			this.Cursor = Cursors.Hand;
			this.Style = ButtonStyleType.MouseOver;
			this.Exitted = false;
		}

		protected override void OnMouseLeave(EventArgs e)
		{
			base.OnMouseLeave(e);
			this.Cursor = Cursors.Default;
			this.Style = ButtonStyleType.Standard;
			this.Exitted = true;
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			if (Exitted == false)
			{
				this.Style = ButtonStyleType.MouseOver;
			}
		}

		/// <summary>
		/// Menu-style buttons show their left, top and right edges only while hovered or pressed;
		/// other buttons always show them. The bottom edge is drawn regardless.
		/// </summary>
		private bool ShouldDrawBorder()
		{
			return (MenuStyle == false || Style == ButtonStyleType.MouseDown || Style == ButtonStyleType.MouseOver);
		}

		/// <summary>
		/// No drop shadow for menu style or while pressed.
		/// </summary>
		private bool ShouldDrawShadow()
		{
			return (MenuStyle == false && Style != ButtonStyleType.MouseDown);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			try {
				if (AutosizeWidthOnText) {
					// Example: text measuring 40.4 px with padding 5 gives Convert.ToInt32(50.4) =
					// 50. A result below MinimumAutosizeWidth (20 by default) is raised to it.
					int newWidth = Convert.ToInt32(e.Graphics.MeasureString(Text, this.Font).Width + (2 * PadAutosizeWidth));
					if (newWidth < MinimumAutosizeWidth) {
						newWidth = MinimumAutosizeWidth;
					}
					Width = newWidth;
				}
				// The image is painted last, so it lies over the text when both are set.
				PaintCanvas(e.Graphics);
				PaintText(e.Graphics);
				PaintImage(e.Graphics);
			}
			catch (Exception) {
				
			}
		}

		private void PaintCanvas(Graphics g)
		{
			// l is the inset of the border lines from the right and bottom edges: 1 for menu
			// style, 2 otherwise. This leaves room for the one-pixel shadow at Width - 1 and
			// Height - 1.
			int l = (MenuStyle == true ? 1 : 2);
			// For menu style the canvas covers the full width and extends 2 px below the control;
			// otherwise it stops 1 px short of the right and bottom edges.
			Rectangle canvas = new Rectangle(0, 0, Width - (MenuStyle == true ? 0 : 1), Height - (MenuStyle == true ? -2 : 1));

			ButtonStyleType style_Renamed = this.Style;
			g.FillRectangle(AppGlobals.GenerateGradientBackground(canvas, (SelectedScheme)style_Renamed, 270.0f, 255), canvas);
			using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
			{
				using (Pen darkPen = new Pen(Color.FromArgb(100, AppGlobalsModule.ActiveColourTheme.Border)))
				{
					//The Borders
					if (ShouldDrawBorder())
						g.DrawLine(p, 0, 0, 0, Height - l);
					if (ShouldDrawBorder())
						g.DrawLine(p, 0, 0, Width - l, 0);
					if (ShouldDrawBorder())
						g.DrawLine(p, Width - l, 0, Width - l, Height - l);
					// The bottom line is drawn for every style, menu style included.
					g.DrawLine(p, 0, Height - l, Width - l, Height - l);


					//The Shadows
					if (ShouldDrawShadow())
						g.DrawLine(darkPen, 2, Height - 1, Width - 1, Height - 1);
					if (ShouldDrawShadow())
						g.DrawLine(darkPen, Width - 1, 2, Width - 1, Height - 1);
				}
			}
		}

		private void PaintText(Graphics g)
		{
			g.TextRenderingHint = TextRenderingHint.ClearTypeGridFit;


			//For this solution, I need to handle wrap myself. It's pretty nasty, but it works.
			//The typical techniques of CharReadPosition don't work when playing nice with TableLayoutPanels. 
			//Especially when we want to clip the text, rather than just the width/height.

			string strShown = Text;
			System.Drawing.SizeF af = g.MeasureString(strShown, this.Font);
			// When the text is wider than the button, spaces become line breaks. The scan starts
			// at the middle index and checks right then left, widening by one each round up to the
			// middle distance; each space it meets becomes Environment.NewLine. Example: 'Save all
			// files' (14 chars, middle 7) breaks at index 8 on offset 1, then at index 4 on offset
			// 3.
			if (af.Width > Width) {
				int intMiddle = Convert.ToInt32(strShown.Length / 2.0);
				int offset = 0;
				while (offset <= intMiddle) {
					for (int dir = 0; dir <= 1; dir++) {
						int intCharIndex = intMiddle + (dir == 0 ? offset : -offset);
						if (intCharIndex >= 0 && intCharIndex < strShown.Length && strShown[intCharIndex] == ' ') {
							strShown = strShown.Remove(intCharIndex, 1);
							strShown = strShown.Insert(intCharIndex, Environment.NewLine);
						}
					}
					offset++;
				}
			}


			// The horizontal anchor is 4 px from the left, the center, or 4 px from the right,
			// matching the StringFormat alignment. Vertically the text is always centered on half
			// the height.
			int intTextX = 0;
			int intTextY = Convert.ToInt32(this.Height / 2.0);
			int i = -1;
			StringAlignment strFormat = (StringAlignment)Enum.Parse(typeof(StringAlignment), i.ToString());
			switch (this.TextAlign) {
				case ContentAlignment.TopLeft:
				case ContentAlignment.MiddleLeft:
				case ContentAlignment.BottomLeft:
					strFormat = StringAlignment.Near;
					intTextX = 4;
					break;
				case ContentAlignment.TopCenter:
				case ContentAlignment.MiddleCenter:
				case ContentAlignment.BottomCenter:
					strFormat = StringAlignment.Center;
					intTextX = Convert.ToInt32(this.Width / 2.0);
					break;
				case ContentAlignment.TopRight:
				case ContentAlignment.MiddleRight:
				case ContentAlignment.BottomRight:
					strFormat = StringAlignment.Far;
					intTextX = this.Width - 4;
					break;
			}

			using (StringFormat sf = new StringFormat()) {
				using (SolidBrush sb = new SolidBrush(this.TextColor)) {
					sf.Alignment = strFormat;
					sf.LineAlignment = StringAlignment.Center;
					g.DrawString(strShown, this.Font, sb, intTextX, intTextY, sf);
				}
			}
		}

		private void PaintImage(Graphics g)
		{
			if (_Image != null)
			{
				// Centers the image unscaled: with a 34 x 34 button and a 16 x 16 image, 17 - 8
				// gives the point (9, 9). A disabled button draws a greyscale version instead.
				Point pt = new Point(Convert.ToInt32(this.Width / 2.0), Convert.ToInt32(this.Height / 2.0));
				pt.X = Convert.ToInt32(pt.X - this._Image.Width / 2.0);
				pt.Y = Convert.ToInt32(pt.Y - this._Image.Height / 2.0);
				Bitmap bImg = (Bitmap)(this.Enabled ? this._Image : AppGlobals.GreyScaleImage(this._Image));
				g.DrawImageUnscaled(bImg, pt);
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
				this.Refresh();
			}
		}

		public DialogResult DialogResult { get; set; }

		public void NotifyDefault(bool value){}

		/// <summary>
		/// Calls Control.OnClick directly, which raises Click but skips this class's OnClick
		/// override and any subclass override. So no log line is written and a CheckButton is not
		/// toggled.
		/// </summary>
		public void PerformClick()
		{
			base.OnClick(new EventArgs());
		}

		protected override void OnClick(EventArgs e)
		{
			// Logs the control Name before Click is raised.
			AppGlobalsModule.OutMsg(Name + " Clicked", false);
			base.OnClick(e);
		}

		#region Translation Support
		public string Identifier { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		/// <summary>
		/// Passes this button with its Identifier, Prefix and Suffix to the shared loader.
		/// </summary>
		public void LoadString()
		{
			AppGlobalsModule.LoadStr(this, Identifier, Prefix, Suffix);
		}
		#endregion

		/// <summary>
		/// Each tick flips the phase and repaints; the Style getter turns that phase into MouseOver
		/// or Standard.
		/// </summary>
		private void FlashTimer_Tick(object sender, EventArgs e)
		{
			FlashState = !FlashState;
			this.Refresh();
		}

	}
}
