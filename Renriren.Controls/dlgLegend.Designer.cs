using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Drawing;
using System.Windows.Forms;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class dlgLegend : Renriren.Controls.Dialog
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

        // Required by the Windows Form Designer
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.pnlLegend = new Renriren.Controls.pnlLegend();
            this.pnlDialog.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Controls.Add(this.pnlLegend);
            this.pnlDialog.Controls.SetChildIndex(this.pnlLegend, 0);
            // 
            // pnlLegend
            // 
            this.pnlLegend.AutoSize = true;
            this.pnlLegend.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlLegend.Identifier = null;
            this.pnlLegend.Location = new System.Drawing.Point(0, 29);
            this.pnlLegend.Name = "pnlLegend";
            this.pnlLegend.Prefix = null;
            this.pnlLegend.Size = new System.Drawing.Size(318, 209);
            this.pnlLegend.Suffix = null;
            this.pnlLegend.TabIndex = 3;
            // 
            // dlgLegend
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(320, 240);
            this.HideCloseButton = false;
            this.Identifier = "Legend";
            this.Name = "dlgLegend";
            this.Opacity = 0.5D;
            this.Text = "Legend";
            this.TopMost = true;
            this.pnlDialog.ResumeLayout(false);
            this.pnlDialog.PerformLayout();
            this.ResumeLayout(false);
        }
        internal pnlLegend pnlLegend;
    }
}
