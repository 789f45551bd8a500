/*
 * Wizard help page with explanatory text beside a picture held in a fixed 220-pixel column.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToUseSidebar : WizardPage
    {
        public pgHowToUseSidebar()
        {
            InitializeComponent();
        }
    }
}
