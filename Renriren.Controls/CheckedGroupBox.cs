/*
 * Puts a check box in the caption position of a group box, routes the caption text and checked
 * state through it, and forwards its CheckedChanged event.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
	public class CheckedGroupBox : GroupBox
	{

		public event System.EventHandler<System.EventArgs> CheckedChanged;
		public CheckedGroupBox()
		{
			// The group box's own caption stays empty, so only the check box text shows at the top
			// edge.
			base.Text = "";
			this.CheckBox = new CheckBox();
			this.CheckBox.Location = new System.Drawing.Point(8, 0);
			this.CheckBox.AutoSize = true;
			this.Controls.Add(this.CheckBox);
		}

		private CheckBox _CheckBox;
		public CheckBox CheckBox
		{
			// Moves the CheckedChanged subscription to the new box; the box is added to Controls
			// only in the constructor.
			set
			{
				if (_CheckBox != null)
				{
					_CheckBox.CheckedChanged -= chkBx_CheckedChanged;
				}
				_CheckBox = value;
				if (value != null)
				{
					_CheckBox.CheckedChanged += chkBx_CheckedChanged;
				}
			}
			get { return _CheckBox; }
		}

		public bool Checked
		{
			get
			{
				return this.CheckBox.Checked;
			}
			set
			{
				this.CheckBox.Checked = value;
			}
		}
		public override string Text
		{
			get
			{
				// Returns an empty string when no check box is set.
				if (this.CheckBox == null)
				{
					return "";
				}
				else
				{
					return this.CheckBox.Text;
				}
			}
			set
			{
				this.CheckBox.Text = value;
				base.Text = "";
			}
		}

		private void chkBx_CheckedChanged(object sender, System.EventArgs e)
		{
			if (this.CheckedChanged != null)
			{
				// Forwards with the check box as sender, not the group box.
				this.CheckedChanged(sender, e);
			}
		}
	}
}
