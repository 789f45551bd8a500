using System.Windows.Forms;
using System;
using System.Drawing;
using Microsoft.VisualBasic;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class dlgSaveLang : Dialog
    {
        internal Button btnOK;
        internal Label lblName;
        internal TextBox txtName;
        internal TableLayoutPanel tlpMessage;

        public dlgSaveLang()
        {
            InitializeComponent();

            InitStrings();
        }

        public string SetupName
        {
            get { return txtName.Text; }
        }

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        private void InitializeComponent()
        {
            tlpMessage = new TableLayoutPanel();
            lblName = new Label();
            btnOK = new Button();
            txtName = new TextBox();
            pnlDialog.SuspendLayout();
            tlpMessage.SuspendLayout();
            SuspendLayout();
            // 
            // pnlDialog
            // 
            pnlDialog.Controls.Add(tlpMessage);
            pnlDialog.Size = new Size(422, 240);
            pnlDialog.Controls.SetChildIndex(tlpMessage, 0);
            // 
            // tlpMessage
            // 
            tlpMessage.ColumnCount = 1;
            tlpMessage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100.0f));
            tlpMessage.Controls.Add(lblName, 0, 0);
            tlpMessage.Controls.Add(btnOK, 0, 2);
            tlpMessage.Controls.Add(txtName, 0, 1);
            tlpMessage.Dock = DockStyle.Fill;
            tlpMessage.Location = new Point(0, 29);
            tlpMessage.Name = "tlpMessage";
            tlpMessage.RowCount = 3;
            tlpMessage.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
            tlpMessage.RowStyles.Add(new RowStyle());
            tlpMessage.RowStyles.Add(new RowStyle(SizeType.Percent, 50.0f));
            tlpMessage.RowStyles.Add(new RowStyle(SizeType.Absolute, 20.0f));
            tlpMessage.RowStyles.Add(new RowStyle(SizeType.Absolute, 20.0f));
            tlpMessage.Size = new Size(420, 209);
            tlpMessage.TabIndex = 1;
            // 
            // lblName
            // 
            lblName.Anchor = AnchorStyles.Bottom;
            lblName.AutoSize = true;
            lblName.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
            lblName.Identifier = "SaveLanguageInfo";
            lblName.LicenseAction = LicenseManager.LicenseAction.None;
            lblName.LicenseType = LicenseManager.LicenseType.Standard;
            lblName.Location = new Point(126, 66);
            lblName.Margin = new Padding(3, 20, 3, 10);
            lblName.Name = "lblName";
            lblName.OverrideColor = true;
            lblName.Prefix = null;
            lblName.Size = new Size(167, 13);
            lblName.Suffix = null;
            lblName.TabIndex = 2;
            lblName.Text = "Enter a name for the language.";
            // 
            // btnOK
            // 
            btnOK.Anchor = AnchorStyles.Right;
            btnOK.AutosizeWidthOnText = false;
            btnOK.BackColor = Color.Transparent;
            btnOK.DialogResult = DialogResult.None;
            btnOK.Enabled = false;
            btnOK.Font = new Font("Segoe UI", 12.0f, GraphicsUnit.Pixel);
            btnOK.Identifier = "OK";
            btnOK.Image = null;
            btnOK.LicenseAction = LicenseManager.LicenseAction.None;
            btnOK.LicenseType = LicenseManager.LicenseType.Standard;
            btnOK.Location = new Point(315, 149);
            btnOK.Margin = new Padding(3, 3, 15, 3);
            btnOK.MenuStyle = false;
            btnOK.MinimumAutosizeWidth = 20;
            btnOK.Name = "btnOK";
            btnOK.PadAutosizeWidth = 5;
            btnOK.Prefix = null;
            btnOK.Selected = false;
            btnOK.Size = new Size(90, 30);
            btnOK.Suffix = null;
            btnOK.TabIndex = 0;
            btnOK.Text = "OK";
            btnOK.TextAlign = ContentAlignment.MiddleCenter;
            // 
            // txtName
            // 
            txtName.Anchor = AnchorStyles.None;
            txtName.BorderStyle = BorderStyle.FixedSingle;
            txtName.Identifier = "EnterName";
            txtName.IsChanged = false;
            txtName.IsError = false;
            txtName.IsReadOnly = false;
            txtName.LicenseAction = LicenseManager.LicenseAction.None;
            txtName.LicenseType = LicenseManager.LicenseType.Standard;
            txtName.Location = new Point(128, 94);
            txtName.Margin = new Padding(3, 5, 3, 3);
            txtName.Name = "txtName";
            txtName.Prefix = "<";
            txtName.Size = new Size(164, 22);
            txtName.Suffix = ">";
            txtName.TabIndex = 3;
            txtName.TextAlign = HorizontalAlignment.Center;
            // 
            // dlgSaveLang
            // 
            AcceptButton = btnOK;
            AutoScaleMode = AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new Size(422, 240);
            HideCloseButton = false;
            Identifier = "SaveLanguage";
            Image = null;
            Name = "dlgSaveLang";
            Text = "Save Language";
            pnlDialog.ResumeLayout(false);
            tlpMessage.ResumeLayout(false);
            tlpMessage.PerformLayout();
            ResumeLayout(false);

            btnOK.Click += new System.EventHandler(btnOK_Click);
            txtName.TextChanged += new System.EventHandler(txtName_TextChanged);
        }
    }
}
