using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Renriren.Controls
{
    [DesignerGenerated()]
    public class pgRegister2 : WizardPage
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

        internal Renriren.Controls.TableLayoutPanel tlpPage;
        internal Renriren.Controls.Label lblID;
        internal Renriren.Controls.TextBox txtKey;
        internal Renriren.Controls.Label lblKey;
        internal Renriren.Controls.TableLayoutPanel tlpKey;
        internal Renriren.Controls.PictureBox imgKey;
        internal Renriren.Controls.TableLayoutPanel tlpID;
        internal Renriren.Controls.TextBox txtID;
        internal Renriren.Controls.PictureBox imgID;
        internal Renriren.Controls.Button btnEmail;
        internal Renriren.Controls.TableLayoutPanel tlpResult;
        internal Renriren.Controls.Label lblVerifying;
        internal Renriren.Controls.Processing prcVerifying;
        internal Renriren.Controls.PictureBox imgUser;
        internal Renriren.Controls.Label lblUser;
        internal System.Windows.Forms.Timer tmrVerify;
        [DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            this.tlpPage = new Renriren.Controls.TableLayoutPanel();
            this.lblID = new Renriren.Controls.Label();
            this.lblKey = new Renriren.Controls.Label();
            this.tlpKey = new Renriren.Controls.TableLayoutPanel();
            this.txtKey = new Renriren.Controls.TextBox();
            this.tlpID = new Renriren.Controls.TableLayoutPanel();
            this.txtID = new Renriren.Controls.TextBox();
            this.btnEmail = new Renriren.Controls.Button();
            this.tlpResult = new Renriren.Controls.TableLayoutPanel();
            this.lblVerifying = new Renriren.Controls.Label();
            this.prcVerifying = new Renriren.Controls.Processing();
            this.lblUser = new Renriren.Controls.Label();
            this.tmrVerify = new System.Windows.Forms.Timer(this.components);
            this.imgKey = new Renriren.Controls.PictureBox();
            this.imgID = new Renriren.Controls.PictureBox();
            this.imgUser = new Renriren.Controls.PictureBox();
            this.pnlPage.SuspendLayout();
            this.tlpPage.SuspendLayout();
            this.tlpKey.SuspendLayout();
            this.tlpID.SuspendLayout();
            this.tlpResult.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imgKey)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgID)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgUser)).BeginInit();
            this.SuspendLayout();
            // 
            // pnlPage
            // 
            this.pnlPage.Controls.Add(this.tlpPage);
            this.pnlPage.Size = new System.Drawing.Size(519, 409);
            this.pnlPage.Controls.SetChildIndex(this.tlpPage, 0);
            // 
            // tlpPage
            // 
            this.tlpPage.ColumnCount = 1;
            this.tlpPage.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpPage.Controls.Add(this.lblID, 0, 0);
            this.tlpPage.Controls.Add(this.lblKey, 0, 2);
            this.tlpPage.Controls.Add(this.tlpKey, 0, 3);
            this.tlpPage.Controls.Add(this.tlpID, 0, 1);
            this.tlpPage.Controls.Add(this.tlpResult, 0, 4);
            this.tlpPage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpPage.Location = new System.Drawing.Point(0, 0);
            this.tlpPage.Name = "tlpPage";
            this.tlpPage.RowCount = 5;
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpPage.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpPage.Size = new System.Drawing.Size(519, 373);
            this.tlpPage.TabIndex = 2;
            // 
            // lblID
            // 
            this.lblID.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblID.AutoSize = true;
            this.lblID.Identifier = "Register2Info";
            this.lblID.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblID.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblID.Location = new System.Drawing.Point(20, 51);
            this.lblID.Margin = new System.Windows.Forms.Padding(20, 40, 20, 20);
            this.lblID.Name = "lblID";
            this.lblID.OverrideColor = true;
            this.lblID.Prefix = null;
            this.lblID.Size = new System.Drawing.Size(479, 30);
            this.lblID.Suffix = null;
            this.lblID.TabIndex = 0;
            this.lblID.Text = "Your software ID is displayed in the text box below.  Please send this ID to Renriren" +
    " support to request a licensing key.  Your key will be emailed to you shortly" +
    " afterward.";
            this.lblID.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblKey
            // 
            this.lblKey.Anchor = ((System.Windows.Forms.AnchorStyles)(((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.lblKey.AutoSize = true;
            this.lblKey.Identifier = "Register2Received";
            this.lblKey.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblKey.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblKey.Location = new System.Drawing.Point(20, 189);
            this.lblKey.Margin = new System.Windows.Forms.Padding(20, 40, 20, 20);
            this.lblKey.Name = "lblKey";
            this.lblKey.OverrideColor = true;
            this.lblKey.Prefix = null;
            this.lblKey.Size = new System.Drawing.Size(479, 15);
            this.lblKey.Suffix = null;
            this.lblKey.TabIndex = 1;
            this.lblKey.Text = "Once you have received your licensing key, please enter it in the text box below.";
            this.lblKey.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tlpKey
            // 
            this.tlpKey.AutoSize = true;
            this.tlpKey.ColumnCount = 3;
            this.tlpKey.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpKey.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0f));
            this.tlpKey.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpKey.Controls.Add(this.txtKey, 1, 0);
            this.tlpKey.Controls.Add(this.imgKey, 0, 0);
            this.tlpKey.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpKey.Location = new System.Drawing.Point(3, 227);
            this.tlpKey.Name = "tlpKey";
            this.tlpKey.RowCount = 1;
            this.tlpKey.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpKey.Size = new System.Drawing.Size(513, 42);
            this.tlpKey.TabIndex = 4;
            // 
            // txtKey
            // 
            this.txtKey.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.txtKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtKey.Identifier = null;
            this.txtKey.IsChanged = false;
            this.txtKey.IsError = false;
            this.txtKey.IsReadOnly = false;
            this.txtKey.LicenseAction = LicenseManager.LicenseAction.None;
            this.txtKey.LicenseType = LicenseManager.LicenseType.Standard;
            this.txtKey.Location = new System.Drawing.Point(159, 9);
            this.txtKey.MaxLength = 20;
            this.txtKey.Name = "txtKey";
            this.txtKey.Prefix = null;
            this.txtKey.Size = new System.Drawing.Size(194, 23);
            this.txtKey.Suffix = null;
            this.txtKey.TabIndex = 3;
            this.txtKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // tlpID
            // 
            this.tlpID.AutoSize = true;
            this.tlpID.ColumnCount = 3;
            this.tlpID.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpID.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 200.0f));
            this.tlpID.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpID.Controls.Add(this.txtID, 1, 0);
            this.tlpID.Controls.Add(this.imgID, 0, 0);
            this.tlpID.Controls.Add(this.btnEmail, 2, 0);
            this.tlpID.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpID.Location = new System.Drawing.Point(3, 104);
            this.tlpID.Name = "tlpID";
            this.tlpID.RowCount = 1;
            this.tlpID.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpID.Size = new System.Drawing.Size(513, 42);
            this.tlpID.TabIndex = 5;
            // 
            // txtID
            // 
            this.txtID.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right)));
            this.txtID.BackColor = System.Drawing.Color.WhiteSmoke;
            this.txtID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtID.Identifier = null;
            this.txtID.IsChanged = false;
            this.txtID.IsError = false;
            this.txtID.IsReadOnly = false;
            this.txtID.LicenseAction = LicenseManager.LicenseAction.None;
            this.txtID.LicenseType = LicenseManager.LicenseType.Standard;
            this.txtID.Location = new System.Drawing.Point(159, 9);
            this.txtID.Name = "txtID";
            this.txtID.Prefix = null;
            this.txtID.ReadOnly = true;
            this.txtID.Size = new System.Drawing.Size(194, 23);
            this.txtID.Suffix = null;
            this.txtID.TabIndex = 3;
            this.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // btnEmail
            // 
            this.btnEmail.AutosizeWidthOnText = false;
            this.btnEmail.BackColor = System.Drawing.Color.Transparent;
            this.btnEmail.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnEmail.Flash = false;
            this.btnEmail.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            this.btnEmail.Identifier = "EmailSupport";
            this.btnEmail.Image = null;
            this.btnEmail.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnEmail.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnEmail.Location = new System.Drawing.Point(359, 3);
            this.btnEmail.MenuStyle = false;
            this.btnEmail.MinimumAutosizeWidth = 20;
            this.btnEmail.Name = "btnEmail";
            this.btnEmail.PadAutosizeWidth = 5;
            this.btnEmail.Prefix = null;
            this.btnEmail.Selected = false;
            this.btnEmail.Size = new System.Drawing.Size(114, 30);
            this.btnEmail.Suffix = null;
            this.btnEmail.TabIndex = 5;
            this.btnEmail.Text = "Email to Support";
            this.btnEmail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // tlpResult
            // 
            this.tlpResult.ColumnCount = 4;
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpResult.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0f));
            this.tlpResult.Controls.Add(this.lblVerifying, 2, 0);
            this.tlpResult.Controls.Add(this.prcVerifying, 1, 0);
            this.tlpResult.Controls.Add(this.imgUser, 1, 1);
            this.tlpResult.Controls.Add(this.lblUser, 2, 1);
            this.tlpResult.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpResult.Location = new System.Drawing.Point(3, 275);
            this.tlpResult.Name = "tlpResult";
            this.tlpResult.RowCount = 3;
            this.tlpResult.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpResult.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tlpResult.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpResult.Size = new System.Drawing.Size(513, 95);
            this.tlpResult.TabIndex = 6;
            // 
            // lblVerifying
            // 
            this.lblVerifying.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblVerifying.AutoSize = true;
            this.lblVerifying.Identifier = "Verifying";
            this.lblVerifying.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblVerifying.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblVerifying.Location = new System.Drawing.Point(245, 8);
            this.lblVerifying.Name = "lblVerifying";
            this.lblVerifying.OverrideColor = true;
            this.lblVerifying.Prefix = null;
            this.lblVerifying.Size = new System.Drawing.Size(54, 15);
            this.lblVerifying.Suffix = null;
            this.lblVerifying.TabIndex = 0;
            this.lblVerifying.Text = "Verifying";
            this.lblVerifying.Visible = false;
            // 
            // prcVerifying
            // 
            this.prcVerifying.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.prcVerifying.BackColor = System.Drawing.Color.Transparent;
            this.prcVerifying.DontDraw = false;
            this.prcVerifying.Dual = false;
            this.prcVerifying.GradientColorA = System.Drawing.Color.FromArgb(((int)(Convert.ToInt32(Convert.ToByte(242)))), ((int)(Convert.ToInt32(Convert.ToByte(242)))), ((int)(Convert.ToInt32(Convert.ToByte(242)))));
            this.prcVerifying.GradientColorB = System.Drawing.Color.FromArgb(((int)(Convert.ToInt32(Convert.ToByte(247)))), ((int)(Convert.ToInt32(Convert.ToByte(151)))), ((int)(Convert.ToInt32(Convert.ToByte(38)))));
            this.prcVerifying.GradientColorDualA = System.Drawing.Color.FromArgb(((int)(Convert.ToInt32(Convert.ToByte(242)))), ((int)(Convert.ToInt32(Convert.ToByte(242)))), ((int)(Convert.ToInt32(Convert.ToByte(242)))));
            this.prcVerifying.GradientColorDualB = System.Drawing.Color.FromArgb(((int)(Convert.ToInt32(Convert.ToByte(247)))), ((int)(Convert.ToInt32(Convert.ToByte(151)))), ((int)(Convert.ToInt32(Convert.ToByte(38)))));
            this.prcVerifying.Location = new System.Drawing.Point(213, 3);
            this.prcVerifying.MaximumSize = new System.Drawing.Size(26, 26);
            this.prcVerifying.MinimumSize = new System.Drawing.Size(26, 26);
            this.prcVerifying.Name = "prcVerifying";
            this.prcVerifying.Size = new System.Drawing.Size(26, 26);
            this.prcVerifying.TabIndex = 1;
            this.prcVerifying.Text = "Processing1";
            this.prcVerifying.Thickness = 4;
            this.prcVerifying.Visible = false;
            // 
            // lblUser
            // 
            this.lblUser.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblUser.AutoSize = true;
            this.lblUser.Identifier = null;
            this.lblUser.LicenseAction = LicenseManager.LicenseAction.None;
            this.lblUser.LicenseType = LicenseManager.LicenseType.Standard;
            this.lblUser.Location = new System.Drawing.Point(245, 35);
            this.lblUser.Name = "lblUser";
            this.lblUser.OverrideColor = true;
            this.lblUser.Prefix = null;
            this.lblUser.Size = new System.Drawing.Size(47, 15);
            this.lblUser.Suffix = null;
            this.lblUser.TabIndex = 3;
            this.lblUser.Text = "[Result]";
            this.lblUser.Visible = false;
            // 
            // tmrVerify
            // 
            this.tmrVerify.Interval = 3000;
            // 
            // imgKey
            // 
            this.imgKey.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.imgKey.Image = My_Project.Resources.ic_vpn_key_black_18dpa;
            this.imgKey.Location = new System.Drawing.Point(117, 3);
            this.imgKey.MaximumSize = new System.Drawing.Size(36, 36);
            this.imgKey.MinimumSize = new System.Drawing.Size(36, 36);
            this.imgKey.Name = "imgKey";
            this.imgKey.Size = new System.Drawing.Size(36, 36);
            this.imgKey.TabIndex = 4;
            this.imgKey.TabStop = false;
            // 
            // imgID
            // 
            this.imgID.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.imgID.Image = My_Project.Resources.ic_laptop_black_18dp;
            this.imgID.Location = new System.Drawing.Point(117, 3);
            this.imgID.MaximumSize = new System.Drawing.Size(36, 36);
            this.imgID.MinimumSize = new System.Drawing.Size(36, 36);
            this.imgID.Name = "imgID";
            this.imgID.Size = new System.Drawing.Size(36, 36);
            this.imgID.TabIndex = 4;
            this.imgID.TabStop = false;
            // 
            // imgUser
            // 
            this.imgUser.Anchor = System.Windows.Forms.AnchorStyles.Right;
            this.imgUser.Image = null;
            this.imgUser.Location = new System.Drawing.Point(223, 35);
            this.imgUser.MaximumSize = new System.Drawing.Size(16, 16);
            this.imgUser.MinimumSize = new System.Drawing.Size(16, 16);
            this.imgUser.Name = "imgUser";
            this.imgUser.Size = new System.Drawing.Size(16, 16);
            this.imgUser.TabIndex = 2;
            this.imgUser.TabStop = false;
            this.imgUser.Visible = false;
            // 
            // pgRegister2
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.BackEnabled = true;
            this.Buttons = WizardButtons.BackFinish;
            this.Name = "pgRegister2";
            this.Size = new System.Drawing.Size(519, 409);
            this.pnlPage.ResumeLayout(false);
            this.pnlPage.PerformLayout();
            this.tlpPage.ResumeLayout(false);
            this.tlpPage.PerformLayout();
            this.tlpKey.ResumeLayout(false);
            this.tlpKey.PerformLayout();
            this.tlpID.ResumeLayout(false);
            this.tlpID.PerformLayout();
            this.tlpResult.ResumeLayout(false);
            this.tlpResult.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imgKey)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgID)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgUser)).EndInit();
            this.ResumeLayout(false);

            Load += pgRegister2_Load;
            btnEmail.Click += btnEmail_Click;
            txtKey.TextChanged += txtKey_TextChanged;
            tmrVerify.Tick += tmrVerify_Tick;
        }

        public pgRegister2()
        {
            InitializeComponent();
        }

        public string Key { get; set; }

        private void pgRegister2_Load(object sender, EventArgs e)
        {
            // Load up some images
            AppGlobals.InitStrings(this);
            imgID.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_laptop_black_18dp);
            imgKey.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_vpn_key_black_18dpa);
            txtID.Text = AppGlobals.LicenseManager.GenerateID();
            txtKey.Text = AppGlobalsModule.AppSettings.LicenseKey;
        }

        private void btnEmail_Click(object sender, EventArgs e)
        {
            AppGlobals.SendSupportKeyEmail();
        }

        private void txtKey_TextChanged(object sender, EventArgs e)
        {
            Key = "";
            NextEnabled = txtKey.TextLength == 0;
            imgUser.Visible = false;
            lblUser.Visible = false;
            prcVerifying.Visible = txtKey.TextLength == 20;
            lblVerifying.Visible = txtKey.TextLength == 20;
            if (txtKey.TextLength == 20)
                tmrVerify.Start();
            else
                tmrVerify.Enabled = false;
        }

        private void tmrVerify_Tick(object sender, EventArgs e)
        {
            tmrVerify.Stop();
            prcVerifying.Visible = false;
            lblVerifying.Visible = false;
            if (AppGlobals.LicenseManager.DecodeKey(txtKey.Text))
            {
                imgUser.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_check_black_18dp);
                lblUser.Text = AppGlobalsModule.LoadStr("KeyValid");
                NextEnabled = true;
                Key = txtKey.Text;
            }
            else
            {
                imgUser.Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_clear_black_18dp);
                lblUser.Text = AppGlobalsModule.LoadStr("KeyNotValid");
                NextEnabled = false;
            }
            imgUser.Visible = true;
            lblUser.Visible = true;
        }
    }
}
