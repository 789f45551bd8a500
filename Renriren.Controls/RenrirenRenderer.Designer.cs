using System.Windows.Forms;

namespace Renriren.Controls
{
    public class RenrirenRenderer : ToolStripProfessionalRenderer
    {
        public RenrirenRenderer() : base(new ColourTable())
        {
        }
        public RenrirenRenderer(ColourTable ColourTable) : base(ColourTable)
        {

        }

        protected override void OnRenderArrow(ToolStripArrowRenderEventArgs e)
        {
            e.ArrowColor = AppGlobalsModule.ActiveColourTheme.SecondaryText;
            base.OnRenderArrow(e);
        }
    }
}
