using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToConfigure : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal Label lblLine1;
        internal TableLayoutPanel tlpPage;
        internal PictureBox imgOne;
        internal Label lblLine2;
        internal PictureBox imgSaveChanges;
        internal Label lblLine3;
        internal Label lblSaveChanges;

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
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgHowToConfigure));
            lblLine1 = new Label();
            tlpPage = new TableLayoutPanel();
            lblLine3 = new Label();
            lblLine2 = new Label();
            imgOne = new PictureBox();
            imgSaveChanges = new PictureBox();
            lblSaveChanges = new Label();
            pnlPage.SuspendLayout();
            tlpPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)imgOne).BeginInit();
            ((System.ComponentModel.ISupportInitialize)imgSaveChanges).BeginInit();
            SuspendLayout();
            // 
            // pnlPage
            // 
            pnlPage.Controls.Add(tlpPage);
            pnlPage.Size = new Size(577, 432);
            pnlPage.Controls.SetChildIndex(tlpPage, 0);
            // 
            // lblLine1
            // 
            lblLine1.AutoSize = true;
            tlpPage.SetColumnSpan(lblLine1, 2);
            lblLine1.Dock = DockStyle.Fill;
            lblLine1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblLine1.Identifier = null;
            lblLine1.LicenseAction = LicenseManager.LicenseAction.None;
            lblLine1.LicenseType = LicenseManager.LicenseType.Standard;
            lblLine1.Location = new Point(3, 15);
            lblLine1.Margin = new Padding(3, 15, 3, 10);
            lblLine1.Name = "lblLine1";
            lblLine1.OverrideColor = true;
            lblLine1.Prefix = null;
            lblLine1.Size = new Size(571, 57);
            lblLine1.Suffix = null;
            lblLine1.TabIndex = 2;
            lblLine1.Text = "The 'Configuration' page lists all options that you may modify on your device.\r\n\r\nWhen an option is modified, it will be highlighted, along with the section it is found in.";
            lblLine1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 2;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            tlpPage.Controls.Add(lblLine3, 0, 4);
            tlpPage.Controls.Add(lblLine2, 0, 2);
            tlpPage.Controls.Add(lblLine1, 0, 0);
            tlpPage.Controls.Add(imgOne, 0, 1);
            tlpPage.Controls.Add(imgSaveChanges, 0, 3);
            tlpPage.Controls.Add(lblSaveChanges, 1, 3);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 5;
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Absolute, 20f));
            tlpPage.Size = new Size(577, 396);
            tlpPage.TabIndex = 3;
            // 
            // lblLine3
            // 
            lblLine3.AutoSize = true;
            tlpPage.SetColumnSpan(lblLine3, 2);
            lblLine3.Dock = DockStyle.Fill;
            lblLine3.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblLine3.Identifier = null;
            lblLine3.LicenseAction = LicenseManager.LicenseAction.None;
            lblLine3.LicenseType = LicenseManager.LicenseType.Standard;
            lblLine3.Location = new Point(3, 303);
            lblLine3.Margin = new Padding(3, 15, 3, 10);
            lblLine3.Name = "lblLine3";
            lblLine3.OverrideColor = true;
            lblLine3.Prefix = null;
            lblLine3.Size = new Size(571, 83);
            lblLine3.Suffix = null;
            lblLine3.TabIndex = 6;
            lblLine3.Text = resources.GetString("lblLine3.Text");
            lblLine3.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblLine2
            // 
            lblLine2.AutoSize = true;
            tlpPage.SetColumnSpan(lblLine2, 2);
            lblLine2.Dock = DockStyle.Fill;
            lblLine2.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblLine2.Identifier = null;
            lblLine2.LicenseAction = LicenseManager.LicenseAction.None;
            lblLine2.LicenseType = LicenseManager.LicenseType.Standard;
            lblLine2.Location = new Point(3, 202);
            lblLine2.Margin = new Padding(3, 15, 3, 10);
            lblLine2.Name = "lblLine2";
            lblLine2.OverrideColor = true;
            lblLine2.Prefix = null;
            lblLine2.Size = new Size(571, 38);
            lblLine2.Suffix = null;
            lblLine2.TabIndex = 4;
            lblLine2.Text = "Once you have entered all changes, click the 'Save changes...' button to write these changes to the device.";
            lblLine2.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // imgOne
            // 
            imgOne.Anchor = AnchorStyles.Top;
            tlpPage.SetColumnSpan(imgOne, 2);
            imgOne.Image = (Image)resources.GetObject("imgOne.Image");
            imgOne.Location = new Point(88, 85);
            imgOne.Name = "imgOne";
            imgOne.Size = new Size(400, 99);
            imgOne.TabIndex = 3;
            imgOne.TabStop = false;
            // 
            // imgSaveChanges
            // 
            imgSaveChanges.Anchor = AnchorStyles.Right;
            imgSaveChanges.Image = (Image)resources.GetObject("imgSaveChanges.Image");
            imgSaveChanges.Location = new Point(204, 253);
            imgSaveChanges.Name = "imgSaveChanges";
            imgSaveChanges.Size = new Size(81, 32);
            imgSaveChanges.TabIndex = 5;
            imgSaveChanges.TabStop = false;
            // 
            // lblSaveChanges
            // 
            lblSaveChanges.Anchor = AnchorStyles.Left;
            lblSaveChanges.AutoSize = true;
            lblSaveChanges.Location = new Point(291, 262);
            lblSaveChanges.Name = "lblSaveChanges";
            lblSaveChanges.Size = new Size(128, 13);
            lblSaveChanges.TabIndex = 7;
            lblSaveChanges.Text = "Save Changes to Device";
            // 
            // pgHowToConfigure
            // 
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToConfigure";
            Size = new Size(577, 432);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)imgOne).EndInit();
            ((System.ComponentModel.ISupportInitialize)imgSaveChanges).EndInit();
            ResumeLayout(false);
        }
    }
}
