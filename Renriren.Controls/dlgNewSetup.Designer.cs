using System.Windows.Forms;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
	public partial class dlgNewSetup : Dialog
	{
		internal Label lblMessage;
		internal Button btnOK;
		internal ComboBox cmbType;
		internal Label lblName;
		internal TextBox txtName;
		internal TableLayoutPanel tlpMessage;
		internal Button btnXML;
		internal SaveFileDialog dlgSave;
        #region Windows Form Designer generated code
        private void InitializeComponent()
		{
			this.tlpMessage = new TableLayoutPanel();
			this.btnXML = new Button();
			this.lblName = new Label();
			this.cmbType = new ComboBox();
			this.lblMessage = new Label();
			this.txtName = new TextBox();
			this.btnOK = new Button();
			this.dlgSave = new System.Windows.Forms.SaveFileDialog();
			this.pnlDialog.SuspendLayout();
			this.tlpMessage.SuspendLayout();
			this.SuspendLayout();
			//pnlDialog
			this.pnlDialog.Controls.Add(this.tlpMessage);
			this.pnlDialog.Size = new System.Drawing.Size(422, 240);
			this.pnlDialog.Controls.SetChildIndex(this.tlpMessage, 0);
			//tlpMessage
			this.tlpMessage.ColumnCount = 2;
			this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
			this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50f));
			this.tlpMessage.Controls.Add(this.btnXML, 0, 4);
			this.tlpMessage.Controls.Add(this.lblName, 0, 2);
			this.tlpMessage.Controls.Add(this.cmbType, 0, 1);
			this.tlpMessage.Controls.Add(this.lblMessage, 0, 0);
			this.tlpMessage.Controls.Add(this.txtName, 0, 3);
			this.tlpMessage.Controls.Add(this.btnOK, 1, 4);
			this.tlpMessage.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tlpMessage.Location = new System.Drawing.Point(0, 29);
			this.tlpMessage.Name = "tlpMessage";
			this.tlpMessage.RowCount = 5;
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333f));
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize));
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333f));
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.AutoSize));
			this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333f));
			this.tlpMessage.Size = new System.Drawing.Size(420, 209);
			this.tlpMessage.TabIndex = 1;
			//btnXML
			this.btnXML.Anchor = System.Windows.Forms.AnchorStyles.Left;
			this.btnXML.AutosizeWidthOnText = false;
			this.btnXML.BackColor = System.Drawing.Color.Transparent;
			this.btnXML.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnXML.Flash = false;
			this.btnXML.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnXML.Identifier = "";
			this.btnXML.Image = null;
			this.btnXML.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnXML.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnXML.Location = new System.Drawing.Point(15, 168);
			this.btnXML.Margin = new System.Windows.Forms.Padding(15, 3, 15, 3);
			this.btnXML.MenuStyle = false;
			this.btnXML.MinimumAutosizeWidth = 20;
			this.btnXML.Name = "btnXML";
			this.btnXML.PadAutosizeWidth = 5;
			this.btnXML.Prefix = null;
			this.btnXML.Selected = false;
			this.btnXML.Size = new System.Drawing.Size(90, 30);
			this.btnXML.Suffix = null;
			this.btnXML.TabIndex = 4;
			this.btnXML.Text = "Save To File";
			this.btnXML.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//lblName
			this.lblName.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
			this.lblName.AutoSize = true;
			this.tlpMessage.SetColumnSpan(this.lblName, 2);
			this.lblName.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.lblName.Identifier = "NewSetupName";
			this.lblName.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblName.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblName.Location = new System.Drawing.Point(132, 102);
			this.lblName.Margin = new System.Windows.Forms.Padding(3, 20, 3, 10);
			this.lblName.Name = "lblName";
			this.lblName.OverrideColor = true;
			this.lblName.Prefix = null;
			this.lblName.Size = new System.Drawing.Size(156, 15);
			this.lblName.Suffix = null;
			this.lblName.TabIndex = 2;
			this.lblName.Text = "Enter a name for your setup.";
			//cmbType
			this.cmbType.Anchor = System.Windows.Forms.AnchorStyles.Top;
			this.tlpMessage.SetColumnSpan(this.cmbType, 2);
			this.cmbType.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
			this.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbType.FormattingEnabled = true;
			this.cmbType.IsChanged = false;
			this.cmbType.Items.AddRange(new object[] { "XgardIQ" });
			this.cmbType.LicenseAction = LicenseManager.LicenseAction.None;
			this.cmbType.LicenseType = LicenseManager.LicenseType.Standard;
			this.cmbType.Location = new System.Drawing.Point(128, 54);
			this.cmbType.Margin = new System.Windows.Forms.Padding(3, 5, 3, 3);
			this.cmbType.Name = "cmbType";
			this.cmbType.SelectedTag = null;
			this.cmbType.Size = new System.Drawing.Size(164, 24);
			this.cmbType.TabIndex = 1;
			this.cmbType.TextInputIsAllowed = false;
			//lblMessage
			this.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
			this.lblMessage.AutoSize = true;
			this.tlpMessage.SetColumnSpan(this.lblMessage, 2);
			this.lblMessage.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.lblMessage.Identifier = "NewSetupInfo";
			this.lblMessage.LicenseAction = LicenseManager.LicenseAction.None;
			this.lblMessage.LicenseType = LicenseManager.LicenseType.Standard;
			this.lblMessage.Location = new System.Drawing.Point(50, 24);
			this.lblMessage.Margin = new System.Windows.Forms.Padding(3, 20, 3, 10);
			this.lblMessage.Name = "lblMessage";
			this.lblMessage.OverrideColor = true;
			this.lblMessage.Prefix = null;
			this.lblMessage.Size = new System.Drawing.Size(320, 15);
			this.lblMessage.Suffix = null;
			this.lblMessage.TabIndex = 0;
			this.lblMessage.Text = "Select the type of instrument you wish to create a setup for.";
			//txtName
			this.txtName.Anchor = System.Windows.Forms.AnchorStyles.None;
			this.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
			this.tlpMessage.SetColumnSpan(this.txtName, 2);
			this.txtName.Identifier = null;
			this.txtName.IsChanged = false;
			this.txtName.IsError = false;
			this.txtName.IsReadOnly = false;
			this.txtName.LicenseAction = LicenseManager.LicenseAction.None;
			this.txtName.LicenseType = LicenseManager.LicenseType.Standard;
			this.txtName.Location = new System.Drawing.Point(128, 132);
			this.txtName.Margin = new System.Windows.Forms.Padding(3, 5, 3, 3);
			this.txtName.MaxLength = 32;
			this.txtName.Name = "txtName";
			this.txtName.Prefix = null;
			this.txtName.Size = new System.Drawing.Size(164, 23);
			this.txtName.Suffix = null;
			this.txtName.TabIndex = 3;
			//btnOK
			this.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right;
			this.btnOK.AutosizeWidthOnText = false;
			this.btnOK.BackColor = System.Drawing.Color.Transparent;
			this.btnOK.DialogResult = System.Windows.Forms.DialogResult.None;
			this.btnOK.Enabled = false;
			this.btnOK.Flash = false;
			this.btnOK.Font = new System.Drawing.Font("Segoe UI", 12f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
			this.btnOK.Identifier = "OK";
			this.btnOK.Image = null;
			this.btnOK.LicenseAction = LicenseManager.LicenseAction.None;
			this.btnOK.LicenseType = LicenseManager.LicenseType.Standard;
			this.btnOK.Location = new System.Drawing.Point(315, 168);
			this.btnOK.Margin = new System.Windows.Forms.Padding(3, 3, 15, 3);
			this.btnOK.MenuStyle = false;
			this.btnOK.MinimumAutosizeWidth = 20;
			this.btnOK.Name = "btnOK";
			this.btnOK.PadAutosizeWidth = 5;
			this.btnOK.Prefix = null;
			this.btnOK.Selected = false;
			this.btnOK.Size = new System.Drawing.Size(90, 30);
			this.btnOK.Suffix = null;
			this.btnOK.TabIndex = 0;
			this.btnOK.Text = "OK";
			this.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			//dlgSave
			this.dlgSave.Filter = "Panels-Pro XML Files (*.ppxml)|*.ppxml";
			this.AcceptButton = this.btnOK;
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(422, 240);
			this.HideCloseButton = false;
			this.Identifier = "NewSetup";
			this.Name = "dlgNewSetup";
			this.Text = "New Setup";
			this.pnlDialog.ResumeLayout(false);
			this.tlpMessage.ResumeLayout(false);
			this.tlpMessage.PerformLayout();
			this.ResumeLayout(false);
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			this.txtName.TextChanged += new System.EventHandler(this.txtName_TextChanged);
			this.cmbType.SelectedIndexChanged += new System.EventHandler(this.cmbType_SelectedIndexChanged);
			this.btnXML.Click += new System.EventHandler(this.btnXML_Click);
		}
        #endregion
    }
}
