/*
 * Shows the logs stored in the active database as a filterable list and hands the chosen log to
 * the owning pgLogging page for parsing. Init reloads the log infos, rebuilds the device and
 * serial choices and the date bounds, then PopulateList clears the list and passes each log to
 * AddItem, which applies the active-device, serial, device-type, log-type and date filters before
 * adding a row. IsInit is set around changes made in code so the change handlers skip their
 * refresh; a handler that changes other controls sets it, changes them, clears it and then
 * repopulates once. Collate nests DATA logs under a shared parent row, and grouping and collating
 * are kept mutually exclusive.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Runtime.CompilerServices;
using Renriren.Device;

namespace Renriren.Controls
{
    public partial class pgLogDatabase
    {
        /// <summary>
        /// Index 0 of cmbType is the no-filter entry; AddItem treats SelectedIndex 0 as no log-type
        /// filter and reads the LogType tag otherwise.
        /// </summary>
        public pgLogDatabase(pgLogging par)
        {
            InitializeComponent();

            Logging = par;
            cmbType.Items.Clear();
            cmbType.Items.Add(AppGlobalsModule.LoadStr("NoFilter"));
            if (AppGlobalsModule.AppSettings is object)
            {
                cmbType.AddItem(AppGlobalsModule.LoadEStr(UserDatabaseComms.LogType.EVENTS), UserDatabaseComms.LogType.EVENTS);
                cmbType.AddItem(AppGlobalsModule.LoadEStr(UserDatabaseComms.LogType.DATA), UserDatabaseComms.LogType.DATA);
            }
            else
            {
                cmbType.AddItem("Data", UserDatabaseComms.LogType.EVENTS);
                cmbType.AddItem("Events", UserDatabaseComms.LogType.DATA);
            }

            // Logs is still null here, so IsInit keeps the selection change from reaching
            // PopulateList, whose loop over Logs would throw.
            IsInit = true;
            cmbType.SelectedIndex = 0;
            IsInit = false;
        }

        /// <summary>
        /// Setting First makes the next Init reset the device list, serial suggestions, columns and
        /// picker values instead of only adding to them.
        /// </summary>
        public void ForceInit()
        {
            First = true;
            Init();
        }

        public override void Init()
        {
            InitStrings();

            IsInit = true;
            // First stays true after any Init that found no logs, so this reset repeats until the
            // database has at least one log.
            if (First)
            {
                cmbDevice.Items.Clear();
                txtSerial.AutoCompleteCustomSource.Clear();
                cmbDevice.Items.Add(AppGlobalsModule.LoadStr("NoFilter"));
                cmbDevice.SelectedIndex = 0;
                txtSerial.Text = "";
                // The active-device filter is offered only when a device is active; unchecking it
                // here keeps AddItem from reading ActiveDevice when it is null.
                chkActive.Enabled = AppGlobalsModule.ActiveDevice is object;
                lblActive.Enabled = AppGlobalsModule.ActiveDevice is object;
                if (AppGlobalsModule.ActiveDevice is null)
                    chkActive.Checked = false;

                // Column order Type, Device, Serial, Date matches the order of sub-items added in
                // AddItem, and index 3 in PopulateList refers to Date.
                lvwReports.Columns.Clear();
                lvwReports.AddColumn(AppGlobalsModule.LoadStr("Type"), 50);
                lvwReports.AddColumn(AppGlobalsModule.LoadStr("Device"), 80);
                lvwReports.AddColumn(AppGlobalsModule.LoadStr("Serial"), 80);
                lvwReports.AddColumn(AppGlobalsModule.LoadStr("Date"), 80);
                // Assigning through the property subscribes to DatabaseUpdated, so later database
                // changes rebuild the list.
                DBComms = AppGlobals.ActiveDatabaseTool;
            }

            // This runs on every Init; device types and serials are added only if missing, so
            // repeated calls add no duplicates. MinDate and MaxDate only widen and are not reset
            // by ForceInit.
            Logs = AppGlobals.ActiveDatabaseTool.GetLogInfos();
            foreach (UserDatabaseComms.LogInfo log in Logs)
            {
                DeviceType logDeviceType = ((UserDatabaseComms.Info)log).Type;
                if (!cmbDevice.ContainsTag((object)logDeviceType, true))
                    cmbDevice.AddItem(AppGlobalsModule.GetFriendlyName(logDeviceType), logDeviceType);
                if (!txtSerial.AutoCompleteCustomSource.Contains(log.Serial))
                    txtSerial.AutoCompleteCustomSource.Add(log.Serial);
                if (log.First < MinDate)
                    MinDate = log.First.Date;
                if (log.First > MaxDate)
                    MaxDate = log.First.Date;
            }

            if (Logs.Count > 0)
            {
                // The picker range is padded by one day each side. Example: logs from day 10 to
                // day 14 give a range of day 9 to day 15, and on a first run From starts at 9 and
                // To at 15, so every log passes the date filter.
                dtpFrom.MinDate = MinDate.AddDays(-1d);
                dtpFrom.MaxDate = MaxDate.AddDays(1d);
                if (First)
                    dtpFrom.Value = dtpFrom.MinDate;
                dtpTo.MinDate = MinDate.AddDays(-1d);
                dtpTo.MaxDate = MaxDate.AddDays(1d);
                if (First)
                    dtpTo.Value = dtpTo.MaxDate;
                dtpFrom.Enabled = true;
                dtpTo.Enabled = true;
            }
            else
            {
                // With no logs the pickers are disabled and PopulateList has nothing to add.
                dtpFrom.Enabled = false;
                dtpTo.Enabled = false;
            }

            // Cleared before PopulateList, which returns at once while IsInit is set.
            IsInit = false;
            PopulateList();
            First = Logs.Count == 0;
        }

        public override void Deinit()
        {
            // Setting null through the property unsubscribes from DatabaseUpdated.
            DBComms = null;
        }

        private void PopulateList()
        {
            if (IsInit)
                return;

            lvwReports.Items.Clear();
            lvwReports.Groups.Clear();
            lvwReports.Populate();
            // UseGroups is set before the items are added so the list follows chkGroup.
            lvwReports.UseGroups = chkGroup.Checked;
            foreach (UserDatabaseComms.LogInfo log in Logs)
                AddItem(log.LogType, ((UserDatabaseComms.Info)log).Type, log.Serial, log.First, log);
            lvwReports.Populate();
            // Marks column 3, Date, as the time-stamp column; AddItem sets each item's TimeStamp
            // to the log's day.
            lvwReports.SetTimeStampIndex(3);
        }

        private void AddItem(UserDatabaseComms.LogType logType, DeviceType type, string serial, DateTime firstLog, object tag)
        {
            // Logs with DeviceType.Unknown are never listed.
            if (type == DeviceType.Unknown)
                return;
            string deviceFilter = null;
            DeviceType? typeFilter = null;
            UserDatabaseComms.LogType? logTypeFilter = null;
            // With chkActive checked, the active device's serial and type replace the text box and
            // device combo, and no log-type filter is applied at all.
            if (chkActive.Checked)
            {
                deviceFilter = AppGlobalsModule.ActiveDevice.Serial;
                typeFilter = AppGlobalsModule.ActiveDevice.Type;
            }
            else
            {
                if (!string.IsNullOrEmpty(txtSerial.Text))
                    deviceFilter = txtSerial.Text;
                if (cmbDevice.SelectedIndex != 0)
                    typeFilter = (DeviceType?)((ComboBox.ComboBoxItem)cmbDevice.SelectedItem).Tag;
                if (cmbType.SelectedIndex != 0)
                    logTypeFilter = (UserDatabaseComms.LogType?)((ComboBox.ComboBoxItem)cmbType.SelectedItem).Tag;
            }

            // Serial matching is a case-insensitive substring test: "ab" matches "XAB12".
            if (deviceFilter != null && !serial.ToLower().Contains(deviceFilter.ToLower()))
                return;
            if (typeFilter.HasValue && type != typeFilter.GetValueOrDefault())
                return;
            if (logTypeFilter.HasValue && logType != logTypeFilter.GetValueOrDefault())
                return;
            // The range runs from the start of From's day to the start of the day after To's.
            // Example: To on day 14 gives a bound of day 15 00:00, so a log at 23:00 on day 14
            // passes.
            if (firstLog < dtpFrom.Value.Date || firstLog > dtpTo.Value.Date.AddDays(1d))
                return;

            var item = new ListViewExItem(lvwReports, null, null);
            item.AddSubItem(AppGlobalsModule.LoadEStr(logType));
            item.AddSubItem(AppGlobalsModule.GetFriendlyName(type));
            item.AddSubItem(serial);
            item.AddSubItem(firstLog.Date.ToString("dd/MMM/yyyy"));
            item.Tag = tag;
            item.TimeStamp = firstLog.Date;
            // Every item gets a group for its serial, created once per serial text, whether or not
            // grouping is shown; this is why chkGroup can switch grouping with Populate alone.
            var group = lvwReports.GetGroupByText(serial);
            if (group is null)
                group = lvwReports.AddGroup(serial, false);
            item.SetGroup(group);
            // Only DATA logs are nested when collating; other log types are added as plain rows.
            if (Collate && logType == UserDatabaseComms.LogType.DATA)
            {
                ListViewExItem parent = null;
                // Linear search for an existing parent row; the first match is used.
                foreach (ListViewExItem other in lvwReports.Items)
                {
                    if (other.SubItems[0].Text == AppGlobalsModule.LoadEStr(logType) && other.SubItems[1].Text == type.ToString() && other.SubItems[2].Text == serial)
                    {
                        parent = other;
                        break;
                    }
                }

                if (parent is null)
                {
                    parent = new ListViewExItem(lvwReports, null, null);
                    parent.AddSubItem(AppGlobalsModule.LoadEStr(logType));
                    parent.AddSubItem(type.ToString());
                    parent.AddSubItem(serial);
                    parent.AddSubItem("");
                    // A null Tag marks this row as a collated parent, which
                    // lvwReports_SelectedItemChanged uses to load all its children together.
                    parent.Tag = null;
                    parent.SetGroup(item.Group);
                    lvwReports.AddItem(parent);
                }

                parent.Children.Add(item);
            }
            else
            {
                lvwReports.AddItem(item);
            }
        }

        private void lvwReports_SelectedItemChanged(object sender, EventArgs e)
        {
            // Children of a parent hold LogInfo tags; a null Tag means the selected row is a
            // collated parent.
            if (lvwReports.SelectedItem is null)
                return;
            bool isFirst = true;
            if (lvwReports.SelectedItem.Tag is null)
            {
                // Suspending and clearing the logging page before parsing lets several logs be
                // merged into one view, resumed after refresh.
                Logging.FullSuspend();
                Logging.Clear();
                var firstInfo = (UserDatabaseComms.LogInfo)lvwReports.SelectedItem.Children.First().Tag;
                if (firstInfo.LogType == UserDatabaseComms.LogType.DATA)
                {
                    foreach (ListViewExItem item in lvwReports.SelectedItem.Children)
                    {
                        var log = (UserDatabaseComms.LogInfo)item.Tag;
                        List<string> raw = AppGlobals.ActiveDatabaseTool.GetLogs(((UserDatabaseComms.Info)log).Key);
                        ushort crc = AppGlobals.ActiveDatabaseTool.GetLogCRC(((UserDatabaseComms.Info)log).Key);
                        string unit = AppGlobals.ActiveDatabaseTool.GetLogUnit(((UserDatabaseComms.Info)log).Key);
                        Logging.ParseRawLogs(((UserDatabaseComms.Info)log).Type, log.Serial, raw, unit, crc, log.LogType, true, isFirst);
                        // Only the first child is parsed with isFirst true; the rest pass false.
                        isFirst = false;
                    }
                }
                else
                {
                    // For a non-DATA parent, all logs for the serial are fetched at once and
                    // parsed as EVENTS with an empty unit and a CRC of 0.
                    List<string> raw = AppGlobals.ActiveDatabaseTool.GetLogsBySerial(firstInfo.Serial);
                    Logging.ParseRawLogs(((UserDatabaseComms.Info)firstInfo).Type, firstInfo.Serial, raw, "", 0, UserDatabaseComms.LogType.EVENTS, true, isFirst);
                }

                Logging.RefreshLog();
                Logging.EventsComplete();
                Logging.FullResume();
            }
            else
            {
                // A single row is parsed on its own with both trailing flags false, without
                // clearing or suspending the logging page.
                var log = (UserDatabaseComms.LogInfo)lvwReports.SelectedItem.Tag;
                List<string> raw = AppGlobals.ActiveDatabaseTool.GetLogs(((UserDatabaseComms.Info)log).Key);
                ushort crc = AppGlobals.ActiveDatabaseTool.GetLogCRC(((UserDatabaseComms.Info)log).Key);
                string unit = AppGlobals.ActiveDatabaseTool.GetLogUnit(((UserDatabaseComms.Info)log).Key);
                Logging.ParseRawLogs(((UserDatabaseComms.Info)log).Type, log.Serial, raw, unit, crc, log.LogType, false, false);
            }
        }

        private void cmbDevice_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            IsInit = true;
            txtSerial.AutoCompleteCustomSource.Clear();
            // Suggestions are narrowed to serials of the chosen device type; choosing the
            // no-filter entry leaves them empty until the next Init adds them back.
            if (cmbDevice.SelectedIndex != 0)
            {
                DeviceType type = (DeviceType)((ComboBox.ComboBoxItem)cmbDevice.SelectedItem).Tag;
                foreach (UserDatabaseComms.LogInfo log in Logs)
                {
                    if (((UserDatabaseComms.Info)log).Type == type && !txtSerial.AutoCompleteCustomSource.Contains(log.Serial))
                        txtSerial.AutoCompleteCustomSource.Add(log.Serial);
                }
            }

            IsInit = false;
            PopulateList();
        }

        private void txtSerial_TextChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            PopulateList();
        }

        private void chkActive_CheckedChanged(object sender, EventArgs e)
        {
            // This handler has no IsInit check. The device combo is reset with IsInit set so its
            // own handler does not rebuild the suggestions or the list, and it stays disabled
            // while the active filter is on.
            IsInit = true;
            cmbDevice.SelectedIndex = 0;
            cmbDevice.Enabled = !chkActive.Checked;
            IsInit = false;
            PopulateList();
        }

        private void dtpFrom_ValueChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            PopulateList();
        }

        private void dtpTo_ValueChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            PopulateList();
        }

        private void DBComms_DatabaseUpdated(object sender, EventArgs e)
        {
            // Rebuilds from the Logs already held; Logs itself is reloaded only by Init.
            PopulateList();
        }

        /// <summary>
        /// Grouping and collating cancel each other. When collating was off, Populate alone is
        /// enough because every item already has its serial group.
        /// </summary>
        private void chkGroup_CheckedChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            // Captured before Collate is cleared below.
            bool wasCollate = Collate;
            IsInit = true;
            lvwReports.UseGroups = chkGroup.Checked;
            if (Collate)
            {
                Collate = false;
                chkCollate.Checked = false;
            }

            IsInit = false;
            if (wasCollate)
                PopulateList();
            else
                lvwReports.Populate();
        }

        /// <summary>
        /// Wired to chkCollate's CheckedChanged. Unchecking chkGroup with IsInit set keeps its
        /// handler from also running, and a full rebuild follows because collating changes which
        /// rows exist.
        /// </summary>
        private void lblCollate_Click(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            IsInit = true;
            Collate = chkCollate.Checked;
            if (chkGroup.Checked)
                chkGroup.Checked = false;
            IsInit = false;
            PopulateList();
        }

        private void cmbType_SelectedIndexChanged(object sender, EventArgs e)
        {
            if (IsInit)
                return;
            PopulateList();
        }

        private pgLogging Logging;
        /// <summary>
        /// Filled by Init and read by PopulateList and the device handler; null until the first
        /// Init.
        /// </summary>
        private List<UserDatabaseComms.Info> Logs;
        /// <summary>
        /// While true, the change handlers and PopulateList return without rebuilding the list.
        /// </summary>
        private bool IsInit;
        private bool Collate;

        [AccessedThroughProperty("DBComms")]
        private DatabaseComms _DBComms;

        /// <summary>
        /// The setter moves the DatabaseUpdated subscription from the old instance to the new one,
        /// so at most one handler stays attached.
        /// </summary>
        private DatabaseComms DBComms
        {
            [DebuggerNonUserCode]
            get
            {
                return _DBComms;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            [DebuggerNonUserCode]
            set
            {
                if (_DBComms is object)
                {
                    _DBComms.DatabaseUpdated -= DBComms_DatabaseUpdated;
                }

                _DBComms = value;
                if (value is object)
                {
                    _DBComms.DatabaseUpdated += DBComms_DatabaseUpdated;
                }
            }
        }

        /// <summary>
        /// Start at the opposite extremes so the first log sets both bounds.
        /// </summary>
        private DateTime MinDate = DateTime.MaxValue;
        private DateTime MaxDate = DateTime.MinValue;
        /// <summary>
        /// True until an Init finds logs; see the check at the end of Init.
        /// </summary>
        private bool First = true;
    }
}
