/*
 * Wizard help page explaining the Configuration page and the save-changes button, using labels and
 * pictures.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToConfigure : WizardPage
    {
        public pgHowToConfigure()
        {
            // Builds a five-row, two-column table where the save-button picture and its caption
            // share row three.
            InitializeComponent();
        }
    }
}
