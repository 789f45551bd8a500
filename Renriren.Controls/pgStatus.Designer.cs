using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class pgStatus : Page
    {

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                    components.Dispose();
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        internal Panel pnlDetails;
        internal TableLayoutPanel tlpDetails;
        internal FlowLayoutPanel flpDetailsControls;
        internal Button btnRefresh;
        internal System.Windows.Forms.Timer tmrStatus;
        internal System.ComponentModel.BackgroundWorker bgwStatus;

        internal Panel pnlHeader;

        internal TableLayoutPanel tlpStatus;

        internal Label lblStatus;
        internal Label lblStatusValue;
        internal Label lblStatusInfo;
        internal System.Windows.Forms.Timer tmrFlash;
        internal CheckBox chkAutoRefresh;
        internal Panel pnlControls;
        internal Label lblAutoRefresh;
        protected internal ListViewEx lvwDetails;
        internal Button btnClearPS;
        internal System.ComponentModel.BackgroundWorker bgwClear;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(pgStatus));
            tmrStatus = new System.Windows.Forms.Timer(components);
            bgwStatus = new System.ComponentModel.BackgroundWorker();
            tmrFlash = new System.Windows.Forms.Timer(components);
            pnlHeader = new Panel();
            tlpStatus = new TableLayoutPanel();
            lblStatus = new Label();
            lblStatusValue = new Label();
            lblStatusInfo = new Label();
            pnlDetails = new Panel();
            tlpDetails = new TableLayoutPanel();
            pnlControls = new Panel();
            flpDetailsControls = new FlowLayoutPanel();
            btnRefresh = new Button();
            chkAutoRefresh = new CheckBox();
            lblAutoRefresh = new Label();
            lvwDetails = new ListViewEx();
            btnClearPS = new Button();
            bgwClear = new System.ComponentModel.BackgroundWorker();
            pnlHeader.SuspendLayout();
            tlpStatus.SuspendLayout();
            pnlDetails.SuspendLayout();
            tlpDetails.SuspendLayout();
            pnlControls.SuspendLayout();
            flpDetailsControls.SuspendLayout();
            SuspendLayout();
            // 
            // tmrStatus
            // 
            tmrStatus.Interval = 3000;
            // 
            // tmrFlash
            // 
            tmrFlash.Interval = 500;
            // 
            // pnlHeader
            // 
            pnlHeader.Anchor = AnchorStyles.Top | AnchorStyles.Left | AnchorStyles.Right;
            pnlHeader.BackColor = SystemColors.Window;
            pnlHeader.BackgroundStyle = Panel.PanelBackgroundStyle.Landscape;
            pnlHeader.BorderBottom = false;
            pnlHeader.BorderLeft = false;
            pnlHeader.BorderRight = false;
            pnlHeader.BorderStyle = BorderStyle.FixedSingle;
            pnlHeader.BorderTop = false;
            pnlHeader.Controls.Add(tlpStatus);
            pnlHeader.Highlight = false;
            pnlHeader.Location = new Point(10, 10);
            pnlHeader.Margin = new Padding(10);
            pnlHeader.Name = "pnlHeader";
            pnlHeader.Size = new Size(774, 130);
            pnlHeader.TabIndex = 6;
            // 
            // tlpStatus
            // 
            tlpStatus.AutoSize = true;
            tlpStatus.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            tlpStatus.BackColor = Color.Transparent;
            tlpStatus.ColumnCount = 2;
            tlpStatus.ColumnStyles.Add(new ColumnStyle());
            tlpStatus.ColumnStyles.Add(new ColumnStyle());
            tlpStatus.Controls.Add(lblStatus, 0, 0);
            tlpStatus.Controls.Add(lblStatusValue, 1, 0);
            tlpStatus.Controls.Add(lblStatusInfo, 0, 1);
            tlpStatus.Dock = DockStyle.Fill;
            tlpStatus.Location = new Point(0, 0);
            tlpStatus.Name = "tlpStatus";
            tlpStatus.Padding = new Padding(10);
            tlpStatus.RowCount = 2;
            tlpStatus.RowStyles.Add(new RowStyle());
            tlpStatus.RowStyles.Add(new RowStyle());
            tlpStatus.Size = new Size(772, 128);
            tlpStatus.TabIndex = 0;
            // 
            // lblStatus
            // 
            lblStatus.AutoSize = true;
            lblStatus.Font = new Font("Segoe UI", 16.0F, FontStyle.Bold, GraphicsUnit.Pixel);
            lblStatus.Identifier = "Status";
            lblStatus.LicenseAction = LicenseManager.LicenseAction.None;
            lblStatus.LicenseType = LicenseManager.LicenseType.Standard;
            lblStatus.Location = new Point(13, 10);
            lblStatus.Name = "lblStatus";
            lblStatus.OverrideColor = true;
            lblStatus.Prefix = null;
            lblStatus.Size = new Size(61, 21);
            lblStatus.Suffix = ":";
            lblStatus.TabIndex = 0;
            lblStatus.Text = "Status:";
            // 
            // lblStatusValue
            // 
            lblStatusValue.AutoSize = true;
            lblStatusValue.Font = new Font("Segoe UI", 16.0F, FontStyle.Bold, GraphicsUnit.Pixel);
            lblStatusValue.ForeColor = Color.Black;
            lblStatusValue.Identifier = "Reading";
            lblStatusValue.LicenseAction = LicenseManager.LicenseAction.None;
            lblStatusValue.LicenseType = LicenseManager.LicenseType.Standard;
            lblStatusValue.Location = new Point(80, 10);
            lblStatusValue.Name = "lblStatusValue";
            lblStatusValue.OverrideColor = false;
            lblStatusValue.Prefix = null;
            lblStatusValue.Size = new Size(85, 21);
            lblStatusValue.Suffix = "...";
            lblStatusValue.TabIndex = 1;
            lblStatusValue.Text = "Reading...";
            // 
            // lblStatusInfo
            // 
            lblStatusInfo.AutoSize = true;
            tlpStatus.SetColumnSpan(lblStatusInfo, 2);
            lblStatusInfo.Dock = DockStyle.Fill;
            lblStatusInfo.Font = new Font("Segoe UI", 14.0F, FontStyle.Regular, GraphicsUnit.Pixel);
            lblStatusInfo.Identifier = null;
            lblStatusInfo.LicenseAction = LicenseManager.LicenseAction.None;
            lblStatusInfo.LicenseType = LicenseManager.LicenseType.Standard;
            lblStatusInfo.Location = new Point(13, 31);
            lblStatusInfo.Name = "lblStatusInfo";
            lblStatusInfo.OverrideColor = true;
            lblStatusInfo.Padding = new Padding(0, 10, 0, 0);
            lblStatusInfo.Prefix = null;
            lblStatusInfo.Size = new Size(746, 87);
            lblStatusInfo.Suffix = null;
            lblStatusInfo.TabIndex = 2;
            lblStatusInfo.Text = "[Information relating to this overall status goes here]";
            // 
            // pnlDetails
            // 
            pnlDetails.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            pnlDetails.BackColor = SystemColors.Window;
            pnlDetails.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            pnlDetails.BorderBottom = false;
            pnlDetails.BorderLeft = false;
            pnlDetails.BorderRight = false;
            pnlDetails.BorderTop = false;
            pnlDetails.Controls.Add(tlpDetails);
            pnlDetails.Highlight = false;
            pnlDetails.Location = new Point(10, 150);
            pnlDetails.Margin = new Padding(10);
            pnlDetails.Name = "pnlDetails";
            pnlDetails.Size = new Size(774, 240);
            pnlDetails.TabIndex = 5;
            // 
            // tlpDetails
            // 
            tlpDetails.ColumnCount = 1;
            tlpDetails.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0F));
            tlpDetails.Controls.Add(pnlControls, 0, 1);
            tlpDetails.Controls.Add(lvwDetails, 0, 0);
            tlpDetails.Dock = DockStyle.Fill;
            tlpDetails.Location = new Point(0, 0);
            tlpDetails.Name = "tlpDetails";
            tlpDetails.RowCount = 2;
            tlpDetails.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0F));
            tlpDetails.RowStyles.Add(new RowStyle(SizeType.Absolute, 48.0F));
            tlpDetails.Size = new Size(774, 240);
            tlpDetails.TabIndex = 4;
            // 
            // pnlControls
            // 
            pnlControls.BackColor = SystemColors.Window;
            pnlControls.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            pnlControls.BorderBottom = true;
            pnlControls.BorderLeft = true;
            pnlControls.BorderRight = true;
            pnlControls.BorderTop = false;
            pnlControls.Controls.Add(flpDetailsControls);
            pnlControls.Dock = DockStyle.Fill;
            pnlControls.Highlight = false;
            pnlControls.Location = new Point(0, 192);
            pnlControls.Margin = new Padding(0);
            pnlControls.Name = "pnlControls";
            pnlControls.Size = new Size(774, 48);
            pnlControls.TabIndex = 7;
            // 
            // flpDetailsControls
            // 
            flpDetailsControls.BackColor = Color.Transparent;
            flpDetailsControls.Controls.Add(btnClearPS);
            flpDetailsControls.Controls.Add(btnRefresh);
            flpDetailsControls.Controls.Add(chkAutoRefresh);
            flpDetailsControls.Controls.Add(lblAutoRefresh);
            flpDetailsControls.Dock = DockStyle.Fill;
            flpDetailsControls.Location = new Point(0, 0);
            flpDetailsControls.Margin = new Padding(0);
            flpDetailsControls.Name = "flpDetailsControls";
            flpDetailsControls.Size = new Size(774, 48);
            flpDetailsControls.TabIndex = 4;
            // 
            // btnRefresh
            // 
            btnRefresh.AutosizeWidthOnText = false;
            btnRefresh.BackColor = Color.Transparent;
            btnRefresh.DialogResult = DialogResult.None;
            btnRefresh.Flash = false;
            btnRefresh.Font = new Font("Segoe UI", 12.0F, FontStyle.Regular, GraphicsUnit.Pixel);
            btnRefresh.Identifier = null;
            btnRefresh.Image = (Image)resources.GetObject("btnRefresh.Image");
            btnRefresh.LicenseAction = LicenseManager.LicenseAction.None;
            btnRefresh.LicenseType = LicenseManager.LicenseType.Standard;
            btnRefresh.Location = new Point(169, 3);
            btnRefresh.Margin = new Padding(3, 3, 0, 3);
            btnRefresh.MenuStyle = false;
            btnRefresh.MinimumAutosizeWidth = 20;
            btnRefresh.Name = "btnRefresh";
            btnRefresh.PadAutosizeWidth = 5;
            btnRefresh.Prefix = null;
            btnRefresh.Selected = false;
            btnRefresh.Size = new Size(40, 42);
            btnRefresh.Suffix = null;
            btnRefresh.TabIndex = 0;
            btnRefresh.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // chkAutoRefresh
            // 
            chkAutoRefresh.Anchor = AnchorStyles.Left;
            chkAutoRefresh.AutoSize = true;
            chkAutoRefresh.BackColor = Color.WhiteSmoke;
            chkAutoRefresh.Identifier = "";
            chkAutoRefresh.IsChanged = false;
            chkAutoRefresh.LicenseAction = LicenseManager.LicenseAction.None;
            chkAutoRefresh.LicenseType = LicenseManager.LicenseType.Standard;
            chkAutoRefresh.Location = new Point(219, 17);
            chkAutoRefresh.Margin = new Padding(10, 0, 0, 0);
            chkAutoRefresh.Name = "chkAutoRefresh";
            chkAutoRefresh.PartnerLabel = lblAutoRefresh;
            chkAutoRefresh.Prefix = null;
            chkAutoRefresh.Size = new Size(15, 14);
            chkAutoRefresh.Suffix = null;
            chkAutoRefresh.TabIndex = 1;
            chkAutoRefresh.UseVisualStyleBackColor = false;
            chkAutoRefresh.WordWrap = false;
            // 
            // lblAutoRefresh
            // 
            lblAutoRefresh.Anchor = AnchorStyles.Left;
            lblAutoRefresh.AutoSize = true;
            lblAutoRefresh.Identifier = "AutoRefresh";
            lblAutoRefresh.LicenseAction = LicenseManager.LicenseAction.None;
            lblAutoRefresh.LicenseType = LicenseManager.LicenseType.Standard;
            lblAutoRefresh.Location = new Point(234, 15);
            lblAutoRefresh.Margin = new Padding(0, 0, 3, 3);
            lblAutoRefresh.Name = "lblAutoRefresh";
            lblAutoRefresh.OverrideColor = true;
            lblAutoRefresh.Prefix = null;
            lblAutoRefresh.Size = new Size(77, 15);
            lblAutoRefresh.Suffix = null;
            lblAutoRefresh.TabIndex = 2;
            lblAutoRefresh.Text = "Auto-Refresh";
            // 
            // lvwDetails
            // 
            lvwDetails.AllowHeaderClick = false;
            lvwDetails.AllowSelection = false;
            lvwDetails.AutosizeColumns = true;
            lvwDetails.BlockSize = new Size(100, 40);
            lvwDetails.CheckBoxes = false;
            lvwDetails.Dock = DockStyle.Fill;
            lvwDetails.Location = new Point(0, 0);
            lvwDetails.Margin = new Padding(0);
            lvwDetails.Mode = ListViewEx.ListMode.ClassicList;
            lvwDetails.Name = "lvwDetails";
            lvwDetails.SelectedItem = null;
            lvwDetails.Size = new Size(774, 192);
            lvwDetails.TabIndex = 3;
            lvwDetails.UseColumns = false;
            lvwDetails.UseGroups = true;
            // 
            // btnClearPS
            // 
            btnClearPS.AutosizeWidthOnText = false;
            btnClearPS.BackColor = Color.Transparent;
            btnClearPS.DialogResult = DialogResult.None;
            btnClearPS.Flash = false;
            btnClearPS.Font = new Font("Segoe UI", 12.0F, FontStyle.Regular, GraphicsUnit.Pixel);
            btnClearPS.Identifier = "POSITIVESAFETY_ACKNOWLEDGE";
            btnClearPS.Image = null;
            btnClearPS.LicenseAction = LicenseManager.LicenseAction.None;
            btnClearPS.LicenseType = LicenseManager.LicenseType.Standard;
            btnClearPS.Location = new Point(3, 3);
            btnClearPS.Margin = new Padding(3, 3, 0, 3);
            btnClearPS.MenuStyle = false;
            btnClearPS.MinimumAutosizeWidth = 20;
            btnClearPS.Name = "btnClearPS";
            btnClearPS.PadAutosizeWidth = 5;
            btnClearPS.Prefix = null;
            btnClearPS.Selected = false;
            btnClearPS.Size = new Size(163, 42);
            btnClearPS.Suffix = null;
            btnClearPS.TabIndex = 3;
            btnClearPS.Text = "[ClearPositiveSafety]";
            btnClearPS.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // pgStatus
            // 
            AutoScaleMode = AutoScaleMode.None;
            BackColor = Color.WhiteSmoke;
            Controls.Add(pnlHeader);
            Controls.Add(pnlDetails);
            Font = new Font("Segoe UI", 12.0F, FontStyle.Regular, GraphicsUnit.Pixel);
            Name = "pgStatus";
            Size = new Size(794, 400);
            pnlHeader.ResumeLayout(false);
            pnlHeader.PerformLayout();
            tlpStatus.ResumeLayout(false);
            tlpStatus.PerformLayout();
            pnlDetails.ResumeLayout(false);
            tlpDetails.ResumeLayout(false);
            pnlControls.ResumeLayout(false);
            flpDetailsControls.ResumeLayout(false);
            flpDetailsControls.PerformLayout();
            ResumeLayout(false);
            this.tmrStatus.Tick += new System.EventHandler(this.tmrStatus_Tick);
            this.bgwStatus.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwStatus_DoWork);
            this.bgwStatus.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwStatus_RunWorkerCompleted);
            this.tmrFlash.Tick += new System.EventHandler(this.tmrFlash_Tick);
            this.chkAutoRefresh.CheckedChanged += new System.EventHandler(this.chkAutoRefresh_CheckedChanged);
            this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
            this.btnClearPS.Click += new System.EventHandler(this.btnClearPS_Click);
            this.bgwClear.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwClear_DoWork);
            this.bgwClear.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwClear_RunWorkerCompleted);
        }
    }
}
