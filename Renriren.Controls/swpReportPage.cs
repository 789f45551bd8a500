/*
 * Shows a report in an embedded ReportViewer as a wizard page, with its own toolbar for zoom, page
 * navigation, print, page setup and PDF export. Init fills the zoom list, resets the page
 * controls, creates the ReportHandler once and passes it the wizard's report info. The viewer's
 * rendering events then disable the toolbar while a render runs and, on completion, fit the page
 * spinner to the report's page count. The IsInit flag is shared state: while it is true, the zoom,
 * page and render-complete handlers return early, so changes the code makes to the controls are
 * not fed back into the viewer.
 */
using Renriren.Controls.My_Project;
using Microsoft.Reporting.WinForms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated]
    public partial class swpReportPage : ServiceWizardPage
    {

        #region Members

        /// <summary>
        /// Created on the first Init only and reused on later calls, always bound to rptViewer.
        /// </summary>
        private ReportHandler Handler;

        #endregion

        #region Constructor

        public swpReportPage(ServiceWizard wzd) : base(wzd)
        {
            this.InitializeComponent();
        }

        #endregion

        #region Instance

        bool IsInit = true;

        #endregion

        #region Public Methods

        public override void Init()
        {
            // Raised before the controls are reset, so setting SelectedIndex to 0 and Value to 1
            // below does not change the viewer's zoom or page.
            IsInit = true;
            base.Init();

            //Setup colours
            btnPrint.Image = AppGlobalsModule.DarkImage(Resources.ic_print_black_18dp);
            btnExport.Image = AppGlobalsModule.DarkImage(Resources.ic_picture_as_pdf_black_18dp);
            imgZoom.Image = AppGlobalsModule.DarkImage(Resources.ic_zoom_in_black_18dp);
            btnPrevPage.Image = AppGlobalsModule.DarkImage(Resources.ic_arrow_back_black_18dp);
            btnNextPage.Image = AppGlobalsModule.DarkImage(Resources.ic_arrow_forward_black_18dp);
            btnPageSetup.Image = AppGlobalsModule.DarkImage(Resources.ic_settings_overscan_black_18dp);

            //Setup controls
            cmbZoom.Items.Clear();
            cmbZoom.Items.Add(AppGlobalsModule.LoadStr("FullPage"));
            cmbZoom.Items.Add(AppGlobalsModule.LoadStr("PageWidth"));
            cmbZoom.Items.Add("50%");
            cmbZoom.Items.Add("75%");
            cmbZoom.Items.Add("100%");
            cmbZoom.Items.Add("150%");
            cmbZoom.Items.Add("200%");
            cmbZoom.Items.Add("250%");

            lblPages.Text = "/ 1";
            cmbZoom.SelectedIndex = 0;
            nudPages.Value = (decimal)1;
            btnPrevPage.Enabled = false;
            flpControls.Enabled = false;

            if (Handler == null) {
                Handler = new ReportHandler(rptViewer);
            }

            //Load report
            IsInit = false;
            flpControls.Enabled = false;
            // IsInit was cleared just before this call, so the RenderingComplete that follows the
            // load is allowed to update the page controls; until then the toolbar stays disabled.
            Handler.SetReport(Wizard.Data.ReportInfo);
        }

        #endregion

        #region Event - Buttons

        private void btnContinue_Click(object sender, EventArgs e)
        {
            OnNextPage();
        }

        private void rptViewer_RenderingBegin(object sender, System.ComponentModel.CancelEventArgs e)
        {
            flpControls.Enabled = false; 
        }

        private void rptViewer_RenderingComplete(object sender, RenderingCompleteEventArgs e)
        {
            if (IsInit) {
                return;
            }

            // Set while the spinner is updated so that assigning Maximum and Value does not run
            // nudPages_ValueChanged and move the viewer's CurrentPage.
            IsInit = true;

            // Clamped to at least 1 so the maximum never drops below the spinner's minimum of 1; a
            // count of 0 gives a label of "/ 1" with both arrows disabled.
            int TotalPages = rptViewer.GetTotalPages() < 1 ? 1 : rptViewer.GetTotalPages();
            flpControls.Enabled = true;
            nudPages.Maximum = TotalPages;
            // Keeps the current page in range, e.g. CurrentPage 7 with 5 total pages gives 5.
            nudPages.Value = (decimal)Math.Max(1, Math.Min(rptViewer.CurrentPage, TotalPages));
            lblPages.Text = "/ " + TotalPages.ToString();
            btnPrevPage.Enabled = nudPages.Value > 1;
            btnNextPage.Enabled = nudPages.Value < TotalPages;
            flpControls.Enabled = true;

            IsInit = false;
        }

        private void btnPrint_Click(object sender, EventArgs e)
        {
            rptViewer.PrintDialog();
        }

        private void btnExport_Click(object sender, EventArgs e)
        {
            RenderingExtension PDF = null;

            //Retrieve the PDF rendering extension
            foreach (RenderingExtension r in rptViewer.LocalReport.ListRenderingExtensions()) {
                if (r.Name == "PDF") {
                    PDF = r;
                    break;
                }
            }
            rptViewer.ExportDialog(PDF);
        }

        #endregion

        #region Event - Zoom/Pages

        private void cmbZoom_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IsInit) {
                return;
            }

            // Indexes follow the order of the items added in Init: 0 full page, 1 page width, 2 to
            // 7 the percentages 50 to 250.
            switch (cmbZoom.SelectedIndex) {
                case 0:
                    rptViewer.ZoomMode = ZoomMode.FullPage;
                    break;
                case 1:
                    rptViewer.ZoomMode = ZoomMode.PageWidth;
                    break;
                case 2:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 50;
                    break;
                case 3:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 75;
                    break;
                case 4:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 100;
                    break;
                case 5:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 150;
                    break;
                case 6:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 200;
                    break;
                case 7:
                    rptViewer.ZoomMode = ZoomMode.Percent;
                    rptViewer.ZoomPercent = 250;
                    break;
            }
        }

        private void btnPrevPage_Click(object sender, EventArgs e)
        {
            if (IsInit) {
                return;
            }

            if (nudPages.Value > 1) {
                // The buttons only edit the spinner; the ValueChanged handler it raises moves the
                // viewer and updates the arrow states.
                nudPages.Value -= 1;
            }
        }

        private void btnNextPage_Click(object sender, EventArgs e)
        {
            if (IsInit) {
                return;
            }

            // Bounded by the viewer's live page count rather than by nudPages.Maximum.
            if (nudPages.Value < rptViewer.GetTotalPages())
            {
                nudPages.Value += 1;
            }
        }

        private void nudPages_ValueChanged(object sender, EventArgs e)
        {
            if (IsInit) {
                return;
            }

            // The spinner holds a decimal, so it is converted to the int page number the viewer
            // takes.
            rptViewer.CurrentPage = Convert.ToInt32(nudPages.Value);
            btnPrevPage.Enabled = nudPages.Value > 1;
            btnNextPage.Enabled = nudPages.Value < rptViewer.GetTotalPages();
        }

        private void btnPageSetup_Click(object sender, EventArgs e)
        {
            rptViewer.PageSetupDialog();
        }

        private void imgZoom_MouseEnter(object sender, EventArgs e)
        {
            Cursor = Cursors.Hand;
        }

        private void imgZoom_MouseLeave(object sender, EventArgs e)
        {
            Cursor = Cursors.Default;
        }

        private void imgZoom_Click(object sender, EventArgs e)
        {
            // Opens the zoom list when the icon is clicked; the hand cursor set on mouse enter
            // shows that the icon can be clicked.
            cmbZoom.DroppedDown = true;
        }

        #endregion

    }
}
