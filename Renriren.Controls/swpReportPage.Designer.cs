using System.Diagnostics;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
	public partial class swpReportPage : Renriren.Controls.ServiceWizardPage
	{
		[DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
            try {
				if (disposing && components != null) {
					components.Dispose();
				}
			} finally {
				base.Dispose(disposing);
			}
		}
		
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
		[DebuggerStepThrough()]
		private void InitializeComponent()
		{
            this.tlpPage = new TableLayoutPanel();
            this.btnContinue = new Button();
            this.rptViewer = new Microsoft.Reporting.WinForms.ReportViewer();
            this.flpControls = new FlowLayoutPanel();
            this.btnNextPage = new Button();
            this.lblPages = new Label();
            this.nudPages = new NumericUpDown();
            this.btnPrevPage = new Button();
            this.pnlZoom = new Panel();
            this.imgZoom = new System.Windows.Forms.PictureBox();
            this.cmbZoom = new ComboBox();
            this.pnlExport = new Panel();
            this.btnExport = new Button();
            this.btnPrint = new Button();
            this.btnPageSetup = new Button();

            this.tlpPage.SuspendLayout();
            this.flpControls.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudPages).BeginInit();
            this.pnlZoom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.imgZoom).BeginInit();
            this.pnlExport.SuspendLayout();
            this.SuspendLayout();
            
            //tlpPage
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100));
            this.tlpPage.Controls.Add(this.flpControls, 0, 0);
            this.tlpPage.Controls.Add(this.btnContinue, 0, 2);
            this.tlpPage.Controls.Add(this.rptViewer, 0, 1);
            this.tlpPage.Dock = DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 3;
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 100));
            this.tlpPage.RowStyles.Add(new RowStyle());
            this.tlpPage.Size = new System.Drawing.Size(663, 554);
            this.tlpPage.TabIndex = 0;
            
            //btnContinue
            this.btnContinue.Anchor = AnchorStyles.Top;
            this.btnContinue.Flash = true;
            this.btnContinue.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnContinue.Identifier = "Finish";
            this.btnContinue.Image = null;
            this.btnContinue.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnContinue.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnContinue.Location = new System.Drawing.Point(275, 517);
            this.btnContinue.Name = "btnContinue";
            this.btnContinue.PadAutosizeWidth = 5;
            this.btnContinue.Size = new System.Drawing.Size(113, 34);
            this.btnContinue.TabIndex = 2;
            this.btnContinue.Text = "[Finish]";
            this.btnContinue.MinimumAutosizeWidth = 20;
            this.btnContinue.BackColor = System.Drawing.Color.Transparent;
            this.btnContinue.AutosizeWidthOnText = false;
            this.btnContinue.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnContinue.MenuStyle = false;
            this.btnContinue.Prefix = null;
            this.btnContinue.Selected = false;
            this.btnContinue.Suffix = null;
            this.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            
            //flpControls
            this.flpControls.AutoSize = true;
            this.flpControls.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            this.flpControls.Controls.Add(this.btnNextPage);
            this.flpControls.Controls.Add(this.lblPages);
            this.flpControls.Controls.Add(this.nudPages);
            this.flpControls.Controls.Add(this.btnPrevPage);
            this.flpControls.Controls.Add(this.pnlZoom);
            this.flpControls.Controls.Add(this.pnlExport);
            this.flpControls.Dock = DockStyle.Fill;
            this.flpControls.FlowDirection = FlowDirection.RightToLeft;
            this.flpControls.Location = new System.Drawing.Point(0, 0);
            this.flpControls.Margin = new Padding(0);
            this.flpControls.Name = "flpControls";
            this.flpControls.Size = new System.Drawing.Size(663, 40);
            this.flpControls.TabIndex = 4;
            
            //btnNextPage
            this.btnNextPage.Anchor = AnchorStyles.None;
            this.btnNextPage.Flash = false;
            this.btnNextPage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnNextPage.Identifier = null;
            this.btnNextPage.Image = null;
            this.btnNextPage.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnNextPage.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnNextPage.Location = new System.Drawing.Point(636, 8);
            this.btnNextPage.Name = "btnNextPage";
            this.btnNextPage.PadAutosizeWidth = 5;
            this.btnNextPage.Size = new System.Drawing.Size(24, 24);
            this.btnNextPage.TabIndex = 4;
            this.btnNextPage.MinimumAutosizeWidth = 20;
            this.btnNextPage.BackColor = System.Drawing.Color.Transparent;
            this.btnNextPage.AutosizeWidthOnText = false;
            this.btnNextPage.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnNextPage.MenuStyle = false;
            this.btnNextPage.Prefix = null;
            this.btnNextPage.Selected = false;
            this.btnNextPage.Suffix = null;
            this.btnNextPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            
            //lblPages
            this.lblPages.Anchor = AnchorStyles.None;
            this.lblPages.AutoSize = true;
            this.lblPages.Identifier = null;
            this.lblPages.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPages.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPages.Location = new System.Drawing.Point(608, 13);
            this.lblPages.Name = "lblPages";
            this.lblPages.OverrideColor = true;
            this.lblPages.Prefix = null;
            this.lblPages.Size = new System.Drawing.Size(22, 13);
            this.lblPages.Suffix = null;
            this.lblPages.TabIndex = 7;
            this.lblPages.Text = "/ X";
            
            //nudPages
            this.nudPages.Anchor = AnchorStyles.None;
            this.nudPages.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudPages.BorderStyle = BorderStyle.FixedSingle;
            this.nudPages.ForeColor = System.Drawing.Color.Black;
            this.nudPages.InError = false;
            this.nudPages.IsChanged = false;
            this.nudPages.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudPages.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudPages.Location = new System.Drawing.Point(563, 10);
            this.nudPages.Maximum = new decimal(new int[] {1, 0, 0, 0});
            this.nudPages.Minimum = new decimal(new int[] {1, 0, 0, 0});
            this.nudPages.Name = "nudPages";
            this.nudPages.Size = new System.Drawing.Size(39, 20);
            this.nudPages.TabIndex = 6;
            this.nudPages.UnitString = "";
            this.nudPages.Value = new decimal(new int[] {1, 0, 0, 0});
            
            //btnPrevPage
            this.btnPrevPage.Anchor = AnchorStyles.None;
            this.btnPrevPage.Flash = false;
            this.btnPrevPage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPrevPage.Identifier = null;
            this.btnPrevPage.Image = null;
            this.btnPrevPage.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPrevPage.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPrevPage.Location = new System.Drawing.Point(533, 8);
            this.btnPrevPage.Name = "btnPrevPage";
            this.btnPrevPage.PadAutosizeWidth = 5;
            this.btnPrevPage.Size = new System.Drawing.Size(24, 24);
            this.btnPrevPage.TabIndex = 5;
            this.btnPrevPage.MinimumAutosizeWidth = 20;
            this.btnPrevPage.BackColor = System.Drawing.Color.Transparent;
            this.btnPrevPage.AutosizeWidthOnText = false;
            this.btnPrevPage.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPrevPage.MenuStyle = false;
            this.btnPrevPage.Prefix = null;
            this.btnPrevPage.Selected = false;
            this.btnPrevPage.Suffix = null;
            this.btnPrevPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            
            //pnlZoom
            this.pnlZoom.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            this.pnlZoom.BorderBottom = false;
            this.pnlZoom.BorderLeft = false;
            this.pnlZoom.BorderRight = true;
            this.pnlZoom.BorderTop = false;
            this.pnlZoom.Controls.Add(this.imgZoom);
            this.pnlZoom.Controls.Add(this.cmbZoom);
            this.pnlZoom.Highlight = false;
            this.pnlZoom.Location = new System.Drawing.Point(386, 3);
            this.pnlZoom.Name = "pnlZoom";
            this.pnlZoom.Size = new System.Drawing.Size(141, 34);
            this.pnlZoom.TabIndex = 10;
            
            //imgZoom
            this.imgZoom.Location = new System.Drawing.Point(2, 2);
            this.imgZoom.Name = "imgZoom";
            this.imgZoom.Size = new System.Drawing.Size(30, 30);
            this.imgZoom.TabIndex = 8;
            this.imgZoom.TabStop = false;
            
            //cmbZoom
            this.cmbZoom.DrawMode = DrawMode.OwnerDrawFixed;
            this.cmbZoom.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cmbZoom.FormattingEnabled = true;
            this.cmbZoom.IsChanged = false;
            this.cmbZoom.LicenseAction = LicenseManager.LicenseAction.None;
            this.cmbZoom.LicenseType = LicenseManager.LicenseType.Standard;
            this.cmbZoom.Location = new System.Drawing.Point(38, 6);
            this.cmbZoom.Name = "cmbZoom";
            this.cmbZoom.Size = new System.Drawing.Size(97, 21);
            this.cmbZoom.TabIndex = 3;
            this.cmbZoom.TextInputIsAllowed = false;
            
            //pnlExport
            this.pnlExport.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            this.pnlExport.BorderBottom = false;
            this.pnlExport.BorderLeft = false;
            this.pnlExport.BorderRight = true;
            this.pnlExport.BorderTop = false;
            this.pnlExport.Controls.Add(this.btnExport);
            this.pnlExport.Controls.Add(this.btnPrint);
            this.pnlExport.Controls.Add(this.btnPageSetup);
            this.pnlExport.Highlight = false;
            this.pnlExport.Location = new System.Drawing.Point(266, 3);
            this.pnlExport.Name = "pnlExport";
            this.pnlExport.Size = new System.Drawing.Size(114, 34);
            this.pnlExport.TabIndex = 9;
            
            //btnExport
            this.btnExport.Flash = false;
            this.btnExport.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnExport.Identifier = null;
            this.btnExport.Image = null;
            this.btnExport.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnExport.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnExport.Location = new System.Drawing.Point(37, 0);
            this.btnExport.Name = "btnExport";
            this.btnExport.PadAutosizeWidth = 5;
            this.btnExport.Size = new System.Drawing.Size(34, 34);
            this.btnExport.TabIndex = 2;
            this.btnExport.MinimumAutosizeWidth = 20;
            this.btnExport.BackColor = System.Drawing.Color.Transparent;
            this.btnExport.AutosizeWidthOnText = false;
            this.btnExport.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnExport.MenuStyle = false;
            this.btnExport.Prefix = null;
            this.btnExport.Selected = false;
            this.btnExport.Suffix = null;
            this.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            
            //btnPrint
            this.btnPrint.Flash = false;
            this.btnPrint.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPrint.Identifier = null;
            this.btnPrint.Image = null;
            this.btnPrint.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPrint.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPrint.Location = new System.Drawing.Point(0, 0);
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.PadAutosizeWidth = 5;
            this.btnPrint.Size = new System.Drawing.Size(34, 34);
            this.btnPrint.TabIndex = 1;
            this.btnPrint.MinimumAutosizeWidth = 20;
            this.btnPrint.BackColor = System.Drawing.Color.Transparent;
            this.btnPrint.AutosizeWidthOnText = false;
            this.btnPrint.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPrint.MenuStyle = false;
            this.btnPrint.Prefix = null;
            this.btnPrint.Selected = false;
            this.btnPrint.Suffix = null;
            this.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            
            //btnPageSetup
            this.btnPageSetup.Flash = false;
            this.btnPageSetup.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPageSetup.Identifier = null;
            this.btnPageSetup.Image = null;
            this.btnPageSetup.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPageSetup.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPageSetup.Location = new System.Drawing.Point(75, 0);
            this.btnPageSetup.Name = "btnPageSetup";
            this.btnPageSetup.PadAutosizeWidth = 5;
            this.btnPageSetup.Size = new System.Drawing.Size(34, 34);
            this.btnPageSetup.TabIndex = 11;
            this.btnPageSetup.MinimumAutosizeWidth = 20;
            this.btnPageSetup.BackColor = System.Drawing.Color.Transparent;
            this.btnPageSetup.AutosizeWidthOnText = false;
            this.btnPageSetup.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPageSetup.MenuStyle = false;
            this.btnPageSetup.Prefix = null;
            this.btnPageSetup.Selected = false;
            this.btnPageSetup.Suffix = null;
            this.btnPageSetup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;

			//rptViewer
			this.rptViewer.Dock = DockStyle.Fill;
			this.rptViewer.LocalReport.ReportEmbeddedResource = "Renriren.Controls.rptMaster.rdlc";
			this.rptViewer.Location = new System.Drawing.Point(3, 43);
			this.rptViewer.Name = "rptViewer";
			this.rptViewer.ShowBackButton = false;
			this.rptViewer.ShowContextMenu = false;
			this.rptViewer.ShowDocumentMapButton = false;
			this.rptViewer.ShowExportButton = false;
			this.rptViewer.ShowFindControls = false;
			this.rptViewer.ShowPageNavigationControls = false;
			this.rptViewer.ShowPrintButton = false;
			this.rptViewer.ShowPromptAreaButton = false;
			this.rptViewer.ShowRefreshButton = false;
			this.rptViewer.ShowStopButton = false;
			this.rptViewer.ShowToolBar = false;
			this.rptViewer.ShowZoomControl = false;
			this.rptViewer.Size = new System.Drawing.Size(657, 468);
			this.rptViewer.TabIndex = 3;

            //Me
            this.AutoScaleMode = AutoScaleMode.None;
            this.Controls.Add(this.tlpPage);
            this.Name = "swpReportPage";
            this.Size = new System.Drawing.Size(663, 554);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.flpControls.ResumeLayout(false);
            this.flpControls.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudPages).EndInit();
            this.pnlZoom.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.imgZoom).EndInit();
            this.pnlExport.ResumeLayout(false);
            this.ResumeLayout(false);
            this.btnContinue.Click += this.btnContinue_Click;
            this.rptViewer.RenderingBegin += this.rptViewer_RenderingBegin;
            this.rptViewer.RenderingComplete += this.rptViewer_RenderingComplete;
            this.btnPrint.Click += this.btnPrint_Click;
            this.btnExport.Click += this.btnExport_Click;
            this.cmbZoom.SelectedIndexChanged += this.cmbZoom_SelectedIndexChanged;
            this.btnPrevPage.Click += this.btnPrevPage_Click;
            this.btnNextPage.Click += this.btnNextPage_Click;
            this.nudPages.ValueChanged += this.nudPages_ValueChanged;
            this.btnPageSetup.Click += this.btnPageSetup_Click;
            this.imgZoom.MouseEnter += this.imgZoom_MouseEnter;
            this.imgZoom.MouseLeave += this.imgZoom_MouseLeave;
            this.imgZoom.Click += this.imgZoom_Click;
        }
        internal TableLayoutPanel tlpPage;
        internal Button btnContinue;
        internal Microsoft.Reporting.WinForms.ReportViewer rptViewer;
        internal FlowLayoutPanel flpControls;
        internal Button btnNextPage;
        internal Label lblPages;
        internal NumericUpDown nudPages;
        internal Button btnPrevPage;
        internal Panel pnlZoom;
        internal System.Windows.Forms.PictureBox imgZoom;
        internal ComboBox cmbZoom;
        internal Panel pnlExport;
        internal Button btnExport;
        internal Button btnPrint;
        internal Button btnPageSetup;

    }
}
