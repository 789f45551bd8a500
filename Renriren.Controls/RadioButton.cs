using System;
using System.Drawing;
using System.Windows.Forms;
using System.Windows.Forms.VisualStyles;

namespace Renriren.Controls
{
	/// <summary>
	/// Themed radio button. It is a check box drawn as a radio button, so it keeps the check box's
	/// change marking, partner label and translation; the buttons that share a GroupName clear
	/// each other.
	/// </summary>
	public class RadioButton : CheckBox
	{
		/// <summary>
		/// Where the buttons of one group are looked for.
		/// </summary>
		public enum Level
		{
			Parent
		}

		public string GroupName { get; set; }
		public Level GroupNameLevel { get; set; }

		public RadioButton()
		{
			// A click sets the button but never clears it, so the check box's toggling is off.
			AutoCheck = false;
		}

		protected override void OnClick(EventArgs e)
		{
			Checked = true;
			base.OnClick(e);
		}

		protected override void OnCheckedChanged(EventArgs e)
		{
			if (Checked && Parent != null)
			{
				// Parent is the only group level, so the group is the button's siblings.
				foreach (Control c in Parent.Controls)
				{
					RadioButton rad = c as RadioButton;
					if (rad != null && rad != this && rad.GroupName == GroupName)
						rad.Checked = false;
				}
			}
			base.OnCheckedChanged(e);
		}

		/// <summary>
		/// The check box paints first; its square glyph is then covered by a round one.
		/// </summary>
		protected override void OnPaint(PaintEventArgs pevent)
		{
			base.OnPaint(pevent);
			Size glyph = RadioButtonRenderer.GetGlyphSize(pevent.Graphics, RadioButtonState.UncheckedNormal);
			Point pt = new Point(Padding.Left, (Height - glyph.Height) / 2);
			using (SolidBrush brush = new SolidBrush(BackColor))
			{
				pevent.Graphics.FillRectangle(brush, new Rectangle(pt.X, 0, glyph.Width + 1, Height));
			}
			RadioButtonState state;
			if (!Enabled)
				state = Checked ? RadioButtonState.CheckedDisabled : RadioButtonState.UncheckedDisabled;
			else
				state = Checked ? RadioButtonState.CheckedNormal : RadioButtonState.UncheckedNormal;
			RadioButtonRenderer.DrawRadioButton(pevent.Graphics, pt, state);
			if (IsChanged)
			{
				using (Pen p = new Pen(AppGlobalsModule.ActiveColourTheme.MouseOver.Bottom, 2.0f))
				{
					pevent.Graphics.DrawEllipse(p, new Rectangle(pt.X + 1, pt.Y + 1, glyph.Width - 2, glyph.Height - 2));
				}
			}
		}
	}
}
