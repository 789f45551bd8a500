using Renriren.Device;

namespace Renriren.Controls {
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pnlDataFiltering : Page {
        // Page overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing) {
            try {
                if (disposing && components != null) {
                    components.Dispose();
                }
            } finally {
                base.Dispose(disposing);
            }
        }

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent() {
            this.trkTime = new TrackBar();
            this.grpTime = new GroupBox();
            this.tlpFiltering = new System.Windows.Forms.TableLayoutPanel();
            this.lblEnd = new Label();
            this.lblTimeMin = new Label();
            this.lblTimeMax = new Label();
            this.lblStartValue = new Label();
            this.lblStart = new Label();
            this.lblEndValue = new Label();
            this.lblDate = new Label();
            this.grpReadings = new GroupBox();
            this.tlpReadings = new System.Windows.Forms.TableLayoutPanel();
            this.lblPPMMinVal = new Label();
            this.lblPPMMaxVal = new Label();
            this.lblPercMinVal = new Label();
            this.lblPercMaxVal = new Label();
            this.lblPercMin = new Label();
            this.lblPPMMin = new Label();
            this.lblMin2 = new Label();
            this.lblMin1 = new Label();
            this.lblMax2 = new Label();
            this.lblMax1 = new Label();
            this.lblPercMax = new Label();
            this.trkPerc = new TrackBar();
            this.trkPPM = new TrackBar();
            this.lblPPM = new Label();
            this.lblPerc = new Label();
            this.lblPPMMax = new Label();
            this.grpEvents = new CheckedGroupBox();
            this.tlpEvents = new System.Windows.Forms.TableLayoutPanel();
            this.imgEventPEC = new System.Windows.Forms.PictureBox();
            this.imgEventBump = new System.Windows.Forms.PictureBox();
            this.imgEventZero = new System.Windows.Forms.PictureBox();
            this.imgEventCal = new System.Windows.Forms.PictureBox();
            this.imgEventPell = new System.Windows.Forms.PictureBox();
            this.imgEventFault = new System.Windows.Forms.PictureBox();
            this.lblEventAlarm = new Label();
            this.lblEventFault = new Label();
            this.lblEventPell = new Label();
            this.lblEventCal = new Label();
            this.lblEventZero = new Label();
            this.lblEventBump = new Label();
            this.lblEventPEC = new Label();
            this.chkEventAlarm = new CheckBox();
            this.chkEventFault = new CheckBox();
            this.chkEventPell = new CheckBox();
            this.chkEventCal = new CheckBox();
            this.chkEventZero = new CheckBox();
            this.chkEventBump = new CheckBox();
            this.chkEventPEC = new CheckBox();
            this.imgEventAlarm = new System.Windows.Forms.PictureBox();
            this.grpTime.SuspendLayout();
            this.tlpFiltering.SuspendLayout();
            this.grpReadings.SuspendLayout();
            this.tlpReadings.SuspendLayout();
            this.grpEvents.SuspendLayout();
            this.tlpEvents.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.imgEventPEC).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventBump).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventZero).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventCal).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventPell).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventFault).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventAlarm).BeginInit();
            this.SuspendLayout();
            // 
            // grpTime
            // 
            this.grpTime.AutoSize = true;
            this.grpTime.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpTime.Collapsable = false;
            this.grpTime.Collapsed = false;
            this.grpTime.Controls.Add(this.tlpFiltering);
            this.grpTime.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpTime.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpTime.Identifier = "Time";
            this.grpTime.ListStyle = false;
            this.grpTime.Location = new System.Drawing.Point(0, 0);
            this.grpTime.Name = "grpTime";
            this.grpTime.Padding = new System.Windows.Forms.Padding(3, 3, 3, 6);
            this.grpTime.Prefix = null;
            this.grpTime.Size = new System.Drawing.Size(229, 153);
            this.grpTime.Suffix = null;
            this.grpTime.TabIndex = 2;
            this.grpTime.TabStop = false;
            this.grpTime.Text = "Time";
            // 
            // tlpFiltering
            // 
            this.tlpFiltering.AutoSize = true;
            this.tlpFiltering.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpFiltering.ColumnCount = 3;
            this.tlpFiltering.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpFiltering.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpFiltering.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpFiltering.Controls.Add(this.trkTime, 0, 1);
            this.tlpFiltering.Controls.Add(this.lblTimeMin, 0, 2);
            this.tlpFiltering.Controls.Add(this.lblTimeMax, 2, 2);
            this.tlpFiltering.Controls.Add(this.lblEndValue, 1, 4);
            this.tlpFiltering.Controls.Add(this.lblStartValue, 1, 3);
            this.tlpFiltering.Controls.Add(this.lblEnd, 0, 4);
            this.tlpFiltering.Controls.Add(this.lblStart, 0, 3);
            this.tlpFiltering.Controls.Add(this.lblDate, 0, 0);
            this.tlpFiltering.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpFiltering.Location = new System.Drawing.Point(3, 22);
            this.tlpFiltering.Name = "tlpFiltering";
            this.tlpFiltering.Padding = new System.Windows.Forms.Padding(0, 0, 0, 10);
            this.tlpFiltering.RowCount = 5;
            this.tlpFiltering.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFiltering.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFiltering.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFiltering.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFiltering.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpFiltering.Size = new System.Drawing.Size(223, 125);
            this.tlpFiltering.TabIndex = 3;
            // 
            // trkTime
            // 
            this.tlpFiltering.SetColumnSpan(this.trkTime, 3);
            this.trkTime.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trkTime.DoubleTracker = true;
            this.trkTime.Location = new System.Drawing.Point(3, 22);
            this.trkTime.Maximum = new decimal(new int[] {100, 0, 0, 0});
            this.trkTime.Minimum = new decimal(new int[] {0, 0, 0, 0});
            this.trkTime.Name = "trkTime";
            this.trkTime.Orientation = TrackBar.TrackBarOrientation.Horizontal;
            this.trkTime.Size = new System.Drawing.Size(217, 25);
            this.trkTime.TabIndex = 1;
            this.trkTime.Text = "Label2";
            this.trkTime.Value = new decimal(new int[] {0, 0, 0, 0});
            this.trkTime.Value2 = new decimal(new int[] {100, 0, 0, 0});
            // 
            // lblTimeMin
            // 
            this.lblTimeMin.AutoSize = true;
            this.tlpFiltering.SetColumnSpan(this.lblTimeMin, 2);
            this.lblTimeMin.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblTimeMin.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblTimeMin.Identifier = null;
            this.lblTimeMin.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblTimeMin.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblTimeMin.Location = new System.Drawing.Point(3, 50);
            this.lblTimeMin.Margin = new System.Windows.Forms.Padding(3, 0, 3, 10);
            this.lblTimeMin.Name = "lblTimeMin";
            this.lblTimeMin.OverrideColor = true;
            this.lblTimeMin.Prefix = null;
            this.lblTimeMin.Size = new System.Drawing.Size(174, 15);
            this.lblTimeMin.Suffix = null;
            this.lblTimeMin.TabIndex = 2;
            this.lblTimeMin.Text = "[Min]";
            // 
            // lblTimeMax
            // 
            this.lblTimeMax.AutoSize = true;
            this.lblTimeMax.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblTimeMax.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblTimeMax.Identifier = null;
            this.lblTimeMax.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblTimeMax.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblTimeMax.Location = new System.Drawing.Point(183, 50);
            this.lblTimeMax.Margin = new System.Windows.Forms.Padding(3, 0, 3, 10);
            this.lblTimeMax.Name = "lblTimeMax";
            this.lblTimeMax.OverrideColor = true;
            this.lblTimeMax.Prefix = null;
            this.lblTimeMax.Size = new System.Drawing.Size(37, 15);
            this.lblTimeMax.Suffix = null;
            this.lblTimeMax.TabIndex = 3;
            this.lblTimeMax.Text = "[Max]";
            // 
            // lblEndValue
            // 
            this.lblEndValue.AutoSize = true;
            this.tlpFiltering.SetColumnSpan(this.lblEndValue, 2);
            this.lblEndValue.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEndValue.Identifier = null;
            this.lblEndValue.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEndValue.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEndValue.Location = new System.Drawing.Point(40, 95);
            this.lblEndValue.Margin = new System.Windows.Forms.Padding(3, 0, 3, 5);
            this.lblEndValue.Name = "lblEndValue";
            this.lblEndValue.OverrideColor = true;
            this.lblEndValue.Prefix = null;
            this.lblEndValue.Size = new System.Drawing.Size(43, 15);
            this.lblEndValue.Suffix = null;
            this.lblEndValue.TabIndex = 7;
            this.lblEndValue.Text = "[value]";
            // 
            // lblStartValue
            // 
            this.lblStartValue.AutoSize = true;
            this.tlpFiltering.SetColumnSpan(this.lblStartValue, 2);
            this.lblStartValue.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblStartValue.Identifier = null;
            this.lblStartValue.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblStartValue.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblStartValue.Location = new System.Drawing.Point(40, 75);
            this.lblStartValue.Margin = new System.Windows.Forms.Padding(3, 0, 3, 5);
            this.lblStartValue.Name = "lblStartValue";
            this.lblStartValue.OverrideColor = true;
            this.lblStartValue.Prefix = null;
            this.lblStartValue.Size = new System.Drawing.Size(43, 15);
            this.lblStartValue.Suffix = null;
            this.lblStartValue.TabIndex = 5;
            this.lblStartValue.Text = "[value]";
            // 
            // lblStart
            // 
            this.lblStart.AutoSize = true;
            this.lblStart.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblStart.Identifier = "Start";
            this.lblStart.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblStart.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblStart.Location = new System.Drawing.Point(3, 75);
            this.lblStart.Margin = new System.Windows.Forms.Padding(3, 0, 3, 5);
            this.lblStart.Name = "lblStart";
            this.lblStart.OverrideColor = true;
            this.lblStart.Prefix = null;
            this.lblStart.Size = new System.Drawing.Size(31, 15);
            this.lblStart.Suffix = null;
            this.lblStart.TabIndex = 4;
            this.lblStart.Text = "Start";
            // 
            // lblEnd
            // 
            this.lblEnd.AutoSize = true;
            this.lblEnd.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEnd.Identifier = "End";
            this.lblEnd.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEnd.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEnd.Location = new System.Drawing.Point(3, 95);
            this.lblEnd.Margin = new System.Windows.Forms.Padding(3, 0, 3, 5);
            this.lblEnd.Name = "lblEnd";
            this.lblEnd.OverrideColor = true;
            this.lblEnd.Prefix = null;
            this.lblEnd.Size = new System.Drawing.Size(27, 15);
            this.lblEnd.Suffix = null;
            this.lblEnd.TabIndex = 6;
            this.lblEnd.Text = "End";
            // 
            // lblDate
            // 
            this.lblDate.AutoSize = true;
            this.tlpFiltering.SetColumnSpan(this.lblDate, 3);
            this.lblDate.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblDate.Identifier = null;
            this.lblDate.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDate.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDate.Location = new System.Drawing.Point(3, 0);
            this.lblDate.Name = "lblDate";
            this.lblDate.OverrideColor = true;
            this.lblDate.Prefix = null;
            this.lblDate.Size = new System.Drawing.Size(217, 19);
            this.lblDate.Suffix = null;
            this.lblDate.TabIndex = 8;
            this.lblDate.Text = "[Date]";
            this.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // grpReadings
            // 
            this.grpReadings.AutoSize = true;
            this.grpReadings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpReadings.Collapsable = false;
            this.grpReadings.Collapsed = false;
            this.grpReadings.Controls.Add(this.tlpReadings);
            this.grpReadings.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpReadings.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpReadings.Identifier = "Readings";
            this.grpReadings.ListStyle = false;
            this.grpReadings.Location = new System.Drawing.Point(0, 153);
            this.grpReadings.Name = "grpReadings";
            this.grpReadings.Padding = new System.Windows.Forms.Padding(3, 3, 3, 6);
            this.grpReadings.Prefix = null;
            this.grpReadings.Size = new System.Drawing.Size(229, 241);
            this.grpReadings.Suffix = null;
            this.grpReadings.TabIndex = 4;
            this.grpReadings.TabStop = false;
            this.grpReadings.Text = "Readings";
            // 
            // tlpReadings
            // 
            this.tlpReadings.AutoSize = true;
            this.tlpReadings.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpReadings.ColumnCount = 6;
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpReadings.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tlpReadings.Controls.Add(this.lblPPMMinVal, 2, 3);
            this.tlpReadings.Controls.Add(this.lblPPMMaxVal, 2, 2);
            this.tlpReadings.Controls.Add(this.lblPercMinVal, 5, 3);
            this.tlpReadings.Controls.Add(this.lblPercMaxVal, 5, 2);
            this.tlpReadings.Controls.Add(this.lblPercMin, 4, 4);
            this.tlpReadings.Controls.Add(this.lblPPMMin, 1, 4);
            this.tlpReadings.Controls.Add(this.lblMin2, 4, 3);
            this.tlpReadings.Controls.Add(this.lblMin1, 1, 3);
            this.tlpReadings.Controls.Add(this.lblMax2, 4, 2);
            this.tlpReadings.Controls.Add(this.lblMax1, 1, 2);
            this.tlpReadings.Controls.Add(this.lblPercMax, 4, 1);
            this.tlpReadings.Controls.Add(this.trkPerc, 3, 1);
            this.tlpReadings.Controls.Add(this.trkPPM, 0, 1);
            this.tlpReadings.Controls.Add(this.lblPPM, 0, 0);
            this.tlpReadings.Controls.Add(this.lblPerc, 3, 0);
            this.tlpReadings.Controls.Add(this.lblPPMMax, 1, 1);
            this.tlpReadings.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpReadings.Location = new System.Drawing.Point(3, 22);
            this.tlpReadings.Name = "tlpReadings";
            this.tlpReadings.Padding = new System.Windows.Forms.Padding(0, 0, 0, 10);
            this.tlpReadings.RowCount = 5;
            this.tlpReadings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpReadings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpReadings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpReadings.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpReadings.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpReadings.Size = new System.Drawing.Size(223, 213);
            this.tlpReadings.TabIndex = 0;
            // 
            // lblPPMMinVal
            // 
            this.lblPPMMinVal.AutoSize = true;
            this.lblPPMMinVal.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPPMMinVal.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPPMMinVal.Identifier = null;
            this.lblPPMMinVal.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPPMMinVal.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPPMMinVal.Location = new System.Drawing.Point(76, 117);
            this.lblPPMMinVal.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblPPMMinVal.Name = "lblPPMMinVal";
            this.lblPPMMinVal.OverrideColor = true;
            this.lblPPMMinVal.Prefix = null;
            this.lblPPMMinVal.Size = new System.Drawing.Size(32, 30);
            this.lblPPMMinVal.Suffix = null;
            this.lblPPMMinVal.TabIndex = 17;
            this.lblPPMMinVal.Text = "[min]";
            // 
            // lblPPMMaxVal
            // 
            this.lblPPMMaxVal.AutoSize = true;
            this.lblPPMMaxVal.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPPMMaxVal.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPPMMaxVal.Identifier = null;
            this.lblPPMMaxVal.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPPMMaxVal.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPPMMaxVal.Location = new System.Drawing.Point(76, 75);
            this.lblPPMMaxVal.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblPPMMaxVal.Name = "lblPPMMaxVal";
            this.lblPPMMaxVal.OverrideColor = true;
            this.lblPPMMaxVal.Prefix = null;
            this.lblPPMMaxVal.Size = new System.Drawing.Size(32, 30);
            this.lblPPMMaxVal.Suffix = null;
            this.lblPPMMaxVal.TabIndex = 16;
            this.lblPPMMaxVal.Text = "[max]";
            // 
            // lblPercMinVal
            // 
            this.lblPercMinVal.AutoSize = true;
            this.lblPercMinVal.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPercMinVal.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPercMinVal.Identifier = null;
            this.lblPercMinVal.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPercMinVal.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPercMinVal.Location = new System.Drawing.Point(187, 117);
            this.lblPercMinVal.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblPercMinVal.Name = "lblPercMinVal";
            this.lblPercMinVal.OverrideColor = true;
            this.lblPercMinVal.Prefix = null;
            this.lblPercMinVal.Size = new System.Drawing.Size(33, 30);
            this.lblPercMinVal.Suffix = null;
            this.lblPercMinVal.TabIndex = 15;
            this.lblPercMinVal.Text = "[min]";
            // 
            // lblPercMaxVal
            // 
            this.lblPercMaxVal.AutoSize = true;
            this.lblPercMaxVal.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPercMaxVal.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPercMaxVal.Identifier = null;
            this.lblPercMaxVal.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPercMaxVal.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPercMaxVal.Location = new System.Drawing.Point(187, 75);
            this.lblPercMaxVal.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblPercMaxVal.Name = "lblPercMaxVal";
            this.lblPercMaxVal.OverrideColor = true;
            this.lblPercMaxVal.Prefix = null;
            this.lblPercMaxVal.Size = new System.Drawing.Size(33, 30);
            this.lblPercMaxVal.Suffix = null;
            this.lblPercMaxVal.TabIndex = 14;
            this.lblPercMaxVal.Text = "[max]";
            // 
            // lblPercMin
            // 
            this.lblPercMin.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPercMin, 2);
            this.lblPercMin.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPercMin.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPercMin.Identifier = null;
            this.lblPercMin.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPercMin.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPercMin.Location = new System.Drawing.Point(152, 153);
            this.lblPercMin.Name = "lblPercMin";
            this.lblPercMin.OverrideColor = true;
            this.lblPercMin.Prefix = null;
            this.lblPercMin.Size = new System.Drawing.Size(68, 50);
            this.lblPercMin.Suffix = null;
            this.lblPercMin.TabIndex = 13;
            this.lblPercMin.Text = "[Min]";
            this.lblPercMin.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
            // 
            // lblPPMMin
            // 
            this.lblPPMMin.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPPMMin, 2);
            this.lblPPMMin.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPPMMin.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPPMMin.Identifier = null;
            this.lblPPMMin.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPPMMin.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPPMMin.Location = new System.Drawing.Point(41, 153);
            this.lblPPMMin.Name = "lblPPMMin";
            this.lblPPMMin.OverrideColor = true;
            this.lblPPMMin.Prefix = null;
            this.lblPPMMin.Size = new System.Drawing.Size(67, 50);
            this.lblPPMMin.Suffix = null;
            this.lblPPMMin.TabIndex = 12;
            this.lblPPMMin.Text = "[Min]";
            this.lblPPMMin.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
            // 
            // lblMin2
            // 
            this.lblMin2.AutoSize = true;
            this.lblMin2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMin2.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblMin2.Identifier = "Min";
            this.lblMin2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblMin2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblMin2.Location = new System.Drawing.Point(152, 117);
            this.lblMin2.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblMin2.Name = "lblMin2";
            this.lblMin2.OverrideColor = true;
            this.lblMin2.Prefix = null;
            this.lblMin2.Size = new System.Drawing.Size(29, 30);
            this.lblMin2.Suffix = null;
            this.lblMin2.TabIndex = 11;
            this.lblMin2.Text = "Min";
            // 
            // lblMin1
            // 
            this.lblMin1.AutoSize = true;
            this.lblMin1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMin1.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblMin1.Identifier = "Min";
            this.lblMin1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblMin1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblMin1.Location = new System.Drawing.Point(41, 117);
            this.lblMin1.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblMin1.Name = "lblMin1";
            this.lblMin1.OverrideColor = true;
            this.lblMin1.Prefix = null;
            this.lblMin1.Size = new System.Drawing.Size(29, 30);
            this.lblMin1.Suffix = null;
            this.lblMin1.TabIndex = 10;
            this.lblMin1.Text = "Min";
            // 
            // lblMax2
            // 
            this.lblMax2.AutoSize = true;
            this.lblMax2.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMax2.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblMax2.Identifier = "Max";
            this.lblMax2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblMax2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblMax2.Location = new System.Drawing.Point(152, 75);
            this.lblMax2.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblMax2.Name = "lblMax2";
            this.lblMax2.OverrideColor = true;
            this.lblMax2.Prefix = null;
            this.lblMax2.Size = new System.Drawing.Size(29, 30);
            this.lblMax2.Suffix = null;
            this.lblMax2.TabIndex = 9;
            this.lblMax2.Text = "Max";
            // 
            // lblMax1
            // 
            this.lblMax1.AutoSize = true;
            this.lblMax1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblMax1.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblMax1.Identifier = "Max";
            this.lblMax1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblMax1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblMax1.Location = new System.Drawing.Point(41, 75);
            this.lblMax1.Margin = new System.Windows.Forms.Padding(3, 6, 3, 6);
            this.lblMax1.Name = "lblMax1";
            this.lblMax1.OverrideColor = true;
            this.lblMax1.Prefix = null;
            this.lblMax1.Size = new System.Drawing.Size(29, 30);
            this.lblMax1.Suffix = null;
            this.lblMax1.TabIndex = 8;
            this.lblMax1.Text = "Max";
            // 
            // lblPercMax
            // 
            this.lblPercMax.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPercMax, 2);
            this.lblPercMax.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPercMax.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPercMax.Identifier = null;
            this.lblPercMax.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPercMax.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPercMax.Location = new System.Drawing.Point(152, 19);
            this.lblPercMax.Name = "lblPercMax";
            this.lblPercMax.OverrideColor = true;
            this.lblPercMax.Prefix = null;
            this.lblPercMax.Size = new System.Drawing.Size(68, 50);
            this.lblPercMax.Suffix = null;
            this.lblPercMax.TabIndex = 7;
            this.lblPercMax.Text = "[Max]";
            // 
            // trkPerc
            // 
            this.trkPerc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trkPerc.DoubleTracker = true;
            this.trkPerc.Location = new System.Drawing.Point(121, 22);
            this.trkPerc.Margin = new System.Windows.Forms.Padding(10, 3, 3, 3);
            this.trkPerc.Maximum = new decimal(new int[] {100, 0, 0, 0});
            this.trkPerc.Minimum = new decimal(new int[] {0, 0, 0, 0});
            this.trkPerc.Name = "trkPerc";
            this.trkPerc.Orientation = TrackBar.TrackBarOrientation.Vertical;
            this.tlpReadings.SetRowSpan(this.trkPerc, 4);
            this.trkPerc.Size = new System.Drawing.Size(25, 178);
            this.trkPerc.TabIndex = 3;
            this.trkPerc.Text = "Label2";
            this.trkPerc.Value = new decimal(new int[] {0, 0, 0, 0});
            this.trkPerc.Value2 = new decimal(new int[] {100, 0, 0, 0});
            // 
            // trkPPM
            // 
            this.trkPPM.Dock = System.Windows.Forms.DockStyle.Fill;
            this.trkPPM.DoubleTracker = true;
            this.trkPPM.Location = new System.Drawing.Point(10, 22);
            this.trkPPM.Margin = new System.Windows.Forms.Padding(10, 3, 3, 3);
            this.trkPPM.Maximum = new decimal(new int[] {100, 0, 0, 0});
            this.trkPPM.Minimum = new decimal(new int[] {0, 0, 0, 0});
            this.trkPPM.Name = "trkPPM";
            this.trkPPM.Orientation = TrackBar.TrackBarOrientation.Vertical;
            this.tlpReadings.SetRowSpan(this.trkPPM, 4);
            this.trkPPM.Size = new System.Drawing.Size(25, 178);
            this.trkPPM.TabIndex = 2;
            this.trkPPM.Text = "Label2";
            this.trkPPM.Value = new decimal(new int[] {0, 0, 0, 0});
            this.trkPPM.Value2 = new decimal(new int[] {100, 0, 0, 0});
            // 
            // lblPPM
            // 
            this.lblPPM.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPPM, 3);
            this.lblPPM.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPPM.Identifier = "UnitPPM";
            this.lblPPM.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPPM.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPPM.Location = new System.Drawing.Point(3, 0);
            this.lblPPM.Name = "lblPPM";
            this.lblPPM.OverrideColor = true;
            this.lblPPM.Prefix = null;
            this.lblPPM.Size = new System.Drawing.Size(105, 19);
            this.lblPPM.Suffix = null;
            this.lblPPM.TabIndex = 4;
            this.lblPPM.Text = "ppm";
            // 
            // lblPerc
            // 
            this.lblPerc.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPerc, 3);
            this.lblPerc.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPerc.Identifier = "UnitPercent";
            this.lblPerc.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPerc.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPerc.Location = new System.Drawing.Point(114, 0);
            this.lblPerc.Name = "lblPerc";
            this.lblPerc.OverrideColor = true;
            this.lblPerc.Prefix = null;
            this.lblPerc.Size = new System.Drawing.Size(106, 19);
            this.lblPerc.Suffix = null;
            this.lblPerc.TabIndex = 5;
            this.lblPerc.Text = "%";
            // 
            // lblPPMMax
            // 
            this.lblPPMMax.AutoSize = true;
            this.tlpReadings.SetColumnSpan(this.lblPPMMax, 2);
            this.lblPPMMax.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblPPMMax.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblPPMMax.Identifier = null;
            this.lblPPMMax.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblPPMMax.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblPPMMax.Location = new System.Drawing.Point(41, 19);
            this.lblPPMMax.Name = "lblPPMMax";
            this.lblPPMMax.OverrideColor = true;
            this.lblPPMMax.Prefix = null;
            this.lblPPMMax.Size = new System.Drawing.Size(67, 50);
            this.lblPPMMax.Suffix = null;
            this.lblPPMMax.TabIndex = 6;
            this.lblPPMMax.Text = "[Max]";
            // 
            // grpEvents
            // 
            this.grpEvents.AutoSize = true;
            this.grpEvents.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.grpEvents.Checked = true;
            this.grpEvents.Collapsable = false;
            this.grpEvents.Collapsed = false;
            this.grpEvents.Controls.Add(this.tlpEvents);
            this.grpEvents.Dock = System.Windows.Forms.DockStyle.Top;
            this.grpEvents.Font = new System.Drawing.Font("Segoe UI", 14F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.grpEvents.Identifier = "Events";
            this.grpEvents.ListStyle = false;
            this.grpEvents.Location = new System.Drawing.Point(0, 394);
            this.grpEvents.Name = "grpEvents";
            this.grpEvents.Padding = new System.Windows.Forms.Padding(3, 3, 3, 6);
            this.grpEvents.Prefix = null;
            this.grpEvents.Size = new System.Drawing.Size(229, 178);
            this.grpEvents.Suffix = null;
            this.grpEvents.TabIndex = 5;
            this.grpEvents.TabStop = false;
            this.grpEvents.Text = "Events";
            // 
            // tlpEvents
            // 
            this.tlpEvents.AutoSize = true;
            this.tlpEvents.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpEvents.ColumnCount = 3;
            this.tlpEvents.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpEvents.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpEvents.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpEvents.Controls.Add(this.imgEventPEC, 1, 6);
            this.tlpEvents.Controls.Add(this.imgEventBump, 1, 5);
            this.tlpEvents.Controls.Add(this.imgEventZero, 1, 4);
            this.tlpEvents.Controls.Add(this.imgEventCal, 1, 3);
            this.tlpEvents.Controls.Add(this.imgEventPell, 1, 2);
            this.tlpEvents.Controls.Add(this.imgEventFault, 1, 1);
            this.tlpEvents.Controls.Add(this.lblEventAlarm, 2, 0);
            this.tlpEvents.Controls.Add(this.lblEventFault, 2, 1);
            this.tlpEvents.Controls.Add(this.lblEventPell, 2, 2);
            this.tlpEvents.Controls.Add(this.lblEventCal, 2, 3);
            this.tlpEvents.Controls.Add(this.lblEventZero, 2, 4);
            this.tlpEvents.Controls.Add(this.lblEventBump, 2, 5);
            this.tlpEvents.Controls.Add(this.lblEventPEC, 2, 6);
            this.tlpEvents.Controls.Add(this.chkEventAlarm, 0, 0);
            this.tlpEvents.Controls.Add(this.chkEventFault, 0, 1);
            this.tlpEvents.Controls.Add(this.chkEventPell, 0, 2);
            this.tlpEvents.Controls.Add(this.chkEventCal, 0, 3);
            this.tlpEvents.Controls.Add(this.chkEventZero, 0, 4);
            this.tlpEvents.Controls.Add(this.chkEventBump, 0, 5);
            this.tlpEvents.Controls.Add(this.chkEventPEC, 0, 6);
            this.tlpEvents.Controls.Add(this.imgEventAlarm, 1, 0);
            this.tlpEvents.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpEvents.Location = new System.Drawing.Point(3, 22);
            this.tlpEvents.Name = "tlpEvents";
            this.tlpEvents.Padding = new System.Windows.Forms.Padding(10, 0, 0, 10);
            this.tlpEvents.RowCount = 7;
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpEvents.Size = new System.Drawing.Size(223, 150);
            this.tlpEvents.TabIndex = 1;
            // 
            // imgEventPEC
            // 
            this.imgEventPEC.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventPEC.Image = Renriren.Controls.My_Project.Resources.ic_trending_up_black_16dp;
            this.imgEventPEC.Location = new System.Drawing.Point(34, 121);
            this.imgEventPEC.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventPEC.Name = "imgEventPEC";
            this.imgEventPEC.Size = new System.Drawing.Size(18, 18);
            this.imgEventPEC.TabIndex = 20;
            this.imgEventPEC.TabStop = false;
            // 
            // imgEventBump
            // 
            this.imgEventBump.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventBump.Image = Renriren.Controls.My_Project.Resources.bumpsuccess;
            this.imgEventBump.Location = new System.Drawing.Point(34, 101);
            this.imgEventBump.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventBump.Name = "imgEventBump";
            this.imgEventBump.Size = new System.Drawing.Size(18, 18);
            this.imgEventBump.TabIndex = 19;
            this.imgEventBump.TabStop = false;
            // 
            // imgEventZero
            // 
            this.imgEventZero.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventZero.Image = Renriren.Controls.My_Project.Resources.zerosuccess;
            this.imgEventZero.Location = new System.Drawing.Point(34, 81);
            this.imgEventZero.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventZero.Name = "imgEventZero";
            this.imgEventZero.Size = new System.Drawing.Size(18, 18);
            this.imgEventZero.TabIndex = 18;
            this.imgEventZero.TabStop = false;
            // 
            // imgEventCal
            // 
            this.imgEventCal.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventCal.Image = Renriren.Controls.My_Project.Resources.calsuccess;
            this.imgEventCal.Location = new System.Drawing.Point(34, 61);
            this.imgEventCal.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventCal.Name = "imgEventCal";
            this.imgEventCal.Size = new System.Drawing.Size(18, 18);
            this.imgEventCal.TabIndex = 17;
            this.imgEventCal.TabStop = false;
            // 
            // imgEventPell
            // 
            this.imgEventPell.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventPell.Image = Renriren.Controls.My_Project.Resources.lightning;
            this.imgEventPell.Location = new System.Drawing.Point(34, 41);
            this.imgEventPell.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventPell.Name = "imgEventPell";
            this.imgEventPell.Size = new System.Drawing.Size(18, 18);
            this.imgEventPell.TabIndex = 16;
            this.imgEventPell.TabStop = false;
            // 
            // imgEventFault
            // 
            this.imgEventFault.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventFault.Image = Renriren.Controls.My_Project.Resources.ic_error_red_18dp;
            this.imgEventFault.Location = new System.Drawing.Point(34, 21);
            this.imgEventFault.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventFault.Name = "imgEventFault";
            this.imgEventFault.Size = new System.Drawing.Size(18, 18);
            this.imgEventFault.TabIndex = 15;
            this.imgEventFault.TabStop = false;
            // 
            // lblEventAlarm
            // 
            this.lblEventAlarm.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventAlarm.AutoSize = true;
            this.lblEventAlarm.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventAlarm.Identifier = "Alarms";
            this.lblEventAlarm.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventAlarm.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventAlarm.Location = new System.Drawing.Point(58, 2);
            this.lblEventAlarm.Name = "lblEventAlarm";
            this.lblEventAlarm.OverrideColor = true;
            this.lblEventAlarm.Prefix = null;
            this.lblEventAlarm.Size = new System.Drawing.Size(44, 15);
            this.lblEventAlarm.Suffix = null;
            this.lblEventAlarm.TabIndex = 0;
            this.lblEventAlarm.Text = "Alarms";
            // 
            // lblEventFault
            // 
            this.lblEventFault.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventFault.AutoSize = true;
            this.lblEventFault.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventFault.Identifier = "Faults";
            this.lblEventFault.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventFault.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventFault.Location = new System.Drawing.Point(58, 22);
            this.lblEventFault.Name = "lblEventFault";
            this.lblEventFault.OverrideColor = true;
            this.lblEventFault.Prefix = null;
            this.lblEventFault.Size = new System.Drawing.Size(38, 15);
            this.lblEventFault.Suffix = null;
            this.lblEventFault.TabIndex = 1;
            this.lblEventFault.Text = "Faults";
            // 
            // lblEventPell
            // 
            this.lblEventPell.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventPell.AutoSize = true;
            this.lblEventPell.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventPell.Identifier = "Pellistor";
            this.lblEventPell.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventPell.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventPell.Location = new System.Drawing.Point(58, 42);
            this.lblEventPell.Name = "lblEventPell";
            this.lblEventPell.OverrideColor = true;
            this.lblEventPell.Prefix = null;
            this.lblEventPell.Size = new System.Drawing.Size(49, 15);
            this.lblEventPell.Suffix = null;
            this.lblEventPell.TabIndex = 2;
            this.lblEventPell.Text = "Pellistor";
            // 
            // lblEventCal
            // 
            this.lblEventCal.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventCal.AutoSize = true;
            this.lblEventCal.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventCal.Identifier = "Calibration";
            this.lblEventCal.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventCal.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventCal.Location = new System.Drawing.Point(58, 62);
            this.lblEventCal.Name = "lblEventCal";
            this.lblEventCal.OverrideColor = true;
            this.lblEventCal.Prefix = null;
            this.lblEventCal.Size = new System.Drawing.Size(65, 15);
            this.lblEventCal.Suffix = null;
            this.lblEventCal.TabIndex = 3;
            this.lblEventCal.Text = "Calibration";
            // 
            // lblEventZero
            // 
            this.lblEventZero.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventZero.AutoSize = true;
            this.lblEventZero.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventZero.Identifier = "Zero";
            this.lblEventZero.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventZero.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventZero.Location = new System.Drawing.Point(58, 82);
            this.lblEventZero.Name = "lblEventZero";
            this.lblEventZero.OverrideColor = true;
            this.lblEventZero.Prefix = null;
            this.lblEventZero.Size = new System.Drawing.Size(31, 15);
            this.lblEventZero.Suffix = null;
            this.lblEventZero.TabIndex = 5;
            this.lblEventZero.Text = "Zero";
            // 
            // lblEventBump
            // 
            this.lblEventBump.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventBump.AutoSize = true;
            this.lblEventBump.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventBump.Identifier = "BumpTest";
            this.lblEventBump.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventBump.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventBump.Location = new System.Drawing.Point(58, 102);
            this.lblEventBump.Name = "lblEventBump";
            this.lblEventBump.OverrideColor = true;
            this.lblEventBump.Prefix = null;
            this.lblEventBump.Size = new System.Drawing.Size(64, 15);
            this.lblEventBump.Suffix = null;
            this.lblEventBump.TabIndex = 6;
            this.lblEventBump.Text = "Bump Test";
            // 
            // lblEventPEC
            // 
            this.lblEventPEC.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblEventPEC.AutoSize = true;
            this.lblEventPEC.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblEventPEC.Identifier = "PEC";
            this.lblEventPEC.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblEventPEC.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblEventPEC.Location = new System.Drawing.Point(58, 122);
            this.lblEventPEC.Name = "lblEventPEC";
            this.lblEventPEC.OverrideColor = true;
            this.lblEventPEC.Prefix = null;
            this.lblEventPEC.Size = new System.Drawing.Size(92, 15);
            this.lblEventPEC.Suffix = null;
            this.lblEventPEC.TabIndex = 4;
            this.lblEventPEC.Text = "Pre-Entry Check";
            // 
            // chkEventAlarm
            // 
            this.chkEventAlarm.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventAlarm.AutoSize = true;
            this.chkEventAlarm.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventAlarm.Checked = true;
            this.chkEventAlarm.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventAlarm.Identifier = null;
            this.chkEventAlarm.IsChanged = false;
            this.chkEventAlarm.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventAlarm.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventAlarm.Location = new System.Drawing.Point(13, 3);
            this.chkEventAlarm.Name = "chkEventAlarm";
            this.chkEventAlarm.PartnerLabel = this.lblEventAlarm;
            this.chkEventAlarm.Prefix = null;
            this.chkEventAlarm.Size = new System.Drawing.Size(15, 14);
            this.chkEventAlarm.Suffix = null;
            this.chkEventAlarm.TabIndex = 7;
            this.chkEventAlarm.UseVisualStyleBackColor = true;
            this.chkEventAlarm.WordWrap = false;
            // 
            // chkEventFault
            // 
            this.chkEventFault.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventFault.AutoSize = true;
            this.chkEventFault.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventFault.Checked = true;
            this.chkEventFault.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventFault.Identifier = null;
            this.chkEventFault.IsChanged = false;
            this.chkEventFault.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventFault.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventFault.Location = new System.Drawing.Point(13, 23);
            this.chkEventFault.Name = "chkEventFault";
            this.chkEventFault.PartnerLabel = this.lblEventFault;
            this.chkEventFault.Prefix = null;
            this.chkEventFault.Size = new System.Drawing.Size(15, 14);
            this.chkEventFault.Suffix = null;
            this.chkEventFault.TabIndex = 8;
            this.chkEventFault.UseVisualStyleBackColor = true;
            this.chkEventFault.WordWrap = false;
            // 
            // chkEventPell
            // 
            this.chkEventPell.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventPell.AutoSize = true;
            this.chkEventPell.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventPell.Checked = true;
            this.chkEventPell.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventPell.Identifier = null;
            this.chkEventPell.IsChanged = false;
            this.chkEventPell.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventPell.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventPell.Location = new System.Drawing.Point(13, 43);
            this.chkEventPell.Name = "chkEventPell";
            this.chkEventPell.PartnerLabel = this.lblEventPell;
            this.chkEventPell.Prefix = null;
            this.chkEventPell.Size = new System.Drawing.Size(15, 14);
            this.chkEventPell.Suffix = null;
            this.chkEventPell.TabIndex = 9;
            this.chkEventPell.UseVisualStyleBackColor = true;
            this.chkEventPell.WordWrap = false;
            // 
            // chkEventCal
            // 
            this.chkEventCal.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventCal.AutoSize = true;
            this.chkEventCal.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventCal.Checked = true;
            this.chkEventCal.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventCal.Identifier = null;
            this.chkEventCal.IsChanged = false;
            this.chkEventCal.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventCal.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventCal.Location = new System.Drawing.Point(13, 63);
            this.chkEventCal.Name = "chkEventCal";
            this.chkEventCal.PartnerLabel = this.lblEventCal;
            this.chkEventCal.Prefix = null;
            this.chkEventCal.Size = new System.Drawing.Size(15, 14);
            this.chkEventCal.Suffix = null;
            this.chkEventCal.TabIndex = 10;
            this.chkEventCal.UseVisualStyleBackColor = true;
            this.chkEventCal.WordWrap = false;
            // 
            // chkEventZero
            // 
            this.chkEventZero.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventZero.AutoSize = true;
            this.chkEventZero.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventZero.Checked = true;
            this.chkEventZero.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventZero.Identifier = null;
            this.chkEventZero.IsChanged = false;
            this.chkEventZero.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventZero.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventZero.Location = new System.Drawing.Point(13, 83);
            this.chkEventZero.Name = "chkEventZero";
            this.chkEventZero.PartnerLabel = this.lblEventZero;
            this.chkEventZero.Prefix = null;
            this.chkEventZero.Size = new System.Drawing.Size(15, 14);
            this.chkEventZero.Suffix = null;
            this.chkEventZero.TabIndex = 11;
            this.chkEventZero.UseVisualStyleBackColor = true;
            this.chkEventZero.WordWrap = false;
            // 
            // chkEventBump
            // 
            this.chkEventBump.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventBump.AutoSize = true;
            this.chkEventBump.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventBump.Checked = true;
            this.chkEventBump.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventBump.Identifier = null;
            this.chkEventBump.IsChanged = false;
            this.chkEventBump.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventBump.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventBump.Location = new System.Drawing.Point(13, 103);
            this.chkEventBump.Name = "chkEventBump";
            this.chkEventBump.PartnerLabel = this.lblEventBump;
            this.chkEventBump.Prefix = null;
            this.chkEventBump.Size = new System.Drawing.Size(15, 14);
            this.chkEventBump.Suffix = null;
            this.chkEventBump.TabIndex = 12;
            this.chkEventBump.UseVisualStyleBackColor = true;
            this.chkEventBump.WordWrap = false;
            // 
            // chkEventPEC
            // 
            this.chkEventPEC.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.chkEventPEC.AutoSize = true;
            this.chkEventPEC.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.chkEventPEC.Checked = true;
            this.chkEventPEC.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkEventPEC.Identifier = null;
            this.chkEventPEC.IsChanged = false;
            this.chkEventPEC.LicenseAction = LicenseManager.LicenseAction.None;
            this.chkEventPEC.LicenseType = LicenseManager.LicenseType.Standard;
            this.chkEventPEC.Location = new System.Drawing.Point(13, 123);
            this.chkEventPEC.Name = "chkEventPEC";
            this.chkEventPEC.PartnerLabel = this.lblEventPEC;
            this.chkEventPEC.Prefix = null;
            this.chkEventPEC.Size = new System.Drawing.Size(15, 14);
            this.chkEventPEC.Suffix = null;
            this.chkEventPEC.TabIndex = 13;
            this.chkEventPEC.UseVisualStyleBackColor = true;
            this.chkEventPEC.WordWrap = false;
            // 
            // imgEventAlarm
            // 
            this.imgEventAlarm.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.imgEventAlarm.Image = Renriren.Controls.My_Project.Resources.bell;
            this.imgEventAlarm.Location = new System.Drawing.Point(34, 1);
            this.imgEventAlarm.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            this.imgEventAlarm.Name = "imgEventAlarm";
            this.imgEventAlarm.Size = new System.Drawing.Size(18, 18);
            this.imgEventAlarm.TabIndex = 14;
            this.imgEventAlarm.TabStop = false;
            // 
            // pnlDataFiltering
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.grpEvents);
            this.Controls.Add(this.grpReadings);
            this.Controls.Add(this.grpTime);
            this.Name = "pnlDataFiltering";
            this.Size = new System.Drawing.Size(229, 710);
            this.grpTime.ResumeLayout(false);
            this.grpTime.PerformLayout();
            this.tlpFiltering.ResumeLayout(false);
            this.tlpFiltering.PerformLayout();
            this.grpReadings.ResumeLayout(false);
            this.grpReadings.PerformLayout();
            this.tlpReadings.ResumeLayout(false);
            this.tlpReadings.PerformLayout();
            this.grpEvents.ResumeLayout(false);
            this.grpEvents.PerformLayout();
            this.tlpEvents.ResumeLayout(false);
            this.tlpEvents.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.imgEventPEC).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventBump).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventZero).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventCal).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventPell).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventFault).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.imgEventAlarm).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
            this.trkTime.ValueChanged += new System.EventHandler<System.EventArgs>(this.trkTime_ValueChanged);
            this.trkPPM.ValueChanged += new System.EventHandler<System.EventArgs>(this.trkPPM_ValueChanged);
            this.trkPerc.ValueChanged += new System.EventHandler<System.EventArgs>(this.trkPerc_ValueChanged);
            this.grpEvents.CheckedChanged += new System.EventHandler<System.EventArgs>(this.grpEvents_CheckedChanged);
        }

        internal TrackBar trkTime;

        internal GroupBox grpTime;

        internal System.Windows.Forms.TableLayoutPanel tlpFiltering;

        internal Label lblEnd;

        internal Label lblTimeMin;
        internal Label lblTimeMax;
        internal Label lblStartValue;
        internal Label lblStart;
        internal Label lblEndValue;
        internal Label lblDate;

        internal GroupBox grpReadings;

        internal System.Windows.Forms.TableLayoutPanel tlpReadings;

        internal Label lblPPMMinVal;
        internal Label lblPPMMaxVal;
        internal Label lblPercMinVal;
        internal Label lblPercMaxVal;
        internal Label lblPercMin;
        internal Label lblPPMMin;
        internal Label lblMin2;
        internal Label lblMin1;
        internal Label lblMax2;
        internal Label lblMax1;
        internal Label lblPercMax;
        internal TrackBar trkPerc;
        internal TrackBar trkPPM;
        internal Label lblPPM;
        internal Label lblPerc;
        internal Label lblPPMMax;
        internal CheckedGroupBox grpEvents;

        internal System.Windows.Forms.TableLayoutPanel tlpEvents;

        internal System.Windows.Forms.PictureBox imgEventPEC;
        internal System.Windows.Forms.PictureBox imgEventBump;
        internal System.Windows.Forms.PictureBox imgEventZero;
        internal System.Windows.Forms.PictureBox imgEventCal;
        internal System.Windows.Forms.PictureBox imgEventPell;
        internal System.Windows.Forms.PictureBox imgEventFault;
        internal Label lblEventAlarm;
        internal Label lblEventFault;
        internal Label lblEventPell;
        internal Label lblEventCal;
        internal Label lblEventZero;
        internal Label lblEventBump;
        internal Label lblEventPEC;
        internal CheckBox chkEventAlarm;
        internal CheckBox chkEventFault;
        internal CheckBox chkEventPell;
        internal CheckBox chkEventCal;
        internal CheckBox chkEventZero;
        internal CheckBox chkEventBump;
        internal CheckBox chkEventPEC;
        internal System.Windows.Forms.PictureBox imgEventAlarm;

        public bool EventFilteringVisible {
            get {
                return grpEvents.Visible;
            }
            set {
                grpEvents.Visible = value;
            }
        }
    }
}
