using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
	/// <summary>
	/// Themed tab control. Tabs are drawn by the control so that the captions of side tabs stay
	/// horizontal.
	/// </summary>
	public class TabControl : System.Windows.Forms.TabControl
	{
		/// <summary>
		/// While set, the selected tab cannot be changed, so a running process keeps its page.
		/// </summary>
		public bool TabChangeLock { get; set; }

		/// <summary>
		/// Horizontal alignment of the caption inside its tab.
		/// </summary>
		public StringAlignment TextAlign { get; set; } = StringAlignment.Center;

		public TabControl()
		{
			DrawMode = TabDrawMode.OwnerDrawFixed;
		}

		protected override void OnSelecting(TabControlCancelEventArgs e)
		{
			if (TabChangeLock)
				e.Cancel = true;
			base.OnSelecting(e);
		}

		protected override void OnDrawItem(DrawItemEventArgs e)
		{
			Rectangle rect = GetTabRect(e.Index);
			bool selected = (e.Index == SelectedIndex);
			Color back = selected ? AppGlobalsModule.ActiveColourTheme.BackGround : AppGlobalsModule.ActiveColourTheme.Standard.Bottom;
			Color fore = selected ? AppGlobalsModule.ActiveColourTheme.Primary : AppGlobalsModule.ActiveColourTheme.ForeGround;

			using (SolidBrush brush = new SolidBrush(back))
			{
				e.Graphics.FillRectangle(brush, rect);
			}

			// A few pixels either side keep near or far aligned text off the tab's edges.
			rect.Inflate(-4, 0);
			using (StringFormat format = new StringFormat())
			{
				format.Alignment = TextAlign;
				format.LineAlignment = StringAlignment.Center;
				using (SolidBrush brush = new SolidBrush(fore))
				{
					e.Graphics.DrawString(TabPages[e.Index].Text, Font, brush, rect, format);
				}
			}

			base.OnDrawItem(e);
		}
	}
}
