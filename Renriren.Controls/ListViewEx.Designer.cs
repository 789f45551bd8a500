using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class ListViewEx : System.Windows.Forms.UserControl
    {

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
        private System.ComponentModel.IContainer components;

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            pnlHeaders = new System.Windows.Forms.Panel();
            scrVertical = new ScrollBar();
            pnlContainer = new Panel();
            SuspendLayout();
            // 
            // pnlHeaders
            // 
            pnlHeaders.Dock = System.Windows.Forms.DockStyle.Top;
            pnlHeaders.Location = new System.Drawing.Point(0, 0);
            pnlHeaders.Name = "pnlHeaders";
            pnlHeaders.Size = new System.Drawing.Size(543, 20);
            pnlHeaders.TabIndex = 0;
            // 
            // scrVertical
            // 
            scrVertical.Control = pnlContainer;
            scrVertical.Dock = System.Windows.Forms.DockStyle.Right;
            scrVertical.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.GraphicsUnit.Pixel);
            scrVertical.Location = new System.Drawing.Point(525, 20);
            scrVertical.Margin = new System.Windows.Forms.Padding(0);
            scrVertical.Name = "scrVertical";
            scrVertical.Orientation = ScrollBar.ScrollBarOrientation.Vertical;
            scrVertical.Size = new System.Drawing.Size(18, 425);
            scrVertical.TabIndex = 6;
            scrVertical.Value = 0;
            // 
            // pnlContainer
            // 
            pnlContainer.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) | System.Windows.Forms.AnchorStyles.Left) | System.Windows.Forms.AnchorStyles.Right));
            pnlContainer.AutoScroll = true;
            pnlContainer.BackColor = System.Drawing.Color.SteelBlue;
            pnlContainer.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            pnlContainer.BorderBottom = false;
            pnlContainer.BorderLeft = false;
            pnlContainer.BorderRight = false;
            pnlContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            pnlContainer.BorderTop = false;
            pnlContainer.Location = new System.Drawing.Point(0, 25);
            pnlContainer.Margin = new System.Windows.Forms.Padding(10, 10, 10, 0);
            pnlContainer.Name = "pnlContainer";
            pnlContainer.Size = new System.Drawing.Size(543, 420);
            pnlContainer.TabIndex = 7;
            // 
            // ListViewEx
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            Controls.Add(scrVertical);
            Controls.Add(pnlHeaders);
            Controls.Add(pnlContainer);
            Name = "ListViewEx";
            Size = new System.Drawing.Size(543, 445);
            ResumeLayout(false);
            pnlContainer.Click += new System.EventHandler(pnlContainer_Click);
        }

        internal ScrollBar scrVertical;
        internal Panel pnlContainer;
        internal System.Windows.Forms.Panel pnlHeaders;
    }
}
