/*
 * Wizard help page explaining device scanning: text, a picture, more text, then a prompt to click
 * Next.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToScan : WizardPage
    {
        public pgHowToScan()
        {
            InitializeComponent();
        }
    }
}
