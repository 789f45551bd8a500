using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgHowToCalibrate : WizardPage
    {
        private System.ComponentModel.IContainer components;
        internal TableLayoutPanel tlpPage;
        internal Label lblLine1;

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
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgHowToCalibrate));
            tlpPage = new TableLayoutPanel();
            lblLine1 = new Label();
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
            // tlpPage
            // 
            tlpPage.AutoSize = true;
            tlpPage.ColumnCount = 1;
            tlpPage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f));
            tlpPage.Controls.Add(lblLine1, 0, 0);
            tlpPage.Dock = DockStyle.Fill;
            tlpPage.Location = new Point(0, 0);
            tlpPage.Name = "tlpPage";
            tlpPage.RowCount = 1;
            tlpPage.RowStyles.Add(new RowStyle());
            tlpPage.Size = new Size(577, 396);
            tlpPage.TabIndex = 2;
            // 
            // lblLine1
            // 
            lblLine1.Anchor = AnchorStyles.Left;
            lblLine1.AutoSize = true;
            lblLine1.Font = new Font("Segoe UI", 14f, GraphicsUnit.Pixel);
            lblLine1.Identifier = null;
            lblLine1.Location = new Point(3, 96);
            lblLine1.Margin = new Padding(3, 15, 3, 10);
            lblLine1.Name = "lblLine1";
            lblLine1.OverrideColor = true;
            lblLine1.Prefix = null;
            lblLine1.Size = new Size(571, 209);
            lblLine1.Suffix = null;
            lblLine1.TabIndex = 0;
            lblLine1.Text = resources.GetString("lblLine1.Text");
            lblLine1.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // pgHowToCalibrate
            // 
            AutoScaleDimensions = new SizeF(6f, 13f);
            AutoScaleMode = AutoScaleMode.None;
            Name = "pgHowToCalibrate";
            Size = new Size(577, 432);
            pnlPage.ResumeLayout(false);
            pnlPage.PerformLayout();
            tlpPage.ResumeLayout(false);
            tlpPage.PerformLayout();
            ResumeLayout(false);
        }
    }
}
