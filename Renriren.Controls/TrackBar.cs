/*
 * Owner-drawn slider over a decimal range, laid out horizontally or vertically, with an optional
 * second thumb. The Value and Value2 setters clamp their input, keep the two thumbs at least
 * MinSpacing apart when DoubleTracker is on, raise ValueChanged and repaint. OnPaint computes the
 * thumb rectangles, and the mouse handlers attached in the constructor hit-test those rectangles
 * through OverSection. Dragging a thumb maps the pointer position to a value, releasing over the
 * track steps Value by a tenth of the range, and hovering changes the cursor and the thumb style.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;

namespace Renriren.Controls
{
	public class TrackBar : Control
	{
		public TrackBar() : base()
		{
			DoubleBuffered = true;
			SubscribeToEvents();
		}
		public enum TrackBarOrientation
		{
			Horizontal,
			Vertical
		}
		public TrackBarOrientation Orientation { get; set; }
		public bool DoubleTracker { get; set; } = false;
		public decimal Minimum { get; set; } = 0;
		public decimal Maximum { get; set; } = 100;
		/// <summary>
		/// With two thumbs the minimum gap is a tenth of the range: for 0..100 it is 10, so Value
		/// stays at or below 90 and Value2 at or above 10.
		/// </summary>
		private decimal MinSpacing { get { if(DoubleTracker == false) { return 0; } else { return (Maximum - Minimum) / 10; } } }
		private decimal _Value = 0;

		public decimal Value
		{
			
			get { return _Value; }
			set
			{
				// The upper bound is applied before the lower one, so if Minimum exceeds Maximum -
				// MinSpacing, the value ends at Minimum.
				if(value > Maximum - MinSpacing)
				{
					value = Maximum - MinSpacing;
				}
				if(value < Minimum)
				{
					value = Minimum;
				}
				_Value = value;

				// Pushes Value2 up to keep the gap. For example, on 0..100 with Value2 at 95,
				// setting Value to 95 clamps it to 90 and moves Value2 to 100. Value2's own check
				// then finds no conflict, so the mutual updates stop, but ValueChanged fires
				// twice.
				if(DoubleTracker && value + MinSpacing > Value2)
				{
					Value2 = value + MinSpacing;
				}
				if (ValueChanged != null)
				{
					// Raised with null event arguments, after every assignment, even one that
					// leaves the value unchanged.
					ValueChanged(this, null);
				}
					Refresh();
			}
		}
		/// <summary>
		/// Starts at 100 to match the default Maximum, putting the second thumb at the far end.
		/// </summary>
		private decimal _Value2 = 100;
		public decimal Value2
		{

			get { return _Value2; }
			set
			{
				if(value > Maximum)
				{
					value = Maximum;
				}
				if(value < Minimum + MinSpacing)
				{
					value = Minimum + MinSpacing;
				}
				_Value2 = value;

				// Mirrors the Value setter: pulls Value down so the gap stays at least MinSpacing.
				if(DoubleTracker && value - MinSpacing < Value)
				{
					Value = value - MinSpacing;
				}
				if (ValueChanged != null)
				{
					ValueChanged(this, null);
				}
				Refresh();
			}
		}

		public override Color BackColor
		{
			get
			{
				if(IsTransparent)
				{
					return Color.Transparent;
				}
				// The setter discards assignments, so the colour depends only on IsTransparent and
				// the theme.
				return AppGlobals.ActiveColourTheme.BackGround;
			}
			set
			{ }
		}
		public bool IsTransparent { get; set; } = false;
		private ButtonStyleType _TrackerState = ButtonStyleType.Standard;
		private ButtonStyleType TrackerState
		{
			get
			{
				// While the control is disabled, the Disabled style is reported without
				// overwriting the stored hover or press state.
				if (Enabled == false)
					return ButtonStyleType.Disabled;
				else
					return _TrackerState;
			}
			set { _TrackerState = value; Refresh(); }
		}

		private bool IsTracking { get; set; }
		/// <summary>
		/// Rebuilt on every paint and read by OverSection, so hit-testing always uses the last
		/// painted layout.
		/// </summary>
		Rectangle TrackRect = new Rectangle();

		private ButtonStyleType _TrackerState2 = ButtonStyleType.Standard;
		private ButtonStyleType TrackerState2
		{
			get
			{
				if (Enabled == false)
					return ButtonStyleType.Disabled;
				else
					return _TrackerState2;
			}
			set { _TrackerState2 = value; Refresh(); }
		}

		private bool IsTracking2 { get; set; }
		Rectangle TrackRect2 = new Rectangle();

		protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
		{
			// The range is normalised during painting: Maximum is kept at least 0.1 and Minimum
			// below it, so Minimum = Maximum = 5 becomes Minimum 4.
			if (Maximum < Convert.ToDecimal(0.1)) Maximum = Convert.ToDecimal(0.1);
			if (Minimum >= Maximum) Minimum = Maximum - 1;

			e.Graphics.SmoothingMode = SmoothingMode.HighQuality;
			e.Graphics.TextRenderingHint = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit;

			using (Pen borderPen = new Pen(AppGlobalsModule.ActiveColourTheme.Border))
			{
				Rectangle LineRect = new Rectangle();
				int angle = Orientation == TrackBarOrientation.Vertical ? 0 : 270; //Graident rotation angle

				// 20 px of the length is held back for the thumb, which is drawn 19 px wide plus
				// its border.
				decimal d = Orientation == TrackBarOrientation.Vertical ? (decimal)(Height - 20) : (decimal)(Width - 20); // Length of track control
				// Offset of each thumb's leading edge. With Width 220 on 0..100, d is 200, so
				// Value 50 gives Pos 100 and the thumb spans x 100 to 119.
				decimal Pos = ((d / (Maximum - Minimum)) * (Value - Minimum));
				decimal Pos2 = ((d / (Maximum - Minimum)) * (Value2 - Minimum));

				if (Orientation == TrackBarOrientation.Horizontal)
				{
					LineRect = new Rectangle(10, Convert.ToInt32(Height / 3.0), Width - 20, Convert.ToInt32(Height / 3.0));
					TrackRect = new Rectangle(Convert.ToInt32(Pos), 0, 19, Height - 1);
					TrackRect2 = new Rectangle(Convert.ToInt32(Pos2), 0, 19, Height - 1);
				}
				else
				{
					// The vertical layout is flipped so the minimum sits at the bottom: with
					// Height 220, Pos 0 becomes 200.
					Pos = Height - Pos - 20;
					Pos2 = Height - Pos2 - 20;
					LineRect = new Rectangle(Convert.ToInt32(Width / 3.0), 10, Convert.ToInt32(Width / 3.0), Height - 20);
					TrackRect = new Rectangle(0, Convert.ToInt32(Pos), Width - 1, 19);
					TrackRect2 = new Rectangle(0, Convert.ToInt32(Pos2), Width - 1, 19);
				}

				e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(LineRect, SelectedScheme.Standard, angle, 200), LineRect);
				e.Graphics.DrawRectangle(borderPen, LineRect);
				e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(TrackRect, (SelectedScheme)TrackerState, angle, 255), TrackRect);
				e.Graphics.DrawRectangle(borderPen, TrackRect);

				if (DoubleTracker)
				{
					e.Graphics.FillRectangle(AppGlobals.GenerateGradientBackground(TrackRect2, (SelectedScheme)TrackerState2, angle, 255), TrackRect2);
					e.Graphics.DrawRectangle(borderPen, TrackRect2);
				}
			}
		}

		private enum Section
		{
			None,
			Header,
			AboveTracker,
			Tracker,
			BelowTracker,
			Footer,
			Tracker2
		}
		public event EventHandler<EventArgs> ValueChanged;
		/// <summary>
		/// Horizontal hit-testing assumes the first thumb lies left of the second; vertical
		/// hit-testing assumes the second lies above the first. Without DoubleTracker, the second
		/// thumb's area counts as AboveTracker. Header and Footer are never returned. BelowTracker
		/// is always the lower-value side.
		/// </summary>
		private Section OverSection(Point pt)
		{
			Section _Section = Section.None;
			if (Orientation == TrackBarOrientation.Horizontal)
			{
				if(pt.X < 0)
				{
					_Section = Section.None;
				}
				else if (pt.X < TrackRect.Left)
				{
					_Section = Section.BelowTracker;
				}
				else if (pt.X < TrackRect.Right)
				{
					_Section = Section.Tracker;
				}
				else if (pt.X < TrackRect2.Left)
				{
					_Section = Section.AboveTracker;
				}
				else if (pt.X < TrackRect2.Right)
				{
					if (DoubleTracker)
					{
						_Section = Section.Tracker2;
					}
					else
					{
						_Section = Section.AboveTracker;
					}
				}
				else if(pt.X < Width)
				{
					_Section = TrackBar.Section.AboveTracker;
				}
				else
				{
					_Section = Section.None;
				}	

			}
			else
			{
				if(pt.Y < 0)
				{
					_Section = Section.None;
				}
				else if (pt.Y < TrackRect2.Top)
				{
					_Section = Section.AboveTracker;
				}
				else if (pt.Y < TrackRect2.Bottom)
				{
					if (DoubleTracker)
					{
						_Section = Section.Tracker2;
					}
					else
					{
						_Section = Section.AboveTracker;
					}
				}
				else if (pt.Y < TrackRect.Top)
				{
					_Section = Section.AboveTracker;
				}
				else if (pt.Y < TrackRect.Bottom)
				{
					_Section = Section.Tracker;
				}
				else if(pt.Y < Height)
				{
					_Section = Section.BelowTracker;
				}
				else
				{
					_Section = Section.None;
				}

			}
			return _Section;
		}

		private void TrackBar_MouseLeave(System.Object sender, System.EventArgs e)
		{
			Cursor = Cursors.Default;
			TrackerState = ButtonStyleType.Standard;
			TrackerState2 = ButtonStyleType.Standard;
		}

		private void TrackBar_MouseMove(System.Object sender, MouseEventArgs e)
		{
			if (IsTracking || IsTracking2)
			{
				// MouseDown sets only one tracking flag, so this picks which thumb the drag moves.
				bool actualtrack = IsTracking;
				//Handle Tracking bar dragging
				int coord;
				decimal ratio = 0;
				int range = 0;
				if (Orientation == TrackBarOrientation.Horizontal)
					coord = e.X;
				else
					coord = e.Y;

				try
				{
					// The 10 px margin is removed so the ratio spans only the track: with Width
					// 220 and e.X 110, coord is 100 and range is 200, giving ratio 0.5, which is
					// 50 on 0..100.
					coord -= 10;
					if (Orientation == TrackBarOrientation.Horizontal)
						range = Width - 20;
					else
						range = Height - 20;

					// A range of zero makes the double division infinite or NaN, so
					// Convert.ToDecimal throws; the catch then pins Value to Minimum or Value2 to
					// Maximum.
					ratio = Convert.ToDecimal(Convert.ToDouble(coord) / Convert.ToDouble(range));
					if (ratio < 0) ratio = 0;
					if (ratio > 1) ratio = 1;
					// Inverted because Y grows downward, while values grow upward in the flipped
					// vertical layout.
					if (Orientation == TrackBarOrientation.Vertical) ratio = 1 - ratio;
					if(actualtrack)
					{
						Value = (ratio * (Maximum - Minimum)) + Minimum;
					}
					else
					{
						Value2 = (ratio * (Maximum - Minimum)) + Minimum;
					}
				}
				catch (Exception)
				{
					if(actualtrack)
					{
						Value = Minimum;
					}
					else
					{
						Value2 = Maximum;
					}
					return;
				}
				
			}
			else
			{
				Section sect = OverSection(e.Location);
				// Only the hovered thumb is highlighted; every other thumb is reset to Standard on
				// each move.
				TrackerState = sect == Section.Tracker ? ButtonStyleType.MouseOver : ButtonStyleType.Standard;
				TrackerState2 = sect == TrackBar.Section.Tracker2 ? ButtonStyleType.MouseOver : ButtonStyleType.Standard;
				switch (sect)
				{
					case Section.Header:
					case Section.AboveTracker:
					case Section.BelowTracker:
					case Section.Footer:
						Cursor = Cursors.Hand;
						break;
					case Section.Tracker:
					case Section.Tracker2:
						Cursor = Orientation == TrackBarOrientation.Horizontal ? Cursors.SizeWE : Cursors.SizeNS;
						break;
					default:
						Cursor = Cursors.Default;
						break;
				}
			}
		}

		private void TrackBar_MouseDown(System.Object sender, MouseEventArgs e)
		{
			// Only presses on a thumb start a drag; releases over the track are handled in
			// MouseUp.
			switch (OverSection(e.Location))
			{
				case Section.Tracker:
					TrackerState = ButtonStyleType.MouseDown;
					IsTracking = true;
					break;
				case Section.Tracker2:
					TrackerState2 = ButtonStyleType.MouseDown;
					IsTracking2 = true;
					break;
			}
		}

		private void TrackBar_MouseUp(System.Object sender, MouseEventArgs e)
		{
			// The drag flags are cleared first, so a release over the track outside a thumb steps
			// the first thumb's Value by a tenth of the range, even at the end of a drag. The step
			// never moves Value2.
			IsTracking = false;
			IsTracking2 = false;
			switch (OverSection(e.Location))
			{
				case Section.AboveTracker:
					Value += (Maximum - Minimum) / 10;
					break;
				case Section.BelowTracker:
					Value -= (Maximum - Minimum) / 10;
					break;
				case Section.Tracker:
					TrackerState = ButtonStyleType.MouseOver;
					break;
				case Section.Tracker2:
					TrackerState2 = ButtonStyleType.MouseOver;
					break;
			}
		}

		/// <summary>
		/// Guards SubscribeToEvents so each mouse handler is attached only once.
		/// </summary>
		bool EventsSubscribed = false;
		private void SubscribeToEvents()
		{
			if (EventsSubscribed)
			{
				return;
			}
			else
			{
				EventsSubscribed = true;
			}
			MouseLeave += TrackBar_MouseLeave;
			MouseMove += TrackBar_MouseMove;
			MouseDown += TrackBar_MouseDown;
			MouseUp += TrackBar_MouseUp;
		}
	}
}
