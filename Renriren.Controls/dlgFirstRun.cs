/*
 * Builds the first-run wizard by filling the inherited Pages list in InitPages with eleven page
 * objects: a welcome page, nine how-to pages and a finish page. The dialog's header image is also
 * set there.
 */
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Renriren.Device;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    public partial class dlgFirstRun : WizardDialog
    {
        public dlgFirstRun()
        {
            InitializeComponent();
        }
        protected override void InitPages()
        {
            // The header icon is the school resource after it has been passed through DarkImage.
            Image = AppGlobalsModule.DarkImage(Resources.ic_school_black_18dp);
            // The order of these Add calls sets each page's position in Pages, with welcome first
            // and finish last.
            Pages.Add(new pgWelcome());
            Pages.Add(new pgHowToRegister());
            Pages.Add(new pgHowToScan());
            Pages.Add(new pgHowToCreateSetup());
            Pages.Add(new pgHowToUseSidebar());
            Pages.Add(new pgHowToSummary());
            Pages.Add(new pgHowToConfigure());
            Pages.Add(new pgHowToCalibrate());
            Pages.Add(new pgHowToLogging());
            Pages.Add(new pgHowToReporting());
            Pages.Add(new pgFinish());
        }
    }
}
