using Renriren.Controls.My;
using Renriren.Controls.My_Project;
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace Renriren.Controls
{
    public partial class dlgAbout : Dialog
    {

        /// <summary>
        /// Runs once for each dialog instance, and every loader reads global state at that moment,
        /// so a later change of theme, company or language does not show in an instance that is
        /// already open.
        /// </summary>
        private void dlgAbout_Load(object sender, EventArgs e)
        {
            Image = AppGlobalsModule.DarkImage(Resources.ic_info_black_18dp);
            LoadContactData();
            InitStrings();
            LoadAppData();
            LoadCopyrightData();
            LoadVersionData();
            LoadReleaseNotes();
            LoadIcon();
        }




        /// <summary>
        /// Replaces the designer's contact text with a text chosen by the licensed company. Because
        /// the switch has a default branch, every company value gets a text and the designer's text
        /// is always overwritten.
        /// </summary>
        private void LoadContactData()
        {
            string nl = Environment.NewLine;
            // Meldetec and every unlisted company get the same UK contact text; only RenrirenUSA
            // differs.
            switch (AppGlobalsModule.AppLicenseManager.Company)
            {
                case LicenseManager.CompanyType.Meldetec:
                    lblContact.Text = $"Renriren Detection Instruments Ltd{nl}{nl}1 Example Road{nl}Sample Park{nl}Sampletown{nl}Sampleshire{nl}AB1 2CD{nl}{nl}Tel: +44(0)1000 000000";
                    break;
                case LicenseManager.CompanyType.RenrirenUSA:
                    lblContact.Text = $"Renriren Detection Instruments{nl}{nl}100 Example Avenue Suite 100,{nl}Sampleville{nl}KY{nl}00000{nl}USA{nl}Tel: 800-555-0100{nl}sales: sales@vendor.example";
                    break;
                default:
                    lblContact.Text = $"Renriren Detection Instruments Ltd{nl}{nl}1 Example Road{nl}Sample Park{nl}Sampletown{nl}Sampleshire{nl}AB1 2CD{nl}{nl}Tel: +44(0)1000 000000";
                    break;
            }
        }

        /// <summary>
        /// Picks the header logo by company; company values not listed here leave the logo set in
        /// the designer. It then fills the product name and the version line under the logo.
        /// </summary>
        private void LoadAppData()
        {
            switch (AppGlobalsModule.AppLicenseManager.Company)
            {
                case LicenseManager.CompanyType.Renriren:
                case LicenseManager.CompanyType.RenrirenService:
                    imgRenriren.Image = Resources.renriren_logo;
                    break;
                case LicenseManager.CompanyType.RALRINOR:
                    // The RALRINOR logo follows the active colour theme, so a dark theme gets the dark
                    // variant.
                    if (AppGlobalsModule.ActiveColourTheme.IsDark)
                    {
                        imgRenriren.Image = Resources.ralrinor_logo_large_dark;
                    }
                    else
                    {
                        imgRenriren.Image = Resources.ralrinor_logo_large;
                    }
                    break;
                case LicenseManager.CompanyType.Cynorel:
                    imgRenriren.Image = Resources.cynorel_main;
                    break;
                case LicenseManager.CompanyType.Meldetec:
                    imgRenriren.Image = Resources.meldetec_main;
                    break;
                case LicenseManager.CompanyType.RenrirenUSA:
                    imgRenriren.Image = Resources.renriren_logo;
                    break;
            }

            lblProductName.Text = My.TheApplication.Application.Info.ProductName;
            // With no active language the version line is built directly in English and
            // lblSWVersion is reset to "Version". Otherwise the line goes through LoadStr with the
            // key "Version" and a formatted suffix, and this branch never adds " Beta".
            if (AppGlobals.ActiveLanguage is null)
            {
                lblVersion.Text = $"Version: {Application.ProductVersion}";
                lblSWVersion.Text = "Version";
            }
            else
            {
                AppGlobalsModule.LoadStr(lblVersion, "Version", "", $": {Application.ProductVersion}{(AppGlobalsModule.MainForm?.Beta == true ? " Beta" : "")}");
            }
        }

        private void LoadCopyrightData()
        {
            // Colours follow the active theme, and ReadOnly is set here because the designer
            // leaves IsReadOnly false.
            txtCopyright.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            txtCopyright.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            txtCopyright.ReadOnly = true;
            // Checks whether the QR code encoding library is loaded. Each assembly's FullName is
            // split at commas, and its first part, the simple name, is tested with Contains. Only
            // assemblies already loaded in the domain count, so a library that is referenced but
            // not loaded yet reads as absent.
            bool useQrCode = AppDomain.CurrentDomain.GetAssemblies().Select(x => x.FullName.Split(',').FirstOrDefault().Contains("Gma.QrCodeNet.Encoding")).Contains(true);
            // useQrCode controls two parts of the text: the library's bullet line and its name in
            // the MIT licence sentence. The text ends with a run of blank lines.
            txtCopyright.Text = My.TheApplication.Application.Info.Copyright + Environment.NewLine + Environment.NewLine + "This software is protected by copyright law and international treaties." + Environment.NewLine + Environment.NewLine + "Unauthorised reproduction or distribution of this software or any portion of it may result in severe civil and criminal penalties and will be prosecuted to the maximum extent possible in law." + Environment.NewLine + Environment.NewLine + "This application includes implementations of:" + Environment.NewLine + "- NModbus, http://code.google.com/p/nmodbus/" + Environment.NewLine + (useQrCode ? "- QrCode.Net, https://qrcodenet.codeplex.com/" + Environment.NewLine : "") + "- Material Design Icons, https://google.github.io/material-design-icons" + Environment.NewLine + Environment.NewLine + "NModbus " + (useQrCode ? "and QrCode.Net " : "") + "licensed under the MIT license:" + Environment.NewLine + "http://opensource.org/licenses/mit-license.php" + Environment.NewLine + Environment.NewLine + "Material Design Icons licensed under the Creative Commons Attribution 4.0 license:" + Environment.NewLine + "https://creativecommons.org/licenses/by/4.0/" + Environment.NewLine + Environment.NewLine + Environment.NewLine + Environment.NewLine + Environment.NewLine;
        }

        private void LoadVersionData()
        {
            Version appVer = My.TheApplication.Application.Info.Version;
            Version devVer = null;
            Version controlsVer = null;
            Version modbusVer = null;
            // Matching uses StartsWith on FullName, so any loaded assembly whose name begins with
            // a prefix counts, and when several match, the last one enumerated wins. A prefix with
            // no match leaves its variable null, which hides that row's labels.
            foreach (Assembly assy in AppDomain.CurrentDomain.GetAssemblies())
            {
                if (assy.FullName.StartsWith("Renriren.Device", StringComparison.OrdinalIgnoreCase))
                {
                    devVer = assy.GetName().Version;
                }
                else if (assy.FullName.StartsWith("Renriren.Controls", StringComparison.OrdinalIgnoreCase))
                {
                    controlsVer = assy.GetName().Version;
                }
                else if (assy.FullName.StartsWith("Modbus", StringComparison.OrdinalIgnoreCase))
                {
                    modbusVer = assy.GetName().Version;
                }
            }

            // Only row 1 gets its name at run time; rows 2 to 4 keep the fixed names from the
            // designer.
            lblProd1.Text = Application.ProductName;
            BuildVersionString(appVer, lblVer1, lblBuild1);
            BuildVersionString(devVer, lblVer2, lblBuild2);
            BuildVersionString(controlsVer, lblVer3, lblBuild3);
            BuildVersionString(modbusVer, lblVer4, lblBuild4);
        }

        private void BuildVersionString(Version ver, Label lblVer, Label lblBld)
        {
            lblVer.Visible = ver != null;
            lblBld.Visible = ver != null;
            if (ver != null)
            {
                lblVer.Text = $"{ver.Major}.{ver.Minor}.{ver.Build}";
                lblBld.Text = $"{ver.Revision}";
            }
        }

        /// <summary>
        /// Reads ReleaseNotes.txt from the application directory if it exists. The using block
        /// closes the reader before text is appended.
        /// </summary>
        private void LoadReleaseNotes()
        {
            var releaseNotesPath = $"{My.TheApplication.Application.Info.DirectoryPath}\\ReleaseNotes.txt";
            if (File.Exists(releaseNotesPath))
            {
                using (StreamReader r = new StreamReader(releaseNotesPath))
                {
                    txtReleaseNotes.Text = r.ReadToEnd();
                }
                txtReleaseNotes.AppendText($"{Environment.NewLine}{Environment.NewLine}{Environment.NewLine}{Environment.NewLine}{Environment.NewLine}");
            }
            // Theme colours and read-only apply whether or not the file exists, so a missing file
            // still gives a themed, read-only box.
            txtReleaseNotes.ForeColor = AppGlobalsModule.ActiveColourTheme.ForeGround;
            txtReleaseNotes.BackColor = AppGlobalsModule.ActiveColourTheme.BackGround;
            txtReleaseNotes.ReadOnly = true;
        }




        /// <summary>
        /// Chooses the 96-pixel application icon from the main form's type.
        /// </summary>
        private void LoadIcon()
        {
            // Without a main form, the first open form's icon is converted with ToBitmap. The ?.
            // on Icon leaves the image null when that form has no icon.
            if (AppGlobalsModule.MainForm is null)
            {
                imgApp.Image = Application.OpenForms[0]?.Icon?.ToBitmap();
                return;
            }
            // Types not listed here leave imgApp.Image null, as the designer set it.
            switch (AppGlobalsModule.MainForm.Type)
            {
                case frmMain.AppType.Portable:
                    imgApp.Image = Resources.pp_96;
                    break;
                case frmMain.AppType.Fixed:
                    imgApp.Image = Resources.dp_96;
                    break;
                case frmMain.AppType.Panel:
                    imgApp.Image = Resources.Panels_Pro_96;
                    break;
                case frmMain.AppType.FGA:
                case frmMain.AppType.GasStation:
                case frmMain.AppType.ITest:
                    // Within these app types, only the Meldetec licence gets its own branded icon;
                    // every other company shares the standard one.
                    if (AppGlobalsModule.AppLicenseManager.Company == LicenseManager.CompanyType.Meldetec)
                    {
                        imgApp.Image = Resources.FGAPro_Meldetec_96;
                    }
                    else
                    {
                        imgApp.Image = Resources.FGA_96;
                    }
                    break;
            }
        }
    }
}
