/*
 * Wizard help page; InitializeComponent fills the inherited pnlPage with one centered instruction
 * label.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToCalibrate : WizardPage
    {
        public pgHowToCalibrate()
        {
            InitializeComponent();
        }
    }
}
