using System;

namespace Renriren.Controls
{
    /// <summary>
    /// One step of a ServiceWizard. The wizard shows the page, calls Init, and moves on when the
    /// page raises NextPage.
    /// </summary>
    public class ServiceWizardPage : Page
    {
        /// <summary>
        /// Raised by OnNextPage; the owning wizard picks the following page in its handler.
        /// </summary>
        public event EventHandler NextPage;

        /// <summary>
        /// The wizard this page belongs to; null for a page made by the designer.
        /// </summary>
        protected ServiceWizard Wizard;

        /// <summary>
        /// Set by a page during Init to tell the wizard not to show it; the wizard then leaves
        /// the process and goes home.
        /// </summary>
        public bool Abort { get; set; }

        /// <summary>
        /// Default constructor - required for Windows Forms designer.
        /// </summary>
        public ServiceWizardPage() : base()
        {
        }

        public ServiceWizardPage(ServiceWizard wzd) : base()
        {
            Wizard = wzd;
        }

        /// <summary>
        /// Abort is cleared on every entry, so a page left by aborting can be shown again later.
        /// </summary>
        public override void Init()
        {
            Abort = false;
            base.Init();
        }

        protected void OnNextPage()
        {
            NextPage?.Invoke(this, new EventArgs());
        }

        protected void LockHomeButton(bool b)
        {
            Wizard.LockHomeButton(b);
        }

        protected void AddWizardEvent(bool pass, string data)
        {
            Wizard.AddWizardEvent(pass, data);
        }
    }
}
