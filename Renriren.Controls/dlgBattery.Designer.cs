using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;


namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class dlgBattery : Dialog
    {
        // Form overrides dispose to clean up the component list.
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

        // Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;
        internal System.ComponentModel.BackgroundWorker bgwUpdate;
        internal System.Windows.Forms.Timer tmrUpdate;
        internal TableLayoutPanel tlpBattery;
        internal System.Windows.Forms.DataVisualization.Charting.Chart chrtPercent;
        internal System.Windows.Forms.DataVisualization.Charting.Chart chrtCurrent;
        internal System.Windows.Forms.DataVisualization.Charting.Chart chrtVoltage;
        internal System.Windows.Forms.DataVisualization.Charting.Chart chrtTemp;
        internal System.Windows.Forms.Timer tmrRefresh;
        internal Label Label1;
        internal NumericUpDown nudSecs;
        internal TableLayoutPanel tlpHistory;
        internal Button btnCSV;
        internal System.Windows.Forms.SaveFileDialog dlgSave;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea1 = new System.Windows.Forms.DataVisualization.Charting.ChartArea();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel1 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel2 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel3 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel4 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel5 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel6 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.CustomLabel customLabel7 = new System.Windows.Forms.DataVisualization.Charting.CustomLabel();
            System.Windows.Forms.DataVisualization.Charting.Series series1 = new System.Windows.Forms.DataVisualization.Charting.Series();
            System.Windows.Forms.DataVisualization.Charting.Series series2 = new System.Windows.Forms.DataVisualization.Charting.Series();
            System.Windows.Forms.DataVisualization.Charting.Title title1 = new System.Windows.Forms.DataVisualization.Charting.Title();
            System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea2 = new System.Windows.Forms.DataVisualization.Charting.ChartArea();
            System.Windows.Forms.DataVisualization.Charting.Series series3 = new System.Windows.Forms.DataVisualization.Charting.Series();
            System.Windows.Forms.DataVisualization.Charting.Title title2 = new System.Windows.Forms.DataVisualization.Charting.Title();
            System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea3 = new System.Windows.Forms.DataVisualization.Charting.ChartArea();
            System.Windows.Forms.DataVisualization.Charting.Series series4 = new System.Windows.Forms.DataVisualization.Charting.Series();
            System.Windows.Forms.DataVisualization.Charting.Title title3 = new System.Windows.Forms.DataVisualization.Charting.Title();
            System.Windows.Forms.DataVisualization.Charting.ChartArea chartArea4 = new System.Windows.Forms.DataVisualization.Charting.ChartArea();
            System.Windows.Forms.DataVisualization.Charting.Series series5 = new System.Windows.Forms.DataVisualization.Charting.Series();
            System.Windows.Forms.DataVisualization.Charting.Title title4 = new System.Windows.Forms.DataVisualization.Charting.Title();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgBattery));
            bgwUpdate = new System.ComponentModel.BackgroundWorker();
            tmrUpdate = new System.Windows.Forms.Timer(components);
            chrtPercent = new System.Windows.Forms.DataVisualization.Charting.Chart();
            chrtVoltage = new System.Windows.Forms.DataVisualization.Charting.Chart();
            chrtTemp = new System.Windows.Forms.DataVisualization.Charting.Chart();
            chrtCurrent = new System.Windows.Forms.DataVisualization.Charting.Chart();
            tlpBattery = new TableLayoutPanel();
            Label1 = new Label();
            nudSecs = new NumericUpDown();
            tlpHistory = new TableLayoutPanel();
            nudInterval = new NumericUpDown();
            Label2 = new Label();
            chkDismiss = new CheckBox();
            chkPause = new CheckBox();
            btnStart = new Button();
            btnCSV = new Button();
            btnClear = new Button();
            tmrRefresh = new System.Windows.Forms.Timer(components);
            dlgSave = new System.Windows.Forms.SaveFileDialog();
            this.pnlDialog.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)chrtPercent).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chrtVoltage).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chrtTemp).BeginInit();
            ((System.ComponentModel.ISupportInitialize)chrtCurrent).BeginInit();
            tlpBattery.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudSecs).BeginInit();
            tlpHistory.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudInterval).BeginInit();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Controls.Add(this.tlpBattery);
            this.pnlDialog.Size = new System.Drawing.Size(1070, 734);
            this.pnlDialog.Controls.SetChildIndex(this.tlpBattery, 0);
            // 
            // tmrUpdate
            // 
            tmrUpdate.Interval = 1000;
            // 
            // chrtPercent
            // 
            chartArea1.AxisX.IsLabelAutoFit = false;
            chartArea1.AxisX.LabelAutoFitMaxFontSize = 8;
            chartArea1.AxisX.LabelStyle.Angle = 90;
            chartArea1.AxisX.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea1.AxisX.LabelStyle.Format = "hh:mm:ss";
            chartArea1.AxisX.MajorGrid.LineColor = Color.Gainsboro;
            chartArea1.AxisY.IsLabelAutoFit = false;
            chartArea1.AxisY.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea1.AxisY.MajorGrid.LineColor = Color.Gainsboro;
            chartArea1.AxisY.Maximum = 100d;
            chartArea1.AxisY.Minimum = 0d;
            chartArea1.AxisY.Title = "%";
            chartArea1.AxisY.TitleFont = new Font("Segoe UI", 8.0f);
            customLabel1.FromPosition = -1d;
            customLabel1.Text = "Shutdown";
            customLabel1.ToPosition = 1d;
            customLabel2.Text = "Lo Warn";
            customLabel2.ToPosition = 2d;
            customLabel3.FromPosition = 1d;
            customLabel3.Text = "1 Seg.";
            customLabel3.ToPosition = 3d;
            customLabel4.FromPosition = 2d;
            customLabel4.Text = "2 Segs.";
            customLabel4.ToPosition = 4d;
            customLabel5.FromPosition = 3d;
            customLabel5.Text = "3 Segs.";
            customLabel5.ToPosition = 5d;
            customLabel6.FromPosition = 4d;
            customLabel6.Text = "Charging";
            customLabel6.ToPosition = 6d;
            customLabel7.FromPosition = 5d;
            customLabel7.Text = "Charge Full";
            customLabel7.ToPosition = 7d;
            chartArea1.AxisY2.CustomLabels.Add(customLabel1);
            chartArea1.AxisY2.CustomLabels.Add(customLabel2);
            chartArea1.AxisY2.CustomLabels.Add(customLabel3);
            chartArea1.AxisY2.CustomLabels.Add(customLabel4);
            chartArea1.AxisY2.CustomLabels.Add(customLabel5);
            chartArea1.AxisY2.CustomLabels.Add(customLabel6);
            chartArea1.AxisY2.CustomLabels.Add(customLabel7);
            chartArea1.AxisY2.LabelAutoFitMaxFontSize = 8;
            chartArea1.AxisY2.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea1.AxisY2.MajorGrid.LineColor = Color.Transparent;
            chartArea1.AxisY2.Maximum = 6d;
            chartArea1.AxisY2.Minimum = 0d;
            chartArea1.AxisY2.TitleFont = new Font("Segoe UI", 8.0f);
            chartArea1.BorderColor = Color.Transparent;
            chartArea1.Name = "ChartArea1";
            this.chrtPercent.ChartAreas.Add(chartArea1);
            this.chrtPercent.Dock = DockStyle.Fill;
            this.chrtPercent.Location = new Point(3, 3);
            this.chrtPercent.Name = "chrtPercent";
            series1.BorderWidth = 3;
            series1.ChartArea = "ChartArea1";
            series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
            series1.Color = Color.DodgerBlue;
            series1.Name = "Series1";
            series1.ShadowColor = Color.DarkGray;
            series1.ShadowOffset = 2;
            series1.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time;
            series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Double;
            series2.BorderWidth = 3;
            series2.ChartArea = "ChartArea1";
            series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
            series2.Color = Color.MidnightBlue;
            series2.Name = "Series2";
            series2.ShadowColor = Color.DarkGray;
            series2.ShadowOffset = 2;
            series2.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time;
            series2.YAxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary;
            series2.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32;
            this.chrtPercent.Series.Add(series1);
            this.chrtPercent.Series.Add(series2);
            this.chrtPercent.Size = new Size(528, 320);
            this.chrtPercent.TabIndex = 3;
            this.chrtPercent.Text = "chrtPercent";
            title1.Font = new Font("Segoe UI", 10.0f);
            title1.Name = "Title1";
            title1.Text = "Percentage / Segments";
            this.chrtPercent.Titles.Add(title1);
            // 
            // chrtVoltage
            // 
            chartArea2.AxisX.IsLabelAutoFit = false;
            chartArea2.AxisX.LabelAutoFitMaxFontSize = 8;
            chartArea2.AxisX.LabelStyle.Angle = 90;
            chartArea2.AxisX.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea2.AxisX.LabelStyle.Format = "hh:mm:ss";
            chartArea2.AxisX.MajorGrid.LineColor = Color.Gainsboro;
            chartArea2.AxisY.IsLabelAutoFit = false;
            chartArea2.AxisY.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea2.AxisY.LabelStyle.Interval = .25d;
            chartArea2.AxisY.MajorGrid.Interval = .25d;
            chartArea2.AxisY.MajorGrid.LineColor = Color.Gainsboro;
            chartArea2.AxisY.MajorTickMark.Interval = .25d;
            chartArea2.AxisY.Maximum = 4.5d;
            chartArea2.AxisY.Minimum = 3d;
            chartArea2.AxisY.Title = "V";
            chartArea2.AxisY.TitleFont = new Font("Segoe UI", 8.0f);
            chartArea2.BorderColor = Color.Transparent;
            chartArea2.Name = "ChartArea1";
            this.chrtVoltage.ChartAreas.Add(chartArea2);
            this.chrtVoltage.Dock = DockStyle.Fill;
            this.chrtVoltage.Location = new Point(537, 3);
            this.chrtVoltage.Name = "chrtVoltage";
            series3.BorderWidth = 3;
            series3.ChartArea = "ChartArea1";
            series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
            series3.Color = Color.ForestGreen;
            series3.Name = "Series1";
            series3.ShadowColor = Color.DarkGray;
            series3.ShadowOffset = 2;
            series3.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time;
            this.chrtVoltage.Series.Add(series3);
            this.chrtVoltage.Size = new Size(528, 320);
            this.chrtVoltage.TabIndex = 4;
            title2.Font = new Font("Segoe UI", 10.0f);
            title2.Name = "Title1";
            title2.Text = "Voltage";
            this.chrtVoltage.Titles.Add(title2);
            // 
            // chrtTemp
            // 
            chartArea3.AxisX.IsLabelAutoFit = false;
            chartArea3.AxisX.LabelStyle.Angle = 90;
            chartArea3.AxisX.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea3.AxisX.LabelStyle.Format = "hh:mm:ss";
            chartArea3.AxisX.MajorGrid.LineColor = Color.Gainsboro;
            chartArea3.AxisY.IsLabelAutoFit = false;
            chartArea3.AxisY.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea3.AxisY.MajorGrid.LineColor = Color.Gainsboro;
            chartArea3.AxisY.Maximum = 50d;
            chartArea3.AxisY.Minimum = 0d;
            chartArea3.AxisY.Title = "°C";
            chartArea3.AxisY.TitleFont = new Font("Segoe UI", 8.0f);
            chartArea3.BorderColor = Color.Transparent;
            chartArea3.Name = "ChartArea1";
            this.chrtTemp.ChartAreas.Add(chartArea3);
            this.chrtTemp.Dock = DockStyle.Fill;
            this.chrtTemp.Location = new Point(3, 329);
            this.chrtTemp.Name = "chrtTemp";
            series4.BorderWidth = 3;
            series4.ChartArea = "ChartArea1";
            series4.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
            series4.Color = Color.Firebrick;
            series4.Name = "Series1";
            series4.ShadowColor = Color.DarkGray;
            series4.ShadowOffset = 2;
            series4.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time;
            this.chrtTemp.Series.Add(series4);
            this.chrtTemp.Size = new Size(528, 320);
            this.chrtTemp.TabIndex = 5;
            title3.Font = new Font("Segoe UI", 10.0f);
            title3.Name = "Title1";
            title3.Text = "Temperature";
            this.chrtTemp.Titles.Add(title3);
            // 
            // chrtCurrent
            // 
            chartArea4.AxisX.IsLabelAutoFit = false;
            chartArea4.AxisX.LabelStyle.Angle = 90;
            chartArea4.AxisX.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea4.AxisX.LabelStyle.Format = "hh:mm:ss";
            chartArea4.AxisX.MajorGrid.LineColor = Color.Gainsboro;
            chartArea4.AxisY.IsLabelAutoFit = false;
            chartArea4.AxisY.LabelStyle.Font = new Font("Segoe UI", 8.0f);
            chartArea4.AxisY.MajorGrid.LineColor = Color.Gainsboro;
            chartArea4.AxisY.Maximum = 400d;
            chartArea4.AxisY.Minimum = -200d;
            chartArea4.AxisY.Title = "mA";
            chartArea4.AxisY.TitleFont = new Font("Segoe UI", 8.0f);
            chartArea4.Name = "ChartArea1";
            this.chrtCurrent.ChartAreas.Add(chartArea4);
            this.chrtCurrent.Dock = DockStyle.Fill;
            this.chrtCurrent.Location = new Point(537, 329);
            this.chrtCurrent.Name = "chrtCurrent";
            series5.BorderWidth = 3;
            series5.ChartArea = "ChartArea1";
            series5.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line;
            series5.Color = Color.DarkOrange;
            series5.Name = "Series1";
            series5.ShadowColor = Color.DarkGray;
            series5.ShadowOffset = 2;
            series5.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Time;
            this.chrtCurrent.Series.Add(series5);
            this.chrtCurrent.Size = new Size(528, 320);
            this.chrtCurrent.TabIndex = 6;
            title4.Font = new Font("Segoe UI", 10.0f);
            title4.Name = "Title1";
            title4.Text = "Current";
            this.chrtCurrent.Titles.Add(title4);
            // 
            // tlpBattery
            // 
            tlpBattery.ColumnCount = 2;
            tlpBattery.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50.0f));
            tlpBattery.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50.0f));
            tlpBattery.Controls.Add(this.chrtPercent, 0, 0);
            tlpBattery.Controls.Add(this.chrtCurrent, 1, 1);
            tlpBattery.Controls.Add(this.chrtVoltage, 1, 0);
            tlpBattery.Controls.Add(this.chrtTemp, 0, 1);
            tlpBattery.Controls.Add(this.tlpHistory, 0, 2);
            tlpBattery.Dock = DockStyle.Fill;
            tlpBattery.Location = new Point(0, 29);
            tlpBattery.Name = "tlpBattery";
            tlpBattery.Padding = new Padding(0, 0, 0, 10);
            tlpBattery.RowCount = 3;
            tlpBattery.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
            tlpBattery.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
            tlpBattery.RowStyles.Add(new RowStyle());
            tlpBattery.Size = new Size(1068, 703);
            tlpBattery.TabIndex = 7;
            // 
            // Label1
            // 
            Label1.Anchor = AnchorStyles.Right;
            Label1.AutoSize = true;
            Label1.Identifier = null;
            Label1.LicenseAction = LicenseManager.LicenseAction.None;
            Label1.LicenseType = LicenseManager.LicenseType.Standard;
            Label1.Location = new Point(3, 13);
            Label1.Name = "Label1";
            Label1.OverrideColor = true;
            Label1.Prefix = null;
            Label1.Size = new Size(82, 15);
            Label1.Suffix = null;
            Label1.TabIndex = 7;
            Label1.Text = "History (mins)";
            Label1.TextAlign = ContentAlignment.MiddleRight;
            // 
            // nudSecs
            // 
            nudSecs.Anchor = AnchorStyles.Left;
            nudSecs.BackColor = Color.WhiteSmoke;
            nudSecs.BorderStyle = BorderStyle.FixedSingle;
            nudSecs.ForeColor = Color.Black;
            nudSecs.Increment = new decimal(new int[] { 5, 0, 0, 0 });
            nudSecs.InError = false;
            nudSecs.IsChanged = false;
            nudSecs.LicenseAction = LicenseManager.LicenseAction.None;
            nudSecs.LicenseType = LicenseManager.LicenseType.Standard;
            nudSecs.Location = new Point(91, 9);
            nudSecs.Maximum = new decimal(new int[] { 2880, 0, 0, 0 });
            nudSecs.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudSecs.Name = "nudSecs";
            nudSecs.Size = new Size(63, 23);
            nudSecs.TabIndex = 8;
            nudSecs.TextAlign = HorizontalAlignment.Center;
            nudSecs.UnitString = "";
            nudSecs.Value = new decimal(new int[] { 5, 0, 0, 0 });
            // 
            // tlpHistory
            // 
            tlpHistory.AutoSize = true;
            tlpHistory.ColumnCount = 9;
            tlpBattery.SetColumnSpan(tlpHistory, 2);
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle());
            tlpHistory.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpHistory.Controls.Add(nudInterval, 3, 0);
            tlpHistory.Controls.Add(Label2, 2, 0);
            tlpHistory.Controls.Add(Label1, 0, 0);
            tlpHistory.Controls.Add(nudSecs, 1, 0);
            tlpHistory.Controls.Add(chkDismiss, 4, 0);
            tlpHistory.Controls.Add(chkPause, 5, 0);
            tlpHistory.Controls.Add(btnStart, 6, 0);
            tlpHistory.Controls.Add(btnCSV, 8, 0);
            tlpHistory.Controls.Add(btnClear, 7, 0);
            tlpHistory.Dock = DockStyle.Fill;
            tlpHistory.Location = new Point(0, 652);
            tlpHistory.Margin = new Padding(0);
            tlpHistory.Name = "tlpHistory";
            tlpHistory.RowCount = 1;
            tlpHistory.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
            tlpHistory.Size = new Size(1068, 41);
            tlpHistory.TabIndex = 9;
            // 
            // nudInterval
            // 
            nudInterval.Anchor = AnchorStyles.Left;
            nudInterval.BackColor = Color.WhiteSmoke;
            nudInterval.BorderStyle = BorderStyle.FixedSingle;
            nudInterval.ForeColor = Color.Black;
            nudInterval.InError = false;
            nudInterval.IsChanged = false;
            nudInterval.LicenseAction = LicenseManager.LicenseAction.None;
            nudInterval.LicenseType = LicenseManager.LicenseType.Standard;
            nudInterval.Location = new Point(262, 9);
            nudInterval.Maximum = new decimal(new int[] { 60, 0, 0, 0 });
            nudInterval.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudInterval.Name = "nudInterval";
            nudInterval.Size = new Size(63, 23);
            nudInterval.TabIndex = 12;
            nudInterval.TextAlign = HorizontalAlignment.Center;
            nudInterval.UnitString = "";
            nudInterval.Value = new decimal(new int[] { 1, 0, 0, 0 });
            nudInterval.ValueChanged += nudInterval_ValueChanged;
            // 
            // Label2
            // 
            Label2.Anchor = AnchorStyles.Right;
            Label2.AutoSize = true;
            Label2.Identifier = null;
            Label2.LicenseAction = LicenseManager.LicenseAction.None;
            Label2.LicenseType = LicenseManager.LicenseType.Standard;
            Label2.Location = new Point(177, 13);
            Label2.Margin = new Padding(20, 0, 3, 0);
            Label2.Name = "Label2";
            Label2.OverrideColor = true;
            Label2.Prefix = null;
            Label2.Size = new Size(79, 15);
            Label2.Suffix = null;
            Label2.TabIndex = 11;
            Label2.Text = "Interval (secs)";
            Label2.TextAlign = ContentAlignment.MiddleRight;
            // 
            // chkDismiss
            // 
            chkDismiss.Anchor = AnchorStyles.Left;
            chkDismiss.Identifier = null;
            chkDismiss.IsChanged = false;
            chkDismiss.LicenseAction = LicenseManager.LicenseAction.None;
            chkDismiss.LicenseType = LicenseManager.LicenseType.Standard;
            chkDismiss.Location = new Point(348, 3);
            chkDismiss.Margin = new Padding(20, 3, 3, 3);
            chkDismiss.Name = "chkDismiss";
            chkDismiss.PartnerLabel = null;
            chkDismiss.Prefix = null;
            chkDismiss.Size = new Size(142, 34);
            chkDismiss.Suffix = null;
            chkDismiss.TabIndex = 13;
            chkDismiss.Text = "Automatically Dismiss Low Battery Fault";
            chkDismiss.UseVisualStyleBackColor = true;
            chkDismiss.WordWrap = true;
            // 
            // chkPause
            // 
            chkPause.Anchor = AnchorStyles.Left;
            chkPause.Identifier = null;
            chkPause.IsChanged = false;
            chkPause.LicenseAction = LicenseManager.LicenseAction.None;
            chkPause.LicenseType = LicenseManager.LicenseType.Standard;
            chkPause.Location = new Point(513, 3);
            chkPause.Margin = new Padding(20, 3, 3, 3);
            chkPause.Name = "chkPause";
            chkPause.PartnerLabel = null;
            chkPause.Prefix = null;
            chkPause.Size = new Size(133, 34);
            chkPause.Suffix = null;
            chkPause.TabIndex = 14;
            chkPause.Text = "Pause && Export when Comms Lost";
            chkPause.UseVisualStyleBackColor = true;
            chkPause.WordWrap = true;
            // 
            // btnStart
            // 
            btnStart.Anchor = AnchorStyles.Right;
            btnStart.AutosizeWidthOnText = false;
            btnStart.BackColor = Color.Transparent;
            btnStart.DialogResult = DialogResult.None;
            btnStart.Enabled = false;
            btnStart.Flash = false;
            btnStart.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnStart.Identifier = null;
            btnStart.Image = null;
            btnStart.LicenseAction = LicenseManager.LicenseAction.None;
            btnStart.LicenseType = LicenseManager.LicenseType.Standard;
            btnStart.Location = new Point(652, 3);
            btnStart.MenuStyle = false;
            btnStart.MinimumAutosizeWidth = 20;
            btnStart.Name = "btnStart";
            btnStart.PadAutosizeWidth = 5;
            btnStart.Prefix = null;
            btnStart.Selected = false;
            btnStart.Size = new Size(117, 34);
            btnStart.Suffix = null;
            btnStart.TabIndex = 15;
            btnStart.Text = "Start";
            btnStart.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnCSV
            // 
            btnCSV.Anchor = AnchorStyles.Right;
            btnCSV.AutosizeWidthOnText = false;
            btnCSV.BackColor = Color.Transparent;
            btnCSV.DialogResult = DialogResult.None;
            btnCSV.Flash = false;
            btnCSV.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnCSV.Identifier = null;
            btnCSV.Image = null;
            btnCSV.LicenseAction = LicenseManager.LicenseAction.None;
            btnCSV.LicenseType = LicenseManager.LicenseType.Standard;
            btnCSV.Location = new Point(948, 3);
            btnCSV.MenuStyle = false;
            btnCSV.MinimumAutosizeWidth = 20;
            btnCSV.Name = "btnCSV";
            btnCSV.PadAutosizeWidth = 5;
            btnCSV.Prefix = null;
            btnCSV.Selected = false;
            btnCSV.Size = new Size(117, 34);
            btnCSV.Suffix = null;
            btnCSV.TabIndex = 10;
            btnCSV.Text = "Export CSV";
            btnCSV.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnClear
            // 
            btnClear.Anchor = AnchorStyles.Left;
            btnClear.AutosizeWidthOnText = false;
            btnClear.BackColor = Color.Transparent;
            btnClear.DialogResult = DialogResult.None;
            btnClear.Flash = false;
            btnClear.Font = new Font("Segoe UI", 12.0f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnClear.Identifier = null;
            btnClear.Image = null;
            btnClear.LicenseAction = LicenseManager.LicenseAction.None;
            btnClear.LicenseType = LicenseManager.LicenseType.Standard;
            btnClear.Location = new Point(775, 3);
            btnClear.MenuStyle = false;
            btnClear.MinimumAutosizeWidth = 20;
            btnClear.Name = "btnClear";
            btnClear.PadAutosizeWidth = 5;
            btnClear.Prefix = null;
            btnClear.Selected = false;
            btnClear.Size = new Size(117, 34);
            btnClear.Suffix = null;
            btnClear.TabIndex = 16;
            btnClear.Text = "Clear";
            btnClear.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tmrRefresh
            // 
            tmrRefresh.Interval = 50;
            // 
            // dlgSave
            // 
            dlgSave.DefaultExt = "csv";
            dlgSave.Filter = "csv files (*.csv)|*.csv";
            // 
            // dlgBattery
            // 
            this.AutoScaleMode = AutoScaleMode.None;
            this.ClientSize = new Size(1070, 734);
            this.HideCloseButton = false;
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "dlgBattery";
            this.Text = "Battery Tool";
            this.pnlDialog.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)chrtPercent).EndInit();
            ((System.ComponentModel.ISupportInitialize)chrtVoltage).EndInit();
            ((System.ComponentModel.ISupportInitialize)chrtTemp).EndInit();
            ((System.ComponentModel.ISupportInitialize)chrtCurrent).EndInit();
            tlpBattery.ResumeLayout(false);
            tlpBattery.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudSecs).EndInit();
            tlpHistory.ResumeLayout(false);
            tlpHistory.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudInterval).EndInit();
            this.ResumeLayout(false);
            this.Load += dlgBattery_Load;
            tmrUpdate.Tick += tmrUpdate_Tick;
            bgwUpdate.DoWork += bgwUpdate_DoWork;
            bgwUpdate.RunWorkerCompleted += bgwUpdate_RunWorkerCompleted;
            tmrRefresh.Tick += tmrRefresh_Tick;
            btnCSV.Click += btnCSV_Click;
            btnStart.Click += btnStart_Click;
            btnClear.Click += btnClear_Click;
            this.FormClosing += dlgBattery_FormClosing;

        }
        internal NumericUpDown nudInterval;
        internal Label Label2;
        internal CheckBox chkDismiss;
        internal CheckBox chkPause;
        internal Button btnStart;
        internal Button btnClear;
    }
}
