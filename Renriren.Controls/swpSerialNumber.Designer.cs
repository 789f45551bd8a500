using System.Windows.Forms;
using Renriren.Controls;
using Renriren.Device;
namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class swpSerialNumber : ServiceWizardPage
    {
        // UserControl overrides dispose to clean up the component list.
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

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            lblEnter = new Label();
            txtSerial = new TextBox();
            btnSave = new Button();
            bgwSerial = new System.ComponentModel.BackgroundWorker();
            lblWarning = new Label();
            tlpPage = new TableLayoutPanel();
            tlpPage.SuspendLayout();
            SuspendLayout();
            // 
            // lblEnter
            // 
            lblEnter.Anchor = AnchorStyles.Top;
            lblEnter.AutoSize = true;
            lblEnter.Font = new System.Drawing.Font("Segoe UI", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lblEnter.Identifier = "EnterSerial";
            lblEnter.LicenseAction = LicenseManager.LicenseAction.None;
            lblEnter.LicenseType = LicenseManager.LicenseType.Standard;
            lblEnter.Location = new System.Drawing.Point(129, 50);
            lblEnter.Margin = new Padding(20, 50, 20, 0);
            lblEnter.Name = "lblEnter";
            lblEnter.OverrideColor = true;
            lblEnter.Prefix = null;
            lblEnter.Size = new System.Drawing.Size(358, 15);
            lblEnter.Suffix = null;
            lblEnter.TabIndex = 0;
            lblEnter.Text = @"Enter the desired serial number into the box below, then click Save.";
            lblEnter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // txtSerial
            // 
            txtSerial.Anchor = AnchorStyles.Top;
            txtSerial.BorderStyle = BorderStyle.FixedSingle;
            txtSerial.Font = new System.Drawing.Font("Segoe UI", 16.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            txtSerial.Identifier = null;
            txtSerial.IsChanged = false;
            txtSerial.IsError = false;
            txtSerial.IsReadOnly = false;
            txtSerial.LicenseAction = LicenseManager.LicenseAction.None;
            txtSerial.LicenseType = LicenseManager.LicenseType.Standard;
            txtSerial.Location = new System.Drawing.Point(195, 135);
            txtSerial.Margin = new Padding(20, 20, 3, 3);
            txtSerial.MaxLength = 16;
            txtSerial.Name = "txtSerial";
            txtSerial.Prefix = null;
            txtSerial.Size = new System.Drawing.Size(243, 29);
            txtSerial.Suffix = null;
            txtSerial.TabIndex = 1;
            // 
            // btnSave
            // 
            btnSave.Anchor = AnchorStyles.Top;
            btnSave.AutosizeWidthOnText = false;
            btnSave.BackColor = System.Drawing.Color.Transparent;
            btnSave.DialogResult = DialogResult.None;
            btnSave.Flash = true;
            btnSave.Font = new System.Drawing.Font("Segoe UI", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnSave.Identifier = "Next";
            btnSave.Image = null;
            btnSave.LicenseAction = LicenseManager.LicenseAction.None;
            btnSave.LicenseType = LicenseManager.LicenseType.Standard;
            btnSave.Location = new System.Drawing.Point(258, 187);
            btnSave.Margin = new Padding(20, 20, 3, 3);
            btnSave.MenuStyle = false;
            btnSave.MinimumAutosizeWidth = 20;
            btnSave.Name = "btnSave";
            btnSave.PadAutosizeWidth = 5;
            btnSave.Prefix = null;
            btnSave.Selected = false;
            btnSave.Size = new System.Drawing.Size(118, 38);
            btnSave.Suffix = null;
            btnSave.TabIndex = 2;
            btnSave.Text = @"[Save]";
            btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblWarning
            // 
            lblWarning.AutoSize = true;
            lblWarning.Dock = DockStyle.Fill;
            lblWarning.Font = new System.Drawing.Font("Segoe UI", 12.0F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblWarning.Identifier = "EnterSerialWarning";
            lblWarning.LicenseAction = LicenseManager.LicenseAction.None;
            lblWarning.LicenseType = LicenseManager.LicenseType.Standard;
            lblWarning.Location = new System.Drawing.Point(20, 85);
            lblWarning.Margin = new Padding(20, 20, 20, 0);
            lblWarning.Name = "lblWarning";
            lblWarning.OverrideColor = false;
            lblWarning.Prefix = null;
            lblWarning.Size = new System.Drawing.Size(577, 30);
            lblWarning.Suffix = null;
            lblWarning.TabIndex = 3;
            lblWarning.Text = @"Warning: You will only get one opportunity to do this, so ensure the text entered is correct before proceeding.";
            lblWarning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tlpPage
            // 
            tlpPage.Anchor = AnchorStyles.Top;
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0F));
            tlpPage.Controls.Add(btnSave, 0, 3);
            tlpPage.Controls.Add(lblEnter, 0, 0);
            tlpPage.Controls.Add(lblWarning, 0, 1);
            tlpPage.Controls.Add(txtSerial, 0, 2);
            tlpPage.Font = new System.Drawing.Font("Segoe UI", 12.0F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            tlpPage.Location = new System.Drawing.Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 4;
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.Size = new System.Drawing.Size(617, 414);
            tlpPage.TabIndex = 4;
            // 
            // swpSerialNumber
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            BackColor = System.Drawing.Color.Transparent;
            Controls.Add(tlpPage);
            Name = "swpSerialNumber";
            Size = new System.Drawing.Size(617, 414);
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ResumeLayout(false);
        }

        internal Label lblEnter;
        internal TextBox txtSerial;
        internal Button btnSave;
        internal System.ComponentModel.BackgroundWorker bgwSerial;
        internal Label lblWarning;
        internal TableLayoutPanel tlpPage;
    }
}
