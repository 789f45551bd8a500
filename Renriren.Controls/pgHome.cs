/*
 * Home page that, on load, colours its panels from the active theme, decodes the stored license
 * key and fills labels with the license tier and expiry, plus a welcome line. The Load handler
 * calls Init, which decodes the key before any license field is read and calls InitStrings. For
 * the FGA app type the license panel and extra start text are hidden.
 */
namespace Renriren.Controls
{
    using Renriren.Controls.My;
    using Renriren.Device;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Windows.Forms;

    public partial class pgHome : Page
    {
        /// <summary>
        /// Load is hooked before InitializeComponent, so Init runs only when the page loads, after
        /// all designer controls exist. Double buffering cuts flicker on repaint.
        /// </summary>
        public pgHome()
        {
            this.Load += new EventHandler(this.pgHome_Load);
            this.InitializeComponent();
            base.DoubleBuffered = true;
        }

        /// <summary>
        /// Throws when settings are not loaded, before any control is touched. DecodeKey must run
        /// before Type, Company and the expiry date are read below.
        /// </summary>
        public override void Init()
        {
            if (AppGlobalsModule.AppSettings == null)
            {
                throw new NullReferenceException();
            }
            this.pnlTop.BackColor = AppGlobalsModule.ActiveColourTheme.Secondary;
            this.pnlBottom.BackColor = AppGlobalsModule.ActiveColourTheme.Secondary;
            AppGlobalsModule.AppLicenseManager.DecodeKey(AppGlobalsModule.AppSettings.LicenseKey);
            this.InitStrings();
            // On dark themes the black icons are inverted so they stay visible on a dark
            // background.
            this.imgStart.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_arrow_forward_black_24dp) : My_Project.Resources.ic_arrow_forward_black_24dp;
            this.imgLicense.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_lock_outline_black_24dp) : My_Project.Resources.ic_lock_outline_black_24dp;
            // The Standard tier shows the unlicensed header and notes that features are disabled.
            if (AppGlobalsModule.AppLicenseManager.Type == LicenseManager.LicenseType.Standard)
            {
                AppGlobalsModule.LoadStr(this.lblLicenseInfo, "LicenseInfoHeaderUnlicensed", "", "");
                AppGlobalsModule.LoadStr(this.lblLicense1, "LicenseIsStandard", "", "");
                AppGlobalsModule.LoadStr(this.lblLicense2, "LicenseFeaturesDisabled", "", "");
            }
            else
            {
                AppGlobalsModule.LoadStr(this.lblLicenseInfo, "LicenseInfoHeaderLicensed", "", "");
                // There is no default case, so any other type leaves lblLicense1 with its current
                // text.
                switch (AppGlobalsModule.AppLicenseManager.Type)
                {
                    case LicenseManager.LicenseType.CalTech:
                        AppGlobalsModule.LoadStr(this.lblLicense1, "LicenseIsCalTech", "", "");
                        break;

                    case LicenseManager.LicenseType.Production:
                        AppGlobalsModule.LoadStr(this.lblLicense1, "LicenseIsProduction", "", "");
                        break;

                    case LicenseManager.LicenseType.Service:
                        AppGlobalsModule.LoadStr(this.lblLicense1, "LicenseIsService", "", "");
                        break;

                    case LicenseManager.LicenseType.Developer:
                        this.lblLicense1.Text = "/!\\ Renriren Developer Mode /!\\";
                        break;
                }
                if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.RenrirenService)
                {
                    this.lblLicense2.Text = "This is an internal Renriren license that will never expire.";
                }
                else
                {
                    // The expiry date is written as two-digit day, short month name and four-digit
                    // year, then appended after the loaded string.
                    AppGlobalsModule.LoadStr(this.lblLicense2, "LicenseDueToExpireOn", "", " " + AppGlobalsModule.AppLicenseManager.LicenseExpiryDate.ToString("dd/MMM/yyyy") + ".");
                }
            }
            // For FGA the third start line's text moves into the second label, and a 200-pixel
            // bottom margin is added.
            if (AppGlobalsModule.MainForm.Type == frmMain.AppType.FGA)
            {
                this.tlpLicense.Visible = false;
                this.lblStartInfo.Visible = false;
                this.lblStart2.Text = this.lblStart3.Text;
                this.lblStart3.Visible = false;
                this.tlpStart.Margin = new Padding(0, 0, 0, 200);
            }
        }

        public override void InitStrings()
        {
            base.InitStrings();
            // The welcome text is followed by product name, version and a " Beta" suffix when the
            // main form is flagged as a beta build.
            AppGlobalsModule.LoadStr(this.lblWelcome, "WelcomeTo", "", " " + My.TheApplication.Application.Info.ProductName + " " + Application.ProductVersion + (AppGlobalsModule.MainForm.Beta ? " Beta" : ""));
        }

        private void pgHome_Load(object sender, EventArgs e)
        {
            this.Init();
        }
    }
}
