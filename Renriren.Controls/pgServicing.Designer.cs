namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    public partial class pgServicing : Page
    {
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

        private System.ComponentModel.IContainer components;

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            pnlContent = new Panel();
            pnlControls = new Panel();
            tlpControls = new System.Windows.Forms.TableLayoutPanel();
            pnlUser = new Panel();
            lblNetwork = new Label();
            lblUsername = new Label();
            lblLoggedInAs = new Label();
            btnHome = new Button();
            pnlDevice = new Panel();
            lblVersion = new Label();
            lblSerial = new Label();
            lblType = new Label();
            pnlHeader = new Panel();
            lblHeader = new Label();
            pnlControls.SuspendLayout();
            tlpControls.SuspendLayout();
            pnlUser.SuspendLayout();
            pnlDevice.SuspendLayout();
            pnlHeader.SuspendLayout();
            SuspendLayout();
            // 
            // pnlContent
            // 
            pnlContent.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            pnlContent.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            pnlContent.BorderBottom = false;
            pnlContent.BorderLeft = true;
            pnlContent.BorderRight = true;
            pnlContent.BorderTop = false;
            pnlContent.Highlight = false;
            pnlContent.Location = new System.Drawing.Point(10, 68);
            pnlContent.Margin = new System.Windows.Forms.Padding(3, 0, 3, 0);
            pnlContent.Name = "pnlContent";
            pnlContent.Size = new System.Drawing.Size(841, 442);
            pnlContent.TabIndex = 5;
            // 
            // pnlControls
            // 
            pnlControls.Anchor = System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            pnlControls.BackgroundStyle = Panel.PanelBackgroundStyle.Landscape;
            pnlControls.BorderBottom = true;
            pnlControls.BorderLeft = true;
            pnlControls.BorderRight = true;
            pnlControls.BorderTop = true;
            pnlControls.Controls.Add(tlpControls);
            pnlControls.Highlight = false;
            pnlControls.Location = new System.Drawing.Point(10, 510);
            pnlControls.Margin = new System.Windows.Forms.Padding(10, 0, 10, 10);
            pnlControls.Name = "pnlControls";
            pnlControls.Size = new System.Drawing.Size(841, 58);
            pnlControls.TabIndex = 3;
            // 
            // tlpControls
            // 
            tlpControls.ColumnCount = 3;
            tlpControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            tlpControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            tlpControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333F));
            tlpControls.Controls.Add(pnlUser, 2, 0);
            tlpControls.Controls.Add(btnHome, 0, 0);
            tlpControls.Controls.Add(pnlDevice, 1, 0);
            tlpControls.Dock = System.Windows.Forms.DockStyle.Fill;
            tlpControls.Location = new System.Drawing.Point(0, 0);
            tlpControls.Name = "tlpControls";
            tlpControls.RowCount = 1;
            tlpControls.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            tlpControls.Size = new System.Drawing.Size(841, 58);
            tlpControls.TabIndex = 0;
            // 
            // pnlUser
            // 
            pnlUser.Anchor = System.Windows.Forms.AnchorStyles.Right;
            pnlUser.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            pnlUser.BorderBottom = false;
            pnlUser.BorderLeft = false;
            pnlUser.BorderRight = false;
            pnlUser.BorderTop = false;
            pnlUser.Controls.Add(lblNetwork);
            pnlUser.Controls.Add(lblUsername);
            pnlUser.Controls.Add(lblLoggedInAs);
            pnlUser.Highlight = false;
            pnlUser.Location = new System.Drawing.Point(638, 3);
            pnlUser.Name = "pnlUser";
            pnlUser.Size = new System.Drawing.Size(200, 52);
            pnlUser.TabIndex = 3;
            // 
            // lblNetwork
            // 
            lblNetwork.Dock = System.Windows.Forms.DockStyle.Top;
            lblNetwork.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblNetwork.Identifier = null;
            lblNetwork.LicenseAction = LicenseManager.LicenseAction.None;
            lblNetwork.LicenseType = LicenseManager.LicenseType.Standard;
            lblNetwork.Location = new System.Drawing.Point(0, 30);
            lblNetwork.Name = "lblNetwork";
            lblNetwork.OverrideColor = true;
            lblNetwork.Prefix = null;
            lblNetwork.Size = new System.Drawing.Size(200, 15);
            lblNetwork.Suffix = null;
            lblNetwork.TabIndex = 2;
            lblNetwork.Text = "[Network]";
            lblNetwork.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblUsername
            // 
            lblUsername.Dock = System.Windows.Forms.DockStyle.Top;
            lblUsername.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblUsername.Identifier = null;
            lblUsername.LicenseAction = LicenseManager.LicenseAction.None;
            lblUsername.LicenseType = LicenseManager.LicenseType.Standard;
            lblUsername.Location = new System.Drawing.Point(0, 15);
            lblUsername.Name = "lblUsername";
            lblUsername.OverrideColor = true;
            lblUsername.Prefix = null;
            lblUsername.Size = new System.Drawing.Size(200, 15);
            lblUsername.Suffix = null;
            lblUsername.TabIndex = 1;
            lblUsername.Text = "[Username]";
            lblUsername.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lblLoggedInAs
            // 
            lblLoggedInAs.Dock = System.Windows.Forms.DockStyle.Top;
            lblLoggedInAs.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            lblLoggedInAs.Identifier = "LoggedInAs";
            lblLoggedInAs.LicenseAction = LicenseManager.LicenseAction.None;
            lblLoggedInAs.LicenseType = LicenseManager.LicenseType.Standard;
            lblLoggedInAs.Location = new System.Drawing.Point(0, 0);
            lblLoggedInAs.Name = "lblLoggedInAs";
            lblLoggedInAs.OverrideColor = true;
            lblLoggedInAs.Prefix = null;
            lblLoggedInAs.Size = new System.Drawing.Size(200, 15);
            lblLoggedInAs.Suffix = ":";
            lblLoggedInAs.TabIndex = 0;
            lblLoggedInAs.Text = "Logged in as:";
            lblLoggedInAs.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // btnHome
            // 
            btnHome.Anchor = System.Windows.Forms.AnchorStyles.Left;
            btnHome.AutosizeWidthOnText = true;
            btnHome.BackColor = System.Drawing.Color.Transparent;
            btnHome.DialogResult = System.Windows.Forms.DialogResult.None;
            btnHome.Flash = false;
            btnHome.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            btnHome.Identifier = "ReturnToHomePage";
            btnHome.Image = null;
            btnHome.LicenseAction = LicenseManager.LicenseAction.None;
            btnHome.LicenseType = LicenseManager.LicenseType.Standard;
            btnHome.Location = new System.Drawing.Point(10, 12);
            btnHome.Margin = new System.Windows.Forms.Padding(10, 3, 3, 3);
            btnHome.MenuStyle = false;
            btnHome.MinimumAutosizeWidth = 20;
            btnHome.Name = "btnHome";
            btnHome.PadAutosizeWidth = 5;
            btnHome.Prefix = null;
            btnHome.Selected = false;
            btnHome.Size = new System.Drawing.Size(132, 34);
            btnHome.Suffix = null;
            btnHome.TabIndex = 1;
            btnHome.Text = "Return to Home Page";
            btnHome.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            btnHome.Click += btnHome_Click;
            // 
            // pnlDevice
            // 
            pnlDevice.Anchor = System.Windows.Forms.AnchorStyles.None;
            pnlDevice.BackgroundStyle = Panel.PanelBackgroundStyle.None;
            pnlDevice.BorderBottom = false;
            pnlDevice.BorderLeft = false;
            pnlDevice.BorderRight = false;
            pnlDevice.BorderTop = false;
            pnlDevice.Controls.Add(lblVersion);
            pnlDevice.Controls.Add(lblSerial);
            pnlDevice.Controls.Add(lblType);
            pnlDevice.Highlight = false;
            pnlDevice.Location = new System.Drawing.Point(320, 3);
            pnlDevice.Name = "pnlDevice";
            pnlDevice.Size = new System.Drawing.Size(200, 52);
            pnlDevice.TabIndex = 2;
            // 
            // lblVersion
            // 
            lblVersion.Dock = System.Windows.Forms.DockStyle.Top;
            lblVersion.Identifier = null;
            lblVersion.LicenseAction = LicenseManager.LicenseAction.None;
            lblVersion.LicenseType = LicenseManager.LicenseType.Standard;
            lblVersion.Location = new System.Drawing.Point(0, 30);
            lblVersion.Name = "lblVersion";
            lblVersion.OverrideColor = true;
            lblVersion.Prefix = null;
            lblVersion.Size = new System.Drawing.Size(200, 15);
            lblVersion.Suffix = null;
            lblVersion.TabIndex = 2;
            lblVersion.Text = "[Version]";
            lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblSerial
            // 
            lblSerial.Dock = System.Windows.Forms.DockStyle.Top;
            lblSerial.Identifier = null;
            lblSerial.LicenseAction = LicenseManager.LicenseAction.None;
            lblSerial.LicenseType = LicenseManager.LicenseType.Standard;
            lblSerial.Location = new System.Drawing.Point(0, 15);
            lblSerial.Name = "lblSerial";
            lblSerial.OverrideColor = true;
            lblSerial.Prefix = null;
            lblSerial.Size = new System.Drawing.Size(200, 15);
            lblSerial.Suffix = null;
            lblSerial.TabIndex = 1;
            lblSerial.Text = "[Serial]";
            lblSerial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblType
            // 
            lblType.Dock = System.Windows.Forms.DockStyle.Top;
            lblType.Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblType.Identifier = null;
            lblType.LicenseAction = LicenseManager.LicenseAction.None;
            lblType.LicenseType = LicenseManager.LicenseType.Standard;
            lblType.Location = new System.Drawing.Point(0, 0);
            lblType.Name = "lblType";
            lblType.OverrideColor = true;
            lblType.Prefix = null;
            lblType.Size = new System.Drawing.Size(200, 15);
            lblType.Suffix = null;
            lblType.TabIndex = 0;
            lblType.Text = "[Type]";
            lblType.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // pnlHeader
            // 
            pnlHeader.Anchor = System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Left | System.Windows.Forms.AnchorStyles.Right;
            pnlHeader.BackgroundStyle = Panel.PanelBackgroundStyle.Graduated;
            pnlHeader.BorderBottom = true;
            pnlHeader.BorderLeft = true;
            pnlHeader.BorderRight = true;
            pnlHeader.BorderTop = true;
            pnlHeader.Controls.Add(lblHeader);
            pnlHeader.Highlight = false;
            pnlHeader.Location = new System.Drawing.Point(10, 10);
            pnlHeader.Margin = new System.Windows.Forms.Padding(10, 10, 10, 0);
            pnlHeader.Name = "pnlHeader";
            pnlHeader.Size = new System.Drawing.Size(841, 58);
            pnlHeader.TabIndex = 4;
            // 
            // lblHeader
            // 
            lblHeader.BackColor = System.Drawing.Color.Transparent;
            lblHeader.Dock = System.Windows.Forms.DockStyle.Fill;
            lblHeader.Font = new System.Drawing.Font("Segoe UI", 20F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Pixel);
            lblHeader.Identifier = "Servicing";
            lblHeader.LicenseAction = LicenseManager.LicenseAction.None;
            lblHeader.LicenseType = LicenseManager.LicenseType.Standard;
            lblHeader.Location = new System.Drawing.Point(0, 0);
            lblHeader.Name = "lblHeader";
            lblHeader.OverrideColor = true;
            lblHeader.Padding = new System.Windows.Forms.Padding(20, 0, 0, 0);
            lblHeader.Prefix = null;
            lblHeader.Size = new System.Drawing.Size(841, 58);
            lblHeader.Suffix = null;
            lblHeader.TabIndex = 0;
            lblHeader.Text = "[ServicingHeader]";
            lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // pgServicing
            // 
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            BackColor = System.Drawing.Color.WhiteSmoke;
            Controls.Add(pnlContent);
            Controls.Add(pnlControls);
            Controls.Add(pnlHeader);
            Font = new System.Drawing.Font("Segoe UI", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Pixel);
            Name = "pgServicing";
            Size = new System.Drawing.Size(861, 578);
            pnlControls.ResumeLayout(false);
            tlpControls.ResumeLayout(false);
            pnlUser.ResumeLayout(false);
            pnlDevice.ResumeLayout(false);
            pnlHeader.ResumeLayout(false);
            ResumeLayout(false);
        }

        internal Panel pnlControls;
        internal System.Windows.Forms.TableLayoutPanel tlpControls;
        internal Panel pnlHeader;
        internal Label lblHeader;
        protected internal Panel pnlContent;
        protected internal Button btnHome;
        internal Panel pnlUser;
        internal Label lblNetwork;
        internal Label lblUsername;
        internal Label lblLoggedInAs;
        internal Panel pnlDevice;
        internal Label lblVersion;
        internal Label lblSerial;
        internal Label lblType;
    }
}
