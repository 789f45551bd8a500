using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToLogging : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal Label lblLine1;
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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgHowToLogging));
            lblLine1 = new Label();
            tlpPage = new TableLayoutPanel();
            pnlPage.SuspendLayout();
            tlpPage.SuspendLayout();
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
            lblLine1.Dock = DockStyle.Fill;
            lblLine1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblLine1.Location = new Point(3, 0);
            lblLine1.Name = "lblLine1";
            lblLine1.Size = new Size(571, 396);
            lblLine1.TabIndex = 2;
            lblLine1.Text = resources.GetString("lblLine1.Text");
            lblLine1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // tlpPage
            // 
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50f));
            tlpPage.Controls.Add(lblLine1, 0, 0);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 1;
            tlpPage.RowStyles.Add(new RowStyle(SizeType.Percent, 50f));
            tlpPage.Size = new Size(577, 396);
            tlpPage.TabIndex = 3;
            // 
            // pgHowToLogging
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToLogging";
            Size = new Size(577, 432);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            ResumeLayout(false);
        }
    }
}
