/*
 * Wizard help page whose single label, loaded from resources, fills the whole page.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToLogging : WizardPage
    {
        public pgHowToLogging()
        {
            InitializeComponent();
        }
    }
}
