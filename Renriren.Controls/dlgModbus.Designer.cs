using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class dlgModbus : Dialog
    {
        private System.ComponentModel.IContainer components;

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

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(dlgModbus));
            lblRegister = new Renriren.Controls.Label();
            lblWords = new Renriren.Controls.Label();
            lblData = new Renriren.Controls.Label();
            cmbData = new Renriren.Controls.ComboBox();
            nudRegister = new Renriren.Controls.NumericUpDown();
            nudCount = new Renriren.Controls.NumericUpDown();
            radRead = new Renriren.Controls.RadioButton();
            lblRead = new Renriren.Controls.Label();
            radWrite = new Renriren.Controls.RadioButton();
            lblWrite = new Renriren.Controls.Label();
            btnExecute = new Renriren.Controls.Button();
            tlpControls = new TableLayoutPanel();
            cmbReturn = new Renriren.Controls.ComboBox();
            lblReturn = new Renriren.Controls.Label();
            txtOutput = new Renriren.Controls.TextBox();
            tlpData = new TableLayoutPanel();
            tlpReadWrite = new TableLayoutPanel();
            lblDataValue = new Renriren.Controls.Label();
            txtValue = new Renriren.Controls.TextBox();
            bgwModbus = new System.ComponentModel.BackgroundWorker();
            btnClear = new Renriren.Controls.Button();
            pnlDialog.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)nudRegister).BeginInit();
            ((System.ComponentModel.ISupportInitialize)nudCount).BeginInit();
            tlpControls.SuspendLayout();
            tlpData.SuspendLayout();
            tlpReadWrite.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.Controls.Add(btnClear);
            pnlDialog.Controls.Add(tlpData);
            pnlDialog.Controls.Add(txtOutput);
            pnlDialog.Controls.Add(tlpControls);
            pnlDialog.Controls.Add(btnExecute);
            pnlDialog.Size = new System.Drawing.Size(546, 402);
            pnlDialog.Controls.SetChildIndex(btnExecute, 0);
            pnlDialog.Controls.SetChildIndex(tlpControls, 0);
            pnlDialog.Controls.SetChildIndex(txtOutput, 0);
            pnlDialog.Controls.SetChildIndex(tlpData, 0);
            pnlDialog.Controls.SetChildIndex(btnClear, 0);
            // 
            // lblRegister
            // 
            lblRegister.Anchor = System.Windows.Forms.AnchorStyles.Right;
            lblRegister.AutoSize = true;
            lblRegister.Identifier = null;
            lblRegister.LicenseAction = LicenseManager.LicenseAction.None;
            lblRegister.LicenseType = LicenseManager.LicenseType.Standard;
            lblRegister.Location = new System.Drawing.Point(26, 7);
            lblRegister.Name = "lblRegister";
            lblRegister.OverrideColor = true;
            lblRegister.Prefix = null;
            lblRegister.Size = new System.Drawing.Size(49, 15);
            lblRegister.Suffix = null;
            lblRegister.TabIndex = 3;
            lblRegister.Text = "Register";
            // 
            // lblWords
            // 
            lblWords.Anchor = System.Windows.Forms.AnchorStyles.Right;
            lblWords.AutoSize = true;
            lblWords.Identifier = null;
            lblWords.LicenseAction = LicenseManager.LicenseAction.None;
            lblWords.LicenseType = LicenseManager.LicenseType.Standard;
            lblWords.Location = new System.Drawing.Point(3, 36);
            lblWords.Name = "lblWords";
            lblWords.OverrideColor = true;
            lblWords.Prefix = null;
            lblWords.Size = new System.Drawing.Size(72, 15);
            lblWords.Suffix = null;
            lblWords.TabIndex = 4;
            lblWords.Text = "Word Count";
            // 
            // lblData
            // 
            lblData.Anchor = System.Windows.Forms.AnchorStyles.Right;
            lblData.AutoSize = true;
            lblData.Identifier = null;
            lblData.LicenseAction = LicenseManager.LicenseAction.None;
            lblData.LicenseType = LicenseManager.LicenseType.Standard;
            lblData.Location = new System.Drawing.Point(6, 35);
            lblData.Name = "lblData";
            lblData.OverrideColor = true;
            lblData.Prefix = null;
            lblData.Size = new System.Drawing.Size(60, 15);
            lblData.Suffix = null;
            lblData.TabIndex = 7;
            lblData.Text = "Data Type";
            // 
            // cmbData
            // 
            cmbData.Dock = System.Windows.Forms.DockStyle.Fill;
            cmbData.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            cmbData.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbData.FormattingEnabled = true;
            cmbData.IsChanged = false;
            cmbData.Items.AddRange(new object[] { "UInt16", "Int16", "UInt32", "Int32", "String", "Float" });
            cmbData.LicenseAction = LicenseManager.LicenseAction.None;
            cmbData.LicenseType = LicenseManager.LicenseType.Standard;
            cmbData.Location = new System.Drawing.Point(72, 32);
            cmbData.Name = "cmbData";
            cmbData.Size = new System.Drawing.Size(125, 24);
            cmbData.TabIndex = 8;
            cmbData.TextInputIsAllowed = false;
            // 
            // nudRegister
            // 
            nudRegister.BackColor = System.Drawing.Color.WhiteSmoke;
            nudRegister.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            nudRegister.Dock = System.Windows.Forms.DockStyle.Fill;
            nudRegister.ForeColor = System.Drawing.Color.Black;
            nudRegister.IsChanged = false;
            nudRegister.LicenseAction = LicenseManager.LicenseAction.None;
            nudRegister.LicenseType = LicenseManager.LicenseType.Standard;
            nudRegister.Location = new System.Drawing.Point(81, 3);
            nudRegister.Maximum = new decimal(new int[] { 99999, 0, 0, 0 });
            nudRegister.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudRegister.Name = "nudRegister";
            nudRegister.Size = new System.Drawing.Size(116, 23);
            nudRegister.TabIndex = 9;
            nudRegister.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // nudCount
            // 
            nudCount.BackColor = System.Drawing.Color.WhiteSmoke;
            nudCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            nudCount.Dock = System.Windows.Forms.DockStyle.Fill;
            nudCount.ForeColor = System.Drawing.Color.Black;
            nudCount.IsChanged = false;
            nudCount.LicenseAction = LicenseManager.LicenseAction.None;
            nudCount.LicenseType = LicenseManager.LicenseType.Standard;
            nudCount.Location = new System.Drawing.Point(81, 32);
            nudCount.Maximum = new decimal(new int[] { 255, 0, 0, 0 });
            nudCount.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            nudCount.Name = "nudCount";
            nudCount.Size = new System.Drawing.Size(116, 23);
            nudCount.TabIndex = 10;
            nudCount.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // radRead
            // 
            radRead.AutoSize = true;
            radRead.Checked = true;
            radRead.CheckState = System.Windows.Forms.CheckState.Checked;
            radRead.GroupName = "ReadWrite";
            radRead.GroupNameLevel = RadioButton.Level.Parent;
            radRead.Identifier = null;
            radRead.IsChanged = false;
            radRead.LicenseAction = LicenseManager.LicenseAction.None;
            radRead.LicenseType = LicenseManager.LicenseType.Standard;
            radRead.Location = new System.Drawing.Point(3, 3);
            radRead.Name = "radRead";
            radRead.PartnerLabel = lblRead;
            radRead.Prefix = null;
            radRead.Size = new System.Drawing.Size(15, 14);
            radRead.Suffix = null;
            radRead.TabIndex = 11;
            radRead.UseVisualStyleBackColor = true;
            // 
            // lblRead
            // 
            lblRead.Anchor = System.Windows.Forms.AnchorStyles.Left;
            lblRead.AutoSize = true;
            lblRead.Identifier = null;
            lblRead.LicenseAction = LicenseManager.LicenseAction.None;
            lblRead.LicenseType = LicenseManager.LicenseType.Standard;
            lblRead.Location = new System.Drawing.Point(24, 2);
            lblRead.Name = "lblRead";
            lblRead.OverrideColor = true;
            lblRead.Prefix = null;
            lblRead.Size = new System.Drawing.Size(33, 15);
            lblRead.Suffix = null;
            lblRead.TabIndex = 16;
            lblRead.Text = "Read";
            // 
            // radWrite
            // 
            radWrite.AutoSize = true;
            radWrite.GroupName = "ReadWrite";
            radWrite.GroupNameLevel = RadioButton.Level.Parent;
            radWrite.Identifier = null;
            radWrite.IsChanged = false;
            radWrite.LicenseAction = LicenseManager.LicenseAction.None;
            radWrite.LicenseType = LicenseManager.LicenseType.Standard;
            radWrite.Location = new System.Drawing.Point(100, 3);
            radWrite.Name = "radWrite";
            radWrite.PartnerLabel = lblWrite;
            radWrite.Prefix = null;
            radWrite.Size = new System.Drawing.Size(15, 14);
            radWrite.Suffix = null;
            radWrite.TabIndex = 12;
            radWrite.UseVisualStyleBackColor = true;
            // 
            // lblWrite
            // 
            lblWrite.Anchor = System.Windows.Forms.AnchorStyles.Left;
            lblWrite.AutoSize = true;
            lblWrite.Identifier = null;
            lblWrite.LicenseAction = LicenseManager.LicenseAction.None;
            lblWrite.LicenseType = LicenseManager.LicenseType.Standard;
            lblWrite.Location = new System.Drawing.Point(121, 2);
            lblWrite.Name = "lblWrite";
            lblWrite.OverrideColor = true;
            lblWrite.Prefix = null;
            lblWrite.Size = new System.Drawing.Size(35, 15);
            lblWrite.Suffix = null;
            lblWrite.TabIndex = 17;
            lblWrite.Text = "Write";
            // 
            // btnExecute
            // 
            btnExecute.AutosizeWidthOnText = false;
            btnExecute.BackColor = System.Drawing.Color.Transparent;
            btnExecute.DialogResult = System.Windows.Forms.DialogResult.None;
            btnExecute.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnExecute.Identifier = null;
            btnExecute.Image = null;
            btnExecute.LicenseAction = LicenseManager.LicenseAction.None;
            btnExecute.LicenseType = LicenseManager.LicenseType.Standard;
            btnExecute.Location = new System.Drawing.Point(435, 92);
            btnExecute.MenuStyle = false;
            btnExecute.MinimumAutosizeWidth = 20;
            btnExecute.Name = "btnExecute";
            btnExecute.PadAutosizeWidth = 5;
            btnExecute.Prefix = null;
            btnExecute.Selected = false;
            btnExecute.Size = new System.Drawing.Size(99, 34);
            btnExecute.Suffix = null;
            btnExecute.TabIndex = 13;
            btnExecute.Text = "Execute";
            btnExecute.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tlpControls
            // 
            tlpControls.ColumnCount = 2;
            tlpControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            tlpControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
            tlpControls.Controls.Add(lblRegister, 0, 0);
            tlpControls.Controls.Add(nudRegister, 1, 0);
            tlpControls.Controls.Add(lblWords, 0, 1);
            tlpControls.Controls.Add(nudCount, 1, 1);
            tlpControls.Controls.Add(cmbReturn, 1, 2);
            tlpControls.Controls.Add(lblReturn, 0, 2);
            tlpControls.Location = new System.Drawing.Point(8, 36);
            tlpControls.Name = "tlpControls";
            tlpControls.RowCount = 4;
            tlpControls.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpControls.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpControls.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpControls.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            tlpControls.Size = new System.Drawing.Size(200, 90);
            tlpControls.TabIndex = 14;
            // 
            // cmbReturn
            // 
            cmbReturn.Dock = System.Windows.Forms.DockStyle.Fill;
            cmbReturn.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            cmbReturn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            cmbReturn.FormattingEnabled = true;
            cmbReturn.IsChanged = false;
            cmbReturn.Items.AddRange(new object[] { "UInt16", "Int16", "UInt32", "Int32", "String", "Float", "Hex Array", "Byte Array" });
            cmbReturn.LicenseAction = LicenseManager.LicenseAction.None;
            cmbReturn.LicenseType = LicenseManager.LicenseType.Standard;
            cmbReturn.Location = new System.Drawing.Point(81, 61);
            cmbReturn.Name = "cmbReturn";
            cmbReturn.Size = new System.Drawing.Size(116, 24);
            cmbReturn.TabIndex = 15;
            cmbReturn.TextInputIsAllowed = false;
            // 
            // lblReturn
            // 
            lblReturn.Anchor = System.Windows.Forms.AnchorStyles.Right;
            lblReturn.AutoSize = true;
            lblReturn.Identifier = null;
            lblReturn.LicenseAction = LicenseManager.LicenseAction.None;
            lblReturn.LicenseType = LicenseManager.LicenseType.Standard;
            lblReturn.Location = new System.Drawing.Point(17, 64);
            lblReturn.Name = "lblReturn";
            lblReturn.OverrideColor = true;
            lblReturn.Prefix = null;
            lblReturn.Size = new System.Drawing.Size(58, 15);
            lblReturn.Suffix = null;
            lblReturn.TabIndex = 15;
            lblReturn.Text = "Return As";
            // 
            // txtOutput
            // 
            txtOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            txtOutput.Identifier = null;
            txtOutput.IsChanged = false;
            txtOutput.IsError = false;
            txtOutput.IsReadOnly = true;
            txtOutput.LicenseAction = LicenseManager.LicenseAction.None;
            txtOutput.LicenseType = LicenseManager.LicenseType.Standard;
            txtOutput.Location = new System.Drawing.Point(11, 132);
            txtOutput.Multiline = true;
            txtOutput.Name = "txtOutput";
            txtOutput.Prefix = null;
            txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            txtOutput.Size = new System.Drawing.Size(523, 257);
            txtOutput.Suffix = null;
            txtOutput.TabIndex = 15;
            // 
            // tlpData
            // 
            tlpData.ColumnCount = 2;
            tlpData.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            tlpData.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
            tlpData.Controls.Add(tlpReadWrite, 0, 2);
            tlpData.Controls.Add(lblDataValue, 0, 0);
            tlpData.Controls.Add(lblData, 0, 1);
            tlpData.Controls.Add(cmbData, 1, 1);
            tlpData.Controls.Add(txtValue, 1, 0);
            tlpData.Location = new System.Drawing.Point(223, 36);
            tlpData.Name = "tlpData";
            tlpData.RowCount = 4;
            tlpData.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpData.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpData.RowStyles.Add(new System.Windows.Forms.RowStyle());
            tlpData.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            tlpData.Size = new System.Drawing.Size(200, 90);
            tlpData.TabIndex = 18;
            // 
            // tlpReadWrite
            // 
            tlpReadWrite.AutoSize = true;
            tlpReadWrite.ColumnCount = 4;
            tlpData.SetColumnSpan(tlpReadWrite, 2);
            tlpReadWrite.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            tlpReadWrite.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
            tlpReadWrite.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            tlpReadWrite.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
            tlpReadWrite.Controls.Add(radRead, 0, 0);
            tlpReadWrite.Controls.Add(lblRead, 1, 0);
            tlpReadWrite.Controls.Add(lblWrite, 3, 0);
            tlpReadWrite.Controls.Add(radWrite, 2, 0);
            tlpReadWrite.Dock = System.Windows.Forms.DockStyle.Fill;
            tlpReadWrite.Location = new System.Drawing.Point(3, 59);
            tlpReadWrite.Name = "tlpReadWrite";
            tlpReadWrite.RowCount = 1;
            tlpReadWrite.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100f));
            tlpReadWrite.Size = new System.Drawing.Size(194, 20);
            tlpReadWrite.TabIndex = 19;
            // 
            // lblDataValue
            // 
            lblDataValue.Anchor = System.Windows.Forms.AnchorStyles.Right;
            lblDataValue.AutoSize = true;
            lblDataValue.Identifier = null;
            lblDataValue.LicenseAction = LicenseManager.LicenseAction.None;
            lblDataValue.LicenseType = LicenseManager.LicenseType.Standard;
            lblDataValue.Location = new System.Drawing.Point(3, 7);
            lblDataValue.Name = "lblDataValue";
            lblDataValue.OverrideColor = true;
            lblDataValue.Prefix = null;
            lblDataValue.Size = new System.Drawing.Size(63, 15);
            lblDataValue.Suffix = null;
            lblDataValue.TabIndex = 19;
            lblDataValue.Text = "Data Value";
            // 
            // txtValue
            // 
            txtValue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            txtValue.Dock = System.Windows.Forms.DockStyle.Fill;
            txtValue.Identifier = null;
            txtValue.IsChanged = false;
            txtValue.IsError = false;
            txtValue.IsReadOnly = false;
            txtValue.LicenseAction = LicenseManager.LicenseAction.None;
            txtValue.LicenseType = LicenseManager.LicenseType.Standard;
            txtValue.Location = new System.Drawing.Point(72, 3);
            txtValue.Name = "txtValue";
            txtValue.Prefix = null;
            txtValue.Size = new System.Drawing.Size(125, 23);
            txtValue.Suffix = null;
            txtValue.TabIndex = 20;
            // 
            // bgwModbus
            // 
            bgwModbus.DoWork += bgwModbus_DoWork;
            bgwModbus.RunWorkerCompleted += bgwModbus_RunWorkerCompleted;
            // 
            // btnClear
            // 
            btnClear.AutosizeWidthOnText = false;
            btnClear.BackColor = System.Drawing.Color.Transparent;
            btnClear.DialogResult = System.Windows.Forms.DialogResult.None;
            btnClear.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnClear.Identifier = null;
            btnClear.Image = null;
            btnClear.LicenseAction = LicenseManager.LicenseAction.None;
            btnClear.LicenseType = LicenseManager.LicenseType.Standard;
            btnClear.Location = new System.Drawing.Point(434, 55);
            btnClear.MenuStyle = false;
            btnClear.MinimumAutosizeWidth = 20;
            btnClear.Name = "btnClear";
            btnClear.PadAutosizeWidth = 5;
            btnClear.Prefix = null;
            btnClear.Selected = false;
            btnClear.Size = new System.Drawing.Size(99, 34);
            btnClear.Suffix = null;
            btnClear.TabIndex = 19;
            btnClear.Text = "Clear";
            btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // dlgModbus
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            ClientSize = new System.Drawing.Size(546, 402);
            HideCloseButton = false;
            Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            Image = null;
            Name = "dlgModbus";
            Text = "Custom Modbus Command";
            pnlDialog.ResumeLayout(false);
            pnlDialog.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)nudRegister).EndInit();
            ((System.ComponentModel.ISupportInitialize)nudCount).EndInit();
            tlpControls.ResumeLayout(false);
            tlpControls.PerformLayout();
            tlpData.ResumeLayout(false);
            tlpData.PerformLayout();
            tlpReadWrite.ResumeLayout(false);
            tlpReadWrite.PerformLayout();
            ResumeLayout(false);
            Load += dlgModbus_Load;
            btnExecute.Click += btnExecute_Click;
            btnClear.Click += btnClear_Click;

        }

        internal TextBox txtOutput;
        internal TableLayoutPanel tlpControls;
        internal ComboBox cmbReturn;
        internal Label lblReturn;
        internal Label lblRegister;
        internal NumericUpDown nudRegister;
        internal Label lblWords;
        internal NumericUpDown nudCount;
        internal Label lblData;
        internal ComboBox cmbData;
        internal Button btnExecute;
        internal RadioButton radWrite;
        internal RadioButton radRead;
        internal Label lblWrite;
        internal Label lblRead;
        internal TableLayoutPanel tlpData;
        internal TableLayoutPanel tlpReadWrite;
        internal Label lblDataValue;
        internal TextBox txtValue;
        internal System.ComponentModel.BackgroundWorker bgwModbus;
        internal Button btnClear;
    }
}
