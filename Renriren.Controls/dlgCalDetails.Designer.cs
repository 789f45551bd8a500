using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class dlgCalDetails : Dialog
    {
        private System.ComponentModel.IContainer components;

        //Form overrides dispose to clean up the component list.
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

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.tlpMain = new System.Windows.Forms.TableLayoutPanel();
            this.nudGain5 = new Renriren.Controls.NumericUpDown();
            this.nudGain4 = new Renriren.Controls.NumericUpDown();
            this.nudGain3 = new Renriren.Controls.NumericUpDown();
            this.nudGain2 = new Renriren.Controls.NumericUpDown();
            this.nudGain1 = new Renriren.Controls.NumericUpDown();
            this.nudZero5 = new Renriren.Controls.NumericUpDown();
            this.nudZero4 = new Renriren.Controls.NumericUpDown();
            this.nudZero3 = new Renriren.Controls.NumericUpDown();
            this.nudZero2 = new Renriren.Controls.NumericUpDown();
            this.lbl5 = new Renriren.Controls.Label();
            this.lblChannel = new Renriren.Controls.Label();
            this.lblGas = new Renriren.Controls.Label();
            this.lblCalDue = new Renriren.Controls.Label();
            this.lblBumpDue = new Renriren.Controls.Label();
            this.lbl1 = new Renriren.Controls.Label();
            this.lbl2 = new Renriren.Controls.Label();
            this.lbl3 = new Renriren.Controls.Label();
            this.lbl4 = new Renriren.Controls.Label();
            this.lblGas1 = new Renriren.Controls.Label();
            this.lblGas2 = new Renriren.Controls.Label();
            this.lblGas3 = new Renriren.Controls.Label();
            this.lblGas4 = new Renriren.Controls.Label();
            this.lblGas5 = new Renriren.Controls.Label();
            this.nudZero1 = new Renriren.Controls.NumericUpDown();
            this.lblOrig = new Renriren.Controls.Label();
            this.nudOrig1 = new Renriren.Controls.NumericUpDown();
            this.nudOrig2 = new Renriren.Controls.NumericUpDown();
            this.nudOrig3 = new Renriren.Controls.NumericUpDown();
            this.nudOrig4 = new Renriren.Controls.NumericUpDown();
            this.nudOrig5 = new Renriren.Controls.NumericUpDown();
            this.Label1 = new Renriren.Controls.Label();
            this.nudIdeal1 = new Renriren.Controls.NumericUpDown();
            this.nudIdeal2 = new Renriren.Controls.NumericUpDown();
            this.nudIdeal3 = new Renriren.Controls.NumericUpDown();
            this.nudIdeal4 = new Renriren.Controls.NumericUpDown();
            this.nudIdeal5 = new Renriren.Controls.NumericUpDown();
            this.btnSave = new Renriren.Controls.Button();
            this.bgwCalDetails = new System.ComponentModel.BackgroundWorker();
            this.btnRefresh = new Renriren.Controls.Button();
            this.bgwInit = new System.ComponentModel.BackgroundWorker();
            this.pnlDialog.SuspendLayout();
            this.tlpMain.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudGain5).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero5).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig5).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal2).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal3).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal4).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal5).BeginInit();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Controls.Add(this.btnRefresh);
            this.pnlDialog.Controls.Add(this.btnSave);
            this.pnlDialog.Controls.Add(this.tlpMain);
            this.pnlDialog.Size = new System.Drawing.Size(656, 240);
            this.pnlDialog.Controls.SetChildIndex(this.tlpMain, 0);
            this.pnlDialog.Controls.SetChildIndex(this.btnSave, 0);
            this.pnlDialog.Controls.SetChildIndex(this.btnRefresh, 0);
            // 
            // tlpMain
            // 
            this.tlpMain.AutoSize = true;
            this.tlpMain.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpMain.ColumnCount = 6;
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150));
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062f));
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062f));
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.00062f));
            this.tlpMain.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.99813f));
            this.tlpMain.Controls.Add(this.nudGain5, 3, 5);
            this.tlpMain.Controls.Add(this.nudGain4, 3, 4);
            this.tlpMain.Controls.Add(this.nudGain3, 3, 3);
            this.tlpMain.Controls.Add(this.nudGain2, 3, 2);
            this.tlpMain.Controls.Add(this.nudGain1, 3, 1);
            this.tlpMain.Controls.Add(this.nudZero5, 2, 5);
            this.tlpMain.Controls.Add(this.nudZero4, 2, 4);
            this.tlpMain.Controls.Add(this.nudZero3, 2, 3);
            this.tlpMain.Controls.Add(this.nudZero2, 2, 2);
            this.tlpMain.Controls.Add(this.lbl5, 0, 5);
            this.tlpMain.Controls.Add(this.lblChannel, 0, 0);
            this.tlpMain.Controls.Add(this.lblGas, 1, 0);
            this.tlpMain.Controls.Add(this.lblCalDue, 2, 0);
            this.tlpMain.Controls.Add(this.lblBumpDue, 3, 0);
            this.tlpMain.Controls.Add(this.lbl1, 0, 1);
            this.tlpMain.Controls.Add(this.lbl2, 0, 2);
            this.tlpMain.Controls.Add(this.lbl3, 0, 3);
            this.tlpMain.Controls.Add(this.lbl4, 0, 4);
            this.tlpMain.Controls.Add(this.lblGas1, 1, 1);
            this.tlpMain.Controls.Add(this.lblGas2, 1, 2);
            this.tlpMain.Controls.Add(this.lblGas3, 1, 3);
            this.tlpMain.Controls.Add(this.lblGas4, 1, 4);
            this.tlpMain.Controls.Add(this.lblGas5, 1, 5);
            this.tlpMain.Controls.Add(this.nudZero1, 2, 1);
            this.tlpMain.Controls.Add(this.lblOrig, 4, 0);
            this.tlpMain.Controls.Add(this.nudOrig1, 4, 1);
            this.tlpMain.Controls.Add(this.nudOrig2, 4, 2);
            this.tlpMain.Controls.Add(this.nudOrig3, 4, 3);
            this.tlpMain.Controls.Add(this.nudOrig4, 4, 4);
            this.tlpMain.Controls.Add(this.nudOrig5, 4, 5);
            this.tlpMain.Controls.Add(this.Label1, 5, 0);
            this.tlpMain.Controls.Add(this.nudIdeal1, 5, 1);
            this.tlpMain.Controls.Add(this.nudIdeal2, 5, 2);
            this.tlpMain.Controls.Add(this.nudIdeal3, 5, 3);
            this.tlpMain.Controls.Add(this.nudIdeal4, 5, 4);
            this.tlpMain.Controls.Add(this.nudIdeal5, 5, 5);
            this.tlpMain.Location = new System.Drawing.Point(11, 36);
            this.tlpMain.Name = "tlpMain";
            this.tlpMain.RowCount = 6;
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMain.Size = new System.Drawing.Size(631, 160);
            this.tlpMain.TabIndex = 3;
            // 
            // nudGain5
            // 
            this.nudGain5.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudGain5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudGain5.DecimalPlaces = 6;
            this.nudGain5.ForeColor = System.Drawing.Color.Black;
            this.nudGain5.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudGain5.InError = false;
            this.nudGain5.IsChanged = false;
            this.nudGain5.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudGain5.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudGain5.Location = new System.Drawing.Point(316, 134);
            this.nudGain5.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudGain5.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudGain5.Name = "nudGain5";
            this.nudGain5.Size = new System.Drawing.Size(99, 23);
            this.nudGain5.TabIndex = 33;
            this.nudGain5.UnitString = "";
            this.nudGain5.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudGain4
            // 
            this.nudGain4.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudGain4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudGain4.DecimalPlaces = 6;
            this.nudGain4.ForeColor = System.Drawing.Color.Black;
            this.nudGain4.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudGain4.InError = false;
            this.nudGain4.IsChanged = false;
            this.nudGain4.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudGain4.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudGain4.Location = new System.Drawing.Point(316, 105);
            this.nudGain4.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudGain4.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudGain4.Name = "nudGain4";
            this.nudGain4.Size = new System.Drawing.Size(99, 23);
            this.nudGain4.TabIndex = 32;
            this.nudGain4.UnitString = "";
            this.nudGain4.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudGain3
            // 
            this.nudGain3.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudGain3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudGain3.DecimalPlaces = 6;
            this.nudGain3.ForeColor = System.Drawing.Color.Black;
            this.nudGain3.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudGain3.InError = false;
            this.nudGain3.IsChanged = false;
            this.nudGain3.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudGain3.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudGain3.Location = new System.Drawing.Point(316, 76);
            this.nudGain3.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudGain3.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudGain3.Name = "nudGain3";
            this.nudGain3.Size = new System.Drawing.Size(99, 23);
            this.nudGain3.TabIndex = 31;
            this.nudGain3.UnitString = "";
            this.nudGain3.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudGain2
            // 
            this.nudGain2.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudGain2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudGain2.DecimalPlaces = 6;
            this.nudGain2.ForeColor = System.Drawing.Color.Black;
            this.nudGain2.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudGain2.InError = false;
            this.nudGain2.IsChanged = false;
            this.nudGain2.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudGain2.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudGain2.Location = new System.Drawing.Point(316, 47);
            this.nudGain2.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudGain2.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudGain2.Name = "nudGain2";
            this.nudGain2.Size = new System.Drawing.Size(99, 23);
            this.nudGain2.TabIndex = 30;
            this.nudGain2.UnitString = "";
            this.nudGain2.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudGain1
            // 
            this.nudGain1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudGain1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudGain1.DecimalPlaces = 6;
            this.nudGain1.ForeColor = System.Drawing.Color.Black;
            this.nudGain1.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudGain1.InError = false;
            this.nudGain1.IsChanged = false;
            this.nudGain1.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudGain1.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudGain1.Location = new System.Drawing.Point(316, 18);
            this.nudGain1.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudGain1.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudGain1.Name = "nudGain1";
            this.nudGain1.Size = new System.Drawing.Size(99, 23);
            this.nudGain1.TabIndex = 29;
            this.nudGain1.UnitString = "";
            this.nudGain1.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudZero5
            // 
            this.nudZero5.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudZero5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudZero5.ForeColor = System.Drawing.Color.Black;
            this.nudZero5.InError = false;
            this.nudZero5.IsChanged = false;
            this.nudZero5.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudZero5.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudZero5.Location = new System.Drawing.Point(210, 134);
            this.nudZero5.Maximum = new decimal(new int[] {
            1000000,
            0,
            0,
            0});
            this.nudZero5.Minimum = new decimal(new int[] {
            1000000,
            0,
            0,
            -2147483648});
            this.nudZero5.Name = "nudZero5";
            this.nudZero5.Size = new System.Drawing.Size(99, 23);
            this.nudZero5.TabIndex = 28;
            this.nudZero5.UnitString = "";
            this.nudZero5.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudZero4
            // 
            this.nudZero4.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudZero4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudZero4.ForeColor = System.Drawing.Color.Black;
            this.nudZero4.InError = false;
            this.nudZero4.IsChanged = false;
            this.nudZero4.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudZero4.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudZero4.Location = new System.Drawing.Point(210, 105);
            this.nudZero4.Maximum = new decimal(new int[] {
            1000000,
            0,
            0,
            0});
            this.nudZero4.Minimum = new decimal(new int[] {
            1000000,
            0,
            0,
            -2147483648});
            this.nudZero4.Name = "nudZero4";
            this.nudZero4.Size = new System.Drawing.Size(99, 23);
            this.nudZero4.TabIndex = 27;
            this.nudZero4.UnitString = "";
            this.nudZero4.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudZero3
            // 
            this.nudZero3.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudZero3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudZero3.ForeColor = System.Drawing.Color.Black;
            this.nudZero3.InError = false;
            this.nudZero3.IsChanged = false;
            this.nudZero3.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudZero3.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudZero3.Location = new System.Drawing.Point(210, 76);
            this.nudZero3.Maximum = new decimal(new int[] {
            1000000,
            0,
            0,
            0});
            this.nudZero3.Minimum = new decimal(new int[] {
            1000000,
            0,
            0,
            -2147483648});
            this.nudZero3.Name = "nudZero3";
            this.nudZero3.Size = new System.Drawing.Size(99, 23);
            this.nudZero3.TabIndex = 26;
            this.nudZero3.UnitString = "";
            this.nudZero3.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudZero2
            // 
            this.nudZero2.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudZero2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudZero2.ForeColor = System.Drawing.Color.Black;
            this.nudZero2.InError = false;
            this.nudZero2.IsChanged = false;
            this.nudZero2.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudZero2.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudZero2.Location = new System.Drawing.Point(210, 47);
            this.nudZero2.Maximum = new decimal(new int[] {
            1000000,
            0,
            0,
            0});
            this.nudZero2.Minimum = new decimal(new int[] {
            1000000,
            0,
            0,
            -2147483648});
            this.nudZero2.Name = "nudZero2";
            this.nudZero2.Size = new System.Drawing.Size(99, 23);
            this.nudZero2.TabIndex = 25;
            this.nudZero2.UnitString = "";
            this.nudZero2.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // lbl5
            // 
            this.lbl5.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lbl5.AutoSize = true;
            this.lbl5.Identifier = null;
            this.lbl5.LicenseAction = LicenseManager.LicenseAction.None;
            this.lbl5.LicenseType = LicenseManager.LicenseType.Standard;
            this.lbl5.Location = new System.Drawing.Point(22, 138);
            this.lbl5.Name = "lbl5";
            this.lbl5.OverrideColor = true;
            this.lbl5.Prefix = null;
            this.lbl5.Size = new System.Drawing.Size(13, 15);
            this.lbl5.Suffix = null;
            this.lbl5.TabIndex = 8;
            this.lbl5.Text = "5";
            // 
            // lblChannel
            // 
            this.lblChannel.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblChannel.AutoSize = true;
            this.lblChannel.Identifier = null;
            this.lblChannel.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblChannel.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblChannel.Location = new System.Drawing.Point(3, 0);
            this.lblChannel.Name = "lblChannel";
            this.lblChannel.OverrideColor = true;
            this.lblChannel.Prefix = null;
            this.lblChannel.Size = new System.Drawing.Size(51, 15);
            this.lblChannel.Suffix = null;
            this.lblChannel.TabIndex = 0;
            this.lblChannel.Text = "Channel";
            // 
            // lblGas
            // 
            this.lblGas.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas.AutoSize = true;
            this.lblGas.Identifier = null;
            this.lblGas.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas.Location = new System.Drawing.Point(119, 0);
            this.lblGas.Name = "lblGas";
            this.lblGas.OverrideColor = true;
            this.lblGas.Prefix = null;
            this.lblGas.Size = new System.Drawing.Size(26, 15);
            this.lblGas.Suffix = null;
            this.lblGas.TabIndex = 1;
            this.lblGas.Text = "Gas";
            // 
            // lblCalDue
            // 
            this.lblCalDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblCalDue.AutoSize = true;
            this.lblCalDue.Identifier = null;
            this.lblCalDue.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblCalDue.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblCalDue.Location = new System.Drawing.Point(229, 0);
            this.lblCalDue.Name = "lblCalDue";
            this.lblCalDue.OverrideColor = true;
            this.lblCalDue.Prefix = null;
            this.lblCalDue.Size = new System.Drawing.Size(61, 15);
            this.lblCalDue.Suffix = null;
            this.lblCalDue.TabIndex = 2;
            this.lblCalDue.Text = "Zero Level";
            // 
            // lblBumpDue
            // 
            this.lblBumpDue.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblBumpDue.AutoSize = true;
            this.lblBumpDue.Identifier = null;
            this.lblBumpDue.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblBumpDue.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblBumpDue.Location = new System.Drawing.Point(327, 0);
            this.lblBumpDue.Name = "lblBumpDue";
            this.lblBumpDue.OverrideColor = true;
            this.lblBumpDue.Prefix = null;
            this.lblBumpDue.Size = new System.Drawing.Size(77, 15);
            this.lblBumpDue.Suffix = null;
            this.lblBumpDue.TabIndex = 3;
            this.lblBumpDue.Text = "Cal User Gain";
            // 
            // lbl1
            // 
            this.lbl1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lbl1.AutoSize = true;
            this.lbl1.Identifier = null;
            this.lbl1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lbl1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lbl1.Location = new System.Drawing.Point(22, 22);
            this.lbl1.Name = "lbl1";
            this.lbl1.OverrideColor = true;
            this.lbl1.Prefix = null;
            this.lbl1.Size = new System.Drawing.Size(13, 15);
            this.lbl1.Suffix = null;
            this.lbl1.TabIndex = 4;
            this.lbl1.Text = "1";
            // 
            // lbl2
            // 
            this.lbl2.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lbl2.AutoSize = true;
            this.lbl2.Identifier = null;
            this.lbl2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lbl2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lbl2.Location = new System.Drawing.Point(22, 51);
            this.lbl2.Name = "lbl2";
            this.lbl2.OverrideColor = true;
            this.lbl2.Prefix = null;
            this.lbl2.Size = new System.Drawing.Size(13, 15);
            this.lbl2.Suffix = null;
            this.lbl2.TabIndex = 5;
            this.lbl2.Text = "2";
            // 
            // lbl3
            // 
            this.lbl3.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lbl3.AutoSize = true;
            this.lbl3.Identifier = null;
            this.lbl3.LicenseAction = LicenseManager.LicenseAction.None;
            this.lbl3.LicenseType = LicenseManager.LicenseType.Standard;
            this.lbl3.Location = new System.Drawing.Point(22, 80);
            this.lbl3.Name = "lbl3";
            this.lbl3.OverrideColor = true;
            this.lbl3.Prefix = null;
            this.lbl3.Size = new System.Drawing.Size(13, 15);
            this.lbl3.Suffix = null;
            this.lbl3.TabIndex = 6;
            this.lbl3.Text = "3";
            // 
            // lbl4
            // 
            this.lbl4.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lbl4.AutoSize = true;
            this.lbl4.Identifier = null;
            this.lbl4.LicenseAction = LicenseManager.LicenseAction.None;
            this.lbl4.LicenseType = LicenseManager.LicenseType.Standard;
            this.lbl4.Location = new System.Drawing.Point(22, 109);
            this.lbl4.Name = "lbl4";
            this.lbl4.OverrideColor = true;
            this.lbl4.Prefix = null;
            this.lbl4.Size = new System.Drawing.Size(13, 15);
            this.lbl4.Suffix = null;
            this.lbl4.TabIndex = 7;
            this.lbl4.Text = "4";
            // 
            // lblGas1
            // 
            this.lblGas1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas1.AutoSize = true;
            this.lblGas1.Identifier = null;
            this.lblGas1.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas1.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas1.Location = new System.Drawing.Point(108, 22);
            this.lblGas1.Name = "lblGas1";
            this.lblGas1.OverrideColor = true;
            this.lblGas1.Prefix = null;
            this.lblGas1.Size = new System.Drawing.Size(47, 15);
            this.lblGas1.Suffix = null;
            this.lblGas1.TabIndex = 9;
            this.lblGas1.Text = "[Name]";
            // 
            // lblGas2
            // 
            this.lblGas2.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas2.AutoSize = true;
            this.lblGas2.Identifier = null;
            this.lblGas2.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas2.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas2.Location = new System.Drawing.Point(108, 51);
            this.lblGas2.Name = "lblGas2";
            this.lblGas2.OverrideColor = true;
            this.lblGas2.Prefix = null;
            this.lblGas2.Size = new System.Drawing.Size(47, 15);
            this.lblGas2.Suffix = null;
            this.lblGas2.TabIndex = 10;
            this.lblGas2.Text = "[Name]";
            // 
            // lblGas3
            // 
            this.lblGas3.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas3.AutoSize = true;
            this.lblGas3.Identifier = null;
            this.lblGas3.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas3.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas3.Location = new System.Drawing.Point(108, 80);
            this.lblGas3.Name = "lblGas3";
            this.lblGas3.OverrideColor = true;
            this.lblGas3.Prefix = null;
            this.lblGas3.Size = new System.Drawing.Size(47, 15);
            this.lblGas3.Suffix = null;
            this.lblGas3.TabIndex = 11;
            this.lblGas3.Text = "[Name]";
            // 
            // lblGas4
            // 
            this.lblGas4.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas4.AutoSize = true;
            this.lblGas4.Identifier = null;
            this.lblGas4.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas4.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas4.Location = new System.Drawing.Point(108, 109);
            this.lblGas4.Name = "lblGas4";
            this.lblGas4.OverrideColor = true;
            this.lblGas4.Prefix = null;
            this.lblGas4.Size = new System.Drawing.Size(47, 15);
            this.lblGas4.Suffix = null;
            this.lblGas4.TabIndex = 12;
            this.lblGas4.Text = "[Name]";
            // 
            // lblGas5
            // 
            this.lblGas5.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblGas5.AutoSize = true;
            this.lblGas5.Identifier = null;
            this.lblGas5.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblGas5.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblGas5.Location = new System.Drawing.Point(108, 138);
            this.lblGas5.Name = "lblGas5";
            this.lblGas5.OverrideColor = true;
            this.lblGas5.Prefix = null;
            this.lblGas5.Size = new System.Drawing.Size(47, 15);
            this.lblGas5.Suffix = null;
            this.lblGas5.TabIndex = 13;
            this.lblGas5.Text = "[Name]";
            // 
            // nudZero1
            // 
            this.nudZero1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudZero1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudZero1.ForeColor = System.Drawing.Color.Black;
            this.nudZero1.InError = false;
            this.nudZero1.IsChanged = false;
            this.nudZero1.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudZero1.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudZero1.Location = new System.Drawing.Point(210, 18);
            this.nudZero1.Maximum = new decimal(new int[] {
            1000000,
            0,
            0,
            0});
            this.nudZero1.Minimum = new decimal(new int[] {
            1000000,
            0,
            0,
            -2147483648});
            this.nudZero1.Name = "nudZero1";
            this.nudZero1.Size = new System.Drawing.Size(99, 23);
            this.nudZero1.TabIndex = 24;
            this.nudZero1.UnitString = "";
            this.nudZero1.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // lblOrig
            // 
            this.lblOrig.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblOrig.AutoSize = true;
            this.lblOrig.Identifier = null;
            this.lblOrig.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblOrig.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblOrig.Location = new System.Drawing.Point(434, 0);
            this.lblOrig.Name = "lblOrig";
            this.lblOrig.OverrideColor = true;
            this.lblOrig.Prefix = null;
            this.lblOrig.Size = new System.Drawing.Size(76, 15);
            this.lblOrig.Suffix = null;
            this.lblOrig.TabIndex = 34;
            this.lblOrig.Text = "Original Gain";
            // 
            // nudOrig1
            // 
            this.nudOrig1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudOrig1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudOrig1.DecimalPlaces = 6;
            this.nudOrig1.ForeColor = System.Drawing.Color.Black;
            this.nudOrig1.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudOrig1.InError = false;
            this.nudOrig1.IsChanged = false;
            this.nudOrig1.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudOrig1.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudOrig1.Location = new System.Drawing.Point(422, 18);
            this.nudOrig1.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudOrig1.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudOrig1.Name = "nudOrig1";
            this.nudOrig1.Size = new System.Drawing.Size(100, 23);
            this.nudOrig1.TabIndex = 35;
            this.nudOrig1.UnitString = "";
            this.nudOrig1.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudOrig2
            // 
            this.nudOrig2.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudOrig2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudOrig2.DecimalPlaces = 6;
            this.nudOrig2.ForeColor = System.Drawing.Color.Black;
            this.nudOrig2.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudOrig2.InError = false;
            this.nudOrig2.IsChanged = false;
            this.nudOrig2.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudOrig2.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudOrig2.Location = new System.Drawing.Point(422, 47);
            this.nudOrig2.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudOrig2.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudOrig2.Name = "nudOrig2";
            this.nudOrig2.Size = new System.Drawing.Size(100, 23);
            this.nudOrig2.TabIndex = 36;
            this.nudOrig2.UnitString = "";
            this.nudOrig2.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudOrig3
            // 
            this.nudOrig3.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudOrig3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudOrig3.DecimalPlaces = 6;
            this.nudOrig3.ForeColor = System.Drawing.Color.Black;
            this.nudOrig3.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudOrig3.InError = false;
            this.nudOrig3.IsChanged = false;
            this.nudOrig3.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudOrig3.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudOrig3.Location = new System.Drawing.Point(422, 76);
            this.nudOrig3.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudOrig3.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudOrig3.Name = "nudOrig3";
            this.nudOrig3.Size = new System.Drawing.Size(100, 23);
            this.nudOrig3.TabIndex = 37;
            this.nudOrig3.UnitString = "";
            this.nudOrig3.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudOrig4
            // 
            this.nudOrig4.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudOrig4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudOrig4.DecimalPlaces = 6;
            this.nudOrig4.ForeColor = System.Drawing.Color.Black;
            this.nudOrig4.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudOrig4.InError = false;
            this.nudOrig4.IsChanged = false;
            this.nudOrig4.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudOrig4.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudOrig4.Location = new System.Drawing.Point(422, 105);
            this.nudOrig4.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudOrig4.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudOrig4.Name = "nudOrig4";
            this.nudOrig4.Size = new System.Drawing.Size(100, 23);
            this.nudOrig4.TabIndex = 38;
            this.nudOrig4.UnitString = "";
            this.nudOrig4.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudOrig5
            // 
            this.nudOrig5.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudOrig5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudOrig5.DecimalPlaces = 6;
            this.nudOrig5.ForeColor = System.Drawing.Color.Black;
            this.nudOrig5.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudOrig5.InError = false;
            this.nudOrig5.IsChanged = false;
            this.nudOrig5.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudOrig5.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudOrig5.Location = new System.Drawing.Point(422, 134);
            this.nudOrig5.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudOrig5.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudOrig5.Name = "nudOrig5";
            this.nudOrig5.Size = new System.Drawing.Size(100, 23);
            this.nudOrig5.TabIndex = 39;
            this.nudOrig5.UnitString = "";
            this.nudOrig5.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // Label1
            // 
            this.Label1.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.Label1.AutoSize = true;
            this.Label1.Identifier = null;
            this.Label1.LicenseAction = LicenseManager.LicenseAction.None;
            this.Label1.LicenseType = LicenseManager.LicenseType.Standard;
            this.Label1.Location = new System.Drawing.Point(534, 0);
            this.Label1.Name = "Label1";
            this.Label1.OverrideColor = true;
            this.Label1.Prefix = null;
            this.Label1.Size = new System.Drawing.Size(88, 15);
            this.Label1.Suffix = null;
            this.Label1.TabIndex = 40;
            this.Label1.Text = "Ideal Orig. Gain";
            // 
            // nudIdeal1
            // 
            this.nudIdeal1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudIdeal1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudIdeal1.DecimalPlaces = 6;
            this.nudIdeal1.ForeColor = System.Drawing.Color.Black;
            this.nudIdeal1.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudIdeal1.InError = false;
            this.nudIdeal1.IsChanged = false;
            this.nudIdeal1.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudIdeal1.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudIdeal1.Location = new System.Drawing.Point(528, 18);
            this.nudIdeal1.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudIdeal1.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudIdeal1.Name = "nudIdeal1";
            this.nudIdeal1.Size = new System.Drawing.Size(100, 23);
            this.nudIdeal1.TabIndex = 41;
            this.nudIdeal1.UnitString = "";
            this.nudIdeal1.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudIdeal2
            // 
            this.nudIdeal2.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudIdeal2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudIdeal2.DecimalPlaces = 6;
            this.nudIdeal2.ForeColor = System.Drawing.Color.Black;
            this.nudIdeal2.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudIdeal2.InError = false;
            this.nudIdeal2.IsChanged = false;
            this.nudIdeal2.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudIdeal2.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudIdeal2.Location = new System.Drawing.Point(528, 47);
            this.nudIdeal2.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudIdeal2.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudIdeal2.Name = "nudIdeal2";
            this.nudIdeal2.Size = new System.Drawing.Size(100, 23);
            this.nudIdeal2.TabIndex = 42;
            this.nudIdeal2.UnitString = "";
            this.nudIdeal2.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudIdeal3
            // 
            this.nudIdeal3.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudIdeal3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudIdeal3.DecimalPlaces = 6;
            this.nudIdeal3.ForeColor = System.Drawing.Color.Black;
            this.nudIdeal3.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudIdeal3.InError = false;
            this.nudIdeal3.IsChanged = false;
            this.nudIdeal3.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudIdeal3.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudIdeal3.Location = new System.Drawing.Point(528, 76);
            this.nudIdeal3.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudIdeal3.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudIdeal3.Name = "nudIdeal3";
            this.nudIdeal3.Size = new System.Drawing.Size(100, 23);
            this.nudIdeal3.TabIndex = 43;
            this.nudIdeal3.UnitString = "";
            this.nudIdeal3.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudIdeal4
            // 
            this.nudIdeal4.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudIdeal4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudIdeal4.DecimalPlaces = 6;
            this.nudIdeal4.ForeColor = System.Drawing.Color.Black;
            this.nudIdeal4.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudIdeal4.InError = false;
            this.nudIdeal4.IsChanged = false;
            this.nudIdeal4.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudIdeal4.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudIdeal4.Location = new System.Drawing.Point(528, 105);
            this.nudIdeal4.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudIdeal4.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudIdeal4.Name = "nudIdeal4";
            this.nudIdeal4.Size = new System.Drawing.Size(100, 23);
            this.nudIdeal4.TabIndex = 44;
            this.nudIdeal4.UnitString = "";
            this.nudIdeal4.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // nudIdeal5
            // 
            this.nudIdeal5.BackColor = System.Drawing.Color.WhiteSmoke;
            this.nudIdeal5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.nudIdeal5.DecimalPlaces = 6;
            this.nudIdeal5.ForeColor = System.Drawing.Color.Black;
            this.nudIdeal5.Increment = new decimal(new int[] {
            1,
            0,
            0,
            131072});
            this.nudIdeal5.InError = false;
            this.nudIdeal5.IsChanged = false;
            this.nudIdeal5.LicenseAction = LicenseManager.LicenseAction.None;
            this.nudIdeal5.LicenseType = LicenseManager.LicenseType.Standard;
            this.nudIdeal5.Location = new System.Drawing.Point(528, 134);
            this.nudIdeal5.Maximum = new decimal(new int[] {
            10000000,
            0,
            0,
            0});
            this.nudIdeal5.Minimum = new decimal(new int[] {
            10000000,
            0,
            0,
            -2147483648});
            this.nudIdeal5.Name = "nudIdeal5";
            this.nudIdeal5.Size = new System.Drawing.Size(100, 23);
            this.nudIdeal5.TabIndex = 45;
            this.nudIdeal5.UnitString = "";
            this.nudIdeal5.Value = new decimal(new int[] {
            0,
            0,
            0,
            0});
            // 
            // btnSave
            // 
            this.btnSave.AutosizeWidthOnText = false;
            this.btnSave.BackColor = System.Drawing.Color.Transparent;
            this.btnSave.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnSave.Flash = false;
            this.btnSave.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnSave.Identifier = null;
            this.btnSave.Image = null;
            this.btnSave.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnSave.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnSave.Location = new System.Drawing.Point(542, 199);
            this.btnSave.MenuStyle = false;
            this.btnSave.MinimumAutosizeWidth = 20;
            this.btnSave.Name = "btnSave";
            this.btnSave.PadAutosizeWidth = 5;
            this.btnSave.Prefix = null;
            this.btnSave.Selected = false;
            this.btnSave.Size = new System.Drawing.Size(100, 34);
            this.btnSave.Suffix = null;
            this.btnSave.TabIndex = 4;
            this.btnSave.Text = "Save";
            this.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnRefresh
            // 
            this.btnRefresh.AutosizeWidthOnText = false;
            this.btnRefresh.BackColor = System.Drawing.Color.Transparent;
            this.btnRefresh.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnRefresh.Flash = false;
            this.btnRefresh.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnRefresh.Identifier = null;
            this.btnRefresh.Image = null;
            this.btnRefresh.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnRefresh.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnRefresh.Location = new System.Drawing.Point(436, 199);
            this.btnRefresh.MenuStyle = false;
            this.btnRefresh.MinimumAutosizeWidth = 20;
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.PadAutosizeWidth = 5;
            this.btnRefresh.Prefix = null;
            this.btnRefresh.Selected = false;
            this.btnRefresh.Size = new System.Drawing.Size(100, 34);
            this.btnRefresh.Suffix = null;
            this.btnRefresh.TabIndex = 5;
            this.btnRefresh.Text = "Refresh";
            this.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // dlgCalDetails
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(656, 240);
            this.HideCloseButton = false;
            this.Name = "dlgCalDetails";
            this.Text = "Calibration Details";
            this.pnlDialog.ResumeLayout(false);
            this.pnlDialog.PerformLayout();
            this.tlpMain.ResumeLayout(false);
            this.tlpMain.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)this.nudGain5).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudGain1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero5).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudZero1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudOrig5).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal2).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal3).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal4).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.nudIdeal5).EndInit();
            this.ResumeLayout(false);
            this.Load += new System.EventHandler(this.dlgCalDetails_Load);
            this.btnSave.Click += new System.EventHandler(this.btnSave_Click);
            this.bgwCalDetails.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwCalDetails_DoWork);
            this.bgwCalDetails.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwCalDetails_RunWorkerCompleted);
            this.btnRefresh.Click += new System.EventHandler(this.btnRefresh_Click);
            this.bgwInit.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwInit_DoWork);
            this.bgwInit.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwInit_RunWorkerCompleted);
        }

        internal Button btnSave;
        internal System.Windows.Forms.TableLayoutPanel tlpMain;

        internal Label lbl5;
        internal Label lblChannel;
        internal Label lblGas;
        internal Label lblCalDue;
        internal Label lblBumpDue;
        internal Label lbl1;
        internal Label lbl2;
        internal Label lbl3;
        internal Label lbl4;
        internal Label lblGas1;
        internal Label lblGas2;
        internal Label lblGas3;
        internal Label lblGas4;
        internal Label lblGas5;
        internal System.ComponentModel.BackgroundWorker bgwCalDetails;
        internal NumericUpDown nudGain5;
        internal NumericUpDown nudGain4;
        internal NumericUpDown nudGain3;
        internal NumericUpDown nudGain2;
        internal NumericUpDown nudGain1;
        internal NumericUpDown nudZero5;
        internal NumericUpDown nudZero4;
        internal NumericUpDown nudZero3;
        internal NumericUpDown nudZero2;
        internal NumericUpDown nudZero1;
        internal Button btnRefresh;
        internal System.ComponentModel.BackgroundWorker bgwInit;
        internal Label lblOrig;
        internal NumericUpDown nudOrig1;
        internal NumericUpDown nudOrig2;
        internal NumericUpDown nudOrig3;
        internal NumericUpDown nudOrig4;
        internal NumericUpDown nudOrig5;
        internal Label Label1;
        internal NumericUpDown nudIdeal1;
        internal NumericUpDown nudIdeal2;
        internal NumericUpDown nudIdeal3;
        internal NumericUpDown nudIdeal4;
        internal NumericUpDown nudIdeal5;
    }
}
