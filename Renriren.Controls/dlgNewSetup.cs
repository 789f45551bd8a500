/*
 * Asks for a new setup's name and, optionally, its instrument type. The constructor loads the
 * existing setup names. InitStrings fills the type combo from the main form's app type, and
 * choosing a type proposes a default name that is not already taken. Each edit to the name enables
 * OK only when the name is non-empty and unused. OK closes the dialog with OK. Saving to a file
 * does the same, and also sets SaveXML and puts the chosen file path in the name box.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Renriren.Device;
using Renriren.Controls.My_Project;

namespace Renriren.Controls
{
    public partial class dlgNewSetup
    {
        #region Property

        /// <summary>
        /// Holds the existing setup names, read once in the constructor. The handlers use this list
        /// to reject duplicate names and to number default names.
        /// </summary>
        private List<string> Names;

        public DeviceType SelectedType { get; set; }
        public bool SaveXML { get; set; }

        public DeviceFactory Factory { get; set; }

        #endregion


        #region Construction and Destruction
        private bool ShowType = true;
        public dlgNewSetup(bool _showType = true)
        {
            ShowType = _showType;
            // Loaded before the handlers run, because setting SelectedIndex later in this
            // constructor fires handlers that read Names.
            Names = AppGlobals.ActiveDatabaseTool.GetSetupNames();

            InitializeComponent();

            Image = AppGlobalsModule.DarkImage(Resources.ic_note_add_black_18dp);

            lblMessage.Visible = ShowType;
            cmbType.Visible = ShowType;

            // Replaces the designer's single item with the device types for the current app type,
            // so it must come before SelectedIndex is set.
            InitStrings();

            if (!ShowType)
            {
                // With the picker hidden, rows 0 and 1 get zero absolute height, so the remaining
                // percent rows share the space.
                tlpMessage.RowStyles[0].SizeType = SizeType.Absolute;
                tlpMessage.RowStyles[1].SizeType = SizeType.Absolute;

                tlpMessage.RowStyles[0].Height = 0f;
                tlpMessage.RowStyles[1].Height = 0f;
            }
            else
            {
                tlpMessage.RowStyles[0].SizeType = SizeType.Percent;
                tlpMessage.RowStyles[1].SizeType = SizeType.AutoSize;

                tlpMessage.RowStyles[0].Height = 33.3f;

                // Raises SelectedIndexChanged, which fills in a default name. The text change then
                // raises TextChanged, which enables OK.
                cmbType.SelectedIndex = 0;
            }

            // The file button is shown only for the Panel app type when the type picker is hidden.
            btnXML.Visible = AppGlobalsModule.MainForm.Type == frmMain.AppType.Panel && !_showType;
        }

        #endregion

        #region Properties
        public string SetupName { get { return txtName.Text; } }

        #endregion

        #region Methods

        public override void InitStrings()
        {
            cmbType.Items.Clear();

            switch (AppGlobalsModule.MainForm.Type)
            {
                case frmMain.AppType.Fixed:
                    AddComboItem(DeviceType.XgardIQ);
                    break;
                case frmMain.AppType.Portable:
                    AddComboItem(DeviceType.GasPro);
                    AddComboItem(DeviceType.T4);
                    break;
                case frmMain.AppType.Panel:
                    AddComboItem(DeviceType.SSID12);
                    AddComboItem(DeviceType.SSIR);
                    AddComboItem(DeviceType.SSO2);
                    AddComboItem(DeviceType.SSOptical);
                    break;
                case frmMain.AppType.FGA:
                    AddComboItem(DeviceType.SprintV);
                    AddComboItem(DeviceType.SprintEVO);
                    break;
                case frmMain.AppType.ITest:
                    AddComboItem(DeviceType.ITest);
                    break;
            }

            base.InitStrings();
        }

        #endregion
        #region Private Methods

        private void AddComboItem(DeviceType type)
        {
            // The item text is the friendly name and its tag is the DeviceType, which btnOK_Click
            // reads back through SelectedTag.
            cmbType.AddItem(AppGlobalsModule.GetFriendlyName(type), type);
        }

        #endregion

        #region Event Handlers

        private void btnOK_Click(object sender, EventArgs e)
        {
            // When the picker is hidden, SelectedType keeps whatever value it already had.
            if (ShowType) SelectedType = (DeviceType)cmbType.SelectedTag;
            DialogResult = DialogResult.OK;
        }

        private void txtName_TextChanged(object sender, EventArgs e)
        {
            bool validname = true;

            if (Names.Contains(txtName.Text))
            {
                validname = false;
            }

            if (txtName.Text != null)
            {
                if (string.IsNullOrEmpty(txtName.Text))
                {
                    validname = false;
                }
            }

            // For example, an empty name or one already in Names disables OK.
            btnOK.Enabled = validname;
        }
        private void cmbType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (!ShowType) return;
            // Numbering starts at 2. If Names holds both the base name and "base (2)", the loop
            // settles on "base (3)".
            int i = 1;

            string value = AppGlobalsModule.LoadStr("Configuration");
            string newName = value;

            while (Names.Contains(newName)) 
            {
                i++;
                newName =value + " (" + i.ToString() + ")";
            }

            txtName.Text = newName;
        }

        private void btnXML_Click(object sender, EventArgs e)
        {
            dlgSave.FileName = txtName.Text;
            if (dlgSave.ShowDialog() == DialogResult.OK)
            {
                SaveXML = true;
                // From here on, SetupName returns the full file path chosen in the save dialog
                // rather than a typed name.
                txtName.Text = dlgSave.FileName;

                DialogResult = DialogResult.OK;
            }
        }
        #endregion
    }
}
