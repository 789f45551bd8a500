using System;

namespace Renriren.Controls
{
    /// <summary>
    /// Edits the customer details held with a flue-gas analysis report.
    /// </summary>
    public partial class dlgFGACustomer
    {
        /// <summary>
        /// Set when details are saved; the reports page reloads on its next report selection and
        /// clears it.
        /// </summary>
        public static bool Updated = false;

        private int ReportKey;

        public dlgFGACustomer(int reportKey, string name, string address, string phone, string location, string reference)
        {
            InitializeComponent();
            InitStrings();
            ReportKey = reportKey;
            txtName.Text = name;
            txtAddress.Text = address;
            txtPhone.Text = phone;
            txtLocation.Text = location;
            txtReference.Text = reference;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            if (AppGlobals.ActiveDatabaseTool.UpdateSprintCustomer(ReportKey, txtName.Text, txtAddress.Text, txtLocation.Text, txtReference.Text, txtPhone.Text))
            {
                Updated = true;
                DialogResult = System.Windows.Forms.DialogResult.OK;
                Close();
            }
            else
            {
                AppGlobals.RenrirenMessageBox(this, AppGlobalsModule.LoadStr("SaveFailed"));
            }
        }
    }
}
