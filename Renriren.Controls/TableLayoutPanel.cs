/*
 * Subclasses the WinForms table layout panel to turn on double buffering, and reports and stores a
 * transparent background whatever colour is assigned.
 */
using System.Windows.Forms;
using System.Drawing;

namespace Renriren.Controls
{
	public class TableLayoutPanel : System.Windows.Forms.TableLayoutPanel
	{
		public TableLayoutPanel() : base()
		{
			DoubleBuffered = true;
		}

		public override System.Drawing.Color BackColor
		{
			get
			{
				return Color.Transparent;
			}
			set
			{
				base.BackColor = Color.Transparent;
			}
		}
	}
}
