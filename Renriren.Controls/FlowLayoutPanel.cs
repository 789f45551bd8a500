/*
 * Flow layout panel that only turns on double buffering to reduce flicker.
 */
using System.Windows.Forms;
using Renriren.Device;
using System.Drawing.Drawing2D;

namespace Renriren.Controls
{
	public partial class FlowLayoutPanel : System.Windows.Forms.FlowLayoutPanel
	{
		public FlowLayoutPanel()
		{
            this.DoubleBuffered = true;
        }


	}

}
