/*
 * Provides a double-buffered WinForms panel that paints its own background, border edges and
 * highlight frame from the active colour theme. OnPaint fills the area with the theme background
 * unless the style is None, overlays a semi-transparent gradient for Graduated or Landscape, and
 * then in every case draws the chosen border edges and the highlight frame. Setting Highlight
 * repaints at once. The border and style setters do not repaint by themselves.
 */
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Renriren.Controls;
using Microsoft.VisualBasic;

namespace Renriren.Controls
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated]
	public class Panel : System.Windows.Forms.Panel
	{
		private IContainer components;
		internal BackgroundWorker HeightWorker;
		private const int WM_GESTURE = 0x0119;

		#region Constructors

		/// <summary>
		/// Controls constructor.
		/// </summary>
		public Panel() : base()
		{
			InitializeComponent();

			// Every paint redraws the whole surface, so buffering keeps the layers from
			// flickering.
			this.DoubleBuffered = true;
		}
		#endregion

		#region Designer

		[DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			// The finally block still runs base disposal if disposing the container throws.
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

		[DebuggerStepThrough]
		private void InitializeComponent()
		{
			HeightWorker = new BackgroundWorker();
			this.SuspendLayout();
			HeightWorker.WorkerReportsProgress = true;
			HeightWorker.WorkerSupportsCancellation = true;
			this.ResumeLayout(false);
		}
		#endregion

		#region Public Enumerations

		/// <summary>
		/// The type of background that the panel displays.
		/// </summary>
		public enum PanelBackgroundStyle
		{
			None = 0,
			Standard = 1,
			Graduated = 2,
			Landscape = 3
		}
		#endregion

		#region Public Properties

		/// <summary>
		/// Indicates top border.
		/// </summary>
		public bool BorderTop { get; set; }

		/// <summary>
		/// Indicates right border.
		/// </summary>
		public bool BorderRight { get; set; }

		/// <summary>
		/// Indicates bottom border.
		/// </summary>
		public bool BorderBottom { get; set; }

		/// <summary>
		/// Indicates left border.
		/// </summary>
		public bool BorderLeft { get; set; }

		/// <summary>
		/// The type of background for the panel.
		/// </summary>
		public PanelBackgroundStyle BackgroundStyle { get; set; }


		private bool _Highlight;
		/// <summary>
		/// Indicates that a panel is highlighted.
		/// </summary>
		public bool Highlight
		{
			get
			{
				return _Highlight;
			}
			set
			{
				_Highlight = value;
				// Refresh invalidates and paints synchronously, so the frame appears or disappears
				// immediately.
				this.Refresh();
			}
		}
		#endregion

		#region Public Methods

		/// <summary>
		/// Overridden control paint event to implement gradient fills.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			Rectangle ClientArea = new Rectangle(0, 0, this.Width, this.Height);

			// NB Switches do not auto-break
			using (SolidBrush b = new SolidBrush(AppGlobalsModule.ActiveColourTheme.BackGround))
			{
				// With None, nothing is filled here, so whatever OnPaintBackground drew remains
				// visible.
				if (BackgroundStyle != PanelBackgroundStyle.None)
				{
					e.Graphics.FillRectangle(b, ClientArea);
				}
			}

			switch (BackgroundStyle)
			{
			case PanelBackgroundStyle.Graduated:
				// An alpha of 200 out of 255 lets the solid theme background show slightly through
				// the gradient, which runs from Bottom at the top edge to MidBottom at the bottom
				// edge.
				using (var b = new LinearGradientBrush(ClientArea, Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.Bottom), 
													   Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.MidBottom), LinearGradientMode.Vertical)) 
					
					e.Graphics.FillRectangle(b, ClientArea);
				
				// C# forbids falling through to the next case, so this jump reaches the border and
				// highlight drawing.
				goto default;
			case PanelBackgroundStyle.Landscape:
				// The black end colours are replaced by InterpolationColors. The 90-degree angle
				// makes the blend run top to bottom.
				using (LinearGradientBrush b = new LinearGradientBrush(ClientArea, Color.Black, Color.Black, 90f)) {
					var c = new ColorBlend();
					c.Colors = new[] { Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.Top), Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.Bottom), Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.Bottom), Color.FromArgb(200, AppGlobalsModule.ActiveColourTheme.Standard.MidBottom) };
					// On a 100-pixel-tall panel, Top blends to Bottom over the first 20 pixels,
					// stays flat until pixel 80, then blends to MidBottom.
					c.Positions = new[] { 0f, 0.2f, 0.8f, 1f };
					b.InterpolationColors = c;
					e.Graphics.FillRectangle(b, ClientArea);
				}
				goto default;
			default:
				// NB Falls through
					using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Border)) {
					// Pixels run from 0 to Width - 1, so on a 100-pixel-wide panel this line ends
					// at x = 99 and stays visible.
					if (BorderTop)
					{
						e.Graphics.DrawLine(p, 0, 0, Width - 1, 0);
					}
					if (BorderBottom)
					{
						e.Graphics.DrawLine(p, 0, this.Height - 1, Width - 1, this.Height - 1);
					}
					if (BorderLeft)
					{
						e.Graphics.DrawLine(p, 0, 0, 0, this.Height - 1);
					}
					if (BorderRight)
					{
						e.Graphics.DrawLine(p, this.Width - 1, 0, this.Width - 1, this.Height - 1);
					}
				}

				if (Highlight)
				{
					using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.Primary, 3f))
					{
						// The 3-pixel pen is centred on the outline, so insetting by 1 and
						// shrinking by 3 keeps the whole frame inside the control.
						e.Graphics.DrawRectangle(p, new Rectangle(1, 1, Width - 3, Height - 3));
					}
				}
				break;
			}
		}

		protected override void WndProc(ref Message m)
		{
			base.WndProc(ref m);
		}

		#endregion
	}
}
