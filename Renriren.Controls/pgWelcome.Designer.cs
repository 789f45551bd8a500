using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class pgWelcome : WizardPage
    {

        // Form overrides dispose to clean up the component list.
        [DebuggerNonUserCode()]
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

        private System.ComponentModel.IContainer components;

        internal Label lblWelcome;
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(pgWelcome));
            this.lblWelcome = new Label();
            this.pnlPage.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlPage
            // 
            this.pnlPage.Controls.Add(this.lblWelcome);
            this.pnlPage.Size = new System.Drawing.Size(434, 282);
            this.pnlPage.Controls.SetChildIndex(this.lblWelcome, 0);
            // 
            // lblWelcome
            // 
            this.lblWelcome.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblWelcome.Font = new System.Drawing.Font("Segoe UI", 14.0f, System.Drawing.GraphicsUnit.Pixel);
            this.lblWelcome.Location = new System.Drawing.Point(0, 0);
            this.lblWelcome.Name = "lblWelcome";
            this.lblWelcome.Padding = new System.Windows.Forms.Padding(20);
            this.lblWelcome.Size = new System.Drawing.Size(434, 246);
            this.lblWelcome.TabIndex = 2;
            this.lblWelcome.Text = resources.GetString("lblWelcome.Text");
            this.lblWelcome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pgWelcome
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Buttons = WizardButtons.NextOnly;
            this.Name = "pgWelcome";
            NextEnabled = true;
            this.Size = new System.Drawing.Size(434, 282);
            this.pnlPage.ResumeLayout(false);
            this.pnlPage.PerformLayout();
            this.ResumeLayout(false);

            Load += pgWelcome_Load;
        }

        public pgWelcome()
        {
            InitializeComponent();
        }

        private void pgWelcome_Load(object sender, EventArgs e)
        {
            lblWelcome.Text = lblWelcome.Text.Replace("[AppName]", System.Windows.Forms.Application.ProductName);
        }
    }
}
