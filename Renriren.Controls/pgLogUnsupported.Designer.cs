namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgLogUnsupported : Page
    {

        // Component overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if ((disposing && components != null))
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // Required by the Component Designer
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Component Designer
        // It can be modified using the Component Designer.
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.tlpPage = new System.Windows.Forms.TableLayoutPanel();
            this.lblUnsupported = new System.Windows.Forms.Label();
            this.tlpPage.SuspendLayout();
            SuspendLayout();
            // 
            // tlpPage
            // 
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0F));
            this.tlpPage.Controls.Add(this.lblUnsupported, 0, 0);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 1;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0F));
            this.tlpPage.Size = new System.Drawing.Size(500, 183);
            this.tlpPage.TabIndex = 0;
            // 
            // lblUnsupported
            // 
            this.lblUnsupported.Anchor = System.Windows.Forms.AnchorStyles.None;
            this.lblUnsupported.AutoSize = true;
            this.lblUnsupported.Location = new System.Drawing.Point(115, 85);
            this.lblUnsupported.Name = "lblUnsupported";
            this.lblUnsupported.Size = new System.Drawing.Size(270, 13);
            this.lblUnsupported.TabIndex = 0;
            this.lblUnsupported.Text = "The active instrument does not have a logging function.";
            // 
            // pgLogUnsupported
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6.0F, 13.0F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.Controls.Add(this.tlpPage);
            this.Name = "pgLogUnsupported";
            this.Size = new System.Drawing.Size(500, 183);
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.ResumeLayout(false);
        }
        internal System.Windows.Forms.TableLayoutPanel tlpPage;
        internal System.Windows.Forms.Label lblUnsupported;
    }
}
