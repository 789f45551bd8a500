using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class pgHowToRegister : WizardPage
    {
        /// <summary>
        /// A text page of the first-run tutorial: the text row fills the page above the prompt row.
        /// </summary>
        public pgHowToRegister()
        {
            InitializeComponent();
        }
    }
}
