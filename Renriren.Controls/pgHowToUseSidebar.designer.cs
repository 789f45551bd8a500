using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToUseSidebar : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel tlpPage;
        internal Label lblInfo1;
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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgHowToUseSidebar));
            tlpPage = new TableLayoutPanel();
            lblInfo1 = new Label();
            imgInfo1 = new PictureBox();
            pnlPage.SuspendLayout();
            tlpPage.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)imgInfo1).BeginInit();
            SuspendLayout();
            // 
            // pnlPage
            // 
            pnlPage.Controls.Add(tlpPage);
            pnlPage.Size = new Size(581, 491);
            pnlPage.Controls.SetChildIndex(tlpPage, 0);
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 2;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Absolute, 220f));
            tlpPage.Controls.Add(lblInfo1, 0, 0);
            tlpPage.Controls.Add(imgInfo1, 1, 0);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.Padding = new Padding(20);
            tlpPage.RowCount = 1;
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            tlpPage.Size = new Size(581, 455);
            tlpPage.TabIndex = 2;
            // 
            // lblInfo1
            // 
            lblInfo1.Dock = DockStyle.Fill;
            lblInfo1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo1.ImageAlign = ContentAlignment.MiddleLeft;
            lblInfo1.Location = new Point(23, 20);
            lblInfo1.Name = "lblInfo1";
            lblInfo1.Size = new Size(315, 415);
            lblInfo1.TabIndex = 0;
            lblInfo1.Text = resources.GetString("lblInfo1.Text");
            lblInfo1.TextAlign = ContentAlignment.MiddleLeft;
            // 
            // imgInfo1
            // 
            imgInfo1.Anchor = AnchorStyles.Left;
            imgInfo1.Image = (Image)resources.GetObject("imgInfo1.Image");
            imgInfo1.Location = new Point(344, 62);
            imgInfo1.Name = "imgInfo1";
            imgInfo1.Size = new Size(204, 330);
            imgInfo1.TabIndex = 1;
            imgInfo1.TabStop = false;
            // 
            // pgHowToUseSidebar
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToUseSidebar";
            Size = new Size(581, 491);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)imgInfo1).EndInit();
            ResumeLayout(false);
        }
    }
}
