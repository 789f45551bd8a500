using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Renriren.Device;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class pgLogging : Page
    {

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components is object)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        protected internal TabPage tpDevice;
        protected internal TabPage tpDatabase;
        protected internal TabControl tcLog;
        protected internal TabPage tpFiltering;
        internal CheckBox chkColour;
        internal GroupBox grpCategories;
        internal GroupBox grpFilters;
        internal TableLayoutPanel tlpDateTime;
        internal Label lblFrom;
        internal Label lblTo;
        internal DateTimePicker dtpFrom;
        internal DateTimePicker dtpTo;
        internal FlowLayoutPanel flpEvents;
        internal CheckedGroupBox grpDateTime;
        internal CheckedGroupBox grpEventType;
        internal System.ComponentModel.BackgroundWorker bgwDeinit;
        internal Panel pnlTop;
        internal Button btnCSV;
        internal System.Windows.Forms.SaveFileDialog dlgSaveCSV;
        internal ComboBox cmbHighlight;
        internal TableLayoutPanel tlpCategories;
        protected internal ListViewEx lvwLogs;
        protected internal Panel pnlLog;
        protected internal System.Windows.Forms.SplitContainer spltLogging;
        protected internal CheckBox chkPowerOn;

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            bgwDeinit = new System.ComponentModel.BackgroundWorker();
            dlgSaveCSV = new System.Windows.Forms.SaveFileDialog();
            tcLog = new TabControl();
            tpDatabase = new TabPage();
            tpDevice = new TabPage();
            tpFiltering = new TabPage();
            grpFilters = new GroupBox();
            grpEventType = new CheckedGroupBox();
            flpEvents = new FlowLayoutPanel();
            grpDateTime = new CheckedGroupBox();
            tlpDateTime = new TableLayoutPanel();
            lblFrom = new Label();
            lblTo = new Label();
            dtpFrom = new DateTimePicker();
            dtpTo = new DateTimePicker();
            grpCategories = new GroupBox();
            tlpCategories = new TableLayoutPanel();
            chkColour = new CheckBox();
            cmbHighlight = new ComboBox();
            chkPowerOn = new CheckBox();
            pnlLog = new Panel();
            lvwLogs = new ListViewEx();
            pnlTop = new Panel();
            btnCSV = new Button();
            spltLogging = new System.Windows.Forms.SplitContainer();
            tcLog.SuspendLayout();
            tpFiltering.SuspendLayout();
            grpFilters.SuspendLayout();
            grpEventType.SuspendLayout();
            grpDateTime.SuspendLayout();
            tlpDateTime.SuspendLayout();
            grpCategories.SuspendLayout();
            tlpCategories.SuspendLayout();
            pnlLog.SuspendLayout();
            pnlTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)spltLogging).BeginInit();
            spltLogging.Panel1.SuspendLayout();
            spltLogging.Panel2.SuspendLayout();
            spltLogging.SuspendLayout();
            SuspendLayout();
            // 
            // dlgSaveCSV
            // 
            dlgSaveCSV.DefaultExt = "csv";
            dlgSaveCSV.Filter = "CSV Files (*.csv)|*.csv";
            dlgSaveCSV.Title = "Export to CSV";

            // 
            // tcLog
            // 
            tcLog.Controls.Add(tpDatabase);
            tcLog.Controls.Add(tpDevice);
            tcLog.Controls.Add(tpFiltering);
            tcLog.Cursor = System.Windows.Forms.Cursors.Default;
            tcLog.Dock = DockStyle.Fill;
            tcLog.Font = new Font("Segoe UI", 14f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            tcLog.ItemSize = new Size(100, 30);
            tcLog.Location = new Point(10, 10);
            tcLog.Margin = new Padding(10);
            tcLog.Multiline = true;
            tcLog.Name = "tcLog";
            tcLog.SelectedIndex = 0;
            tcLog.Size = new Size(307, 515);
            tcLog.SizeMode = TabSizeMode.Fixed;
            tcLog.TabChangeLock = false;
            tcLog.TabIndex = 0;
            tcLog.Text = "Label1";
            tcLog.TextAlign = StringAlignment.Near;
            // 
            // tpDatabase
            // 
            tpDatabase.Identifier = 0;
            tpDatabase.Location = new Point(4, 34);
            tpDatabase.Name = "tpDatabase";
            tpDatabase.Padding = new Padding(3);
            tpDatabase.Prefix = null;
            tpDatabase.Size = new Size(299, 477);
            tpDatabase.Suffix = null;
            tpDatabase.TabIndex = 0;
            tpDatabase.Text = "Database";
            tpDatabase.TxtIdentifier = "Database";
            tpDatabase.UseVisualStyleBackColor = true;
            // 
            // tpDevice
            // 
            tpDevice.Identifier = 0;
            tpDevice.Location = new Point(4, 34);
            tpDevice.Name = "tpDevice";
            tpDevice.Padding = new Padding(3);
            tpDevice.Prefix = null;
            tpDevice.Size = new Size(299, 477);
            tpDevice.Suffix = null;
            tpDevice.TabIndex = 1;
            tpDevice.Text = "Device";
            tpDevice.TxtIdentifier = "Device";
            tpDevice.UseVisualStyleBackColor = true;
            // 
            // tpFiltering
            // 
            tpFiltering.Controls.Add(grpFilters);
            tpFiltering.Controls.Add(grpCategories);
            tpFiltering.Identifier = 0;
            tpFiltering.Location = new Point(4, 34);
            tpFiltering.Name = "tpFiltering";
            tpFiltering.Padding = new Padding(3);
            tpFiltering.Prefix = null;
            tpFiltering.Size = new Size(299, 477);
            tpFiltering.Suffix = null;
            tpFiltering.TabIndex = 2;
            tpFiltering.Text = "Filtering";
            tpFiltering.TxtIdentifier = "Filtering";
            tpFiltering.UseVisualStyleBackColor = true;
            // 
            // grpFilters
            // 
            grpFilters.AutoSize = true;
            grpFilters.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            grpFilters.Collapsable = false;
            grpFilters.Collapsed = false;
            grpFilters.Controls.Add(grpEventType);
            grpFilters.Controls.Add(grpDateTime);
            grpFilters.Dock = DockStyle.Fill;
            grpFilters.Identifier = "FilterBy";
            grpFilters.ListStyle = false;
            grpFilters.Location = new Point(3, 92);
            grpFilters.Margin = new Padding(2, 0, 2, 0);
            grpFilters.Name = "grpFilters";
            grpFilters.Prefix = null;
            grpFilters.Size = new Size(293, 382);
            grpFilters.Suffix = null;
            grpFilters.TabIndex = 3;
            grpFilters.TabStop = false;
            grpFilters.Text = "Filter By";
            // 
            // grpEventType
            // 
            grpEventType.AutoSize = true;
            grpEventType.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            grpEventType.Checked = true;
            grpEventType.Collapsable = false;
            grpEventType.Collapsed = false;
            grpEventType.Controls.Add(flpEvents);
            grpEventType.Dock = DockStyle.Fill;
            grpEventType.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            grpEventType.Identifier = "EventType";
            grpEventType.ListStyle = false;
            grpEventType.Location = new Point(3, 94);
            grpEventType.Margin = new Padding(1, 0, 0, 0);
            grpEventType.Name = "grpEventType";
            grpEventType.Padding = new Padding(2, 1, 2, 2);
            grpEventType.Prefix = null;
            grpEventType.Size = new Size(287, 285);
            grpEventType.Suffix = null;
            grpEventType.TabIndex = 3;
            grpEventType.TabStop = false;
            grpEventType.Text = " Event Type";
            // 
            // flpEvents
            // 
            flpEvents.AutoScroll = true;
            flpEvents.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            flpEvents.Dock = DockStyle.Fill;
            flpEvents.FlowDirection = FlowDirection.TopDown;
            flpEvents.Location = new Point(2, 17);
            flpEvents.Margin = new Padding(4, 0, 0, 0);
            flpEvents.Name = "flpEvents";
            flpEvents.Padding = new Padding(10, 0, 2, 0);
            flpEvents.Size = new Size(283, 266);
            flpEvents.TabIndex = 6;
            // 
            // grpDateTime
            // 
            grpDateTime.AutoSize = true;
            grpDateTime.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            grpDateTime.Checked = false;
            grpDateTime.Collapsable = false;
            grpDateTime.Collapsed = false;
            grpDateTime.Controls.Add(tlpDateTime);
            grpDateTime.Dock = DockStyle.Top;
            grpDateTime.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            grpDateTime.Identifier = "Date";
            grpDateTime.ListStyle = false;
            grpDateTime.Location = new Point(3, 22);
            grpDateTime.Margin = new Padding(0, 0, 1, 0);
            grpDateTime.Name = "grpDateTime";
            grpDateTime.Padding = new Padding(2);
            grpDateTime.Prefix = null;
            grpDateTime.Size = new Size(287, 72);
            grpDateTime.Suffix = null;
            grpDateTime.TabIndex = 2;
            grpDateTime.TabStop = false;
            grpDateTime.Text = "Date";
            // 
            // tlpDateTime
            // 
            tlpDateTime.AutoSize = true;
            tlpDateTime.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            tlpDateTime.ColumnCount = 2;
            tlpDateTime.ColumnStyles.Add(new ColumnStyle());
            tlpDateTime.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpDateTime.Controls.Add(lblFrom, 0, 0);
            tlpDateTime.Controls.Add(lblTo, 0, 1);
            tlpDateTime.Controls.Add(dtpFrom, 1, 0);
            tlpDateTime.Controls.Add(dtpTo, 1, 1);
            tlpDateTime.Dock = DockStyle.Top;
            tlpDateTime.Location = new Point(2, 18);
            tlpDateTime.Name = "tlpDateTime";
            tlpDateTime.RowCount = 2;
            tlpDateTime.RowStyles.Add(new RowStyle());
            tlpDateTime.RowStyles.Add(new RowStyle());
            tlpDateTime.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            tlpDateTime.Size = new Size(283, 52);
            tlpDateTime.TabIndex = 5;
            // 
            // lblFrom
            // 
            lblFrom.AutoSize = true;
            lblFrom.Dock = DockStyle.Fill;
            lblFrom.Identifier = "From";
            lblFrom.LicenseAction = LicenseManager.LicenseAction.None;
            lblFrom.LicenseType = LicenseManager.LicenseType.Standard;
            lblFrom.Location = new Point(3, 0);
            lblFrom.Name = "lblFrom";
            lblFrom.OverrideColor = true;
            lblFrom.Prefix = null;
            lblFrom.Size = new Size(35, 26);
            lblFrom.Suffix = null;
            lblFrom.TabIndex = 0;
            lblFrom.Text = "From";
            lblFrom.TextAlign = ContentAlignment.MiddleRight;
            // 
            // lblTo
            // 
            lblTo.AutoSize = true;
            lblTo.Dock = DockStyle.Fill;
            lblTo.Identifier = "To";
            lblTo.LicenseAction = LicenseManager.LicenseAction.None;
            lblTo.LicenseType = LicenseManager.LicenseType.Standard;
            lblTo.Location = new Point(3, 26);
            lblTo.Name = "lblTo";
            lblTo.OverrideColor = true;
            lblTo.Prefix = null;
            lblTo.Size = new Size(35, 26);
            lblTo.Suffix = null;
            lblTo.TabIndex = 1;
            lblTo.Text = "To";
            lblTo.TextAlign = ContentAlignment.MiddleRight;
            // 
            // dtpFrom
            // 
            dtpFrom.Dock = DockStyle.Fill;
            dtpFrom.IsChanged = false;
            dtpFrom.IsReadOnly = false;
            dtpFrom.LicenseAction = LicenseManager.LicenseAction.None;
            dtpFrom.LicenseType = LicenseManager.LicenseType.Standard;
            dtpFrom.Location = new Point(44, 3);
            dtpFrom.Margin = new Padding(3, 3, 3, 0);
            dtpFrom.MaxDate = new DateTime(2038, 1, 19, 3, 14, 7, 0);
            dtpFrom.MinDate = new DateTime(1970, 1, 1, 0, 0, 0, 0);
            dtpFrom.Name = "dtpFrom";
            dtpFrom.Size = new Size(236, 23);
            dtpFrom.TabIndex = 2;
            // 
            // dtpTo
            // 
            dtpTo.Dock = DockStyle.Fill;
            dtpTo.IsChanged = false;
            dtpTo.IsReadOnly = false;
            dtpTo.LicenseAction = LicenseManager.LicenseAction.None;
            dtpTo.LicenseType = LicenseManager.LicenseType.Standard;
            dtpTo.Location = new Point(44, 29);
            dtpTo.Margin = new Padding(3, 3, 3, 0);
            dtpTo.MaxDate = new DateTime(2038, 1, 19, 3, 14, 7, 0);
            dtpTo.MinDate = new DateTime(1970, 1, 1, 0, 0, 0, 0);
            dtpTo.Name = "dtpTo";
            dtpTo.Size = new Size(236, 23);
            dtpTo.TabIndex = 3;
            // 
            // grpCategories
            // 
            grpCategories.AutoSize = true;
            grpCategories.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            grpCategories.Collapsable = false;
            grpCategories.Collapsed = false;
            grpCategories.Controls.Add(tlpCategories);
            grpCategories.Dock = DockStyle.Top;
            grpCategories.Identifier = "Categories";
            grpCategories.ListStyle = false;
            grpCategories.Location = new Point(3, 3);
            grpCategories.Margin = new Padding(2, 0, 2, 0);
            grpCategories.Name = "grpCategories";
            grpCategories.Prefix = null;
            grpCategories.Size = new Size(293, 89);
            grpCategories.Suffix = null;
            grpCategories.TabIndex = 2;
            grpCategories.TabStop = false;
            grpCategories.Text = "Categories";
            // 
            // tlpCategories
            // 
            tlpCategories.AutoSize = true;
            tlpCategories.ColumnCount = 1;
            tlpCategories.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpCategories.Controls.Add(chkColour, 0, 0);
            tlpCategories.Controls.Add(cmbHighlight, 0, 2);
            tlpCategories.Controls.Add(chkPowerOn, 0, 1);
            tlpCategories.Dock = DockStyle.Top;
            tlpCategories.Location = new Point(3, 22);
            tlpCategories.Margin = new Padding(0, 0, 0, 0);
            tlpCategories.Name = "tlpCategories";
            tlpCategories.RowCount = 3;
            tlpCategories.RowStyles.Add(new RowStyle());
            tlpCategories.RowStyles.Add(new RowStyle());
            tlpCategories.RowStyles.Add(new RowStyle());
            tlpCategories.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            tlpCategories.Size = new Size(287, 64);
            tlpCategories.TabIndex = 5;
            // 
            // chkColour
            // 
            chkColour.Checked = true;
            chkColour.CheckState = CheckState.Checked;
            chkColour.Dock = DockStyle.Fill;
            chkColour.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            chkColour.Identifier = "CategoryColour";
            chkColour.IsChanged = false;
            chkColour.LicenseAction = LicenseManager.LicenseAction.None;
            chkColour.LicenseType = LicenseManager.LicenseType.Standard;
            chkColour.Location = new Point(3, 0);
            chkColour.Margin = new Padding(3, 0, 3, 0);
            chkColour.Name = "chkColour";
            chkColour.PartnerLabel = null;
            chkColour.Prefix = null;
            chkColour.Size = new Size(281, 17);
            chkColour.Suffix = null;
            chkColour.TabIndex = 0;
            chkColour.Text = "Categorise events by colour";
            chkColour.UseVisualStyleBackColor = true;
            chkColour.WordWrap = true;
            // 
            // cmbHighlight
            // 
            cmbHighlight.Dock = DockStyle.Fill;
            cmbHighlight.DrawMode = DrawMode.OwnerDrawFixed;
            cmbHighlight.DropDownStyle = ComboBoxStyle.DropDownList;
            cmbHighlight.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            cmbHighlight.FormattingEnabled = true;
            cmbHighlight.IsChanged = false;
            cmbHighlight.LicenseAction = LicenseManager.LicenseAction.None;
            cmbHighlight.LicenseType = LicenseManager.LicenseType.Standard;
            cmbHighlight.Location = new Point(3, 37);
            cmbHighlight.Name = "cmbHighlight";
            cmbHighlight.SelectedTag = null;
            cmbHighlight.Size = new Size(281, 24);
            cmbHighlight.TabIndex = 4;
            cmbHighlight.TextInputIsAllowed = false;
            // 
            // chkPowerOn
            // 
            chkPowerOn.Checked = true;
            chkPowerOn.CheckState = CheckState.Checked;
            chkPowerOn.Dock = DockStyle.Fill;
            chkPowerOn.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            chkPowerOn.Identifier = "CategoryPowerOn";
            chkPowerOn.IsChanged = false;
            chkPowerOn.LicenseAction = LicenseManager.LicenseAction.None;
            chkPowerOn.LicenseType = LicenseManager.LicenseType.Standard;
            chkPowerOn.Location = new Point(3, 17);
            chkPowerOn.Margin = new Padding(3, 0, 3, 0);
            chkPowerOn.Name = "chkPowerOn";
            chkPowerOn.PartnerLabel = null;
            chkPowerOn.Prefix = null;
            chkPowerOn.Size = new Size(281, 17);
            chkPowerOn.Suffix = null;
            chkPowerOn.TabIndex = 2;
            chkPowerOn.Text = "Group events by log start time";
            chkPowerOn.UseVisualStyleBackColor = true;
            chkPowerOn.WordWrap = true;
            // 
            // pnlLog
            // 
            pnlLog.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            pnlLog.BackColor = Color.Transparent;
            pnlLog.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            pnlLog.BorderBottom = false;
            pnlLog.BorderLeft = false;
            pnlLog.BorderRight = false;
            pnlLog.BorderTop = false;
            pnlLog.Controls.Add(lvwLogs);
            pnlLog.Controls.Add(pnlTop);
            pnlLog.Highlight = false;
            pnlLog.Location = new Point(5, 10);
            pnlLog.Margin = new Padding(10);
            pnlLog.Name = "pnlLog";
            pnlLog.Size = new Size(511, 515);
            pnlLog.TabIndex = 1;
            // 
            // lvwLogs
            // 
            lvwLogs.AllowHeaderClick = false;
            lvwLogs.AllowSelection = false;
            lvwLogs.AutosizeColumns = false;
            lvwLogs.BlockSize = new Size(100, 40);
            lvwLogs.CheckBoxes = false;
            lvwLogs.Dock = DockStyle.Fill;
            lvwLogs.ImageColumns = false;
            lvwLogs.Location = new Point(0, 0);
            lvwLogs.Mode = ListViewEx.ListMode.SmartList;
            lvwLogs.MouseOverItem = null;
            lvwLogs.Name = "lvwLogs";
            lvwLogs.SelectedItem = null;
            lvwLogs.Size = new Size(511, 482);
            lvwLogs.TabIndex = 0;
            lvwLogs.UseColumns = true;
            lvwLogs.UseGroups = true;
            // 
            // pnlTop
            // 
            pnlTop.BackColor = Color.Transparent;
            pnlTop.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            pnlTop.BorderBottom = true;
            pnlTop.BorderLeft = true;
            pnlTop.BorderRight = true;
            pnlTop.BorderTop = false;
            pnlTop.Controls.Add(btnCSV);
            pnlTop.Dock = DockStyle.Bottom;
            pnlTop.Highlight = false;
            pnlTop.Location = new Point(0, 482);
            pnlTop.Margin = new Padding(10, 10, 10, 0);
            pnlTop.Name = "pnlTop";
            pnlTop.Size = new Size(511, 33);
            pnlTop.TabIndex = 2;
            // 
            // btnCSV
            // 
            btnCSV.AutosizeWidthOnText = true;
            btnCSV.BackColor = Color.Transparent;
            btnCSV.DialogResult = DialogResult.None;
            btnCSV.Flash = false;
            btnCSV.Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            btnCSV.Identifier = "ExportToCSV";
            btnCSV.Image = null;
            btnCSV.LicenseAction = LicenseManager.LicenseAction.None;
            btnCSV.LicenseType = LicenseManager.LicenseType.Standard;
            btnCSV.Location = new Point(3, 3);
            btnCSV.Margin = new Padding(3, 0, 3, 3);
            btnCSV.MenuStyle = false;
            btnCSV.MinimumAutosizeWidth = 120;
            btnCSV.Name = "btnCSV";
            btnCSV.PadAutosizeWidth = 5;
            btnCSV.Prefix = null;
            btnCSV.Selected = false;
            btnCSV.Size = new Size(120, 26);
            btnCSV.Suffix = null;
            btnCSV.TabIndex = 3;
            btnCSV.Text = "Export To CSV";
            btnCSV.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // spltLogging
            // 
            spltLogging.Dock = DockStyle.Fill;
            spltLogging.FixedPanel = FixedPanel.Panel1;
            spltLogging.Location = new Point(0, 0);
            spltLogging.Name = "spltLogging";
            // 
            // spltLogging.Panel1
            // 
            spltLogging.Panel1.Controls.Add(tcLog);
            spltLogging.Panel1.Padding = new Padding(10, 10, 3, 10);
            spltLogging.Panel1MinSize = 320;
            // 
            // spltLogging.Panel2
            // 
            spltLogging.Panel2.Controls.Add(pnlLog);
            spltLogging.Size = new Size(850, 535);
            spltLogging.SplitterDistance = 320;
            spltLogging.TabIndex = 2;
            // 
            // pgLogging
            // 
            AutoScaleMode = AutoScaleMode.None;
            BackColor = Color.WhiteSmoke;
            Controls.Add(spltLogging);
            Font = new Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, GraphicsUnit.Pixel);
            Name = "pgLogging";
            Size = new Size(850, 535);
            tcLog.ResumeLayout(false);
            tpFiltering.ResumeLayout(false);
            tpFiltering.PerformLayout();
            grpFilters.ResumeLayout(false);
            grpFilters.PerformLayout();
            grpEventType.ResumeLayout(false);
            grpEventType.PerformLayout();
            grpDateTime.ResumeLayout(false);
            grpDateTime.PerformLayout();
            tlpDateTime.ResumeLayout(false);
            tlpDateTime.PerformLayout();
            grpCategories.ResumeLayout(false);
            grpCategories.PerformLayout();
            tlpCategories.ResumeLayout(false);
            pnlLog.ResumeLayout(false);
            pnlTop.ResumeLayout(false);
            spltLogging.Panel1.ResumeLayout(false);
            spltLogging.Panel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)spltLogging).EndInit();
            spltLogging.ResumeLayout(false);
            ResumeLayout(false);

            // 
            // bgwDeinit
            // 
            bgwDeinit.DoWork += new DoWorkEventHandler(bgwDeinit_DoWork);
            // 
            // chkColour
            // 
            chkColour.CheckedChanged += new EventHandler(chkColour_CheckedChanged);
            // 
            // chkPowerOn
            // 
            chkPowerOn.CheckedChanged += new EventHandler(chkPowerOn_CheckedChanged);
            // 
            // grpEventType
            // 
            grpEventType.CheckedChanged += new EventHandler<System.EventArgs>(chkEventType_CheckedChanged);
            // 
            // grpDateTime
            // 
            grpDateTime.CheckedChanged += new EventHandler<System.EventArgs>(chkDateTime_CheckedChanged);
            // 
            // dtpFrom
            // 
            dtpFrom.ValueChanged += new EventHandler(dtpFrom_ValueChanged);
            // 
            // dtpTo
            // 
            dtpTo.ValueChanged += new EventHandler(dtpTo_ValueChanged);
            // 
            // cmbHighlight
            // 
            cmbHighlight.SelectedIndexChanged += new EventHandler(cmbHighlight_SelectedIndexChanged);
            // 
            // btnCSV
            // 
            btnCSV.Click += new EventHandler(btnCSV_Click);

        }

        protected pgLogDevice DevicePage = new pgLogDevice();
        protected pgLogUnsupported UnsupportedPage = new pgLogUnsupported();
        protected pgLogDatabase DatabasePage;

        public bool UseCategoryColours = true;
        public bool GroupByPowerOn = true;
        protected bool AddingEvent = false;
        protected Dictionary<string, EventCheckBox> CheckboxDictionary = new Dictionary<string, EventCheckBox>();

        public bool ShowCorrupted = false;
        public bool DateFiltering = false;

        public pgLogging()
        {

            DatabasePage = new pgLogDatabase(this);

            // This call is required by the designer.
            InitializeComponent();

        }

        public override void Deinit()
        {
            if (Device != null && Device.SupportsFeature(FeatureType.EventLogging) && !bgwDeinit.IsBusy)
                bgwDeinit.RunWorkerAsync();
        }

        private void bgwDeinit_DoWork(object sender, DoWorkEventArgs e)
        {
            // this may take a while
            Device.SetProcessState(FeatureType.EventLogging, 1);
        }

        public virtual void Clear()
        {

            lvwLogs.Items.Clear();
            lvwLogs.Columns.Clear();
            lvwLogs.Groups.Clear();
            lvwLogs.Populate();

            flpEvents.Controls.Clear();
            grpEventType.Checked = true;
            grpDateTime.Checked = false;
            CheckboxDictionary.Clear();

            cmbHighlight.Items.Clear();
            cmbHighlight.AddItem(AppGlobalsModule.LoadStr("NoFilter"), null);
            cmbHighlight.SelectedIndex = 0;

        }

        public ListViewExGroup AddGroup(DateTime dt)
        {

            return lvwLogs.AddGroup(dt);

        }

        public ListViewExGroup AddGroup(string strName, bool isID = true)
        {

            return lvwLogs.AddGroup(strName, isID);

        }

        public ListViewExColumn AddColumn(string txt, int size)
        {

            return lvwLogs.AddColumn(txt, size);

        }

        public void AddListViewItem(ListViewExItem item)
        {

            lvwLogs.AddItem(item);

        }

        public ListViewEx GetListView()
        {

            return lvwLogs;

        }

        private delegate void AddEventTypeInvoke(string str);
        public void AddEventType(string str)
        {

            if (InvokeRequired)
            {

                Invoke(new AddEventTypeInvoke(AddEventType), str);
                return;

            }

            AddingEvent = true;

            if (!CheckboxDictionary.ContainsKey(str))
            {

                var c = new EventCheckBox(str);
                c.CheckedChanged += EventChecked;

                flpEvents.Controls.Add(c);
                c.Margin = new Padding(0, 0, 0, 0);
                CheckboxDictionary.Add(str, c);

                var srt = new SortedList<string, EventCheckBox>();
                foreach (EventCheckBox cb in flpEvents.Controls)
                    srt.Add(cb.CategoryText, cb);
                foreach (EventCheckBox cb in srt.Values)
                    cb.SendToBack();

                cmbHighlight.Items.Add(str);

            }
            else
                CheckboxDictionary[str].EventCount++;

            AddingEvent = false;
        }

        public void RefreshLog()
        {

            lvwLogs.Populate();

        }

        public void EventsComplete()
        {

            foreach (var g in flpEvents.Controls)
                ((EventCheckBox)g).ApplyCount();

            lvwLogs.Populate();
            RefreshDatabaseList();

        }

        public ListViewExItem GetLastItem()
        {
            return lvwLogs.Items.Last();
        }

        private bool ContainsEvent(string str, bool isChecked = false)
        {

            bool hasCat = false;

            foreach (EventCheckBox cb in flpEvents.Controls)
            {

                if (cb.CategoryText == str)
                {

                    hasCat = true;

                    if (isChecked)
                        hasCat = cb.Checked;

                    break;

                }

            }

            return hasCat;

        }

        private void chkColour_CheckedChanged(object sender, EventArgs e)
        {

            UseCategoryColours = chkColour.Checked;
            ListViewExItem.UseColor = UseCategoryColours;
            lvwLogs.Refresh();

        }

        private void chkPowerOn_CheckedChanged(object sender, EventArgs e)
        {

            GroupByPowerOn = chkPowerOn.Checked;
            lvwLogs.UseGroups = GroupByPowerOn;
            lvwLogs.Populate();

        }

        private void chkEventType_CheckedChanged(object sender, EventArgs e)
        {

            if (grpEventType.CheckBox.CheckState == CheckState.Indeterminate)
                return;

            AddingEvent = true;
            foreach (Control cb in flpEvents.Controls)
                ((CheckBox)cb).Checked = grpEventType.Checked;

            AddingEvent = false;

            PerformFiltering();

        }

        private void chkDateTime_CheckedChanged(object sender, EventArgs e)
        {

            DateFiltering = grpDateTime.Checked;
            PerformFiltering();

        }

        private void EventChecked(object sender, EventArgs e)
        {

            if (AddingEvent)
                return;

            CheckState cs = CheckState.Unchecked;
            var isUnchecked = false;
            var isChecked = false;

            foreach (Control cb in flpEvents.Controls)
            {

                if (((CheckBox)cb).Checked)
                    isChecked = true;
                else
                    isUnchecked = true;

            }

            if (isUnchecked && !isChecked )
                cs = CheckState.Unchecked;

            else if (isUnchecked && isChecked)
                cs = CheckState.Indeterminate;

            else
                cs = CheckState.Checked;

            grpEventType.CheckBox.CheckState = cs;

            PerformFiltering();
        }

        private void dtpFrom_ValueChanged(object sender, EventArgs e)
        {

            if (dtpTo.Value < dtpFrom.Value)
                dtpTo.Value = dtpFrom.Value;

            if (DateFiltering)
                PerformFiltering();

        }

        private void dtpTo_ValueChanged(object sender, EventArgs e)
        {

            if (dtpFrom.Value > dtpTo.Value)
                dtpFrom.Value = dtpTo.Value;

            if (DateFiltering)
                PerformFiltering();

        }

        private void PerformFiltering()
        {
            var dtFrom = dtpFrom.Value.Date;
            var dtTo = dtpTo.Value.Date.AddDays(1);

            var categoryShown = false;
            var dateShown = false;

            foreach (ListViewExItem item in lvwLogs.Items)
            {

                categoryShown = ContainsEvent(item.Category, true);
                dateShown = !DateFiltering || (item.TimeStamp >= dtFrom && item.TimeStamp <= dtTo);
                item.Visible = categoryShown && dateShown;

            }

            lvwLogs.Populate();

        }

        protected virtual List<DataEvent> ParseRawEvents(DeviceType type, List<string> rawEvents)
        {

            return new List<DataEvent>();

        }

        private void cmbHighlight_SelectedIndexChanged(object sender, EventArgs e)
        {

            ListViewExItem.set_HighlightCategory(lvwLogs, cmbHighlight.SelectedIndex > 0 ? cmbHighlight.Text : "");

            lvwLogs.Refresh();

        }

        private void btnCSV_Click(object sender, EventArgs e)
        {

            PreExportToCSV();

        }

        private void PreExportToCSV()
        {

            string path = "";
            bool Errors = false;

            do
            {

                if (dlgSaveCSV.ShowDialog() != DialogResult.OK)
                    return;

                path = dlgSaveCSV.FileName;
                Errors = false;

                try
                {
                    var sw = new System.IO.StreamWriter(path, false);
                    sw.Close();
                }
                catch (Exception)
                {
                    AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("CannotWrite"), AppGlobalsModule.LoadStr("Error"), MessageBoxButtons.OK, Renriren.Controls.My_Project.Resources.ic_warning_amber_18dp, false, "");
                    Errors = true;
                }

            }
            while (Errors);

            ExportToCSV(path);
        }

        protected virtual void ExportToCSV(string path)
        {

            lvwLogs.ExportToCSV(path);
        }

        public virtual void ParseRawLogs(DeviceType type, string serial, List<string> logs, string unit, ushort expected, UserDatabaseComms.LogType logType = UserDatabaseComms.LogType.EVENTS, bool Collate = false, bool First = false) { }

        public void RefreshDatabaseList()
        {

            DatabasePage.ForceInit();

        }

        public virtual void FlushData() { }
        public virtual void FullSuspend() { }
        public virtual void FullResume() { }

        public class LogSection
        {

            public DeviceType Type;

            public string Serial = "";
            public Dictionary<string, GasSeries> Series = new Dictionary<string, GasSeries>();
            public List<DataEvent> Events = new List<DataEvent>();

            private DateTime _StartTime = new DateTime(1970, 1, 1);

            public DateTime StartTime
            {
                get { return _StartTime; }
            }

            private DateTime _EndTime = new DateTime(1970, 1, 1);

            public DateTime EndTime
            {
                get { return _EndTime; }
            }

            public void CalculateTimes()
            {

                _StartTime = new DateTime(1970, 1, 1);
                _EndTime = new DateTime(1970, 1, 1);

                if (Series.Count == 0)
                    return;

                DateTime minTime = Series.Values.First().Points.First().Time;
                DateTime maxTime = minTime;

                foreach (GasSeries n in Series.Values)
                {
                    foreach (GasPoint pt in n.Points)
                    {
                        minTime = pt.Time < minTime ? pt.Time : minTime;
                        maxTime = pt.Time > maxTime ? pt.Time : maxTime;
                    }
                }

                _StartTime = minTime;
                _EndTime = maxTime;

            }

            public GasSeries GetSeries(GasSeries copy)
            {

                if (Series.ContainsKey(copy.Name + copy.Unit + copy.Index.ToString()))
                    return Series[copy.Name + copy.Unit + copy.Index.ToString()];

                var gs = new GasSeries(copy.Name, copy.Unit, copy.Index);
                gs.Colour = copy.Colour;
                gs.LeftYAxis = copy.LeftYAxis;
                Series.Add(copy.Name + copy.Unit + copy.Index.ToString(), gs);

                return gs;
            }

            public GasSeries GetSeries(string name, string unit, int idx)
            {

                if (Series.ContainsKey(name + unit + idx.ToString()))
                    return Series[name + unit + idx.ToString()];

                var gs = new GasSeries(name, unit, idx);
                Series.Add(name + unit + idx.ToString(), gs);
                return gs;

            }

            public void RetrieveEvents(pgLogging pgLog)
            {
                List<string> logs = AppGlobals.ActiveDatabaseTool.GetEvtLogsForData(Serial, Convert.ToInt32(Type), StartTime, EndTime);
                Events = pgLog.ParseRawEvents(Type, logs);
            }

        }

        public class GasSeries
        {

            public string Name;
            public string Unit;
            public bool LeftYAxis;
            public Color Colour;
            public int Index;
            public bool IsRemoved;

            public List<GasPoint> Points = new List<GasPoint>();

            public bool IsValid
            {

                get
                {

                    var valid = false;
                    foreach (GasPoint point in Points)
                    {

                        if (point.Value != 0f & !float.IsNaN(point.Value))
                        {

                            valid = true;
                            break;

                        }

                    }
                    return valid;

                }

            }

            public GasSeries(string name, string unit, int idx)
            {

                Name = name;
                Unit = unit;
                Index = idx;
                LeftYAxis = unit == AppGlobalsModule.LoadStr("UnitPPM");

            }

            public void AddPoint(DateTime x, float y)
            {

                Points.Add(new GasPoint(x, y));

            }

            public void AddEmptyPoint(DateTime x)
            {

                Points.Add(new GasPoint(x, float.NaN));

            }

            public float Min
            {

                get
                {

                    var val = float.MaxValue;
                    foreach (GasPoint pt in Points)
                    {

                        if (pt.Value < val)
                            val = pt.Value;

                    }

                    return val;

                }

            }

            public float Max
            {

                get
                {

                    var val = float.MinValue;
                    foreach (GasPoint pt in Points)
                    {

                        if (pt.Value > val)
                            val = pt.Value;

                    }

                    return val;

                }

            }

        }

        public class GasPoint
        {

            public DateTime Time { get; set; }
            public float Value { get; set; }

            public double OADate
            {
                get { return Time.ToOADate(); }
            }

            public GasPoint(DateTime dt, float v)
            {

                Time = dt;
                Value = v;

            }

        }

        public class DataEvent
        {

            public int Channel { get; set; }
            public DateTime Time { get; set; }
            public pnlDataLog.DataEventType Type { get; set; }

            public DataEvent(int idx, DateTime dt, pnlDataLog.DataEventType t)
            {

                Channel = idx;
                Type = t;
                Time = dt;

            }

        }

        protected class EventCheckBox : CheckBox
        {

            private string _CategoryText;
            private int _EventCount = 1;

            public EventCheckBox(string str)
            {

                CategoryText = str;
                Checked = true;
                AutoSize = true;

            }

            public int EventCount
            {

                get { return _EventCount; }
                set
                {

                    _EventCount = value;
                    if ((EventCount % 50) == 0)
                        CountUpdated();

                }

            }

            public string CategoryText
            {

                get { return _CategoryText; }
                set
                {

                    _CategoryText = value;
                    Text = value;

                }

            }

            private void CountUpdated()
            {

                Text = _CategoryText + " (" + EventCount.ToString() + ")";

            }

            public void ApplyCount()
            {

                CountUpdated();

            }

        }

    }
}
