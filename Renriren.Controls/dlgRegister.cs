/*
 * A two-page wizard that takes a license key and applies it when the last page finishes. It saves
 * the key, resets company defaults and saves settings, then raises KeyChanged every time and
 * OEMChanged only if the license manager's company differs from its value before the save.
 */
using System;

namespace Renriren.Controls
{
	[global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public class dlgRegister : WizardDialog
	{
		//Form overrides dispose to clean up the component list.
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
		
		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;
		//NOTE: The following procedure is required by the Windows Form Designer
		//It can be modified using the Windows Form Designer.  
		//Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            FadeWorker = new System.ComponentModel.BackgroundWorker();
            SuspendLayout();

            //
            //pnlDialog
            //
            pnlDialog.BackColor = System.Drawing.SystemColors.Window;
            pnlDialog.Size = new System.Drawing.Size(559, 461);
            //
            //FadeWorker
            //
            FadeWorker.WorkerReportsProgress = true;
            //
            //dlgRegister
            //
            AutoScaleDimensions = new System.Drawing.SizeF(6.0f, 13.0f);
            AutoScaleMode = System.Windows.Forms.AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new System.Drawing.Size(559, 461);
            Font = new System.Drawing.Font("Segoe UI", 12, System.Drawing.GraphicsUnit.Pixel);
            HideCloseButton = false;
            Identifier = "RegisterSoftware";
            Image = null;
            Name = "dlgRegister";
            Text = "Register";
            ResumeLayout(false);

        }
		internal System.ComponentModel.BackgroundWorker FadeWorker;
		
		public dlgRegister()
		{
			InitializeComponent();
        }

        public event EventHandler KeyChanged;
        public event EventHandler OEMChanged;

        /// <summary>
        /// Page order matters because OnFinalPageFinish reads the key from Pages[1].
        /// </summary>
        protected override void InitPages()
        {
            Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_vpn_key_black_18dp);

            Pages.Add(new pgRegister1());
            Pages.Add(new pgRegister2());
        }

        /// <summary>
        /// Key is saved before company defaults are applied, so those defaults use the company the
        /// license manager reports after the key is set.
        /// </summary>
        protected override void OnFinalPageFinish()
        {
            pgRegister2 p1 = (pgRegister2)Pages[1];
            // Captured before the new key is stored so the company can be compared afterwards.
            LicenseManager.CompanyType oldCompany = AppGlobalsModule.AppLicenseManager.Company;

            AppGlobalsModule.AppSettings.LicenseKey = p1.Key; // Update settings
            AppGlobalsModule.AppSettings.SaveLicenseKey(); // Save setting
            AppGlobalsModule.AppSettings.SetCompanyDefaults(AppGlobalsModule.AppLicenseManager.Company);
            AppGlobalsModule.AppSettings.SaveSettings();

            KeyChanged?.Invoke(this, new EventArgs());

            LicenseManager.CompanyType newCompany = AppGlobalsModule.AppLicenseManager.Company;
            // Listeners on OEMChanged are told only when the company actually changes, unlike
            // KeyChanged.
            if (oldCompany != newCompany)
            {
                OEMChanged?.Invoke(this, new EventArgs());
            }
        }
    }
}
