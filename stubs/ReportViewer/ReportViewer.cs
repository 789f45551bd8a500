// Stands in for Microsoft.Reporting.WinForms (the ReportViewer control), which no registry
// serves. A plain control: it shows the current page of the report's text lines in a read-only
// text box, and prints those pages.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

namespace Microsoft.Reporting.WinForms
{
    public class ReportViewer : UserControl
    {
        private const float BaseFontSize = 10f;

        private readonly TextBox txtPage;
        private List<List<string>> pages = new List<List<string>>();
        private int currentPage;
        private ZoomMode zoomMode = ZoomMode.Percent;
        private int zoomPercent = 100;
        private DisplayMode displayMode;
        private PageSettings pageSettings;
        private int printPage;

        public ReportViewer()
        {
            LocalReport = new LocalReport();
            txtPage = new TextBox();
            txtPage.Multiline = true;
            txtPage.ReadOnly = true;
            txtPage.WordWrap = false;
            txtPage.ScrollBars = ScrollBars.Both;
            // Not a tab stop, so focus never selects the whole page.
            txtPage.TabStop = false;
            txtPage.BackColor = SystemColors.Window;
            txtPage.Dock = DockStyle.Fill;
            Controls.Add(txtPage);
            ApplyZoom();
        }

        /// <summary>
        /// Raised before each render; setting Cancel stops it.
        /// </summary>
        public event CancelEventHandler RenderingBegin;

        public event RenderingCompleteEventHandler RenderingComplete;

        public LocalReport LocalReport { get; private set; }

        // The toolbar and its parts: this viewer has none, so these are stored only.
        public bool ShowBackButton { get; set; }
        public bool ShowContextMenu { get; set; }
        public bool ShowDocumentMapButton { get; set; }
        public bool ShowExportButton { get; set; }
        public bool ShowFindControls { get; set; }
        public bool ShowPageNavigationControls { get; set; }
        public bool ShowPrintButton { get; set; }
        public bool ShowPromptAreaButton { get; set; }
        public bool ShowRefreshButton { get; set; }
        public bool ShowStopButton { get; set; }
        public bool ShowToolBar { get; set; }
        public bool ShowZoomControl { get; set; }

        /// <summary>
        /// The page shown, from 1 to GetTotalPages().
        /// </summary>
        public int CurrentPage
        {
            get { return currentPage; }
            set
            {
                currentPage = value;
                ShowPage();
            }
        }

        public ZoomMode ZoomMode
        {
            get { return zoomMode; }
            set
            {
                zoomMode = value;
                ApplyZoom();
            }
        }

        /// <summary>
        /// The text size in percent of its normal size, used when ZoomMode is Percent.
        /// </summary>
        public int ZoomPercent
        {
            get { return zoomPercent; }
            set
            {
                zoomPercent = value;
                ApplyZoom();
            }
        }

        /// <summary>
        /// Pages of the last render; 0 before the first render and after Clear.
        /// </summary>
        public int GetTotalPages()
        {
            return pages.Count;
        }

        /// <summary>
        /// Stored only: the text is always shown page by page.
        /// </summary>
        public void SetDisplayMode(DisplayMode mode)
        {
            displayMode = mode;
        }

        /// <summary>
        /// The page settings the print and page-setup dialogs start from.
        /// </summary>
        public void SetPageSettings(PageSettings pageSettings)
        {
            this.pageSettings = pageSettings;
        }

        /// <summary>
        /// Processes the report again and shows its first page.
        /// </summary>
        public void RefreshReport()
        {
            CancelEventArgs begin = new CancelEventArgs();
            RenderingBegin?.Invoke(this, begin);
            if (begin.Cancel)
                return;
            pages = LocalReport.GetPages();
            currentPage = 1;
            ShowPage();
            RenderingComplete?.Invoke(this, new RenderingCompleteEventArgs());
        }

        /// <summary>
        /// Empties the viewer until the next RefreshReport.
        /// </summary>
        public void Clear()
        {
            pages = new List<List<string>>();
            currentPage = 0;
            ShowPage();
        }

        public DialogResult PageSetupDialog()
        {
            using (PageSetupDialog dialog = new PageSetupDialog())
            {
                dialog.PageSettings = GetPageSettings();
                return dialog.ShowDialog(this);
            }
        }

        /// <summary>
        /// Prints the pages of the last render, one printed page each.
        /// </summary>
        public DialogResult PrintDialog()
        {
            using (PrintDocument document = new PrintDocument())
            using (PrintDialog dialog = new PrintDialog())
            {
                document.DocumentName = LocalReport.DisplayName;
                document.DefaultPageSettings = GetPageSettings();
                document.BeginPrint += (sender, e) => printPage = 0;
                document.PrintPage += Document_PrintPage;
                dialog.Document = document;
                DialogResult result = dialog.ShowDialog(this);
                if (result == DialogResult.OK)
                    document.Print();
                return result;
            }
        }

        /// <summary>
        /// Asks for a file name and writes the report to it in the given format.
        /// </summary>
        public DialogResult ExportDialog(RenderingExtension extension)
        {
            using (SaveFileDialog dialog = new SaveFileDialog())
            {
                dialog.Filter = extension.Name + " (*.pdf)|*.pdf";
                dialog.DefaultExt = "pdf";
                dialog.FileName = LocalReport.DisplayName;
                DialogResult result = dialog.ShowDialog(this);
                if (result == DialogResult.OK)
                    File.WriteAllBytes(dialog.FileName, LocalReport.Render(extension.Name));
                return result;
            }
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            ApplyZoom();
        }

        private PageSettings GetPageSettings()
        {
            if (pageSettings == null)
                pageSettings = new PrintDocument().DefaultPageSettings;
            return pageSettings;
        }

        private void ShowPage()
        {
            if (currentPage < 1 || currentPage > pages.Count)
                txtPage.Text = "";
            else
                txtPage.Text = string.Join(Environment.NewLine, pages[currentPage - 1]);
        }

        /// <summary>
        /// Percent scales the normal text size; FullPage fits a page's lines in the height;
        /// PageWidth fits a full line in the width.
        /// </summary>
        private void ApplyZoom()
        {
            float pixels;
            switch (zoomMode)
            {
                case ZoomMode.FullPage:
                    pixels = ClientSize.Height / (LocalReport.LinesPerPage + 2f) / 1.2f;
                    break;
                case ZoomMode.PageWidth:
                    pixels = ClientSize.Width / (LocalReport.CharsPerLine + 4f) / 0.6f;
                    break;
                default:
                    pixels = BaseFontSize * 96f / 72f * zoomPercent / 100f;
                    break;
            }
            if (pixels < 1f)
                pixels = 1f;
            txtPage.Font = new Font(FontFamily.GenericMonospace, pixels, GraphicsUnit.Pixel);
        }

        private void Document_PrintPage(object sender, PrintPageEventArgs e)
        {
            using (Font font = new Font(FontFamily.GenericSansSerif, BaseFontSize))
            {
                float y = e.MarginBounds.Top;
                if (printPage < pages.Count)
                {
                    foreach (string line in pages[printPage])
                    {
                        e.Graphics.DrawString(line, font, Brushes.Black, e.MarginBounds.Left, y);
                        y += font.GetHeight(e.Graphics);
                    }
                }
                printPage++;
                e.HasMorePages = printPage < pages.Count;
            }
        }
    }
}
