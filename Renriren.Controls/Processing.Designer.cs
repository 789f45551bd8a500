using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	[DesignerGenerated()]
	public partial class Processing : Control
	{

		//UserControl overrides dispose to clean up the component list.
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			try
			{
				if (disposing)
				{
					Instances.Remove(this);
					components?.Dispose();
				}
			}
			finally
			{
				base.Dispose(disposing);
			}
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
			SuspendLayout();
			// 
			// Processing
			// 
			MinimumSize = new System.Drawing.Size(26, 26);
			Size = new System.Drawing.Size(26, 26);
			ResumeLayout(false);
		}

		[AccessedThroughProperty("_Timer")]
		private static System.Windows.Forms.Timer __Timer;

		private static System.Windows.Forms.Timer _Timer
		{
			[DebuggerNonUserCode()]
			get
			{
				return __Timer;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
			[DebuggerNonUserCode()]
			set
			{
				if (__Timer != null)
				{
					__Timer.Tick -= _Timer_Tick;
				}

				__Timer = value;
				if (__Timer != null)
				{
					__Timer.Tick += _Timer_Tick;
				}
			}
		}


		// Declare two global variables as a reference
		// to each instance, and the rotation angle
		// Static prevents rotation being increased multiple times

		private static List<Processing> Instances;
		private static float Angle = 0.0f;
		private bool _DontDrawA = false;
		private bool _DontDrawB = false;

		/// <summary>
		/// If True, will not draw in this index (to only have it spin while the otherside "draws")
		/// </summary>
		public bool DontDraw
		{
			get
			{
				return _DontDrawA;
			}

			set
			{
				_DontDrawA = value;
				Refresh();
			}
		}

		/// <summary>
		/// If True, will not draw in this index (to only have it spin while the otherside "draws")
		/// </summary>
		public bool get_DontDraw(int idx)
        {
			if (idx == 1) return DontDraw;
			return _DontDrawB;
        }

		/// <summary>
		/// If True, will not draw in this index (to only have it spin while the otherside "draws")
		/// </summary>
		public void set_DontDraw(int idx, bool value)
        {
			if (idx == 1) DontDraw = value;
			else
            {
				_DontDrawB = value;
				Refresh();
			}
        }


		/// <summary>
		/// If True, paints placed in upper and lower sections
		/// </summary>
		public bool Dual { get; set; }

		public Color GradientColorA { get; set; } = AppGlobalsModule.ActiveColourTheme.Standard.Top;

		public Color GradientColorB { get; set; } = AppGlobalsModule.ActiveColourTheme.MouseOver.Top;

		public Color GradientColorDualA { get; set; } = AppGlobalsModule.ActiveColourTheme.Standard.Top;

		public Color GradientColorDualB { get; set; } = AppGlobalsModule.ActiveColourTheme.MouseOver.Top;

		public int Thickness { get; set; } = 4;

		public bool IsSecondary = false;

		public Processing()
		{
			InitializeComponent();
			Initialize();
			DoubleBuffered = true;
		}

		private void Initialize()
		{
			// This makes sure raising the event for redrawing the control is 
			// kept at a minimum to keep CPU usage down
			SetStyle(ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor | ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer, true);


			Size = new Size(26, 26);
			BackColor = Color.Transparent;

			// 
			// Initilization of the timer, if this is the
			// first instance of the class then instantiate
			// the shared timer and the global instance list.
			// Then keep track of the object by adding it to
			// the global list. That way the timer
			// can raise a paint event for all class instances
			// 
			if (_Timer == null)
			{
				_Timer = new System.Windows.Forms.Timer();
				_Timer.Interval = 100;
				_Timer.Start();
				Instances = new List<Processing>();
			}
			Instances.Add(this);

		}

		/// <summary>
		/// Handler for our timer tick event.
		/// This will invalidate all instances without the overhead of allocating a Timer per class.
		/// </summary>
		private static void _Timer_Tick(object sender, EventArgs e)
		{
			Angle += 15.0f;
			Angle %= 360;
			foreach (Processing i in Instances)
			{
				i.Refresh();
			}
		}

		/// <summary>
		/// Custom paint event which will rotate the brush by an angle set in the timer
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			e.Graphics.SmoothingMode = SmoothingMode.HighQuality;

			if (Dual)
			{
				var A = new Rectangle(0, 0, Width - Thickness, Height);
				var B = new Rectangle(Thickness, 0, Width - Thickness, Height);

				var upper = new Rectangle(0, 0, Width - Thickness, Convert.ToInt32((Height) / 2d));
				var lower = new Rectangle(0, Convert.ToInt32((Height) / 2d), Width - Thickness, Convert.ToInt32((Height) / 2d));

				if (!_DontDrawA)
                {
					e.Graphics.Clip = new Region(upper);
					DrawProg(e.Graphics, A, GradientColorA, GradientColorB);
				}

				if (!_DontDrawB)
                {
					e.Graphics.Clip = new Region(B);
					DrawProg(e.Graphics, B, GradientColorDualA, GradientColorDualB);
				}

				if (!_DontDrawA)
                {
					e.Graphics.Clip = new Region(lower);
					DrawProg(e.Graphics, A, GradientColorA, GradientColorB);
				}
			}
			else
            {
				// Hide when don't draw is set
				if (DontDraw) return;

				DrawProg(e.Graphics, ClientRectangle, GradientColorA, GradientColorB);
            }
			
		}

		private void DrawProg(Graphics g, Rectangle rect, Color colA, Color colB)
        {
			// Create a rectangular shaped linear gradient brush with the angle 
			// set to angle and the given beginning and ending colors

			using (LinearGradientBrush b = new LinearGradientBrush(rect, colA, colB, Angle))
			{

				// Declare our pen with its properties
				using (Pen p = new Pen(b, Thickness))
				{
					var destRect = new Rectangle(rect.Left + Thickness / 2, (Thickness / 2), rect.Width - (Thickness + 1), rect.Height - (Thickness + 1));
					g.DrawEllipse(p, destRect);

				}
			}


			// Outline circles in the theme's border colour
			using (Pen p = new Pen(colA == Color.Transparent ? colA : AppGlobalsModule.ActiveColourTheme.Border))
			{
				// 
				// Draw the outer and inner circle outlines
				// 
				var borderRect = new Rectangle(rect.Left, 0, rect.Width - 1, rect.Height - 1);
				var innerRectOne = new Rectangle(rect.Left + Thickness - 0, rect.Top + Thickness - 0, rect.Width - (2 * Thickness + 1), rect.Height - (2 * Thickness + 1));
				g.DrawEllipse(p, borderRect);
				g.DrawEllipse(p, innerRectOne);
			}
		}
	}
}
