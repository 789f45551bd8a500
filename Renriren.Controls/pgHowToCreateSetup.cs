/*
 * Wizard help page explaining how to create or open a setup, with a picture between two text rows.
 */
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToCreateSetup : WizardPage
    {
        public pgHowToCreateSetup()
        {
            InitializeComponent();
        }
    }
}
