using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgFinish : WizardPage
    {
        /// <summary>
        /// Last page of the first-run tutorial; its Finish button closes the wizard.
        /// </summary>
        public pgFinish()
        {
            InitializeComponent();
        }
    }
}
