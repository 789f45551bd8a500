namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgLogDatabase : Renriren.Controls.Page
    {

        //'UserControl overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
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

        //'Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //'NOTE: The following procedure is required by the Windows Form Designer
        //'It can be modified using the Windows Form Designer.  
        //'Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.grpFilters = new Renriren.Controls.GroupBox();
            this.tlpFilters = new Renriren.Controls.TableLayoutPanel();
            this.txtSerial = new Renriren.Controls.TextBox();
            this.cmbType = new Renriren.Controls.ComboBox();
            this.lblType = new Renriren.Controls.Label();
            this.dtpTo = new Renriren.Controls.DateTimePicker();
            this.dtpFrom = new Renriren.Controls.DateTimePicker();
            this.lblTo = new Renriren.Controls.Label();
            this.lblFrom = new Renriren.Controls.Label();
            this.lblDate = new Renriren.Controls.Label();
            this.lblActive = new Renriren.Controls.Label();
            this.chkActive = new Renriren.Controls.CheckBox();
            this.lblSerial = new Renriren.Controls.Label();
            this.cmbDevice = new Renriren.Controls.ComboBox();
            this.lblDevice = new Renriren.Controls.Label();
            this.grpSelect = new Renriren.Controls.GroupBox();
            this.lblCollate = new Renriren.Controls.Label();
            this.chkCollate = new Renriren.Controls.CheckBox();
            this.lblGroup = new Renriren.Controls.Label();
            this.chkGroup = new Renriren.Controls.CheckBox();
            this.lvwReports = new Renriren.Controls.ListViewEx();
            this.grpFilters.SuspendLayout();
            this.tlpFilters.SuspendLayout();
            this.grpSelect.SuspendLayout();
            this.SuspendLayout();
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
            this.grpFilters.Location = new System.Drawing.Point(0, 0);
            this.grpFilters.Margin = new System.Windows.Forms.Padding(10, 10, 10, 10);
            this.grpFilters.Name = "grpFilters";
            this.grpFilters.Prefix = null;
            this.grpFilters.Size = new System.Drawing.Size(211, 264);
            this.grpFilters.Suffix = null;
            this.grpFilters.TabIndex = 7;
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
            this.tlpFilters.Controls.Add(this.cmbType, 0, 6);
            this.tlpFilters.Controls.Add(this.lblType, 0, 5);
            this.tlpFilters.Controls.Add(this.dtpTo, 1, 9);
            this.tlpFilters.Controls.Add(this.dtpFrom, 1, 8);
            this.tlpFilters.Controls.Add(this.lblTo, 0, 9);
            this.tlpFilters.Controls.Add(this.lblFrom, 0, 8);
            this.tlpFilters.Controls.Add(this.lblDate, 0, 7);
            this.tlpFilters.Controls.Add(this.lblActive, 1, 0);
            this.tlpFilters.Controls.Add(this.chkActive, 0, 0);
            this.tlpFilters.Controls.Add(this.lblSerial, 0, 1);
            this.tlpFilters.Controls.Add(this.cmbDevice, 0, 4);
            this.tlpFilters.Controls.Add(this.lblDevice, 0, 3);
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
            this.tlpFilters.Size = new System.Drawing.Size(205, 239);
            this.tlpFilters.TabIndex = 0;
            // 
            // txtSerial
            // 
            this.txtSerial.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest;
            this.txtSerial.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource;
            this.txtSerial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tlpFilters.SetColumnSpan(this.txtSerial, 3);
            this.txtSerial.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtSerial.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.txtSerial.Identifier = null;
            this.txtSerial.IsChanged = false;
            this.txtSerial.IsError = false;
            this.txtSerial.IsReadOnly = false;
            this.txtSerial.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.txtSerial.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.txtSerial.Location = new System.Drawing.Point(3, 41);
            this.txtSerial.Name = "txtSerial";
            this.txtSerial.Prefix = null;
            this.txtSerial.Size = new System.Drawing.Size(199, 23);
            this.txtSerial.Suffix = null;
            this.txtSerial.TabIndex = 11;
            // 
            // cmbType
            // 
            this.tlpFilters.SetColumnSpan(this.cmbType, 3);
            this.cmbType.Dock = System.Windows.Forms.DockStyle.Fill;
            this.cmbType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbType.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.cmbType.FormattingEnabled = true;
            this.cmbType.IsChanged = false;
            this.cmbType.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.cmbType.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.cmbType.Location = new System.Drawing.Point(3, 136);
            this.cmbType.Name = "cmbType";
            this.cmbType.Size = new System.Drawing.Size(199, 24);
            this.cmbType.TabIndex = 14;
            this.cmbType.TextInputIsAllowed = false;
            // 
            // lblType
            // 
            this.lblType.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblType, 3);
            this.lblType.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblType.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblType.Identifier = "FilterType";
            this.lblType.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblType.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblType.Location = new System.Drawing.Point(3, 115);
            this.lblType.Name = "lblType";
            this.lblType.OverrideColor = true;
            this.lblType.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblType.Prefix = null;
            this.lblType.Size = new System.Drawing.Size(199, 18);
            this.lblType.Suffix = ":";
            this.lblType.TabIndex = 13;
            this.lblType.Text = "Filter by Type:";
            // 
            // dtpTo
            // 
            this.dtpTo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dtpTo.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.dtpTo.IsChanged = false;
            this.dtpTo.IsReadOnly = false;
            this.dtpTo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.dtpTo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.dtpTo.Location = new System.Drawing.Point(44, 213);
            this.dtpTo.MaxDate = new System.DateTime(2038, 1, 19, 3, 14, 7, 0);
            this.dtpTo.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
            this.dtpTo.Name = "dtpTo";
            this.dtpTo.Size = new System.Drawing.Size(158, 23);
            this.dtpTo.TabIndex = 12;
            // 
            // dtpFrom
            // 
            this.dtpFrom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dtpFrom.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.dtpFrom.IsChanged = false;
            this.dtpFrom.IsReadOnly = false;
            this.dtpFrom.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.dtpFrom.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.dtpFrom.Location = new System.Drawing.Point(44, 184);
            this.dtpFrom.MaxDate = new System.DateTime(2038, 1, 19, 3, 14, 7, 0);
            this.dtpFrom.MinDate = new System.DateTime(1970, 1, 1, 0, 0, 0, 0);
            this.dtpFrom.Name = "dtpFrom";
            this.dtpFrom.Size = new System.Drawing.Size(158, 23);
            this.dtpFrom.TabIndex = 11;
            // 
            // lblTo
            // 
            this.lblTo.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblTo, 1);
            this.lblTo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblTo.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblTo.Identifier = "To";
            this.lblTo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblTo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblTo.Location = new System.Drawing.Point(3, 210);
            this.lblTo.Name = "lblTo";
            this.lblTo.OverrideColor = true;
            this.lblTo.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblTo.Prefix = null;
            this.lblTo.Size = new System.Drawing.Size(35, 29);
            this.lblTo.Suffix = null;
            this.lblTo.TabIndex = 10;
            this.lblTo.Text = "To";
            this.lblTo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblFrom
            // 
            this.lblFrom.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblFrom, 1);
            this.lblFrom.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblFrom.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblFrom.Identifier = "From";
            this.lblFrom.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblFrom.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblFrom.Location = new System.Drawing.Point(3, 181);
            this.lblFrom.Name = "lblFrom";
            this.lblFrom.OverrideColor = true;
            this.lblFrom.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblFrom.Prefix = null;
            this.lblFrom.Size = new System.Drawing.Size(35, 29);
            this.lblFrom.Suffix = null;
            this.lblFrom.TabIndex = 9;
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
            this.lblDate.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblDate.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblDate.Location = new System.Drawing.Point(3, 163);
            this.lblDate.Name = "lblDate";
            this.lblDate.OverrideColor = true;
            this.lblDate.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblDate.Prefix = null;
            this.lblDate.Size = new System.Drawing.Size(199, 18);
            this.lblDate.Suffix = null;
            this.lblDate.TabIndex = 8;
            this.lblDate.Text = "Filter by Date:";
            // 
            // lblActive
            // 
            this.lblActive.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblActive, 2);
            this.lblActive.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblActive.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblActive.Identifier = "FilterLogActiveDevice";
            this.lblActive.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblActive.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblActive.Location = new System.Drawing.Point(24, 0);
            this.lblActive.Name = "lblActive";
            this.lblActive.OverrideColor = true;
            this.lblActive.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblActive.Prefix = null;
            this.lblActive.Size = new System.Drawing.Size(178, 20);
            this.lblActive.Suffix = null;
            this.lblActive.TabIndex = 7;
            this.lblActive.Text = "[Active Only]";
            // 
            // chkActive
            // 
            this.chkActive.AutoSize = true;
            this.chkActive.Dock = System.Windows.Forms.DockStyle.Fill;
            this.chkActive.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.chkActive.Identifier = "";
            this.chkActive.IsChanged = false;
            this.chkActive.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.chkActive.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.chkActive.Location = new System.Drawing.Point(3, 3);
            this.chkActive.Name = "chkActive";
            this.chkActive.PartnerLabel = lblActive;
            this.chkActive.Prefix = null;
            this.chkActive.Size = new System.Drawing.Size(15, 14);
            this.chkActive.Suffix = null;
            this.chkActive.TabIndex = 0;
            this.chkActive.UseVisualStyleBackColor = true;
            this.chkActive.WordWrap = false;
            // 
            // lblSerial
            // 
            this.lblSerial.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblSerial, 3);
            this.lblSerial.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblSerial.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblSerial.Identifier = "FilterSerial";
            this.lblSerial.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblSerial.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblSerial.Location = new System.Drawing.Point(3, 20);
            this.lblSerial.Name = "lblSerial";
            this.lblSerial.OverrideColor = true;
            this.lblSerial.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblSerial.Prefix = null;
            this.lblSerial.Size = new System.Drawing.Size(199, 18);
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
            this.cmbDevice.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.cmbDevice.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.cmbDevice.Location = new System.Drawing.Point(3, 88);
            this.cmbDevice.Name = "cmbDevice";
            this.cmbDevice.Size = new System.Drawing.Size(199, 24);
            this.cmbDevice.TabIndex = 1;
            this.cmbDevice.TextInputIsAllowed = false;
            // 
            // lblDevice
            // 
            this.lblDevice.AutoSize = true;
            this.tlpFilters.SetColumnSpan(this.lblDevice, 3);
            this.lblDevice.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblDevice.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblDevice.Identifier = "FilterDevice";
            this.lblDevice.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblDevice.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblDevice.Location = new System.Drawing.Point(3, 67);
            this.lblDevice.Name = "lblDevice";
            this.lblDevice.OverrideColor = true;
            this.lblDevice.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblDevice.Prefix = null;
            this.lblDevice.Size = new System.Drawing.Size(199, 18);
            this.lblDevice.Suffix = null;
            this.lblDevice.TabIndex = 2;
            this.lblDevice.Text = "Filter by Device:";
            // 
            // grpSelect
            // 
            this.grpSelect.AutoSize = true;
            this.grpSelect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpSelect.Collapsable = false;
            this.grpSelect.Collapsed = false;
            this.grpSelect.Controls.Add(this.lblCollate);
            this.grpSelect.Controls.Add(this.chkCollate);
            this.grpSelect.Controls.Add(this.lblGroup);
            this.grpSelect.Controls.Add(this.chkGroup);
            this.grpSelect.Controls.Add(this.lvwReports);
            this.grpSelect.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grpSelect.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpSelect.Identifier = "Logs";
            this.grpSelect.ListStyle = false;
            this.grpSelect.Location = new System.Drawing.Point(0, 264);
            this.grpSelect.Margin = new System.Windows.Forms.Padding(3, 3, 3, 0);
            this.grpSelect.Name = "grpSelect";
            this.grpSelect.Prefix = null;
            this.grpSelect.Size = new System.Drawing.Size(211, 254);
            this.grpSelect.Suffix = null;
            this.grpSelect.TabIndex = 8;
            this.grpSelect.TabStop = false;
            this.grpSelect.Text = "Logs";
            // 
            // lblCollate
            // 
            this.lblCollate.AutoSize = true;
            this.lblCollate.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblCollate.Identifier = "LogCollate";
            this.lblCollate.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblCollate.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblCollate.Location = new System.Drawing.Point(24, 42);
            this.lblCollate.Name = "lblCollate";
            this.lblCollate.OverrideColor = true;
            this.lblCollate.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblCollate.Prefix = null;
            this.lblCollate.Size = new System.Drawing.Size(52, 18);
            this.lblCollate.Suffix = null;
            this.lblCollate.TabIndex = 10;
            this.lblCollate.Text = "[Collate]";
            // 
            // chkCollate
            // 
            this.chkCollate.AutoSize = true;
            this.chkCollate.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.chkCollate.Identifier = "";
            this.chkCollate.IsChanged = false;
            this.chkCollate.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.chkCollate.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.chkCollate.Location = new System.Drawing.Point(5, 45);
            this.chkCollate.Name = "chkCollate";
            this.chkCollate.PartnerLabel = lblCollate;
            this.chkCollate.Prefix = null;
            this.chkCollate.Size = new System.Drawing.Size(15, 14);
            this.chkCollate.Suffix = null;
            this.chkCollate.TabIndex = 9;
            this.chkCollate.UseVisualStyleBackColor = true;
            this.chkCollate.WordWrap = false;
            // 
            // lblGroup
            // 
            this.lblGroup.AutoSize = true;
            this.lblGroup.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblGroup.Identifier = "LogGroup";
            this.lblGroup.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblGroup.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblGroup.Location = new System.Drawing.Point(24, 21);
            this.lblGroup.Name = "lblGroup";
            this.lblGroup.OverrideColor = true;
            this.lblGroup.Padding = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.lblGroup.Prefix = null;
            this.lblGroup.Size = new System.Drawing.Size(95, 18);
            this.lblGroup.Suffix = null;
            this.lblGroup.TabIndex = 8;
            this.lblGroup.Text = "[Group by Serial]";
            // 
            // chkGroup
            // 
            this.chkGroup.AutoSize = true;
            this.chkGroup.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.chkGroup.Identifier = "";
            this.chkGroup.IsChanged = false;
            this.chkGroup.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.chkGroup.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.chkGroup.Location = new System.Drawing.Point(5, 25);
            this.chkGroup.Name = "chkGroup";
            this.chkGroup.PartnerLabel = lblGroup;
            this.chkGroup.Prefix = null;
            this.chkGroup.Size = new System.Drawing.Size(15, 14);
            this.chkGroup.Suffix = null;
            this.chkGroup.TabIndex = 1;
            this.chkGroup.UseVisualStyleBackColor = true;
            this.chkGroup.WordWrap = false;
            // 
            // lvwReports
            // 
            this.lvwReports.AllowHeaderClick = true;
            this.lvwReports.AllowSelection = true;
            this.lvwReports.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lvwReports.AutosizeColumns = true;
            this.lvwReports.BlockSize = new System.Drawing.Size(100, 40);
            this.lvwReports.CheckBoxes = false;
            this.lvwReports.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lvwReports.Location = new System.Drawing.Point(3, 66);
            this.lvwReports.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.lvwReports.Mode = Renriren.Controls.ListViewEx.ListMode.ClassicList;
            this.lvwReports.Name = "lvwReports";
            this.lvwReports.SelectedItem = null;
            this.lvwReports.Size = new System.Drawing.Size(205, 178);
            this.lvwReports.TabIndex = 0;
            this.lvwReports.UseColumns = true;
            this.lvwReports.UseGroups = false;
            // 
            // pgLogDatabase
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.grpSelect);
            this.Controls.Add(this.grpFilters);
            this.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Name = "pgLogDatabase";
            this.Size = new System.Drawing.Size(211, 518);
            this.grpFilters.ResumeLayout(false);
            this.grpFilters.PerformLayout();
            this.tlpFilters.ResumeLayout(false);
            this.tlpFilters.PerformLayout();
            this.grpSelect.ResumeLayout(false);
            this.grpSelect.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
            this.lvwReports.SelectedItemChanged += new System.EventHandler<System.EventArgs>(this.lvwReports_SelectedItemChanged);
            this.cmbDevice.SelectedIndexChanged += new System.EventHandler(this.cmbDevice_SelectedIndexChanged);
            this.txtSerial.TextChanged += new System.EventHandler(this.txtSerial_TextChanged);
            this.chkActive.CheckedChanged += new System.EventHandler(this.chkActive_CheckedChanged);
            this.dtpFrom.ValueChanged += new System.EventHandler(this.dtpFrom_ValueChanged);
            this.dtpTo.ValueChanged += new System.EventHandler(this.dtpTo_ValueChanged);
            this.chkGroup.CheckedChanged += new System.EventHandler(this.chkGroup_CheckedChanged);
            this.chkCollate.CheckedChanged += new System.EventHandler(this.lblCollate_Click);
            this.cmbType.SelectedIndexChanged += new System.EventHandler(this.cmbType_SelectedIndexChanged);
        }

        internal Renriren.Controls.GroupBox grpFilters;
        internal Renriren.Controls.TableLayoutPanel tlpFilters;
        internal Renriren.Controls.CheckBox chkActive;
        internal Renriren.Controls.Label lblSerial;
        internal Renriren.Controls.ComboBox cmbDevice;
        internal Renriren.Controls.Label lblDevice;
        internal Renriren.Controls.GroupBox grpSelect;
        internal Renriren.Controls.ListViewEx lvwReports;
        internal Renriren.Controls.Label lblTo;
        internal Renriren.Controls.Label lblFrom;
        internal Renriren.Controls.Label lblDate;
        internal Renriren.Controls.Label lblActive;
        internal Renriren.Controls.DateTimePicker dtpTo;
        internal Renriren.Controls.DateTimePicker dtpFrom;
        internal Renriren.Controls.Label lblGroup;
        internal Renriren.Controls.CheckBox chkGroup;
        internal Renriren.Controls.Label lblCollate;
        internal Renriren.Controls.CheckBox chkCollate;
        internal Renriren.Controls.ComboBox cmbType;
        internal Renriren.Controls.Label lblType;
        internal Renriren.Controls.TextBox txtSerial;
    }
}
