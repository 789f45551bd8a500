using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.Diagnostics;
using System.ComponentModel;
using System.Drawing;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class dlgNoSerial : Renriren.Controls.Dialog
    {
    
        //Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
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
    
        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;
        internal System.ComponentModel.BackgroundWorker bgwSerial;
        internal TableLayoutPanel tlpNoSerial;
        internal Renriren.Controls.Label lblInfo;
        internal Renriren.Controls.Button btnCancel;
        internal Renriren.Controls.Label lblWarning;
        internal Renriren.Controls.Button btnSave;
        internal Renriren.Controls.TextBox txtSerial;
        
        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            bgwSerial = new BackgroundWorker();
            lblInfo = new Renriren.Controls.Label();
            txtSerial = new Renriren.Controls.TextBox();
            lblWarning = new Renriren.Controls.Label();
            btnSave = new Renriren.Controls.Button();
            btnCancel = new Renriren.Controls.Button();
            tlpNoSerial = new TableLayoutPanel();
            pnlDialog.SuspendLayout();
            tlpNoSerial.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.BackColor = SystemColors.Window;
            pnlDialog.Controls.Add(tlpNoSerial);
            pnlDialog.Size = new Size(385, 253);
            pnlDialog.Controls.SetChildIndex(tlpNoSerial, 0);
            // 
            // lblInfo
            // 
            lblInfo.AutoSize = true;
            lblInfo.BackColor = Color.Transparent;
            tlpNoSerial.SetColumnSpan(lblInfo, 2);
            lblInfo.Dock = DockStyle.Fill;
            lblInfo.Identifier = "NoSerialInfo";
            lblInfo.LicenseAction = LicenseManager.LicenseAction.None;
            lblInfo.LicenseType = LicenseManager.LicenseType.Standard;
            lblInfo.Location = new Point(13, 10);
            lblInfo.Margin = new Padding(3, 0, 3, 10);
            lblInfo.Name = "lblInfo";
            lblInfo.OverrideColor = true;
            lblInfo.Prefix = null;
            lblInfo.Size = new Size(357, 60);
            lblInfo.Suffix = null;
            lblInfo.TabIndex = 3;
            lblInfo.Text = "The detected device has no serial number." + Constants.vbCrLf + Constants.vbCrLf + "If you wish to program a serial number into the device, do so in the box below and then click 'Save'.";
            lblInfo.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // txtSerial
            // 
            txtSerial.Anchor = AnchorStyles.None;
            txtSerial.BorderStyle = BorderStyle.FixedSingle;
            tlpNoSerial.SetColumnSpan(txtSerial, 2);
            txtSerial.Identifier = null;
            txtSerial.IsChanged = false;
            txtSerial.IsError = false;
            txtSerial.IsReadOnly = false;
            txtSerial.LicenseAction = LicenseManager.LicenseAction.None;
            txtSerial.LicenseType = LicenseManager.LicenseType.Standard;
            txtSerial.Location = new Point(105, 123);
            txtSerial.MaxLength = 16;
            txtSerial.Name = "txtSerial";
            txtSerial.Prefix = null;
            txtSerial.Size = new Size(173, 23);
            txtSerial.Suffix = null;
            txtSerial.TabIndex = 4;
            // 
            // lblWarning
            // 
            lblWarning.AutoSize = true;
            lblWarning.BackColor = Color.Transparent;
            tlpNoSerial.SetColumnSpan(lblWarning, 2);
            lblWarning.Dock = DockStyle.Fill;
            lblWarning.Font = new Font("Segoe UI", 12f, FontStyle.Bold, GraphicsUnit.Pixel);
            lblWarning.Identifier = "NoSerialWarning";
            lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
            lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
            lblWarning.Location = new Point(13, 80);
            lblWarning.Margin = new Padding(3, 0, 3, 10);
            lblWarning.Name = "lblWarning";
            lblWarning.OverrideColor = true;
            lblWarning.Prefix = null;
            lblWarning.Size = new Size(357, 30);
            lblWarning.Suffix = null;
            lblWarning.TabIndex = 5;
            lblWarning.Text = "Warning: You will have only one opportunity to modify the serial, ensure it is correct before proceeding.";
            lblWarning.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnSave
            // 
            btnSave.Anchor = AnchorStyles.Right;
            btnSave.AutosizeWidthOnText = false;
            btnSave.BackColor = Color.Transparent;
            btnSave.DialogResult = DialogResult.None;
            btnSave.Enabled = false;
            btnSave.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnSave.Identifier = "Save";
            btnSave.Image = null;
            btnSave.LicenseAction = LicenseManager.LicenseAction.None;
            btnSave.LicenseType = LicenseManager.LicenseType.Standard;
            btnSave.Location = new Point(95, 163);
            btnSave.MenuStyle = false;
            btnSave.MinimumAutosizeWidth = 20;
            btnSave.Name = "btnSave";
            btnSave.PadAutosizeWidth = 5;
            btnSave.Prefix = null;
            btnSave.Selected = false;
            btnSave.Size = new Size(93, 34);
            btnSave.Suffix = null;
            btnSave.TabIndex = 6;
            btnSave.Text = "Save";
            btnSave.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // btnCancel
            // 
            btnCancel.Anchor = AnchorStyles.Left;
            btnCancel.AutosizeWidthOnText = false;
            btnCancel.BackColor = Color.Transparent;
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            btnCancel.Identifier = "Cancel";
            btnCancel.Image = null;
            btnCancel.LicenseAction = LicenseManager.LicenseAction.None;
            btnCancel.LicenseType = LicenseManager.LicenseType.Standard;
            btnCancel.Location = new Point(194, 163);
            btnCancel.MenuStyle = false;
            btnCancel.MinimumAutosizeWidth = 20;
            btnCancel.Name = "btnCancel";
            btnCancel.PadAutosizeWidth = 5;
            btnCancel.Prefix = null;
            btnCancel.Selected = false;
            btnCancel.Size = new Size(93, 34);
            btnCancel.Suffix = null;
            btnCancel.TabIndex = 7;
            btnCancel.Text = "Cancel";
            btnCancel.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tlpNoSerial
            // 
            tlpNoSerial.ColumnCount = 2;
            tlpNoSerial.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50.0f));
            tlpNoSerial.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50.0f));
            tlpNoSerial.Controls.Add(lblInfo, 0, 0);
            tlpNoSerial.Controls.Add(btnCancel, 1, 3);
            tlpNoSerial.Controls.Add(lblWarning, 0, 1);
            tlpNoSerial.Controls.Add(btnSave, 0, 3);
            tlpNoSerial.Controls.Add(txtSerial, 0, 2);
            tlpNoSerial.Dock = DockStyle.Fill;
            tlpNoSerial.Location = new Point(0, 29);
            tlpNoSerial.Name = "tlpNoSerial";
            tlpNoSerial.Padding = new Padding(10);
            tlpNoSerial.RowCount = 4;
            tlpNoSerial.RowStyles.Add(new RowStyle());
            tlpNoSerial.RowStyles.Add(new RowStyle());
            tlpNoSerial.RowStyles.Add(new RowStyle());
            tlpNoSerial.RowStyles.Add(new RowStyle(SizeType.Percent, 100.0f));
            tlpNoSerial.Size = new Size(383, 222);
            tlpNoSerial.TabIndex = 8;
            // 
            // dlgNoSerial
            // 
            AcceptButton = btnClose;
            AutoScaleMode = AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new Size(385, 253);
            Font = new Font("Segoe UI", 12f, FontStyle.Regular, GraphicsUnit.Pixel);
            HideCloseButton = false;
            Identifier = "NoSerial";
            Image = null;
            Name = "dlgNoSerial";
            Text = "No Serial";
            TopMost = true;
            pnlDialog.ResumeLayout(false);
            tlpNoSerial.ResumeLayout(false);
            tlpNoSerial.PerformLayout();
            ResumeLayout(false);
            txtSerial.TextChanged += new EventHandler(txtSerial_TextChanged);
            btnSave.Click += new EventHandler(btnSave_Click);
            bgwSerial.DoWork += new DoWorkEventHandler(bgwSerial_DoWork);
            bgwSerial.RunWorkerCompleted += new RunWorkerCompletedEventHandler(bgwSerial_RunWorkerCompleted);
            btnCancel.Click += new EventHandler(btnCancel_Click);
        }
    }
}
