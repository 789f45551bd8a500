using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToCreateSetup : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel tlpPage;
        internal Label lblInfo1;
        internal Label lblInfo3;
        internal PictureBox imgInfo1;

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
            tlpPage = new TableLayoutPanel();
            lblInfo1 = new Label();
            lblInfo3 = new Label();
            imgInfo1 = new PictureBox();
            pnlPage.SuspendLayout();
            tlpPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)imgInfo1).BeginInit();
            SuspendLayout();
            // 
            // pnlPage
            // 
            pnlPage.Controls.Add(tlpPage);
            pnlPage.Size = new Size(629, 392);
            pnlPage.Controls.SetChildIndex(tlpPage, 0);
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpPage.Controls.Add(lblInfo1, 0, 0);
            tlpPage.Controls.Add(lblInfo3, 0, 2);
            tlpPage.Controls.Add(imgInfo1, 0, 1);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.Padding = new Padding(20);
            tlpPage.RowCount = 3;
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            tlpPage.Size = new Size(629, 356);
            tlpPage.TabIndex = 2;
            // 
            // lblInfo1
            // 
            lblInfo1.AutoSize = true;
            lblInfo1.Dock = DockStyle.Fill;
            lblInfo1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo1.Location = new Point(23, 20);
            lblInfo1.Name = "lblInfo1";
            lblInfo1.Size = new Size(583, 67);
            lblInfo1.TabIndex = 0;
            lblInfo1.Text = "To create a configuration for a device for later use, click 'New Setup' in the 'File' menu.  You will then be able to enter a name for your new setup, and select a device type from the drop down list.";
            lblInfo1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblInfo3
            // 
            lblInfo3.AutoSize = true;
            lblInfo3.Dock = DockStyle.Fill;
            lblInfo3.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo3.Location = new Point(23, 268);
            lblInfo3.Name = "lblInfo3";
            lblInfo3.Size = new Size(583, 68);
            lblInfo3.TabIndex = 2;
            lblInfo3.Text = "Similarly, to open an existing setup, click 'Open Setup' in the 'File' menu.\r\n\r\nClick 'Next' to continue.";
            lblInfo3.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // imgInfo1
            // 
            imgInfo1.Anchor = AnchorStyles.None;
            imgInfo1.Image = My_Project.Resources.NewSetup;
            imgInfo1.Location = new Point(69, 90);
            imgInfo1.Name = "imgInfo1";
            imgInfo1.Size = new Size(491, 175);
            imgInfo1.TabIndex = 3;
            imgInfo1.TabStop = false;
            // 
            // pgHowToCreateSetup
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToCreateSetup";
            Size = new Size(629, 392);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)imgInfo1).EndInit();
            ResumeLayout(false);
        }
    }
}
