using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
namespace Renriren.Controls
{
    public class dlgOpenLang : Dialog
    {
        internal Button btnOK;
        internal Label lblMessage;
        internal TableLayoutPanel tlpMessage;
        internal ComboBox cmbLanguage;
        private List<Renriren.Device.LanguageInfo> Languages = new List<Renriren.Device.LanguageInfo>();

        public int Result { get; set; }

        public dlgOpenLang()
        {
            InitializeComponent();
        }

        public dlgOpenLang(List<Renriren.Device.LanguageInfo> languages) : this()
        {
            Languages = languages;
        }

        private void dlgOpenLang_Load(object sender, EventArgs e)
        {
            if (Languages.Count > 0)
            {
                cmbLanguage.Items.Clear();
                foreach (Device.LanguageInfo li in Languages)
                {
                    cmbLanguage.Items.Add(li);
                }
            }
            else
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("NoLanguagesFound"), "DEFAULT", MessageBoxButtons.OK);
                Close();
            }
            InitStrings();
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.btnOK = new Renriren.Controls.Button();
            this.lblMessage = new Renriren.Controls.Label();
            this.tlpMessage = new Renriren.Controls.TableLayoutPanel();
            this.cmbLanguage = new Renriren.Controls.ComboBox();
            this.pnlDialog.SuspendLayout();
            this.tlpMessage.SuspendLayout();
            this.SuspendLayout();
            // 
            // pnlDialog
            // 
            this.pnlDialog.Controls.Add(this.tlpMessage);
            this.pnlDialog.Size = new System.Drawing.Size(428, 240);
            this.pnlDialog.Controls.SetChildIndex(this.tlpMessage, 0);
            // 
            // btnOK
            // 
            this.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.btnOK.AutosizeWidthOnText = false;
            this.btnOK.BackColor = System.Drawing.Color.Transparent;
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnOK.Enabled = false;
            this.btnOK.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.GraphicsUnit.Pixel);
            this.btnOK.Identifier = "OK";
            this.btnOK.Image = null;
            this.btnOK.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnOK.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnOK.Location = new System.Drawing.Point(326, 168);
            this.btnOK.Margin = new System.Windows.Forms.Padding(10);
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
            // 
            // lblMessage
            // 
            this.lblMessage.Anchor = System.Windows.Forms.AnchorStyles.Bottom;
            this.lblMessage.AutoSize = true;
            this.lblMessage.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.GraphicsUnit.Pixel);
            this.lblMessage.Identifier = "OpenLanguageInfo";
            this.lblMessage.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblMessage.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblMessage.Location = new System.Drawing.Point(110, 56);
            this.lblMessage.Margin = new System.Windows.Forms.Padding(3, 20, 3, 10);
            this.lblMessage.Name = "lblMessage";
            this.lblMessage.OverrideColor = true;
            this.lblMessage.Prefix = null;
            this.lblMessage.Size = new System.Drawing.Size(205, 13);
            this.lblMessage.Suffix = null;
            this.lblMessage.TabIndex = 0;
            this.lblMessage.Text = "Select the language you wish to open.";
            // 
            // tlpMessage
            // 
            this.tlpMessage.ColumnCount = 1;
            this.tlpMessage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tlpMessage.Controls.Add(this.lblMessage, 0, 0);
            this.tlpMessage.Controls.Add(this.btnOK, 0, 2);
            this.tlpMessage.Controls.Add(this.cmbLanguage, 0, 1);
            this.tlpMessage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpMessage.Location = new System.Drawing.Point(0, 29);
            this.tlpMessage.Name = "tlpMessage";
            this.tlpMessage.RowCount = 3;
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tlpMessage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpMessage.Size = new System.Drawing.Size(426, 209);
            this.tlpMessage.TabIndex = 1;
            // 
            // cmbLanguage
            // 
            this.cmbLanguage.Anchor = System.Windows.Forms.AnchorStyles.Top;
            this.cmbLanguage.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed;
            this.cmbLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbLanguage.FormattingEnabled = true;
            this.cmbLanguage.IsChanged = false;
            this.cmbLanguage.LicenseAction = LicenseManager.LicenseAction.None;
            this.cmbLanguage.LicenseType = LicenseManager.LicenseType.Standard;
            this.cmbLanguage.Location = new System.Drawing.Point(116, 82);
            this.cmbLanguage.Name = "cmbLanguage";
            this.cmbLanguage.Size = new System.Drawing.Size(193, 23);
            this.cmbLanguage.TabIndex = 1;
            this.cmbLanguage.TextInputIsAllowed = false;
            // 
            // dlgOpenLang
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.CancelButton = this.btnClose;
            this.ClientSize = new System.Drawing.Size(428, 240);
            this.HideCloseButton = false;
            this.Identifier = "OpenLanguage";
            this.Image = null;
            this.Name = "dlgOpenLang";
            this.Text = "Select Language";
            this.pnlDialog.ResumeLayout(false);
            this.tlpMessage.ResumeLayout(false);
            this.tlpMessage.PerformLayout();
            this.ResumeLayout(false);
            this.Load += dlgOpenLang_Load;
            cmbLanguage.SelectedIndexChanged += cmbLanguage_SelectedIndexChanged;
            btnOK.Click += btnOK_Click;
        }

        private void cmbLanguage_SelectedIndexChanged(object sender, EventArgs e)
        {
            btnOK.Enabled = true;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            Device.LanguageInfo li = (Device.LanguageInfo)cmbLanguage.SelectedItem;
            Result = li.ID;
            DialogResult = DialogResult.OK;
        }
    }
}
