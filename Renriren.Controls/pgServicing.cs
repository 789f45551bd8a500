/*
 * Hosts one ServiceWizard at a time inside pnlContent and swaps it through SetPage. Init checks
 * the license rights, fills in the user labels and then the device labels through UpdateDevice.
 * GoHome aborts and deinits the current wizard, refreshes the device labels and shows HomePage;
 * the home button calls GoHome. While a wizard other than HomePage is shown, the UI is locked and
 * the home button is enabled, and if CollapseSidebarInService is set the sidebar is collapsed,
 * with its earlier state kept in PreCollapsed.
 */
using System.Collections.Generic;
using Microsoft.VisualBasic;
using System;
using System.Windows.Forms;
using Renriren.Device;
namespace Renriren.Controls
{
    public partial class pgServicing : Page
    {
        /// <summary>
        /// None is 0 and each later member takes the next integer, so SerialNumberChange is 1 and
        /// GasProPumpCal is 12.
        /// </summary>
        public enum ProcessType
        {
            None = 0,
            SerialNumberChange,
            FirmwareCheck,
            ReplaceXgardIQMainBoard,
            ReplaceXgardIQDisplayBoard,
            PerformCalibration,
            ReplaceHarmonyMainBoard,
            ReplaceT4SensorBoard,
            RemoveSensor,
            AddNewSensor,
            ReplaceSensor,
            GasProBatteryCal,
            GasProPumpCal,
        }

        /// <summary>
        /// The wizard now placed in pnlContent; SetPage removes it before adding the next one, and
        /// GoHome aborts and deinits it.
        /// </summary>
        private ServiceWizard CurrentControl;
        protected ServiceWizard HomePage;
        /// <summary>
        /// Sidebar collapse state saved before a wizard forces the sidebar collapsed; it is written
        /// back when HomePage is shown.
        /// </summary>
        private bool PreCollapsed;
        public pgServicing()
        {
            InitializeComponent();
        }
        public override void Init()
        {
            base.Init();
            if (AppGlobalsModule.AppSettings.CollapseSidebarInService == true)
            {
                PreCollapsed = AppGlobalsModule.AppSettings.CollapseSidebar;
            }

            // Stays disabled until SetPage shows a wizard other than HomePage.
            btnHome.Enabled = false;
            // Throws when the license type ranks below UNUSED_LEVEL_3, after the home button is
            // disabled but before any label is filled.
            if (AppGlobalsModule.AppLicenseManager.Type < LicenseManager.LicenseType.UNUSED_LEVEL_3)
            {
                throw new UnauthorizedAccessException("Cannot launch servicing tool without rights!!");
            }
            lblUsername.Text = Environment.UserName;
            lblNetwork.Text = Environment.UserDomainName;
            UpdateDevice();
        }
        protected void SetPage(ServiceWizard content)
        {
            // Removes the previous control before setting the new one.
            if (CurrentControl != null)
                pnlContent.Controls.Remove(CurrentControl);
            CurrentControl = content;
            // Removal of the old control happens before WizardInit; WizardInit fails only when its
            // first page aborts, and that abort has already gone home through GoHome, which aborts
            // and deinits this wizard because CurrentControl points at it. The sidebar is then
            // left as home set it.
            if (content.WizardInit() == true)
            {
                // This adds the new controls to the pnlContent panel.
                pnlContent.Controls.Add(content);
                content.Dock = DockStyle.Fill;
                lblHeader.Text = AppGlobalsModule.LoadStr("Servicing") + ": " + content.Name;
                // The UI lock and the home button both depend on whether this is HomePage: both
                // are on for any other wizard and off for home.
                AppGlobals.SetUILock(content != HomePage);
                btnHome.Enabled = content != HomePage;
            }
            else
            {
                return;
            }
            // Example: with the sidebar expanded, opening a wizard stores false in PreCollapsed
            // and collapses it; returning home restores false.
            if (AppGlobalsModule.AppSettings.CollapseSidebarInService == true)
            {
                if (content == HomePage)
                {
                    AppGlobalsModule.AppSettings.CollapseSidebar = PreCollapsed;
                }
                else
                {
                    PreCollapsed = AppGlobalsModule.AppSettings.CollapseSidebar;
                    AppGlobalsModule.AppSettings.CollapseSidebar = true;
                }
            }
        }

        private void btnHome_Click(object sender, EventArgs e)
        {
            GoHome();
        }
        public void GoHome()
        {
            if (CurrentControl != null)
            {
                // Abort is called before Deinit, and both run before UpdateDevice and SetPage show
                // the home wizard.
                CurrentControl.AbortEvent();
                CurrentControl.Deinit();
            }
            UpdateDevice();
            SetPage(HomePage);
        }
        public void LockHomeButton(bool b)
        {
            // Inverted, so passing true disables the home button.
            btnHome.Enabled = b == false;
        }

        public void UpdateDevice()
        {
            // With no active device, all three device labels are blanked.
            if (AppGlobalsModule.ActiveDevice == null)
            {
                lblType.Text = "";
                lblSerial.Text = "";
                lblVersion.Text = "";
            }
            else
            {
                lblType.Text = AppGlobalsModule.GetFriendlyName(AppGlobalsModule.ActiveDevice.Type);
                lblSerial.Text = AppGlobalsModule.ActiveDevice.Serial;
                lblVersion.Text = AppGlobalsModule.ActiveDevice.Version;
            }
        }
    }
}
