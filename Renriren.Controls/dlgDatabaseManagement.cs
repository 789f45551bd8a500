/*
 * Shows the user-database records of one chosen kind (setups, logs or reports) in a checkable list
 * and renames or deletes them. The kind picked in cmbType decides which columns PopulateList
 * builds and which info list it reads. Each row keeps its info object in Tag, so the selection,
 * rename and delete handlers read Key and FileName back from the row. Every change ends in a fresh
 * PopulateList followed by UpdateButtons. LoadFleet works apart from the list: it copies missing
 * Device rows from an XML data set into the database.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using Renriren.Device;

namespace Renriren.Controls
{
    /// <summary>
    /// Lists the setups, logs and reports held in the user database, and lets the user rename
    /// setups and delete any of them. Also loads a saved fleet of setups into the database.
    /// </summary>
    public partial class dlgDatabaseManagement
    {
        /// <summary>
        /// The value each cmbType entry carries in its Tag, which SelectedType casts back.
        /// </summary>
        private enum RecordType
        {
            Setups,
            Logs,
            Reports
        }

        /// <summary>
        /// Read from AppGlobals on every access, so each call uses whichever database tool is
        /// active at that moment.
        /// </summary>
        private UserDatabaseComms DB
        {
            get
            {
                return AppGlobals.ActiveDatabaseTool;
            }
        }

        public dlgDatabaseManagement()
        {
            InitializeComponent();
            InitStrings();

            cmbType.Items.Clear();
            cmbType.AddItem(AppGlobalsModule.LoadStr("Setups"), RecordType.Setups);
            cmbType.AddItem(AppGlobalsModule.LoadStr("Logs"), RecordType.Logs);
            cmbType.AddItem(AppGlobalsModule.LoadStr("Reports"), RecordType.Reports);
            // Selecting the first kind fills the list through SelectedIndexChanged.
            cmbType.SelectedIndex = 0;
        }

        /// <summary>
        /// Needs cmbType to have a selected item; the constructor guarantees one by selecting index
        /// 0.
        /// </summary>
        private RecordType SelectedType
        {
            get
            {
                return (RecordType)((ComboBox.ComboBoxItem)cmbType.SelectedItem).Tag;
            }
        }

        /// <summary>
        /// Adds to the database's Device table every setup in the fleet file that it does not
        /// hold yet (matched by file name and device type). The file is a data set written as
        /// XML whose Device table has the Device table's columns.
        /// </summary>
        public void LoadFleet(string path)
        {
            DataSet fleet = new DataSet();
            fleet.ReadXml(path);

            // A fleet row is skipped when a setup with the same file name and device type already
            // exists, so loading the same file twice adds nothing the second time.
            foreach (DataRow row in fleet.Tables["Device"].Rows)
            {
                string fileName = Convert.ToString(row["FileName"]);
                // The Type column holds the enum's integer value, which is cast straight back to
                // DeviceType.
                DeviceType type = (DeviceType)Convert.ToInt32(row["Type"]);
                int key = -1;
                // key is passed by reference because ExistsInDatabase requires it.
                if (DB.ExistsInDatabase(fileName, type, ref key))
                    continue;

                // Created and Modified are both set to the load time rather than taken from the
                // file.
                List<DatabaseComms.ReadWriteObject> values = new List<DatabaseComms.ReadWriteObject>
                {
                    new DatabaseComms.ReadWriteObject("[FileName]", fileName, DatabaseComms.ReadWriteObject.FieldType.StringType),
                    new DatabaseComms.ReadWriteObject("[Type]", Convert.ToInt32(type), DatabaseComms.ReadWriteObject.FieldType.NumberType),
                    new DatabaseComms.ReadWriteObject("[Identifier]", Convert.ToString(row["Identifier"]), DatabaseComms.ReadWriteObject.FieldType.StringType),
                    new DatabaseComms.ReadWriteObject("[Serial]", Convert.ToString(row["Serial"]), DatabaseComms.ReadWriteObject.FieldType.StringType),
                    new DatabaseComms.ReadWriteObject("[Version]", Convert.ToString(row["Version"]), DatabaseComms.ReadWriteObject.FieldType.StringType),
                    new DatabaseComms.ReadWriteObject("[Manufacturer]", Convert.ToString(row["Manufacturer"]), DatabaseComms.ReadWriteObject.FieldType.StringType),
                    new DatabaseComms.ReadWriteObject("[Created]", AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType),
                    new DatabaseComms.ReadWriteObject("[Modified]", AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType)
                };
                string id = "0";
                // id starts at "0" and is passed by reference together with "ID" as the key column
                // name.
                DB.WriteValuesToTable("Device", values, ref id, true, "ID");
            }
        }

        private void PopulateList()
        {
            // Columns are cleared as well as rows because the first column's heading depends on
            // the kind shown.
            lvwRecords.Columns.Clear();
            lvwRecords.Items.Clear();
            // Cleared so that a name typed for a setup shown earlier does not linger.
            txtName.Text = "";

            List<UserDatabaseComms.Info> infos;
            // The first column is headed Name for setups and Serial for logs and reports; default
            // covers Reports.
            switch (SelectedType)
            {
                case RecordType.Setups:
                    lvwRecords.AddColumn(AppGlobalsModule.LoadStr("Name"), 200);
                    infos = DB.GetSetupInfos();
                    break;
                case RecordType.Logs:
                    lvwRecords.AddColumn(AppGlobalsModule.LoadStr("Serial"), 200);
                    infos = DB.GetLogInfos();
                    break;
                default:
                    lvwRecords.AddColumn(AppGlobalsModule.LoadStr("Serial"), 200);
                    infos = DB.GetReportInfos();
                    break;
            }
            lvwRecords.AddColumn(AppGlobalsModule.LoadStr("Type"), 150);
            lvwRecords.AddColumn(AppGlobalsModule.LoadStr("Created"), 150);

            foreach (UserDatabaseComms.Info info in infos)
            {
                ListViewExItem item = new ListViewExItem(lvwRecords);
                // The first cell is chosen by the runtime type of each info object, not by
                // SelectedType.
                if (info is UserDatabaseComms.SetupInfo)
                    item.AddSubItem(((UserDatabaseComms.SetupInfo)info).FileName);
                else if (info is UserDatabaseComms.LogInfo)
                    item.AddSubItem(((UserDatabaseComms.LogInfo)info).Serial);
                else
                    item.AddSubItem(((UserDatabaseComms.ReportInfo)info).Serial);
                item.AddSubItem(AppGlobalsModule.GetFriendlyName(info.Type));
                // Day, abbreviated month name, four-digit year and 24-hour time; MMM takes its
                // month names from the current culture.
                item.AddSubItem(info.Created.ToString("dd/MMM/yyyy HH:mm:ss"));
                // The rename, delete and selection handlers read this object back to get Key and
                // FileName.
                item.Tag = info;
                lvwRecords.AddItem(item);
            }
            lvwRecords.Populate();

            // Only setups have a name that can be changed.
            txtName.Visible = SelectedType == RecordType.Setups;
            btnRename.Visible = SelectedType == RecordType.Setups;
            UpdateButtons();
        }

        private void UpdateButtons()
        {
            // Delete needs at least one ticked row, while Rename needs a selected row and a
            // non-empty name.
            btnDelete.Enabled = lvwRecords.CheckedItems.Count > 0;
            btnRename.Enabled = lvwRecords.SelectedItem != null && txtName.Text.Length > 0;
        }

        private void cmbType_SelectedIndexChanged(object sender, EventArgs e)
        {
            PopulateList();
        }

        private void lvwRecords_SelectedItemChanged(object sender, EventArgs e)
        {
            // The cast to SetupInfo is only valid while setups are shown, which is why the kind is
            // checked first.
            if (lvwRecords.SelectedItem != null && SelectedType == RecordType.Setups)
                txtName.Text = ((UserDatabaseComms.SetupInfo)lvwRecords.SelectedItem.Tag).FileName;
            UpdateButtons();
        }

        private void lvwRecords_ItemChecked(object sender, EventArgs e)
        {
            UpdateButtons();
        }

        private void txtName_TextChanged(object sender, EventArgs e)
        {
            UpdateButtons();
        }

        private void btnRename_Click(object sender, EventArgs e)
        {
            // The list is reloaded afterwards so the new name appears; reloading also empties
            // txtName.
            DB.RenameSetup(((UserDatabaseComms.Info)lvwRecords.SelectedItem.Tag).Key, txtName.Text);
            PopulateList();
        }

        /// <summary>
        /// Deletes every ticked record of the shown kind once the user confirms.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            // Any answer other than Yes leaves every record untouched.
            if (AppGlobals.RenrirenMessageBox(this, AppGlobalsModule.LoadStr("DeleteConfirm"), AppGlobalsModule.LoadStr("Confirm"), MessageBoxButtons.YesNo) != DialogResult.Yes)
                return;

            foreach (ListViewExItem item in lvwRecords.CheckedItems)
            {
                int key = ((UserDatabaseComms.Info)item.Tag).Key;
                switch (SelectedType)
                {
                    case RecordType.Setups:
                        DB.DeleteSetup(key);
                        break;
                    case RecordType.Logs:
                        DB.DeleteLog(key);
                        break;
                    case RecordType.Reports:
                        DB.DeleteReport(key);
                        break;
                }
            }
            // The list is reloaded only after the loop, because PopulateList clears the items
            // while CheckedItems is still being walked.
            PopulateList();
        }
    }
}
