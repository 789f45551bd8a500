using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToScan : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal Label lblInfo1;
        internal Label lblInfo2;
        internal Label lblInfo3;
        internal PictureBox imgInfo1;
        internal TableLayoutPanel tlpPage;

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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgHowToScan));
            lblInfo1 = new Label();
            lblInfo2 = new Label();
            lblInfo3 = new Label();
            imgInfo1 = new PictureBox();
            tlpPage = new TableLayoutPanel();
            pnlPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)imgInfo1).BeginInit();
            tlpPage.SuspendLayout();
            SuspendLayout();
            // 
            // pnlPage
            // 
            pnlPage.Controls.Add(tlpPage);
            pnlPage.Size = new Size(535, 391);
            pnlPage.Controls.SetChildIndex(tlpPage, 0);
            // 
            // lblInfo1
            // 
            lblInfo1.AutoSize = true;
            lblInfo1.Dock = DockStyle.Fill;
            lblInfo1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo1.Location = new Point(23, 20);
            lblInfo1.Name = "lblInfo1";
            lblInfo1.Size = new Size(489, 40);
            lblInfo1.TabIndex = 0;
            lblInfo1.Text = "To scan for a device, either click the 'Devices' button at the top of the sidebar, or click 'Scan for Devices' in the 'File' menu.";
            lblInfo1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblInfo2
            // 
            lblInfo2.AutoSize = true;
            lblInfo2.Dock = DockStyle.Fill;
            lblInfo2.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo2.Location = new Point(23, 237);
            lblInfo2.Name = "lblInfo2";
            lblInfo2.Size = new Size(489, 57);
            lblInfo2.TabIndex = 1;
            lblInfo2.Text = resources.GetString("lblInfo2.Text");
            lblInfo2.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblInfo3
            // 
            lblInfo3.AutoSize = true;
            lblInfo3.Dock = DockStyle.Fill;
            lblInfo3.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo3.Location = new Point(23, 294);
            lblInfo3.Name = "lblInfo3";
            lblInfo3.Size = new Size(489, 41);
            lblInfo3.TabIndex = 2;
            lblInfo3.Text = "Click 'Next' to continue.";
            lblInfo3.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // imgInfo1
            // 
            imgInfo1.Image = My_Project.Resources.ScanForDevices;
            imgInfo1.Location = new Point(23, 63);
            imgInfo1.Name = "imgInfo1";
            imgInfo1.Size = new Size(489, 171);
            imgInfo1.TabIndex = 3;
            imgInfo1.TabStop = false;
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpPage.Controls.Add(lblInfo1, 0, 0);
            tlpPage.Controls.Add(imgInfo1, 0, 1);
            tlpPage.Controls.Add(lblInfo2, 0, 2);
            tlpPage.Controls.Add(lblInfo3, 0, 3);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.Padding = new Padding(20);
            tlpPage.RowCount = 4;
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            tlpPage.Size = new Size(535, 355);
            tlpPage.TabIndex = 4;
            // 
            // pgHowToScan
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToScan";
            Size = new Size(535, 391);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)imgInfo1).EndInit();
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ResumeLayout(false);
        }
    }
}
