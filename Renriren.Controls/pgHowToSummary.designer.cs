using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToSummary : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal Label lblInfo1;
        internal Label lblInfo2;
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
            lblInfo1 = new Label();
            lblInfo2 = new Label();
            tlpPage = new TableLayoutPanel();
            pnlPage.SuspendLayout();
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
            lblInfo1.Size = new Size(489, 274);
            lblInfo1.TabIndex = 0;
            lblInfo1.Text = "When a device is selected in the sidebar, its 'Summary' page is shown.\r\n\r\nThis page gives an overview of the device and its current state.";
            lblInfo1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // lblInfo2
            // 
            lblInfo2.AutoSize = true;
            lblInfo2.Dock = DockStyle.Fill;
            lblInfo2.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblInfo2.Location = new Point(23, 294);
            lblInfo2.Name = "lblInfo2";
            lblInfo2.Size = new Size(489, 41);
            lblInfo2.TabIndex = 1;
            lblInfo2.Text = "Click 'Next' to continue.";
            lblInfo2.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpPage.Controls.Add(lblInfo1, 0, 0);
            tlpPage.Controls.Add(lblInfo2, 0, 1);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.Padding = new Padding(20);
            tlpPage.RowCount = 2;
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 100f));
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.Size = new Size(535, 355);
            tlpPage.TabIndex = 4;
            // 
            // pgHowToSummary
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToSummary";
            Size = new Size(535, 391);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ResumeLayout(false);
        }
    }
}
