using Microsoft.VisualBasic.CompilerServices;
namespace Renriren.Controls
{
    [DesignerGenerated()]
    public partial class srvItem : System.Windows.Forms.UserControl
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
            this.tlpItem = new Renriren.Controls.TableLayoutPanel();
            this.btnItem = new Renriren.Controls.Button();
            this.lblHeader = new Renriren.Controls.Label();
            this.lblDescription = new Renriren.Controls.Label();
            this.lblDevices = new Renriren.Controls.Label();
            this.tlpItem.SuspendLayout();
            this.SuspendLayout();
            // 
            // tlpItem
            // 
            this.tlpItem.AutoSize = true;
            this.tlpItem.ColumnCount = 2;
            this.tlpItem.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpItem.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100f));
            this.tlpItem.Controls.Add(this.btnItem, 0, 0);
            this.tlpItem.Controls.Add(this.lblHeader, 1, 0);
            this.tlpItem.Controls.Add(this.lblDescription, 1, 1);
            this.tlpItem.Controls.Add(this.lblDevices, 1, 2);
            this.tlpItem.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpItem.Location = new System.Drawing.Point(0, 0);
            this.tlpItem.Margin = new System.Windows.Forms.Padding(4);
            this.tlpItem.Name = "tlpItem";
            this.tlpItem.RowCount = 3;
            this.tlpItem.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpItem.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100f));
            this.tlpItem.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpItem.Size = new System.Drawing.Size(276, 140);
            this.tlpItem.TabIndex = 0;
            // 
            // btnItem
            // 
            this.btnItem.AutosizeWidthOnText = false;
            this.btnItem.BackColor = System.Drawing.Color.Transparent;
            this.btnItem.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnItem.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnItem.Identifier = null;
            this.btnItem.Image = null;
            this.btnItem.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnItem.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnItem.Location = new System.Drawing.Point(10, 10);
            this.btnItem.Margin = new System.Windows.Forms.Padding(10);
            this.btnItem.MenuStyle = false;
            this.btnItem.MinimumAutosizeWidth = 20;
            this.btnItem.Name = "btnItem";
            this.btnItem.PadAutosizeWidth = 5;
            this.btnItem.Prefix = null;
            this.tlpItem.SetRowSpan(this.btnItem, 3);
            this.btnItem.Selected = false;
            this.btnItem.Size = new System.Drawing.Size(120, 120);
            this.btnItem.Suffix = null;
            this.btnItem.TabIndex = 0;
            this.btnItem.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.btnItem.Click += new System.EventHandler(this.btnItem_Click);
            // 
            // lblHeader
            // 
            this.lblHeader.AutoSize = true;
            this.lblHeader.Font = new System.Drawing.Font("Segoe UI", 16f, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            this.lblHeader.Identifier = null;
            this.lblHeader.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblHeader.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblHeader.Location = new System.Drawing.Point(144, 10);
            this.lblHeader.Margin = new System.Windows.Forms.Padding(4, 10, 4, 0);
            this.lblHeader.Name = "lblHeader";
            this.lblHeader.OverrideColor = false;
            this.lblHeader.Prefix = null;
            this.lblHeader.Size = new System.Drawing.Size(125, 21);
            this.lblHeader.Suffix = null;
            this.lblHeader.TabIndex = 1;
            this.lblHeader.Text = "[ProcessName]";
            this.lblHeader.MouseEnter += new System.EventHandler(this.lblHeader_MouseEnter);
            this.lblHeader.MouseLeave += new System.EventHandler(this.lblHeader_MouseLeave);
            this.lblHeader.MouseDown += new System.Windows.Forms.MouseEventHandler(this.lblHeader_MouseDown);
            this.lblHeader.MouseUp += new System.Windows.Forms.MouseEventHandler(this.lblHeader_MouseUp);
            this.lblHeader.Click += new System.EventHandler(this.lblHeader_Click);
            // 
            // lblDescription
            // 
            this.lblDescription.AutoSize = true;
            this.lblDescription.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblDescription.Identifier = null;
            this.lblDescription.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDescription.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDescription.Location = new System.Drawing.Point(144, 31);
            this.lblDescription.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.lblDescription.Name = "lblDescription";
            this.lblDescription.OverrideColor = true;
            this.lblDescription.Prefix = null;
            this.lblDescription.Size = new System.Drawing.Size(128, 15);
            this.lblDescription.Suffix = null;
            this.lblDescription.TabIndex = 2;
            this.lblDescription.Text = "[DescriptionOfProcess]";
            // 
            // lblDevices
            // 
            this.lblDevices.AutoSize = true;
            this.lblDevices.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Pixel);
            this.lblDevices.Identifier = null;
            this.lblDevices.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblDevices.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblDevices.Location = new System.Drawing.Point(144, 115);
            this.lblDevices.Margin = new System.Windows.Forms.Padding(4, 0, 4, 10);
            this.lblDevices.Name = "lblDevices";
            this.lblDevices.OverrideColor = true;
            this.lblDevices.Prefix = null;
            this.lblDevices.Size = new System.Drawing.Size(86, 15);
            this.lblDevices.Suffix = null;
            this.lblDevices.TabIndex = 3;
            this.lblDevices.Text = "[ListOfDevices]";
            // 
            // srvItem
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.AutoSize = true;
            this.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.Controls.Add(this.tlpItem);
            this.Font = new System.Drawing.Font("Microsoft Sans Serif", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.Margin = new System.Windows.Forms.Padding(4);
            this.Name = "srvItem";
            this.Size = new System.Drawing.Size(276, 140);
            this.tlpItem.ResumeLayout(false);
            this.tlpItem.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        internal TableLayoutPanel tlpItem;
        internal Button btnItem;
        internal Label lblHeader;
        internal Label lblDescription;
        internal Label lblDevices;
    }
}
