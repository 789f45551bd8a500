/*
 * Asks for a password and compares it with a reference value, taken either from the device's
 * supervisor password or passed in directly. OK stays disabled until text is entered, and a single
 * click closes the dialog with OK on an exact match or Cancel otherwise.
 */
using Renriren.Device;
using static Renriren.Controls.LicenseManager;
using System;

namespace Renriren.Controls;

public partial class dlgPassword
{

    public dlgPassword(Sprint dev)
    {
        InitializeComponent();
        InitStrings();
        Device = dev;
        RefPassword = Device.SupervisorPassword;
    }

    public dlgPassword(string password)
    {
        InitializeComponent();
        InitStrings();
        RefPassword = password;
    }

    private void txtPassword_TextChanged(object sender, EventArgs e)
    {
        btnOK.Enabled = txtPassword.Text.Length > 0;
    }

    private Sprint Device;
    private string RefPassword;

    private void btnOK_Click(object sender, EventArgs e)
    {
        btnOK.Enabled = false;
        // The string == comparison is ordinal and case-sensitive, so a wrong entry closes the
        // dialog without allowing a retry.
        if (RefPassword == txtPassword.Text)
        {
            DialogResult = System.Windows.Forms.DialogResult.OK;
        }
        else
        {
            DialogResult = System.Windows.Forms.DialogResult.Cancel;
        }
        this.Close();
    }
}
