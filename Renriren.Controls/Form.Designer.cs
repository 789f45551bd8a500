namespace Renriren.Controls
{
    [Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]public partial class Form : Container
    {

        // Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]protected override void Dispose(bool disposing)
        {
            try
            {
                if ((disposing))
                {
                    if (components is object)
                    {
                        components.Dispose();
                    }
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        // NOTE: The following procedure is required by the Windows Form Designer
        // It can be modified using the Windows Form Designer.  
        // Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]private void InitializeComponent()
        {
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(Form));
            pnlMain = new Panel();
            stsStrip = new StatusStrip();
            tlpTopBar = new TableLayoutPanel();
            pnlBarLogo = new LogoPanel();
            pnlMenu = new MenuPanel();
            pnlBarCentre = new Bar();
            tlpFormControls = new TableLayoutPanel();
            btnMinimise = new Button();
            btnMaximise = new Button();
            btnClose = new Button();
            pnlMain.SuspendLayout();
            tlpTopBar.SuspendLayout();
            tlpFormControls.SuspendLayout();
            SuspendLayout();
            // 
            // pnlMain
            // 
            this.pnlMain.BackColor = System.Drawing.SystemColors.ControlLightLight;
            this.pnlMain.BackgroundStyle = Panel.PanelBackgroundStyle.Standard;
            this.pnlMain.BorderBottom = false;
            this.pnlMain.BorderLeft = false;
            this.pnlMain.BorderRight = false;
            this.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnlMain.BorderTop = false;
            this.pnlMain.Controls.Add(this.stsStrip);
            this.pnlMain.Controls.Add(this.tlpTopBar);
            this.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMain.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
            this.pnlMain.Highlight = false;
            this.pnlMain.Location = new System.Drawing.Point(0, 0);
            this.pnlMain.Margin = new System.Windows.Forms.Padding(0);
            this.pnlMain.Name = "pnlMain";
            this.pnlMain.Size = new System.Drawing.Size(640, 480);
            this.pnlMain.TabIndex = 0;
            // 
            // stsStrip
            //
            this.stsStrip.BackColor = System.Drawing.Color.FromArgb(System.Convert.ToInt32(System.Convert.ToByte(235)), System.Convert.ToInt32(System.Convert.ToByte(230)), System.Convert.ToInt32(System.Convert.ToByte(225)));
            this.stsStrip.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.stsStrip.Font = new System.Drawing.Font("Segoe UI", 8.0f, System.Drawing.GraphicsUnit.Pixel);
            this.stsStrip.Location = new System.Drawing.Point(0, 456);
            this.stsStrip.Margin = new System.Windows.Forms.Padding(0);
            this.stsStrip.Message = "[Custom Message]";
            this.stsStrip.Name = "stsStrip";
            this.stsStrip.Size = new System.Drawing.Size(638, 22);
            this.stsStrip.TabIndex = 1;
            // 
            // tlpTopBar
            // 
            this.tlpTopBar.ColumnCount = 4;
            this.tlpTopBar.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 193.0f));
            this.tlpTopBar.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpTopBar.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpTopBar.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tlpTopBar.Controls.Add(this.pnlBarLogo, 0, 0);
            this.tlpTopBar.Controls.Add(this.pnlMenu, 1, 0);
            this.tlpTopBar.Controls.Add(this.pnlBarCentre, 2, 0);
            this.tlpTopBar.Controls.Add(this.tlpFormControls, 3, 0);
            this.tlpTopBar.Dock = System.Windows.Forms.DockStyle.Top;
            this.tlpTopBar.Location = new System.Drawing.Point(0, 0);
            this.tlpTopBar.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.tlpTopBar.Name = "tlpTopBar";
            this.tlpTopBar.RowCount = 1;
            this.tlpTopBar.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpTopBar.Size = new System.Drawing.Size(638, 56);
            this.tlpTopBar.TabIndex = 0;
            // 
            // pnlBarLogo
            // 
            this.pnlBarLogo.BackColor = System.Drawing.Color.Transparent;
            this.pnlBarLogo.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("pnlBarLogo.BackgroundImage")));
            this.pnlBarLogo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlBarLogo.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
            this.pnlBarLogo.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlBarLogo.Location = new System.Drawing.Point(0, 0);
            this.pnlBarLogo.Margin = new System.Windows.Forms.Padding(0);
            this.pnlBarLogo.Name = "pnlBarLogo";
            this.pnlBarLogo.Size = new System.Drawing.Size(193, 29);
            this.pnlBarLogo.TabIndex = 3;
            // 
            // pnlMenu
            // 
            this.pnlMenu.AutoSize = true;
            this.pnlMenu.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlMenu.BackColor = System.Drawing.Color.Transparent;
            this.pnlMenu.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlMenu.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlMenu.Location = new System.Drawing.Point(193, 0);
            this.pnlMenu.Margin = new System.Windows.Forms.Padding(0);
            this.pnlMenu.Name = "pnlMenu";
            this.pnlMenu.Size = new System.Drawing.Size(299, 29);
            this.pnlMenu.TabIndex = 4;
            // 
            // pnlBarCentre
            // 
            this.pnlBarCentre.AutoSize = true;
            this.pnlBarCentre.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.pnlBarCentre.BackColor = System.Drawing.Color.Transparent;
            this.pnlBarCentre.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlBarCentre.ForeColor = System.Drawing.SystemColors.ControlText;
            this.pnlBarCentre.Location = new System.Drawing.Point(492, 0);
            this.pnlBarCentre.Margin = new System.Windows.Forms.Padding(0);
            this.pnlBarCentre.Name = "pnlBarCentre";
            this.pnlBarCentre.Size = new System.Drawing.Size(57, 29);
            this.pnlBarCentre.TabIndex = 1;
            // 
            // tlpFormControls
            // 
            this.tlpFormControls.ColumnCount = 3;
            this.tlpFormControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0f));
            this.tlpFormControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 29.0f));
            this.tlpFormControls.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 31.0f));
            this.tlpFormControls.Controls.Add(this.btnMinimise, 0, 0);
            this.tlpFormControls.Controls.Add(this.btnMaximise, 1, 0);
            this.tlpFormControls.Controls.Add(this.btnClose, 2, 0);
            this.tlpFormControls.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tlpFormControls.Location = new System.Drawing.Point(549, 0);
            this.tlpFormControls.Margin = new System.Windows.Forms.Padding(0);
            this.tlpFormControls.Name = "tlpFormControls";
            this.tlpFormControls.RowCount = 1;
            this.tlpFormControls.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0f));
            this.tlpFormControls.Size = new System.Drawing.Size(89, 29);
            this.tlpFormControls.TabIndex = 0;
            // 
            // btnMinimise
            // 
            this.btnMinimise.AutosizeWidthOnText = false;
            this.btnMinimise.BackColor = System.Drawing.Color.Transparent;
            this.btnMinimise.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnMinimise.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnMinimise.Font = new System.Drawing.Font("Segoe UI", 10.0f, System.Drawing.GraphicsUnit.Pixel);
            this.btnMinimise.Identifier = null;
            this.btnMinimise.Image = ((System.Drawing.Image)(resources.GetObject("btnMinimise.Image")));
            this.btnMinimise.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnMinimise.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnMinimise.Location = new System.Drawing.Point(0, 0);
            this.btnMinimise.Margin = new System.Windows.Forms.Padding(0);
            this.btnMinimise.MenuStyle = true;
            this.btnMinimise.MinimumAutosizeWidth = 20;
            this.btnMinimise.Name = "btnMinimise";
            this.btnMinimise.PadAutosizeWidth = 5;
            this.btnMinimise.Prefix = null;
            this.btnMinimise.Selected = false;
            this.btnMinimise.Size = new System.Drawing.Size(29, 29);
            this.btnMinimise.Suffix = null;
            this.btnMinimise.TabIndex = 0;
            this.btnMinimise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnMaximise
            // 
            this.btnMaximise.AutosizeWidthOnText = false;
            this.btnMaximise.BackColor = System.Drawing.Color.Transparent;
            this.btnMaximise.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnMaximise.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnMaximise.Font = new System.Drawing.Font("Segoe UI", 10.0f, System.Drawing.GraphicsUnit.Pixel);
            this.btnMaximise.Identifier = null;
            this.btnMaximise.Image = ((System.Drawing.Image)(resources.GetObject("btnMaximise.Image")));
            this.btnMaximise.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnMaximise.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnMaximise.Location = new System.Drawing.Point(29, 0);
            this.btnMaximise.Margin = new System.Windows.Forms.Padding(0);
            this.btnMaximise.MenuStyle = true;
            this.btnMaximise.MinimumAutosizeWidth = 20;
            this.btnMaximise.Name = "btnMaximise";
            this.btnMaximise.PadAutosizeWidth = 5;
            this.btnMaximise.Prefix = null;
            this.btnMaximise.Selected = false;
            this.btnMaximise.Size = new System.Drawing.Size(29, 29);
            this.btnMaximise.Suffix = null;
            this.btnMaximise.TabIndex = 1;
            this.btnMaximise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnClose
            // 
            this.btnClose.AutosizeWidthOnText = false;
            this.btnClose.BackColor = System.Drawing.Color.Transparent;
            this.btnClose.DialogResult = System.Windows.Forms.DialogResult.None;
            this.btnClose.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnClose.Font = new System.Drawing.Font("Segoe UI", 10.0f, System.Drawing.GraphicsUnit.Pixel);
            this.btnClose.Identifier = null;
            this.btnClose.Image = ((System.Drawing.Image)(resources.GetObject("btnClose.Image")));
            this.btnClose.LicenseAction = LicenseManager.LicenseAction.None;
            this.btnClose.LicenseType = LicenseManager.LicenseType.Standard;
            this.btnClose.Location = new System.Drawing.Point(58, 0);
            this.btnClose.Margin = new System.Windows.Forms.Padding(0);
            this.btnClose.MenuStyle = true;
            this.btnClose.MinimumAutosizeWidth = 20;
            this.btnClose.Name = "btnClose";
            this.btnClose.PadAutosizeWidth = 5;
            this.btnClose.Prefix = null;
            this.btnClose.Selected = false;
            this.btnClose.Size = new System.Drawing.Size(31, 29);
            this.btnClose.Suffix = null;
            this.btnClose.TabIndex = 2;
            this.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // Form
            // 
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            this.ClientSize = new System.Drawing.Size(640, 480);
            this.Controls.Add(this.pnlMain);
            this.DoubleBuffered = true;
            this.Font = new System.Drawing.Font("Segoe UI", 12.0f, System.Drawing.GraphicsUnit.Pixel);
            this.ForeColor = System.Drawing.Color.Black;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Margin = new System.Windows.Forms.Padding(3, 4, 3, 4);
            this.MinimumSize = new System.Drawing.Size(640, 480);
            this.Name = "Form";
            this.Opacity = 1.0d;
            this.Text = "Renriren App";
            this.pnlMain.ResumeLayout(false);
            this.tlpTopBar.ResumeLayout(false);
            this.tlpTopBar.PerformLayout();
            this.tlpFormControls.ResumeLayout(false);
            this.ResumeLayout(false);
            this.btnClose.Click += new System.EventHandler(btnClose_Click);
            this.btnMaximise.Click += new System.EventHandler(btnMaximise_Click);
            this.btnMinimise.Click += new System.EventHandler(btnMinimise_Click);
            this.SizeChanged += new System.EventHandler(Form_SizeChanged);
            this.pnlMenu.MenuItemSelected += new System.EventHandler<MenuPanel.MenuItemSelectedEventArgs>(pnlMenu_MenuItemSelected);
            this.pnlBarLogo.RequestAbout += new System.EventHandler<System.EventArgs>(pnlBarLogo_RequestAbout);
        }

        internal TableLayoutPanel tlpTopBar;
        internal TableLayoutPanel tlpFormControls;
        internal Button btnMinimise;
        internal Button btnMaximise;
        internal Button btnClose;
        internal LogoPanel pnlBarLogo;
        protected internal Panel pnlMain;
        protected internal MenuPanel pnlMenu;
        internal Bar pnlBarCentre;
        protected internal StatusStrip stsStrip;
    }
}
