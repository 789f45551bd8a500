/*
 * Semi-transparent, topmost legend dialog positioned relative to the main form.
 */
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class dlgLegend
    {
        public dlgLegend()
        {
            InitializeComponent();
            // Set after InitializeComponent so it overrides the designer's false value.
            HideCloseButton = true;
        }
        protected override void SetPosition()
        {
            // A main form at (100, 50) places the dialog at (650, 130).
            DesktopLocation = new Point(AppGlobalsModule.MainForm.Left + 550, AppGlobalsModule.MainForm.Top + 80);
        }

    }
}
