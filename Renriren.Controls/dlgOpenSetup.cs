/*
 * Shows a dialog for picking a saved setup and returns it through the Device property. The
 * constructor reads the setup list from the active database once. The typed constructor then
 * filters that list and decides whether the file button shows. On Load, one of three things
 * happens: rows are built from the list, the file picker opens at once, or a message is shown and
 * the dialog closes. Both the OK path and the file path set Device and then DialogResult. The file
 * path needs Factory to be assigned before the dialog loads.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
    /// <summary>
    /// Dialog that lets the user pick a saved setup from the active database, or load one from a
    /// ppxml file when the XML button is shown.
    /// </summary>
    public class dlgOpenSetup : Dialog
    {
        internal ListViewEx lvwSetups;
        internal Button btnOK;
        internal Label lblMessage;
        internal TableLayoutPanel tlpMessage;
        internal Button btnXML;
        internal OpenFileDialog dlgOpen;

        public Device.Device Device { get; set; }
        public DeviceFactory Factory { get; set; }

        /// <summary>
        /// Filled once at construction, so rows show the database as it was when the dialog was
        /// created, not when it was shown.
        /// </summary>
        private List<UserDatabaseComms.Info> Infos;

        public dlgOpenSetup()
        {
            Infos = AppGlobals.ActiveDatabaseTool.GetSetupInfos();
            InitializeComponent();
            btnXML.Visible = false;
        }

        public dlgOpenSetup(Device.DeviceType type) : this()
        {
            // Walks backwards so RemoveAt does not shift the entries still to be checked.
            for (var i = Infos.Count - 1; i >= 0; i -= 1)
            {
                // With entries of types A, B, A and type A, index 2 is kept, index 1 is removed
                // and index 0 is kept, leaving A, A.
                if (Infos[i].Type != type)
                    Infos.RemoveAt(i);
            }

            // The XML button is only shown for the typed constructor and only when the main form
            // runs as Panel; the parameterless constructor keeps it hidden.
            btnXML.Visible = AppGlobalsModule.MainForm.Type == frmMain.AppType.Panel;
        }

        private void InitializeComponent()
        {
            btnOK = new Button();
            lblMessage = new Label();
            tlpMessage = new TableLayoutPanel();
            btnXML = new Button();
            lvwSetups = new ListViewEx();
            dlgOpen = new OpenFileDialog();
            pnlDialog.SuspendLayout();
            tlpMessage.SuspendLayout();
            SuspendLayout();
            pnlDialog.Controls.Add(tlpMessage);
            pnlDialog.Size = new Size(487, 306);
            pnlDialog.Controls.SetChildIndex(tlpMessage, 0);
            //
            //btnOK
            //
            btnOK.Anchor = AnchorStyles.Right;
            btnOK.AutosizeWidthOnText = false;
            btnOK.BackColor = Color.Transparent;
            btnOK.DialogResult = DialogResult.None;
            btnOK.Enabled = false;
            btnOK.Flash = false;
            btnOK.Font = new Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel);
            btnOK.Identifier = "OK";
            btnOK.Image = null;
            btnOK.LicenseAction = LicenseManager.LicenseAction.None;
            btnOK.LicenseType = LicenseManager.LicenseType.Standard;
            btnOK.Location = new Point(385, 235);
            btnOK.Margin = new Padding(10);
            btnOK.MenuStyle = false;
            btnOK.MinimumAutosizeWidth = 20;
            btnOK.Name = "btnOK";
            btnOK.PadAutosizeWidth = 5;
            btnOK.Prefix = null;
            btnOK.Selected = false;
            btnOK.Size = new Size(90, 30);
            btnOK.Suffix = null;
            btnOK.TabIndex = 0;
            btnOK.Text = "OK";
            btnOK.TextAlign = ContentAlignment.MiddleCenter;
            //
            //lblMessage
            //
            lblMessage.Anchor = AnchorStyles.Bottom;
            lblMessage.AutoSize = true;
            tlpMessage.SetColumnSpan(lblMessage, 2);
            lblMessage.Font = new Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel);
            lblMessage.Identifier = "OpenSetupInfo";
            lblMessage.LicenseAction = LicenseManager.LicenseAction.None;
            lblMessage.LicenseType = LicenseManager.LicenseType.Standard;
            lblMessage.Location = new Point(149, 20);
            lblMessage.Margin = new Padding(3, 20, 3, 10);
            lblMessage.Name = "lblMessage";
            lblMessage.OverrideColor = true;
            lblMessage.Prefix = null;
            lblMessage.Size = new Size(187, 15);
            lblMessage.Suffix = null;
            lblMessage.TabIndex = 0;
            lblMessage.Text = "Select the setup you wish to open.";
            //
            //tlpMessage
            //
            tlpMessage.ColumnCount = 2;
            tlpMessage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50));
            tlpMessage.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 50));
            tlpMessage.Controls.Add(btnXML, 0, 2);
            tlpMessage.Controls.Add(lblMessage, 0, 0);
            tlpMessage.Controls.Add(lvwSetups, 0, 1);
            tlpMessage.Controls.Add(btnOK, 1, 2);
            tlpMessage.Dock = DockStyle.Fill;
            tlpMessage.Location = new Point(0, 29);
            tlpMessage.Name = "tlpMessage";
            tlpMessage.RowCount = 3;
            tlpMessage.RowStyles.Add(new RowStyle());
            tlpMessage.RowStyles.Add(new RowStyle(SizeType.Percent, 100));
            tlpMessage.RowStyles.Add(new RowStyle());
            tlpMessage.Size = new Size(485, 275);
            tlpMessage.TabIndex = 1;
            //
            //btnXML
            //
            btnXML.Anchor = AnchorStyles.Left;
            btnXML.AutosizeWidthOnText = false;
            btnXML.BackColor = Color.Transparent;
            btnXML.DialogResult = DialogResult.None;
            btnXML.Flash = false;
            btnXML.Font = new Font("Segoe UI", 12, FontStyle.Regular, GraphicsUnit.Pixel);
            btnXML.Identifier = "";
            btnXML.Image = null;
            btnXML.LicenseAction = LicenseManager.LicenseAction.None;
            btnXML.LicenseType = LicenseManager.LicenseType.Standard;
            btnXML.Location = new Point(10, 235);
            btnXML.Margin = new Padding(10);
            btnXML.MenuStyle = false;
            btnXML.MinimumAutosizeWidth = 20;
            btnXML.Name = "btnXML";
            btnXML.PadAutosizeWidth = 5;
            btnXML.Prefix = null;
            btnXML.Selected = false;
            btnXML.Size = new Size(99, 30);
            btnXML.Suffix = null;
            btnXML.TabIndex = 2;
            btnXML.Text = "Open From File";
            btnXML.TextAlign = ContentAlignment.MiddleCenter;
            //
            //lvwSetups
            //
            lvwSetups.AllowHeaderClick = false;
            lvwSetups.AllowSelection = true;
            lvwSetups.AutosizeColumns = true;
            lvwSetups.BlockSize = new Size(100, 40);
            lvwSetups.CheckBoxes = false;
            tlpMessage.SetColumnSpan(lvwSetups, 2);
            lvwSetups.Dock = DockStyle.Fill;
            lvwSetups.ImageColumns = false;
            lvwSetups.Location = new Point(10, 48);
            lvwSetups.Margin = new Padding(10, 3, 10, 3);
            lvwSetups.Mode = ListViewEx.ListMode.ClassicList;
            lvwSetups.MouseOverItem = null;
            lvwSetups.Name = "lvwSetups";
            lvwSetups.SelectedItem = null;
            lvwSetups.Size = new Size(465, 174);
            lvwSetups.TabIndex = 1;
            lvwSetups.UseColumns = true;
            lvwSetups.UseGroups = true;
            //
            //dlgOpen
            //
            dlgOpen.DefaultExt = "ppxml";
            dlgOpen.Filter = "Panels-Pro XML Files (*.ppxml)|*.ppxml";
            dlgOpen.Title = "Select ppxml file";
            //
            //dlgOpenSetup
            //
            AcceptButton = btnOK;
            AutoScaleMode = AutoScaleMode.None;
            CancelButton = btnClose;
            ClientSize = new Size(487, 306);
            HideCloseButton = false;
            Identifier = "OpenSetup";
            Name = "dlgOpenSetup";
            Text = "Open Setup";
            pnlDialog.ResumeLayout(false);
            tlpMessage.ResumeLayout(false);
            tlpMessage.PerformLayout();
            ResumeLayout(false);
            Load += dlgOpenSetup_Load;
            btnOK.Click += btnOK_Click;
            lvwSetups.SelectedItemChanged += lvwSetups_SelectedItemChanged;
            btnXML.Click += btnXML_Click;
        }

        #region Events

        private void dlgOpenSetup_Load(object sender, EventArgs e)
        {
            Image = AppGlobalsModule.DarkImage(My_Project.Resources.ic_folder_open_black_18dp);

            lvwSetups.Columns.Clear();
            lvwSetups.AddColumn(AppGlobalsModule.LoadStr("Name"), 160);
            lvwSetups.AddColumn(AppGlobalsModule.LoadStr("Type"), 80);
            lvwSetups.AddColumn(AppGlobalsModule.LoadStr("CreatedOn"), 100);

            // With no database setups and the XML button visible, the file picker opens at once,
            // and cancelling it closes the dialog.
            if (Infos.Count > 0)
            {
                // Clearing Device here means it stays null unless OK or a file choice sets it
                // later.
                Device = null;
                lvwSetups.Items.Clear();

                // The foreach casts each Info entry to SetupInfo, whose FileName, Type and Created
                // fill the three columns in order.
                foreach (UserDatabaseComms.SetupInfo info in Infos)
                {
                    ListViewExItem item = new ListViewExItem(lvwSetups);
                    item.AddSubItem(info.FileName);
                    item.AddSubItem(AppGlobalsModule.GetFriendlyName(info.Type));
                    // "g" is the current culture's short date plus short time, which fits the
                    // narrow CreatedOn column.
                    item.AddSubItem(info.Created.ToString("g"));
                    // The tag holds the device type so the OK handler can parse it back without
                    // looking up Infos again.
                    item.Tag = info.Type;
                    lvwSetups.AddItem(item);
                }
            }
            else if (btnXML.Visible)
            {
                if (OpenXML() == false)
                    Close();
            }
            else
            {
                AppGlobalsModule.RenrirenMessageBox(AppGlobalsModule.LoadStr("NoSetupsFound"));
                Close();
            }

            // Populate and Focus run on every branch, including the ones above that have already
            // called Close.
            lvwSetups.Populate();
            lvwSetups.Focus();

            InitStrings();
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (lvwSetups.SelectedItem != null)
            {
                // The row's Text serves as the setup name, and GetDevice looks it up together with
                // the parsed type.
                string fileName = lvwSetups.SelectedItem.Text;
                // Enum.Parse works on the tag's ToString, so the tag must stay a DeviceType value
                // or its exact name.
                DeviceType type = (DeviceType)Enum.Parse(typeof(DeviceType), lvwSetups.SelectedItem.Tag.ToString());
                Device = AppGlobals.ActiveDatabaseTool.GetDevice(fileName, type);
                // Setting DialogResult on a modal form closes it, so no explicit Close call is
                // needed.
                DialogResult = DialogResult.OK;
            }
        }

        private void lvwSetups_SelectedItemChanged(object sender, EventArgs e)
        {
            // OK stays disabled until a row is selected, which keeps the click handler from
            // running with nothing chosen.
            btnOK.Enabled = lvwSetups.SelectedItem != null;
        }
        private void btnXML_Click(object sender, EventArgs e)
        {
            // The result is ignored here, so cancelling the picker leaves the dialog open with the
            // list intact.
            OpenXML();
        }

        #endregion

        /// <summary>
        /// Returns true only when a file was chosen; Factory must be set before this runs.
        /// </summary>
        private bool OpenXML()
        {
            var result = false;

            if (dlgOpen.ShowDialog() == DialogResult.OK)
            {
                var file = new System.IO.FileInfo(dlgOpen.FileName);
                // The chosen file replaces any Device already set, and the database is not
                // consulted on this path.
                Device = Factory.GetDevice(file);
                DialogResult = DialogResult.OK;
                result = true;
            }
            return result;
        }

	}
}
