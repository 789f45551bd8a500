using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Reporting.WinForms;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing;

namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgReports : Renriren.Controls.Page
    {

        // Controls
        internal GroupBox grpFilters;
        internal GroupBox grpSelect;
        internal System.Windows.Forms.TableLayoutPanel tlpFilters;
        internal ListViewExColumn colType;
        internal ListViewExColumn colSerial;
        internal ListViewExColumn colReport;
        internal ListViewExColumn colDate;
        internal CheckBox chkActive;
        internal ComboBox cmbDevice;
        internal Label lblDevice;
        internal Label lblReport;
        internal ListViewExColumn ListViewExColumn1;
        internal ListViewExColumn ListViewExColumn2;
        internal ListViewExColumn ListViewExColumn3;
        internal ListViewExColumn ListViewExColumn4;
        internal ListViewExColumn ListViewExColumn5;
        internal System.Windows.Forms.SplitContainer spltReports;
        internal Button btnGenerate;
        internal Label lblTo;
        internal Label lblFrom;
        internal Label lblDate;
        internal Label lblFilter;
        internal Button btnExport;
        internal Button btnPrint;
        internal ComboBox cmbZoom;
        internal Panel pnlReportControls;
        internal System.Windows.Forms.FlowLayoutPanel flpControls;
        internal Button btnNextPage;
        internal Label lblPages;
        internal NumericUpDown nudPages;
        internal Button btnPrevPage;
        internal System.Windows.Forms.PictureBox imgZoom;
        internal System.Windows.Forms.TableLayoutPanel tlpReport;
        internal Panel pnlZoom;
        internal Panel pnlExport;
        internal Button btnPageSetup;
        protected internal Button btnRead;
        protected internal ProgressBar prgRead;
        internal Button btnCustomer;
        protected internal ListViewEx lvwReports;
        protected internal TextBox txtSerial;
        protected internal DateTimePicker dtpFrom;
        protected internal DateTimePicker dtpTo;
        protected internal ComboBox cmbReport;
        protected internal Label lblSerial;

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //UserControl overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.spltReports = new System.Windows.Forms.SplitContainer();
            this.grpSelect = new Renriren.Controls.GroupBox();
            this.lvwReports = new Renriren.Controls.ListViewEx();
            this.grpFilters = new Renriren.Controls.GroupBox();
            this.tlpFilters = new System.Windows.Forms.TableLayoutPanel();
            this.txtSerial = new Renriren.Controls.TextBox();
            this.lblFilter = new Renriren.Controls.Label();
            this.dtpTo = new Renriren.Controls.DateTimePicker();
            this.lblTo = new Renriren.Controls.Label();
            this.lblFrom = new Renriren.Controls.Label();
            this.lblDate = new Renriren.Controls.Label();
            this.chkActive = new Renriren.Controls.CheckBox();
            this.lblReport = new Renriren.Controls.Label();
            this.lblSerial = new Renriren.Controls.Label();
            this.cmbDevice = new Renriren.Controls.ComboBox();
            this.lblDevice = new Renriren.Controls.Label();
            this.cmbReport = new Renriren.Controls.ComboBox();
            this.dtpFrom = new Renriren.Controls.DateTimePicker();
            this.prgRead = new Renriren.Controls.ProgressBar();
            this.btnRead = new Renriren.Controls.Button();
            this.btnGenerate = new Renriren.Controls.Button();
            this.tlpReport = new System.Windows.Forms.TableLayoutPanel();
            this.rptViewer = new Microsoft.Reporting.WinForms.ReportViewer();
            this.pnlReportControls = new Renriren.Controls.Panel();
            this.flpControls = new System.Windows.Forms.FlowLayoutPanel();
            this.btnNextPage = new Renriren.Controls.Button();
            this.lblPages = new Renriren.Controls.Label();
            this.nudPages = new Renriren.Controls.NumericUpDown();
            this.btnPrevPage = new Renriren.Controls.Button();
            this.pnlZoom = new Renriren.Controls.Panel();
            this.imgZoom = new System.Windows.Forms.PictureBox();
            this.cmbZoom = new Renriren.Controls.ComboBox();
            this.pnlExport = new Renriren.Controls.Panel();
            this.btnCustomer = new Renriren.Controls.Button();
            this.btnPageSetup = new Renriren.Controls.Button();
            this.btnExport = new Renriren.Controls.Button();
            this.btnPrint = new Renriren.Controls.Button();
            this.colType = new Renriren.Controls.ListViewExColumn();
            this.colSerial = new Renriren.Controls.ListViewExColumn();
            this.colReport = new Renriren.Controls.ListViewExColumn();
            this.colDate = new Renriren.Controls.ListViewExColumn();
            this.ListViewExColumn1 = new Renriren.Controls.ListViewExColumn();
            this.ListViewExColumn2 = new Renriren.Controls.ListViewExColumn();
            this.ListViewExColumn3 = new Renriren.Controls.ListViewExColumn();
            this.ListViewExColumn4 = new Renriren.Controls.ListViewExColumn();
            this.ListViewExColumn5 = new Renriren.Controls.ListViewExColumn();
            this.dlgSave = new System.Windows.Forms.SaveFileDialog();
            ((System.ComponentModel.ISupportInitialize)(this.spltReports)).BeginInit();
            this.spltReports.Panel1.SuspendLayout();
            this.spltReports.Panel2.SuspendLayout();
            this.spltReports.SuspendLayout();
            this.grpSelect.SuspendLayout();
            this.grpFilters.SuspendLayout();
            this.tlpFilters.SuspendLayout();
            this.tlpReport.SuspendLayout();
            this.pnlReportControls.SuspendLayout();
            this.flpControls.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudPages)).BeginInit();
            this.pnlZoom.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imgZoom)).BeginInit();
            this.pnlExport.SuspendLayout();
            this.SuspendLayout();
            // 
            // spltReports
            // 
            this.spltReports.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spltReports.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.spltReports.Location = new System.Drawing.Point(0, 0);
            this.spltReports.Name = "spltReports";
            // 
            // spltReports.Panel1
            // 
            this.spltReports.Panel1.Controls.Add(this.grpSelect);
            this.spltReports.Panel1.Controls.Add(this.grpFilters);
            this.spltReports.Panel1.Controls.Add(this.prgRead);
            this.spltReports.Panel1.Controls.Add(this.btnRead);
            this.spltReports.Panel1.Controls.Add(this.btnGenerate);
            this.spltReports.Panel1.Padding = new System.Windows.Forms.Padding(10, 10, 0, 10);
            this.spltReports.Panel1MinSize = 150;
            // 
            // spltReports.Panel2
            // 
            this.spltReports.Panel2.Controls.Add(this.tlpReport);
            this.spltReports.Size = new System.Drawing.Size(833, 572);
            this.spltReports.SplitterDistance = 320;
            this.spltReports.TabIndex = 3;
            // 
            // grpSelect
            // 
            this.grpSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpSelect.Collapsable = false;
            this.grpSelect.Collapsed = false;
            this.grpSelect.Controls.Add(this.lvwReports);
            this.grpSelect.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpSelect.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpSelect.Identifier = "Reports";
            this.grpSelect.ListStyle = false;
            this.grpSelect.Location = new System.Drawing.Point(10, 379);
            this.grpSelect.Margin = new System.Windows.Forms.Padding(3, 3, 3, 0);
            this.grpSelect.Name = "grpSelect";
            this.grpSelect.Prefix = null;
            this.grpSelect.Suffix = null;
            this.grpSelect.Size = new System.Drawing.Size(310, 183);
            this.grpSelect.TabIndex = 2;
            this.grpSelect.TabStop = false;
            this.grpSelect.Text = "Reports";
            // 
            // lvwReports
            // 
            this.lvwReports.AllowHeaderClick = true;
            this.lvwReports.AllowSelection = true;
            this.lvwReports.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.lvwReports.AutosizeColumns = true;
            this.lvwReports.BlockSize = new System.Drawing.Size(100, 40);
            this.lvwReports.CheckBoxes = false;
            this.lvwReports.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lvwReports.Location = new System.Drawing.Point(3, 21);
            this.lvwReports.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.lvwReports.Mode = ListViewEx.ListMode.ClassicList;
            this.lvwReports.Name = "lvwReports";
            this.lvwReports.SelectedItem = null;
            this.lvwReports.Size = new System.Drawing.Size(304, 158);
            this.lvwReports.TabIndex = 0;
            this.lvwReports.UseColumns = true;
            this.lvwReports.UseGroups = false;
            this.lvwReports.SelectedItemChanged += new System.EventHandler<System.EventArgs>(this.lvwReports_SelectedItemChanged);
            // 
            // grpFilters
            // 
            this.grpFilters.AutoSize = true;
            this.grpFilters.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpFilters.Collapsable = false;
            this.grpFilters.Collapsed = false;
            this.grpFilters.Controls.Add(this.tlpFilters);
            this.grpFilters.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpFilters.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpFilters.Identifier = "Filters";
            this.grpFilters.ListStyle = false;
            this.grpFilters.Location = new System.Drawing.Point(10, 112);
            this.grpFilters.Margin = new System.Windows.Forms.Padding(10);
            this.grpFilters.Name = "grpFilters";
            this.grpFilters.Prefix = null;
            this.grpFilters.Suffix = null;
            this.grpFilters.Size = new System.Drawing.Size(310, 267);
            this.grpFilters.TabIndex = 0;
            this.grpFilters.TabStop = false;
            this.grpFilters.Text = "Filters";
            // 
            // tlpFilters
            // 
            this.tlpFilters.AutoSize = true;
            this.tlpFilters.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpFilters.ColumnCount = 3;
            this.tlpFilters.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpFilters.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpFilters.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpFilters.Controls.Add(this.txtSerial, 0, 2);
            this.tlpFilters.Controls.Add(this.lblFilter, 1, 0);
            this.tlpFilters.Controls.Add(this.dtpTo, 2, 9);
            this.tlpFilters.Controls.Add(this.lblTo, 0, 9);
            this.tlpFilters.Controls.Add(this.lblFrom, 0, 8);
            this.tlpFilters.Controls.Add(this.lblDate, 0, 7);
            this.tlpFilters.Controls.Add(this.chkActive, 0, 0);
            this.tlpFilters.Controls.Add(this.lblReport, 0, 5);
            this.tlpFilters.Controls.Add(this.lblSerial, 0, 1);
            this.tlpFilters.Controls.Add(this.cmbDevice, 0, 4);
            this.tlpFilters.Controls.Add(this.lblDevice, 0, 3);
            this.tlpFilters.Controls.Add(this.cmbReport, 0, 6);
            this.tlpFilters.Controls.Add(this.dtpFrom, 2, 8);
            this.tlpFilters.Dock = System.Windows.Forms.DockStyle.Top;
            this.tlpFilters.Location = new System.Drawing.Point(3, 22);
            this.tlpFilters.Name = "tlpFilters";
            this.tlpFilters.RowCount = 10;
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFilters.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpFilters.Size = new System.Drawing.Size(304, 242);
            this.tlpFilters.TabIndex = 0;
            // 
            // txtSerial
            // 
            this.txtSerial.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;
            this.txtSerial.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.txtSerial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tlpFilters.SetColumnSpan(this.txtSerial, 3);
            this.txtSerial.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtSerial.Identifier = null;
            this.txtSerial.IsChanged = false;
            this.txtSerial.IsError = false;
            this.txtSerial.IsReadOnly = false;
            this.txtSerial.LicenseAction = LicenseManager.LicenseAction.None;
            this.txtSerial.LicenseType = LicenseManager.LicenseType.Standard;
            this.txtSerial.Location = new System.Drawing.Point(3, 41);
            this.txtSerial.Name = "txtSerial";
            this.txtSerial.Prefix = null;
            this.txtSerial.Size = new System.Drawing.Size(298, 26);
            this.txtSerial.Suffix = null;
            this.txtSerial.TabIndex = 1;
            this.txtSerial.TextChanged += new System.EventHandler(this.txtSerial_TextChanged);
            // 
            // lblFilter
            // 
            this.lblFilter.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblFilter, 2);
            this.lblFilter.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblFilter.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblFilter.Identifier = "FilterReportsActiveDevice";
            this.lblFilter.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblFilter.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblFilter.Location = new System.Drawing.Point(24, 0);
            this.lblFilter.Name = "lblFilter";
            this.lblFilter.OverrideColor = true;
            this.lblFilter.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblFilter.Prefix = null;
            this.lblFilter.Size = new System.Drawing.Size(277, 20);
            this.lblFilter.Suffix = null;
            this.lblFilter.TabIndex = 12;
            this.lblFilter.Text = "Filter to active";
            // 
            // dtpTo
            // 
            this.dtpTo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dtpTo.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.dtpTo.IsChanged = false;
            this.dtpTo.IsReadOnly = false;
            this.dtpTo.LicenseAction = LicenseManager.LicenseAction.None;
            this.dtpTo.LicenseType = LicenseManager.LicenseType.Standard;
            this.dtpTo.Location = new System.Drawing.Point(44, 216);
            this.dtpTo.MaxDate = new System.DateTime(2038, 1, 19, 3, 14, 7, 0);
            this.dtpTo.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
            this.dtpTo.Name = "dtpTo";
            this.dtpTo.Size = new System.Drawing.Size(257, 23);
            this.dtpTo.TabIndex = 11;
            this.dtpTo.ValueChanged += new System.EventHandler(this.dtpTo_ValueChanged);
            // 
            // lblTo
            // 
            this.lblTo.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblTo, 2);
            this.lblTo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblTo.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblTo.Identifier = "To";
            this.lblTo.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblTo.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblTo.Location = new System.Drawing.Point(3, 213);
            this.lblTo.Name = "lblTo";
            this.lblTo.OverrideColor = true;
            this.lblTo.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblTo.Prefix = null;
            this.lblTo.Size = new System.Drawing.Size(35, 29);
            this.lblTo.Suffix = null;
            this.lblTo.TabIndex = 9;
            this.lblTo.Text = "To";
            this.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblFrom
            // 
            this.lblFrom.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblFrom, 2);
            this.lblFrom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblFrom.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblFrom.Identifier = "From";
            this.lblFrom.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblFrom.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblFrom.Location = new System.Drawing.Point(3, 184);
            this.lblFrom.Name = "lblFrom";
            this.lblFrom.OverrideColor = true;
            this.lblFrom.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblFrom.Prefix = null;
            this.lblFrom.Size = new System.Drawing.Size(35, 29);
            this.lblFrom.Suffix = null;
            this.lblFrom.TabIndex = 8;
            this.lblFrom.Text = "From";
            this.lblFrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblDate
            // 
            this.lblDate.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblDate, 3);
            this.lblDate.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblDate.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblDate.Identifier = "FilterDate";
            this.lblDate.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDate.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDate.Location = new System.Drawing.Point(3, 166);
            this.lblDate.Name = "lblDate";
            this.lblDate.OverrideColor = true;
            this.lblDate.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblDate.Prefix = null;
            this.lblDate.Size = new System.Drawing.Size(298, 18);
            this.lblDate.Suffix = null;
            this.lblDate.TabIndex = 7;
            this.lblDate.Text = "Filter by Date:";
            // 
            // chkActive
            // 
            this.chkActive.AutoSize = true;
            this.chkActive.Dock = System.Windows.Forms.DockStyle.Fill;
            this.chkActive.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.chkActive.Identifier = "";
            this.chkActive.IsChanged = false;
            this.chkActive.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkActive.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkActive.Location = new System.Drawing.Point(3, 3);
            this.chkActive.Name = "chkActive";
            this.chkActive.PartnerLabel = lblFilter;
            this.chkActive.Prefix = null;
            this.chkActive.Size = new System.Drawing.Size(15, 14);
            this.chkActive.Suffix = null;
            this.chkActive.TabIndex = 0;
            this.chkActive.UseVisualStyleBackColor = true;
            this.chkActive.WordWrap = false;
            this.chkActive.CheckedChanged += new System.EventHandler(this.chkActive_CheckedChanged);
            // 
            // lblReport
            // 
            this.lblReport.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblReport, 3);
            this.lblReport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblReport.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblReport.Identifier = "FilterReport";
            this.lblReport.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblReport.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblReport.Location = new System.Drawing.Point(3, 118);
            this.lblReport.Name = "lblReport";
            this.lblReport.OverrideColor = true;
            this.lblReport.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblReport.Prefix = null;
            this.lblReport.Size = new System.Drawing.Size(298, 18);
            this.lblReport.Suffix = null;
            this.lblReport.TabIndex = 3;
            this.lblReport.Text = "Filter by Report:";
            // 
            // lblSerial
            // 
            this.lblSerial.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblSerial, 3);
            this.lblSerial.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSerial.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblSerial.Identifier = "FilterSerial";
            this.lblSerial.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblSerial.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblSerial.Location = new System.Drawing.Point(3, 20);
            this.lblSerial.Name = "lblSerial";
            this.lblSerial.OverrideColor = true;
            this.lblSerial.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblSerial.Prefix = null;
            this.lblSerial.Size = new System.Drawing.Size(298, 18);
            this.lblSerial.Suffix = null;
            this.lblSerial.TabIndex = 6;
            this.lblSerial.Text = "Filter by Serial:";
            // 
            // cmbDevice
            // 
            this.tlpFilters.SetColumnSpan(this.cmbDevice, 3);
            this.cmbDevice.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cmbDevice.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbDevice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbDevice.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.cmbDevice.FormattingEnabled = true;
            this.cmbDevice.IsChanged = false;
            this.cmbDevice.LicenseAction = LicenseManager.LicenseAction.None;
            this.cmbDevice.LicenseType = LicenseManager.LicenseType.Standard;
            this.cmbDevice.Location = new System.Drawing.Point(3, 91);
            this.cmbDevice.Name = "cmbDevice";
            this.cmbDevice.Size = new System.Drawing.Size(298, 24);
            this.cmbDevice.TabIndex = 1;
            this.cmbDevice.TextInputIsAllowed = false;
            this.cmbDevice.SelectedIndexChanged += new System.EventHandler(this.cmbDevice_SelectedIndexChanged);
            // 
            // lblDevice
            // 
            this.lblDevice.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblDevice, 3);
            this.lblDevice.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblDevice.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblDevice.Identifier = "FilterDevice";
            this.lblDevice.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDevice.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDevice.Location = new System.Drawing.Point(3, 70);
            this.lblDevice.Name = "lblDevice";
            this.lblDevice.OverrideColor = true;
            this.lblDevice.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblDevice.Prefix = null;
            this.lblDevice.Size = new System.Drawing.Size(298, 18);
            this.lblDevice.Suffix = null;
            this.lblDevice.TabIndex = 2;
            this.lblDevice.Text = "Filter by Device:";
            // 
            // cmbReport
            // 
            this.tlpFilters.SetColumnSpan(this.cmbReport, 3);
            this.cmbReport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cmbReport.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbReport.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbReport.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.cmbReport.FormattingEnabled = true;
            this.cmbReport.IsChanged = false;
            this.cmbReport.LicenseAction = LicenseManager.LicenseAction.None;
            this.cmbReport.LicenseType = LicenseManager.LicenseType.Standard;
            this.cmbReport.Location = new System.Drawing.Point(3, 139);
            this.cmbReport.Name = "cmbReport";
            this.cmbReport.Size = new System.Drawing.Size(298, 24);
            this.cmbReport.TabIndex = 4;
            this.cmbReport.TextInputIsAllowed = false;
            this.cmbReport.SelectedIndexChanged += new System.EventHandler(this.cmbReport_SelectedIndexChanged);
            // 
            // dtpFrom
            // 
            this.dtpFrom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dtpFrom.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.dtpFrom.IsChanged = false;
            this.dtpFrom.IsReadOnly = false;
            this.dtpFrom.LicenseAction = LicenseManager.LicenseAction.None;
            this.dtpFrom.LicenseType = LicenseManager.LicenseType.Standard;
            this.dtpFrom.Location = new System.Drawing.Point(44, 187);
            this.dtpFrom.MaxDate = new System.DateTime(2038, 1, 19, 3, 14, 7, 0);
            this.dtpFrom.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
            this.dtpFrom.Name = "dtpFrom";
            this.dtpFrom.Size = new System.Drawing.Size(257, 23);
            this.dtpFrom.TabIndex = 10;
            this.dtpFrom.ValueChanged += new System.EventHandler(this.dtpFrom_ValueChanged);
            // 
            // prgRead
            // 
            this.prgRead.BackColor = System.Drawing.Color.Transparent;
            this.prgRead.Dock = System.Windows.Forms.DockStyle.Top;
            this.prgRead.HasBorder = false;
            this.prgRead.Identifier = "Reading";
            this.prgRead.Location = new System.Drawing.Point(10, 78);
            this.prgRead.Max = 100;
            this.prgRead.Mode = ProgressBar.ProgressBarMode.Normal;
            this.prgRead.Name = "prgRead";
            this.prgRead.Prefix = null;
            this.prgRead.Size = new System.Drawing.Size(310, 34);
            this.prgRead.Suffix = "...";
            this.prgRead.TabIndex = 4;
            this.prgRead.Text = "[Reading...]";
            this.prgRead.Value = 0;
            this.prgRead.Visible = false;
            // 
            // btnRead
            // 
            this.btnRead.AutosizeWidthOnText = false;
            this.btnRead.BackColor = System.Drawing.Color.Transparent;
            this.btnRead.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnRead.Dock = System.Windows.Forms.DockStyle.Top;
            this.btnRead.Flash = false;
            this.btnRead.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnRead.Identifier = "ReadReports";
            this.btnRead.Image = null;
            this.btnRead.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnRead.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnRead.Location = new System.Drawing.Point(10, 44);
            this.btnRead.MenuStyle = false;
            this.btnRead.MinimumAutosizeWidth = 20;
            this.btnRead.Name = "btnRead";
            this.btnRead.PadAutosizeWidth = 5;
            this.btnRead.Prefix = null;
            this.btnRead.Selected = false;
            this.btnRead.Size = new System.Drawing.Size(310, 34);
            this.btnRead.Suffix = null;
            this.btnRead.TabIndex = 5;
            this.btnRead.Text = "Read Reports";
            this.btnRead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnRead.Visible = false;
            this.btnRead.Click += new System.EventHandler(this.btnRead_Click);
            // 
            // btnGenerate
            // 
            this.btnGenerate.AutosizeWidthOnText = false;
            this.btnGenerate.BackColor = System.Drawing.Color.Transparent;
            this.btnGenerate.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnGenerate.Dock = System.Windows.Forms.DockStyle.Top;
            this.btnGenerate.Flash = false;
            this.btnGenerate.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnGenerate.Identifier = "GenerateConfigReport";
            this.btnGenerate.Image = null;
            this.btnGenerate.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnGenerate.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnGenerate.Location = new System.Drawing.Point(10, 10);
            this.btnGenerate.MenuStyle = false;
            this.btnGenerate.MinimumAutosizeWidth = 20;
            this.btnGenerate.Name = "btnGenerate";
            this.btnGenerate.PadAutosizeWidth = 5;
            this.btnGenerate.Prefix = null;
            this.btnGenerate.Selected = false;
            this.btnGenerate.Size = new System.Drawing.Size(310, 34);
            this.btnGenerate.Suffix = null;
            this.btnGenerate.TabIndex = 3;
            this.btnGenerate.Text = "Generate Configuration Report for Active Device";
            this.btnGenerate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnGenerate.Click += new System.EventHandler(this.btnGenerate_Click);
            // 
            // tlpReport
            // 
            this.tlpReport.AutoSize = true;
            this.tlpReport.ColumnCount = 1;
            this.tlpReport.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpReport.Controls.Add(this.rptViewer, 0, 1);
            this.tlpReport.Controls.Add(this.pnlReportControls, 0, 0);
            this.tlpReport.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpReport.Location = new System.Drawing.Point(0, 0);
            this.tlpReport.Name = "tlpReport";
            this.tlpReport.RowCount = 2;
            this.tlpReport.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpReport.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpReport.Size = new System.Drawing.Size(509, 572);
            this.tlpReport.TabIndex = 9;
            // 
            // rptViewer
            // 
            this.rptViewer.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right)));
            this.rptViewer.LocalReport.ReportEmbeddedResource = "";
            this.rptViewer.Location = new System.Drawing.Point(10, 53);
            this.rptViewer.Margin = new System.Windows.Forms.Padding(10, 0, 10, 10);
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
            this.rptViewer.Size = new System.Drawing.Size(489, 509);
            this.rptViewer.TabIndex = 0;
            this.rptViewer.RenderingComplete += new Microsoft.Reporting.WinForms.RenderingCompleteEventHandler(this.rptViewer_RenderingComplete);
            // 
            // pnlReportControls
            // 
            this.pnlReportControls.AutoSize = true;
            this.pnlReportControls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlReportControls.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.None;
            this.pnlReportControls.BorderBottom = false;
            this.pnlReportControls.BorderLeft = true;
            this.pnlReportControls.BorderRight = true;
            this.pnlReportControls.BorderTop = true;
            this.pnlReportControls.Controls.Add(this.flpControls);
            this.pnlReportControls.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlReportControls.Highlight = false;
            this.pnlReportControls.Location = new System.Drawing.Point(10, 10);
            this.pnlReportControls.Margin = new System.Windows.Forms.Padding(10, 10, 10, 0);
            this.pnlReportControls.Name = "pnlReportControls";
            this.pnlReportControls.Size = new System.Drawing.Size(489, 43);
            this.pnlReportControls.TabIndex = 8;
            // 
            // flpControls
            // 
            this.flpControls.AutoSize = true;
            this.flpControls.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.flpControls.Controls.Add(this.btnNextPage);
            this.flpControls.Controls.Add(this.lblPages);
            this.flpControls.Controls.Add(this.nudPages);
            this.flpControls.Controls.Add(this.btnPrevPage);
            this.flpControls.Controls.Add(this.pnlZoom);
            this.flpControls.Controls.Add(this.pnlExport);
            this.flpControls.Dock = System.Windows.Forms.DockStyle.Fill;
            this.flpControls.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft;
            this.flpControls.Location = new System.Drawing.Point(0, 0);
            this.flpControls.Margin = new System.Windows.Forms.Padding(10);
            this.flpControls.Name = "flpControls";
            this.flpControls.Size = new System.Drawing.Size(489, 43);
            this.flpControls.TabIndex = 0;
            // 
            // btnNextPage
            // 
            this.btnNextPage.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnNextPage.AutosizeWidthOnText = false;
            this.btnNextPage.BackColor = System.Drawing.Color.Transparent;
            this.btnNextPage.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnNextPage.Flash = false;
            this.btnNextPage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnNextPage.Identifier = null;
            this.btnNextPage.Image = null;
            this.btnNextPage.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnNextPage.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnNextPage.Location = new System.Drawing.Point(462, 9);
            this.btnNextPage.MenuStyle = false;
            this.btnNextPage.MinimumAutosizeWidth = 20;
            this.btnNextPage.Name = "btnNextPage";
            this.btnNextPage.PadAutosizeWidth = 5;
            this.btnNextPage.Prefix = null;
            this.btnNextPage.Selected = false;
            this.btnNextPage.Size = new System.Drawing.Size(24, 24);
            this.btnNextPage.Suffix = null;
            this.btnNextPage.TabIndex = 4;
            this.btnNextPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnNextPage.Click += new System.EventHandler(this.btnNextPage_Click);
            // 
            // lblPages
            // 
            this.lblPages.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblPages.AutoSize = true;
            this.lblPages.Identifier = null;
            this.lblPages.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPages.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPages.Location = new System.Drawing.Point(434, 14);
            this.lblPages.Name = "lblPages";
            this.lblPages.OverrideColor = true;
            this.lblPages.Prefix = null;
            this.lblPages.Size = new System.Drawing.Size(22, 15);
            this.lblPages.Suffix = null;
            this.lblPages.TabIndex = 7;
            this.lblPages.Text = "/ X";
            // 
            // nudPages
            // 
            this.nudPages.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.nudPages.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudPages.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudPages.ForeColor = System.Drawing.Color.Black;
            this.nudPages.InError = false;
            this.nudPages.IsChanged = false;
            this.nudPages.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudPages.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudPages.Location = new System.Drawing.Point(389, 10);
            this.nudPages.Maximum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudPages.Minimum = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudPages.Name = "nudPages";
            this.nudPages.Size = new System.Drawing.Size(39, 23);
            this.nudPages.TabIndex = 6;
            this.nudPages.UnitString = "";
            this.nudPages.Value = new decimal(new int[] {
            1,
            0,
            0,
            0});
            this.nudPages.ValueChanged += new System.EventHandler(this.nudPages_ValueChanged);
            // 
            // btnPrevPage
            // 
            this.btnPrevPage.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.btnPrevPage.AutosizeWidthOnText = false;
            this.btnPrevPage.BackColor = System.Drawing.Color.Transparent;
            this.btnPrevPage.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPrevPage.Flash = false;
            this.btnPrevPage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPrevPage.Identifier = null;
            this.btnPrevPage.Image = null;
            this.btnPrevPage.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPrevPage.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPrevPage.Location = new System.Drawing.Point(359, 9);
            this.btnPrevPage.MenuStyle = false;
            this.btnPrevPage.MinimumAutosizeWidth = 20;
            this.btnPrevPage.Name = "btnPrevPage";
            this.btnPrevPage.PadAutosizeWidth = 5;
            this.btnPrevPage.Prefix = null;
            this.btnPrevPage.Selected = false;
            this.btnPrevPage.Size = new System.Drawing.Size(24, 24);
            this.btnPrevPage.Suffix = null;
            this.btnPrevPage.TabIndex = 5;
            this.btnPrevPage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPrevPage.Click += new System.EventHandler(this.btnPrevPage_Click);
            // 
            // pnlZoom
            // 
            this.pnlZoom.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.None;
            this.pnlZoom.BorderBottom = false;
            this.pnlZoom.BorderLeft = false;
            this.pnlZoom.BorderRight = true;
            this.pnlZoom.BorderTop = false;
            this.pnlZoom.Controls.Add(this.imgZoom);
            this.pnlZoom.Controls.Add(this.cmbZoom);
            this.pnlZoom.Highlight = false;
            this.pnlZoom.Location = new System.Drawing.Point(212, 3);
            this.pnlZoom.Name = "pnlZoom";
            this.pnlZoom.Size = new System.Drawing.Size(141, 34);
            this.pnlZoom.TabIndex = 10;
            // 
            // imgZoom
            // 
            this.imgZoom.Location = new System.Drawing.Point(2, 2);
            this.imgZoom.Name = "imgZoom";
            this.imgZoom.Size = new System.Drawing.Size(30, 30);
            this.imgZoom.TabIndex = 8;
            this.imgZoom.TabStop = false;
            this.imgZoom.Click += new System.EventHandler(this.imgZoom_Click);
            this.imgZoom.MouseEnter += new System.EventHandler(this.imgZoom_MouseEnter);
            this.imgZoom.MouseLeave += new System.EventHandler(this.imgZoom_MouseLeave);
            // 
            // cmbZoom
            // 
            this.cmbZoom.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbZoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbZoom.FormattingEnabled = true;
            this.cmbZoom.IsChanged = false;
            this.cmbZoom.LicenseAction = LicenseManager.LicenseAction.None;
            this.cmbZoom.LicenseType = LicenseManager.LicenseType.Standard;
            this.cmbZoom.Location = new System.Drawing.Point(38, 6);
            this.cmbZoom.Name = "cmbZoom";
            this.cmbZoom.Size = new System.Drawing.Size(97, 24);
            this.cmbZoom.TabIndex = 3;
            this.cmbZoom.TextInputIsAllowed = false;
            this.cmbZoom.SelectedIndexChanged += new System.EventHandler(this.cmbZoom_SelectedIndexChanged);
            // 
            // pnlExport
            // 
            this.pnlExport.AutoSize = true;
            this.pnlExport.BackgroundStyle = Renriren.Controls.Panel.PanelBackgroundStyle.None;
            this.pnlExport.BorderBottom = false;
            this.pnlExport.BorderLeft = false;
            this.pnlExport.BorderRight = true;
            this.pnlExport.BorderTop = false;
            this.pnlExport.Controls.Add(this.btnCustomer);
            this.pnlExport.Controls.Add(this.btnPageSetup);
            this.pnlExport.Controls.Add(this.btnExport);
            this.pnlExport.Controls.Add(this.btnPrint);
            this.pnlExport.Highlight = false;
            this.pnlExport.Location = new System.Drawing.Point(58, 3);
            this.pnlExport.Name = "pnlExport";
            this.pnlExport.Size = new System.Drawing.Size(148, 37);
            this.pnlExport.TabIndex = 9;
            // 
            // btnCustomer
            // 
            this.btnCustomer.AutosizeWidthOnText = false;
            this.btnCustomer.BackColor = System.Drawing.Color.Transparent;
            this.btnCustomer.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnCustomer.Flash = false;
            this.btnCustomer.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnCustomer.Identifier = null;
            this.btnCustomer.Image = null;
            this.btnCustomer.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnCustomer.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnCustomer.Location = new System.Drawing.Point(0, 0);
            this.btnCustomer.MenuStyle = false;
            this.btnCustomer.MinimumAutosizeWidth = 20;
            this.btnCustomer.Name = "btnCustomer";
            this.btnCustomer.PadAutosizeWidth = 5;
            this.btnCustomer.Prefix = null;
            this.btnCustomer.Selected = false;
            this.btnCustomer.Size = new System.Drawing.Size(34, 34);
            this.btnCustomer.Suffix = null;
            this.btnCustomer.TabIndex = 4;
            this.btnCustomer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnCustomer.Click += new System.EventHandler(this.btnCustomer_Click);
            // 
            // btnPageSetup
            // 
            this.btnPageSetup.AutosizeWidthOnText = false;
            this.btnPageSetup.BackColor = System.Drawing.Color.Transparent;
            this.btnPageSetup.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPageSetup.Flash = false;
            this.btnPageSetup.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPageSetup.Identifier = null;
            this.btnPageSetup.Image = null;
            this.btnPageSetup.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPageSetup.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPageSetup.Location = new System.Drawing.Point(111, 0);
            this.btnPageSetup.MenuStyle = false;
            this.btnPageSetup.MinimumAutosizeWidth = 20;
            this.btnPageSetup.Name = "btnPageSetup";
            this.btnPageSetup.PadAutosizeWidth = 5;
            this.btnPageSetup.Prefix = null;
            this.btnPageSetup.Selected = false;
            this.btnPageSetup.Size = new System.Drawing.Size(34, 34);
            this.btnPageSetup.Suffix = null;
            this.btnPageSetup.TabIndex = 3;
            this.btnPageSetup.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPageSetup.Click += new System.EventHandler(this.btnPageSetup_Click);
            // 
            // btnExport
            // 
            this.btnExport.AutosizeWidthOnText = false;
            this.btnExport.BackColor = System.Drawing.Color.Transparent;
            this.btnExport.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnExport.Flash = false;
            this.btnExport.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnExport.Identifier = null;
            this.btnExport.Image = null;
            this.btnExport.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnExport.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnExport.Location = new System.Drawing.Point(74, 0);
            this.btnExport.MenuStyle = false;
            this.btnExport.MinimumAutosizeWidth = 20;
            this.btnExport.Name = "btnExport";
            this.btnExport.PadAutosizeWidth = 5;
            this.btnExport.Prefix = null;
            this.btnExport.Selected = false;
            this.btnExport.Size = new System.Drawing.Size(34, 34);
            this.btnExport.Suffix = null;
            this.btnExport.TabIndex = 2;
            this.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnExport.Click += new System.EventHandler(this.btnExport_Click);
            // 
            // btnPrint
            // 
            this.btnPrint.AutosizeWidthOnText = false;
            this.btnPrint.BackColor = System.Drawing.Color.Transparent;
            this.btnPrint.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnPrint.Flash = false;
            this.btnPrint.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnPrint.Identifier = null;
            this.btnPrint.Image = null;
            this.btnPrint.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnPrint.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnPrint.Location = new System.Drawing.Point(37, 0);
            this.btnPrint.MenuStyle = false;
            this.btnPrint.MinimumAutosizeWidth = 20;
            this.btnPrint.Name = "btnPrint";
            this.btnPrint.PadAutosizeWidth = 5;
            this.btnPrint.Prefix = null;
            this.btnPrint.Selected = false;
            this.btnPrint.Size = new System.Drawing.Size(34, 34);
            this.btnPrint.Suffix = null;
            this.btnPrint.TabIndex = 1;
            this.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnPrint.Click += new System.EventHandler(this.btnPrint_Click);
            // 
            // colType
            // 
            this.colType.ColumnWidth = 10;
            this.colType.HeaderWidth = 10;
            this.colType.ListView = null;
            this.colType.Location = new System.Drawing.Point(0, 0);
            this.colType.Name = "colType";
            this.colType.Size = new System.Drawing.Size(0, 0);
            this.colType.TabIndex = 0;
            this.colType.Text = "Type";
            // 
            // colSerial
            // 
            this.colSerial.ColumnWidth = 10;
            this.colSerial.HeaderWidth = 10;
            this.colSerial.ListView = null;
            this.colSerial.Location = new System.Drawing.Point(0, 0);
            this.colSerial.Name = "colSerial";
            this.colSerial.Size = new System.Drawing.Size(0, 0);
            this.colSerial.TabIndex = 0;
            this.colSerial.Text = "Serial";
            // 
            // colReport
            // 
            this.colReport.ColumnWidth = 10;
            this.colReport.HeaderWidth = 10;
            this.colReport.ListView = null;
            this.colReport.Location = new System.Drawing.Point(0, 0);
            this.colReport.Name = "colReport";
            this.colReport.Size = new System.Drawing.Size(0, 0);
            this.colReport.TabIndex = 0;
            this.colReport.Text = "Report";
            // 
            // colDate
            // 
            this.colDate.ColumnWidth = 10;
            this.colDate.HeaderWidth = 10;
            this.colDate.ListView = null;
            this.colDate.Location = new System.Drawing.Point(0, 0);
            this.colDate.Name = "colDate";
            this.colDate.Size = new System.Drawing.Size(0, 0);
            this.colDate.TabIndex = 0;
            this.colDate.Text = "Date";
            // 
            // ListViewExColumn1
            // 
            this.ListViewExColumn1.ColumnWidth = 10;
            this.ListViewExColumn1.HeaderWidth = 10;
            this.ListViewExColumn1.ListView = null;
            this.ListViewExColumn1.Location = new System.Drawing.Point(0, 0);
            this.ListViewExColumn1.Name = "ListViewExColumn1";
            this.ListViewExColumn1.Size = new System.Drawing.Size(0, 0);
            this.ListViewExColumn1.TabIndex = 0;
            this.ListViewExColumn1.Text = "ListViewExColumn1";
            // 
            // ListViewExColumn2
            // 
            this.ListViewExColumn2.ColumnWidth = 10;
            this.ListViewExColumn2.HeaderWidth = 10;
            this.ListViewExColumn2.ListView = null;
            this.ListViewExColumn2.Location = new System.Drawing.Point(0, 0);
            this.ListViewExColumn2.Name = "ListViewExColumn2";
            this.ListViewExColumn2.Size = new System.Drawing.Size(0, 0);
            this.ListViewExColumn2.TabIndex = 0;
            this.ListViewExColumn2.Text = "ListViewExColumn2";
            // 
            // ListViewExColumn3
            // 
            this.ListViewExColumn3.ColumnWidth = 10;
            this.ListViewExColumn3.HeaderWidth = 10;
            this.ListViewExColumn3.ListView = null;
            this.ListViewExColumn3.Location = new System.Drawing.Point(0, 0);
            this.ListViewExColumn3.Name = "ListViewExColumn3";
            this.ListViewExColumn3.Size = new System.Drawing.Size(0, 0);
            this.ListViewExColumn3.TabIndex = 0;
            this.ListViewExColumn3.Text = "ListViewExColumn3";
            // 
            // ListViewExColumn4
            // 
            this.ListViewExColumn4.ColumnWidth = 10;
            this.ListViewExColumn4.HeaderWidth = 10;
            this.ListViewExColumn4.ListView = null;
            this.ListViewExColumn4.Location = new System.Drawing.Point(0, 0);
            this.ListViewExColumn4.Name = "ListViewExColumn4";
            this.ListViewExColumn4.Size = new System.Drawing.Size(0, 0);
            this.ListViewExColumn4.TabIndex = 0;
            this.ListViewExColumn4.Text = "ListViewExColumn4";
            // 
            // ListViewExColumn5
            // 
            this.ListViewExColumn5.ColumnWidth = 10;
            this.ListViewExColumn5.HeaderWidth = 10;
            this.ListViewExColumn5.ListView = null;
            this.ListViewExColumn5.Location = new System.Drawing.Point(0, 0);
            this.ListViewExColumn5.Name = "ListViewExColumn5";
            this.ListViewExColumn5.Size = new System.Drawing.Size(0, 0);
            this.ListViewExColumn5.TabIndex = 0;
            this.ListViewExColumn5.Text = "ListViewExColumn5";
            // 
            // dlgSave
            // 
            this.dlgSave.DefaultExt = "pdf";
            this.dlgSave.Filter = "PDF Documents (*.pdf)|*.pdf";
            // 
            // pgReports
            // 
            this.Controls.Add(this.spltReports);
            this.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "pgReports";
            this.Size = new System.Drawing.Size(833, 572);
            this.spltReports.Panel1.ResumeLayout(false);
            this.spltReports.Panel1.PerformLayout();
            this.spltReports.Panel2.ResumeLayout(false);
            this.spltReports.Panel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spltReports)).EndInit();
            this.spltReports.ResumeLayout(false);
            this.grpSelect.ResumeLayout(false);
            this.grpFilters.ResumeLayout(false);
            this.grpFilters.PerformLayout();
            this.tlpFilters.ResumeLayout(false);
            this.tlpFilters.PerformLayout();
            this.tlpReport.ResumeLayout(false);
            this.tlpReport.PerformLayout();
            this.pnlReportControls.ResumeLayout(false);
            this.pnlReportControls.PerformLayout();
            this.flpControls.ResumeLayout(false);
            this.flpControls.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.nudPages)).EndInit();
            this.pnlZoom.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.imgZoom)).EndInit();
            this.pnlExport.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        // Variables
        protected bool IsInit = true;
        protected DateTime MinDate = DateTime.MaxValue;
        protected DateTime MaxDate = DateTime.MinValue;

        // UI Elements
        protected internal ReportViewer rptViewer;
        internal System.Windows.Forms.SaveFileDialog dlgSave;

        // Devices
        protected List<Renriren.Device.UserDatabaseComms.Info> Infos;
        protected ReportHandler Handler;

    }
}
