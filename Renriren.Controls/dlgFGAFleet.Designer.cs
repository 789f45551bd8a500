namespace Renriren.Controls
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class dlgFGAFleet : Renriren.Controls.Dialog
    {

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerNonUserCode()]
        private void InitializeComponent()
        {
            this.btnApply = new Renriren.Controls.Button();
            this.lblMessage = new Renriren.Controls.Label();
            this.tlpMessage = new Renriren.Controls.TableLayoutPanel();
            this.txtLineTwo = new Renriren.Controls.TextBox();
            this.lblLineTwo = new Renriren.Controls.Label();
            this.lblLineOne = new Renriren.Controls.Label();
            this.txtLineOne = new Renriren.Controls.TextBox();
            this.pnlDialog.SuspendLayout();
            this.tlpMessage.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.AutoSize = true;
            this.pnlDialog.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlDialog.Controls.Add(this.tlpMessage);
            this.pnlDialog.Size = new System.Drawing.Size(428, 252);
            this.pnlDialog.Controls.SetChildIndex(this.tlpMessage, 0);
            // 
            // btnApply
            // 
            this.btnApply.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Right));
            this.btnApply.AutosizeWidthOnText = false;
            this.btnApply.BackColor = System.Drawing.Color.Transparent;
            this.btnApply.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnApply.Flash = false;
            this.btnApply.Font = new System.Drawing.Font("Segoe UI", (float)(12), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnApply.Identifier = "Apply";
            this.btnApply.Image = null;
            this.btnApply.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.btnApply.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.btnApply.Location = new System.Drawing.Point(326, 171);
            this.btnApply.Margin = new System.Windows.Forms.Padding(10);
            this.btnApply.MenuStyle = false;
            this.btnApply.MinimumAutosizeWidth = 20;
            this.btnApply.Name = "btnApply";
            this.btnApply.PadAutosizeWidth = 5;
            this.btnApply.Prefix = null;
            this.btnApply.Selected = false;
            this.btnApply.Size = new System.Drawing.Size(90, 28);
            this.btnApply.Suffix = null;
            this.btnApply.TabIndex = 0;
            this.btnApply.Text = "Apply";
            this.btnApply.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblMessage
            // 
            this.lblMessage.Anchor = ((System.Windows.Forms.AnchorStyles)(System.Windows.Forms.AnchorStyles.Bottom));
            this.lblMessage.AutoSize = true;
            this.tlpMessage.SetColumnSpan(this.lblMessage, 3);
            this.lblMessage.Font = new System.Drawing.Font("Segoe UI", (float)(12), System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.lblMessage.Identifier = "FleetHeaderDetails";
            this.lblMessage.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblMessage.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblMessage.Location = new System.Drawing.Point(63, 25);
            this.lblMessage.Margin = new System.Windows.Forms.Padding(3, 20, 3, 10);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.OverrideColor = true;
            this.lblMessage.Prefix = null;
            this.lblMessage.Size = new System.Drawing.Size(299, 15);
            this.lblMessage.Suffix = null;
            this.lblMessage.TabIndex = 0;
            this.lblMessage.Text = "Enter the required fleet details below, then click \'Apply\'.";
            // 
            // tlpMessage
            // 
            this.tlpMessage.AutoSize = true;
            this.tlpMessage.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.tlpMessage.ColumnCount = 3;
            this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 100F));
            this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpMessage.Controls.Add(this.txtLineTwo, 1, 2);
            this.tlpMessage.Controls.Add(this.lblLineTwo, 0, 2);
            this.tlpMessage.Controls.Add(this.lblMessage, 0, 0);
            this.tlpMessage.Controls.Add(this.lblLineOne, 0, 1);
            this.tlpMessage.Controls.Add(this.txtLineOne, 1, 1);
            this.tlpMessage.Controls.Add(this.btnApply, 2, 3);
            this.tlpMessage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpMessage.Location = new System.Drawing.Point(0, 29);
            this.tlpMessage.Name = "tlpMessage";
            this.tlpMessage.RowCount = 4;
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20F));
            this.tlpMessage.Size = new System.Drawing.Size(426, 221);
            this.tlpMessage.TabIndex = 1;
            // 
            // txtLineTwo
            // 
            this.txtLineTwo.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.txtLineTwo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tlpMessage.SetColumnSpan(this.txtLineTwo, 2);
            this.txtLineTwo.Identifier = null;
            this.txtLineTwo.IsChanged = false;
            this.txtLineTwo.IsError = false;
            this.txtLineTwo.IsReadOnly = false;
            this.txtLineTwo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.txtLineTwo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.txtLineTwo.Location = new System.Drawing.Point(103, 113);
            this.txtLineTwo.MaxLength = 24;
            this.txtLineTwo.Name = "txtLineTwo";
            this.txtLineTwo.Prefix = null;
            this.txtLineTwo.Size = new System.Drawing.Size(240, 23);
            this.txtLineTwo.Suffix = null;
            this.txtLineTwo.TabIndex = 13;
            // 
            // lblLineTwo
            // 
            this.lblLineTwo.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.lblLineTwo.AutoSize = true;
            this.lblLineTwo.Identifier = "LineTwo";
            this.lblLineTwo.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblLineTwo.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblLineTwo.Location = new System.Drawing.Point(43, 117);
            this.lblLineTwo.Name = "lblLineTwo";
            this.lblLineTwo.OverrideColor = true;
            this.lblLineTwo.Prefix = null;
            this.lblLineTwo.Size = new System.Drawing.Size(54, 15);
            this.lblLineTwo.Suffix = "";
            this.lblLineTwo.TabIndex = 12;
            this.lblLineTwo.Text = "Header 2";
            this.lblLineTwo.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblLineOne
            // 
            this.lblLineOne.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.lblLineOne.AutoSize = true;
            this.lblLineOne.Identifier = "LineOne";
            this.lblLineOne.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.lblLineOne.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.lblLineOne.Location = new System.Drawing.Point(43, 67);
            this.lblLineOne.Name = "lblLineOne";
            this.lblLineOne.OverrideColor = true;
            this.lblLineOne.Prefix = null;
            this.lblLineOne.Size = new System.Drawing.Size(54, 15);
            this.lblLineOne.Suffix = "";
            this.lblLineOne.TabIndex = 1;
            this.lblLineOne.Text = "Header 1";
            // 
            // txtLineOne
            // 
            this.txtLineOne.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.txtLineOne.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.tlpMessage.SetColumnSpan(this.txtLineOne, 2);
            this.txtLineOne.Identifier = null;
            this.txtLineOne.IsChanged = false;
            this.txtLineOne.IsError = false;
            this.txtLineOne.IsReadOnly = false;
            this.txtLineOne.LicenseAction = Renriren.Controls.LicenseManager.LicenseAction.None;
            this.txtLineOne.LicenseType = Renriren.Controls.LicenseManager.LicenseType.Standard;
            this.txtLineOne.Location = new System.Drawing.Point(103, 63);
            this.txtLineOne.MaxLength = 24;
            this.txtLineOne.Name = "txtLineOne";
            this.txtLineOne.Prefix = null;
            this.txtLineOne.Size = new System.Drawing.Size(240, 23);
            this.txtLineOne.Suffix = null;
            this.txtLineOne.TabIndex = 6;
            // 
            // dlgFGAFleet
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.CancelButton = this.btnClose;
            this.ClientSize = new System.Drawing.Size(428, 252);
            this.HideCloseButton = false;
            this.Identifier = "FleetHeaderDialog";
            this.Name = "dlgFGAFleet";
            this.Text = "Enter Fleet Details";
            this.pnlDialog.ResumeLayout(false);
            this.pnlDialog.PerformLayout();
            this.tlpMessage.ResumeLayout(false);
            this.tlpMessage.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();
            this.Load += new System.EventHandler(this.dlgFGAFleet_Load);
            this.btnApply.Click += new System.EventHandler(this.btnApply_Click);

        }

        internal Button btnApply;
        internal Label lblMessage;
        internal Renriren.Controls.TableLayoutPanel tlpMessage;
        internal Label lblLineOne;
        internal TextBox txtLineOne;
        internal TextBox txtLineTwo;
        internal Label lblLineTwo;
    }
}
