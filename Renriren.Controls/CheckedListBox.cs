/*
 * Standard checked list box with double buffering switched on.
 */
namespace Renriren.Controls
{
	public class CheckedListBox : System.Windows.Forms.CheckedListBox
	{
		public CheckedListBox()
		{
			this.DoubleBuffered = true;
		}
	}
}
