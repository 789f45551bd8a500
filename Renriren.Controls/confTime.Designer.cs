namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class confTime : ConfigSection
    {
        private global::System.ComponentModel.IContainer components;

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

        // NOTE: The following procedure is required by the VB Component Designer
        // It can be modified using the VB Component Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.lblCurrent = new Label();
            this.tmrTime = new global::System.Windows.Forms.Timer(this.components);
            this.tmrTime.Tick += new global::System.EventHandler(tmrTime_Tick);
            this.dtpDate = new DateTimePicker();
            this.lblDate = new Label();
            this.tlpConfig = new TableLayoutPanel();
            this.lblTime = new Label();
            this.nudHour = new NumericUpDown();
            this.nudMin = new NumericUpDown();
            this.lblCurrentTime = new Label();
            this.bgwTime = new System.ComponentModel.BackgroundWorker();
            this.bgwTime.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwTime_DoWork);
            this.bgwTime.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwTime_RunWorkerCompleted);
            this.tlpConfig.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudHour).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudMin).BeginInit();
            this.SuspendLayout();
            // 
            // lblCurrent
            // 
            this.lblCurrent.Anchor = global::System.Windows.Forms.AnchorStyles.Right;
            this.lblCurrent.AutoSize = true;
            this.lblCurrent.Identifier = "DeviceTime";
            this.lblCurrent.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblCurrent.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblCurrent.Location = new global::System.Drawing.Point(125, 3);
            this.lblCurrent.Margin = new global::System.Windows.Forms.Padding(3, 3, 3, 20);
            this.lblCurrent.Name = "lblCurrent";
            this.lblCurrent.OverrideColor = true;
            this.lblCurrent.Prefix = null;
            this.lblCurrent.Size = new global::System.Drawing.Size(72, 15);
            this.lblCurrent.Suffix = null;
            this.lblCurrent.TabIndex = 1;
            this.lblCurrent.Text = "Device Time";
            // 
            // tmrTime
            // 
            this.tmrTime.Interval = 1000;
            // 
            // dtpDate
            // 
            this.tlpConfig.SetColumnSpan(this.dtpDate, 2);
            this.dtpDate.Dock = global::System.Windows.Forms.DockStyle.Fill;
            this.dtpDate.Format = global::System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtpDate.IsChanged = false;
            this.dtpDate.IsReadOnly = false;
            this.dtpDate.LicenseAction = LicenseManager.LicenseAction.None;
            this.dtpDate.LicenseType = LicenseManager.LicenseType.Standard;
            this.dtpDate.Location = new global::System.Drawing.Point(203, 41);
            this.dtpDate.MaxDate = new global::System.DateTime(2038, 1, 19, 3, 14, 7, 0);
            this.dtpDate.MinDate = new global::System.DateTime(1970, 1, 1, 0, 0, 0, 0);
            this.dtpDate.Name = "dtpDate";
            this.dtpDate.Size = new global::System.Drawing.Size(144, 23);
            this.dtpDate.TabIndex = 3;
            // 
            // lblDate
            // 
            this.lblDate.Anchor = global::System.Windows.Forms.AnchorStyles.Right;
            this.lblDate.AutoSize = true;
            this.lblDate.Identifier = "SetDate";
            this.lblDate.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDate.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDate.Location = new global::System.Drawing.Point(130, 45);
            this.lblDate.Name = "lblDate";
            this.lblDate.OverrideColor = true;
            this.lblDate.Prefix = null;
            this.lblDate.Size = new global::System.Drawing.Size(67, 15);
            this.lblDate.Suffix = null;
            this.lblDate.TabIndex = 5;
            this.lblDate.Text = "Set Date To";
            // 
            // tlpConfig
            // 
            this.tlpConfig.AutoSize = true;
            this.tlpConfig.ColumnCount = 3;
            this.tlpConfig.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Absolute, 200f));
            this.tlpConfig.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Absolute, 75f));
            this.tlpConfig.ColumnStyles.Add(new global::System.Windows.Forms.ColumnStyle(global::System.Windows.Forms.SizeType.Absolute, 75f));
            this.tlpConfig.Controls.Add(this.lblTime, 0, 2);
            this.tlpConfig.Controls.Add(this.lblCurrent, 0, 0);
            this.tlpConfig.Controls.Add(this.dtpDate, 1, 1);
            this.tlpConfig.Controls.Add(this.lblDate, 0, 1);
            this.tlpConfig.Controls.Add(this.nudHour, 1, 2);
            this.tlpConfig.Controls.Add(this.nudMin, 2, 2);
            this.tlpConfig.Controls.Add(this.lblCurrentTime, 1, 0);
            this.tlpConfig.Font = new global::System.Drawing.Font("Segoe UI", 12f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Pixel);
            this.tlpConfig.Location = new global::System.Drawing.Point(160, 10);
            this.tlpConfig.Margin = new global::System.Windows.Forms.Padding(10, 0, 10, 0);
            this.tlpConfig.Name = "tlpConfig";
            this.tlpConfig.RowCount = 3;
            this.tlpConfig.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
            this.tlpConfig.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
            this.tlpConfig.RowStyles.Add(new global::System.Windows.Forms.RowStyle());
            this.tlpConfig.Size = new global::System.Drawing.Size(350, 96);
            this.tlpConfig.TabIndex = 1;
            // 
            // lblTime
            // 
            this.lblTime.Anchor = global::System.Windows.Forms.AnchorStyles.Right;
            this.lblTime.AutoSize = true;
            this.lblTime.Identifier = "SetTime";
            this.lblTime.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblTime.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblTime.Location = new global::System.Drawing.Point(127, 74);
            this.lblTime.Name = "lblTime";
            this.lblTime.OverrideColor = true;
            this.lblTime.Prefix = null;
            this.lblTime.Size = new global::System.Drawing.Size(70, 15);
            this.lblTime.Suffix = null;
            this.lblTime.TabIndex = 6;
            this.lblTime.Text = "Set Time To";
            // 
            // nudHour
            // 
            this.nudHour.BackColor = global::System.Drawing.Color.WhiteSmoke;
            this.nudHour.BorderStyle = global::System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudHour.Dock = global::System.Windows.Forms.DockStyle.Fill;
            this.nudHour.ForeColor = global::System.Drawing.Color.Black;
            this.nudHour.IsChanged = false;
            this.nudHour.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudHour.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudHour.Location = new global::System.Drawing.Point(203, 70);
            this.nudHour.Maximum = new decimal(new int[] { 23, 0, 0, 0 });
            this.nudHour.Name = "nudHour";
            this.nudHour.Size = new global::System.Drawing.Size(69, 23);
            this.nudHour.TabIndex = 7;
            this.nudHour.Value = new decimal(new int[] { 0, 0, 0, 0 });
            // 
            // nudMin
            // 
            this.nudMin.BackColor = global::System.Drawing.Color.WhiteSmoke;
            this.nudMin.BorderStyle = global::System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudMin.Dock = global::System.Windows.Forms.DockStyle.Fill;
            this.nudMin.ForeColor = global::System.Drawing.Color.Black;
            this.nudMin.IsChanged = false;
            this.nudMin.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudMin.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudMin.Location = new global::System.Drawing.Point(278, 70);
            this.nudMin.Maximum = new decimal(new int[] { 59, 0, 0, 0 });
            this.nudMin.Name = "nudMin";
            this.nudMin.Size = new global::System.Drawing.Size(69, 23);
            this.nudMin.TabIndex = 8;
            this.nudMin.Value = new decimal(new int[] { 0, 0, 0, 0 });
            // 
            // lblCurrentTime
            // 
            this.lblCurrentTime.AutoSize = true;
            this.tlpConfig.SetColumnSpan(this.lblCurrentTime, 2);
            this.lblCurrentTime.Identifier = null;
            this.lblCurrentTime.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblCurrentTime.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblCurrentTime.Location = new global::System.Drawing.Point(203, 3);
            this.lblCurrentTime.Margin = new global::System.Windows.Forms.Padding(3, 3, 3, 20);
            this.lblCurrentTime.Name = "lblCurrentTime";
            this.lblCurrentTime.OverrideColor = true;
            this.lblCurrentTime.Prefix = null;
            this.lblCurrentTime.Size = new global::System.Drawing.Size(42, 15);
            this.lblCurrentTime.Suffix = null;
            this.lblCurrentTime.TabIndex = 9;
            this.lblCurrentTime.Text = "[Time]";
            // 
            // confTime
            // 
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.tlpConfig);
            this.Font = new global::System.Drawing.Font("Segoe UI", 14f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Pixel);
            this.Identifier = "Time";
            this.Margin = new global::System.Windows.Forms.Padding(3, 4, 3, 4);
            this.Name = "confTime";
            this.Size = new global::System.Drawing.Size(574, 126);
            this.tlpConfig.ResumeLayout(false);
            this.tlpConfig.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudHour).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudMin).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal Label lblCurrent;
        internal TableLayoutPanel tlpConfig;
        internal Label lblTime;
        internal DateTimePicker dtpDate;
        internal Label lblDate;
        internal global::System.Windows.Forms.Timer tmrTime;
        internal NumericUpDown nudHour;
        internal NumericUpDown nudMin;
        internal Label lblCurrentTime;
        internal global::System.ComponentModel.BackgroundWorker bgwTime;
    }
}
