/*
 * Checks a proposed language name as it is typed and hands it back through Result when OK is
 * pressed.
 */
using System.Windows.Forms;
using System;
using System.Collections.Generic;
using Microsoft.VisualBasic;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class dlgSaveLang
    {
        public string SelectedType { get; set; }
        public string Result { get; set; }
        private List<LanguageInfo> Languages;

        /// <summary>
        /// Result keeps the name as it was at the moment of OK. Setting DialogResult closes the
        /// dialog when it is shown modally.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Result = txtName.Text;
            DialogResult = DialogResult.OK;
        }

        /// <summary>
        /// OK is enabled only for a non-empty name not already in Languages. A rejected name turns
        /// the box the theme's Primary colour instead of its background colour.
        /// </summary>
        private void txtName_TextChanged(object sender, EventArgs e)
        {
            bool OK = true;

            if (ContainsLanguage(txtName.Text))
                OK = false;

            if (txtName.Text != null && string.IsNullOrEmpty(txtName.Text))
                OK = false;

            txtName.BackColor = OK ? AppGlobalsModule.ActiveColourTheme.BackGround : AppGlobalsModule.ActiveColourTheme.Primary;
            btnOK.Enabled = OK;
        }

        /// <summary>
        /// Uses an exact, case-sensitive match through string.Equals. When Languages is null, every
        /// name counts as new.
        /// </summary>
        private bool ContainsLanguage(string str)
        {
            if (Languages == null)
                return false;

            foreach (LanguageInfo lang in Languages)
            {
                if (lang.Name.Equals(str))
                    return true;
            }
            return false;
        }
    }
}
