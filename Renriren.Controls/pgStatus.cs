/*
 * Shows a device's overall status and a grouped list of its active status bits, refreshed by
 * polling. Init builds the list groups for the connected device type, then status reads run on
 * bgwStatus, started by the 3-second tmrStatus or the refresh button. When a read completes, the
 * overall-status label is coloured and may start the 500 ms flash timer. Each returned StatusData
 * is then turned into text by ProcessStateDataItem and placed in a group by its category. The
 * category-to-group mapping uses group indexes, so it depends on the group order InitList creates
 * for each device type. A separate worker sends the positive-safety clear command and then
 * triggers a fresh read.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Renriren.Device;
using static Renriren.Device.GasmasterEnums;
using static Renriren.Device.Harmony;
using static Renriren.Device.IQ;
using static Renriren.Device.IRxx;

namespace Renriren.Controls
{
    public partial class pgStatus : Page
    {
        /// <summary>
        /// True until the first Init has run. Auto-refresh is switched on only the first time the
        /// page is initialised, so later Inits keep whatever the user chose.
        /// </summary>
        private bool First { get; set; } = true;

        public pgStatus()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Runs each time the page is shown. Groups are rebuilt before the first read is queued,
        /// because the completion handler looks groups up by index and expects them to exist.
        /// </summary>
        public override void Init()
        {
            InitStrings();
            InitList();
            RefreshStatus();
            // On dark themes the refresh icon is inverted so it stays visible against the dark
            // background.
            btnRefresh.Image = AppGlobalsModule.ActiveColourTheme.IsDark ? AppGlobalsModule.InvertImage(My_Project.Resources.ic_refresh_black_18dp) : My_Project.Resources.ic_refresh_black_18dp;
            if (First == true)
            {
                // Setting Checked fires chkAutoRefresh_CheckedChanged, which enables tmrStatus and
                // disables the manual refresh button.
                chkAutoRefresh.Checked = true;
                First = false;
            }
            // The poll timer is started on every Init, whatever the checkbox state.
            tmrStatus.Start();
            // The clear button is shown only for devices that report the clear-positive-safety
            // feature.
            btnClearPS.Visible = Device.SupportsFeature(FeatureType.ClearPosSafety);
        }

        /// <summary>
        /// Stops only the poll timer. Any read already queued on bgwStatus still completes and
        /// updates the page.
        /// </summary>
        public override void Deinit()
        {
            tmrStatus.Stop();
        }

        public override void InitStrings()
        {
            base.InitStrings();
            // Clears the designer placeholder so no text shows until the first read sets the
            // status info.
            lblStatusInfo.Text = "";
        }

        /// <summary>
        /// Rebuilds the detail groups for the current device type. The order of AddGroup calls
        /// defines the group indexes used in bgwStatus_RunWorkerCompleted. For example, with
        /// GasMonitor, IRCCardFaultStates goes to index 2, which is "CardFaults". Device types with
        /// no branch here end up with no groups at all.
        /// </summary>
        protected virtual void InitList()
        {
            lvwDetails.Items.Clear();
            lvwDetails.Columns.Clear();
            lvwDetails.Groups.Clear();
            // XgardIQ uses six groups, and its categories map to indexes 0 to 5 in this order.
            if (Device.Type == DeviceType.XgardIQ)
            {
                lvwDetails.AddGroup("General", true);
                lvwDetails.AddGroup("Log_Event_Status_Aggregated", true);
                lvwDetails.AddGroup("PositiveSafety", true);
                lvwDetails.AddGroup("Main", true);
                lvwDetails.AddGroup("Sensor", true);
                lvwDetails.AddGroup("Display", true);
            }
            else if (Device.Type == DeviceType.XgardIQSensor)
            {
                lvwDetails.AddGroup("General", true);
                lvwDetails.AddGroup("PositiveSafety", true);
            }
            else if (Device.Type == DeviceType.XgardIQDisplay)
            {
                lvwDetails.AddGroup("General", true);
            }
            else if (Device.Type == DeviceType.IREX || Device.Type == DeviceType.IRmax)
            {
                lvwDetails.AddGroup("Device", true);
                lvwDetails.AddGroup("Sensor", true);
            }
            else if (Device.Type == DeviceType.T4 || Device.Type == DeviceType.GasPro)
            {
                lvwDetails.AddGroup("PositiveSafety", true);
                lvwDetails.AddGroup("General", true);
            }
            else if (Device.Type == DeviceType.GasMonitor)
            {
                lvwDetails.AddGroup("Alarms", true);
                lvwDetails.AddGroup("ChannelFaults", true);
                lvwDetails.AddGroup("CardFaults", true);
                lvwDetails.AddGroup("ChannelInhibit", true);
            }
            else if (Device.Type == DeviceType.Tetra)
            {
                lvwDetails.AddGroup("System", true);
                lvwDetails.AddGroup("Channel", true);
            }
            else if (Device.Type == DeviceType.GasmasterII || Device.Type == DeviceType.GasmasterIII)
            {
                lvwDetails.AddGroup("Faults", true);
                lvwDetails.AddGroup("Warnings", true);
                lvwDetails.AddGroup("Alarms", true);
            }
            else if (Device.Type == DeviceType.Tetra3 || Device.Type == DeviceType.Tetra)
            {
                lvwDetails.AddGroup("Status", true);
                lvwDetails.AddGroup("Channel 1", true);
                lvwDetails.AddGroup("Channel 2", true);
                lvwDetails.AddGroup("Channel 3", true);
                lvwDetails.AddGroup("Channel 4", true);
            }

            // The groups were just created and are all empty, so each one gets a "Reading" item
            // until the first read replaces it.
            foreach (ListViewExGroup lg in lvwDetails.Groups)
            {
                if (lg.Items.Count == 0)
                    lvwDetails.AddItem("Reading", lg, null);
            }

            lvwDetails.Populate();
        }

        /// <summary>
        /// The IsBusy guard lets timer ticks, the refresh button and the clear-completion handler
        /// all call this without starting a second read. BackgroundWorker.RunWorkerAsync throws
        /// InvalidOperationException if the worker is still running.
        /// </summary>
        private void RefreshStatus()
        {
            if (!bgwStatus.IsBusy) bgwStatus.RunWorkerAsync();
        }

        private void tmrStatus_Tick(object sender, EventArgs e)
        {
            Console.WriteLine("tmrStatus Tick");
            RefreshStatus();
        }

        /// <summary>
        /// Runs on a thread-pool thread, so it must not touch controls. If GetStatusData throws,
        /// the exception reaches the completion handler as e.Error instead of a result.
        /// </summary>
        private void bgwStatus_DoWork(object sender, DoWorkEventArgs e)
        {
            Console.WriteLine("bgwStatus DoWork");
            e.Result = null;
            e.Result = Device.GetStatusData();
        }

        /// <summary>
        /// Runs on the UI thread after each read. If the device is gone, the read failed, or
        /// nothing was returned, it returns early and the previous display stays as it was.
        /// </summary>
        private void bgwStatus_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            Console.WriteLine("bgwStatus Complete");
            if (Device is null)
                return;
            if (e.Error != null)
                return;
            if (e.Result is null)
                return;
            // The worker result is expected to be a List<StatusData>. Any other type would make
            // this cast throw.
            var status = (List<StatusData>)e.Result;
            // The scroll position is saved before the list is cleared and is restored after
            // Populate, so periodic refreshes do not jump the view back to the top.
            int scrollPosition = lvwDetails.GetScrollPosition();
            AppGlobalsModule.LoadEStr(lblStatusValue, Device.GetOverallStatus());

            // OK and Nag stop the flashing and make sure the label is left visible, because
            // tmrFlash may have stopped it while hidden. Warning and Fault start flashing. Any
            // other status leaves the colour and info text from the previous read.
            if (Device.GetOverallStatus() == Status.OK)
            {
                lblStatusValue.ForeColor = Color.ForestGreen;
                AppGlobalsModule.LoadStr(lblStatusInfo, "STATUS_OK_INFO", "", "");
                tmrFlash.Stop();
                lblStatusValue.Visible = true;
            }
            else if (Device.GetOverallStatus() == Status.Nag)
            {
                lblStatusValue.ForeColor = Color.RoyalBlue;
                AppGlobalsModule.LoadStr(lblStatusInfo, "STATUS_NAG_INFO", "", "");
                tmrFlash.Stop();
                lblStatusValue.Visible = true;
            }
            else if (Device.GetOverallStatus() == Status.Warning)
            {
                lblStatusValue.ForeColor = Color.DarkOrange;
                AppGlobalsModule.LoadStr(lblStatusInfo, "STATUS_WARNING_INFO", "", "");
                tmrFlash.Start();
            }
            else if (Device.GetOverallStatus() == Status.Fault)
            {
                lblStatusValue.ForeColor = Color.Firebrick;
                AppGlobalsModule.LoadStr(lblStatusInfo, "STATUS_FAULT_INFO", "", "");
                tmrFlash.Start();
            }
            // Drawing is suspended while the list is emptied and refilled, so the intermediate
            // empty state is not painted.
            SuspendDrawing();
            lvwDetails.Items.Clear();
            // Group item collections are cleared as well as the main item list, so the placeholder
            // items from InitList are dropped once real data arrives.
            foreach (ListViewExGroup g in lvwDetails.Groups)
                g.Items.Clear();
            // Items are ordered by bit number across all categories. List.Sort is not stable, so
            // items with equal Bit values in different categories may come out in any order.
            status.Sort((x, y) => x.Bit.CompareTo(y.Bit));
            foreach (StatusData state in status)
            {
                string stateString = ProcessStateDataItem(state);
                // Categories that ProcessStateDataItem turns into empty text, such as Log and
                // AlarmStates, produce no list item.
                if (!string.IsNullOrWhiteSpace(stateString))
                {
                    ListViewExGroup g = null;
                    if (state.Category == StatusData.StatusCategory.Log || state.Category == StatusData.StatusCategory.Event || state.Category == StatusData.StatusCategory.Status)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.AggregatedStatus1 || state.Category == StatusData.StatusCategory.AggregatedStatus2)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.IQPositiveSafety)
                        g = lvwDetails.Groups[2];
                    else if (state.Category == StatusData.StatusCategory.MainStatus1 || state.Category == StatusData.StatusCategory.MainStatus2)
                        g = lvwDetails.Groups[3];
                    else if (state.Category == StatusData.StatusCategory.SensorStatus1 || state.Category == StatusData.StatusCategory.SensorStatus2)
                        g = lvwDetails.Groups[4];
                    else if (state.Category == StatusData.StatusCategory.DisplayStatus1 || state.Category == StatusData.StatusCategory.DisplayStatus2)
                    {
                        // Display status goes into the "Display" group (index 5) on XgardIQ and
                        // into "General" (index 0) on XgardIQDisplay. For other device types, g
                        // stays null.
                        if (Device.Type == DeviceType.XgardIQ)
                            g = lvwDetails.Groups[5];
                        else if (Device.Type == DeviceType.XgardIQDisplay)
                            g = lvwDetails.Groups[0];
                    }
                    else if (state.Category == StatusData.StatusCategory.IRHostStatus)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.MetrioSensorStatus || state.Category == StatusData.StatusCategory.MetrioDeviceStatus)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.AlarmStates || state.Category == StatusData.StatusCategory.HarmonySensorStatus || state.Category == StatusData.StatusCategory.DMetrio)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.IRPositiveSafety)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.HarmonyPositiveSafety)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.HarmonyFaultStatusPart1 || state.Category == StatusData.StatusCategory.HarmonyFaultStatusPart2 || state.Category == StatusData.StatusCategory.HarmonyFaultStatusPart3 || state.Category == StatusData.StatusCategory.HarmonyFaultStatusPart4)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.IRCAlarmStates)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.IRCFaultStates)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.IRCCardFaultStates)
                        g = lvwDetails.Groups[2];
                    else if (state.Category == StatusData.StatusCategory.IRCInhibitStates)
                        g = lvwDetails.Groups[3];
                    else if (state.Category == StatusData.StatusCategory.SystemStatus)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.ChannelStatus1 || state.Category == StatusData.StatusCategory.ChannelStatus2 || state.Category == StatusData.StatusCategory.ChannelStatus3 || state.Category == StatusData.StatusCategory.ChannelStatus4 || state.Category == StatusData.StatusCategory.ChannelStatus5 || state.Category == StatusData.StatusCategory.ChannelStatus6 || state.Category == StatusData.StatusCategory.ChannelStatus7 || state.Category == StatusData.StatusCategory.ChannelStatus8 || state.Category == StatusData.StatusCategory.ChannelStatus9 || state.Category == StatusData.StatusCategory.ChannelStatus10 || state.Category == StatusData.StatusCategory.ChannelStatus11 || state.Category == StatusData.StatusCategory.ChannelStatus12)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.GasmasterFaultStatus1 || state.Category == StatusData.StatusCategory.GasmasterFaultStatus2)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.GasmasterWarningStatus1 || state.Category == StatusData.StatusCategory.GasmasterWarningStatus2)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.GasmasterAlarmStatus)
                        g = lvwDetails.Groups[2];
                    else if (state.Category == StatusData.StatusCategory.TetraStatus1)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.TetraStatus2)
                        g = lvwDetails.Groups[0];
                    else if (state.Category == StatusData.StatusCategory.TetraChannelStatus1)
                        g = lvwDetails.Groups[1];
                    else if (state.Category == StatusData.StatusCategory.TetraChannelStatus2)
                        g = lvwDetails.Groups[2];
                    else if (state.Category == StatusData.StatusCategory.TetraChannelStatus3)
                        g = lvwDetails.Groups[3];
                    else if (state.Category == StatusData.StatusCategory.TetraChannelStatus4)
                        g = lvwDetails.Groups[4];
                    // The same index can mean different groups on different devices. Index 1 is
                    // "Log_Event_Status_Aggregated" on XgardIQ but "Warnings" on Gasmaster.
                    lvwDetails.AddItem(stateString, g, null);
                }
            }
            lvwDetails.Populate();
            lvwDetails.SetScrollPosition(scrollPosition);
            ResumeDrawing();
        }

        /// <summary>
        /// Converts one status bit into display text. Several categories map their bit to an enum
        /// value and look up its localised name. Categories with a 2, 3 or 4 suffix shift the bit
        /// by 32, 64 or 96 first, so bit 3 of AggregatedStatus2 becomes value 35 and shows as "35:
        /// …". Any category not handled below keeps the raw "Category Bit" text.
        /// </summary>
        protected virtual string ProcessStateDataItem(StatusData item)
        {
            // Debug
            string s = item.Category.ToString() + " " + item.Bit;
            if (item.Category == StatusData.StatusCategory.Log || item.Category == StatusData.StatusCategory.AlarmStates)
            {
                s = string.Empty;
            }
            else if (item.Category == StatusData.StatusCategory.Event)
            {
                // The bit carries an alarm-state code, not a bit position. Convert.ToUInt16 throws
                // OverflowException if that value is outside 0 to 65535.
                s = AppGlobalsModule.LoadStr("Alarm_1_State") + ": " + AppGlobalsModule.GetAlarmStateString(Convert.ToUInt16(item.Bit));
            }
            else if (item.Category == StatusData.StatusCategory.Status)
            {
                s = AppGlobalsModule.LoadStr("Alarm_2_State") + ": " + AppGlobalsModule.GetAlarmStateString(Convert.ToUInt16(item.Bit));
            }
            else if (item.Category == StatusData.StatusCategory.AggregatedStatus1)
            {
                var e = (AGGREGATED_STATUS)item.Bit;
                s = item.Bit.ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.AggregatedStatus2)
            {
                var e = (AGGREGATED_STATUS)(item.Bit + 32);
                s = (item.Bit + 32).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.DisplayStatus1)
            {
                var e = (DISPLAY_STATUS)item.Bit;
                s = item.Bit.ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.DisplayStatus2)
            {
                var e = (DISPLAY_STATUS)(item.Bit + 32);
                s = (item.Bit + 32).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.MainStatus1)
            {
                var e = (MAIN_STATUS)item.Bit;
                s = item.Bit.ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.MainStatus2)
            {
                var e = (MAIN_STATUS)(item.Bit + 32);
                s = (item.Bit + 32).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.SensorStatus1 || item.Category == StatusData.StatusCategory.HarmonySensorStatus || item.Category == StatusData.StatusCategory.MetrioSensorStatus)
            {
                // Harmony and Metrio sensor statuses share the SENSOR_STATUS enum with the IQ
                // sensor. DMetrio and MetrioDeviceStatus use the shifted second half in the next
                // branch.
                var e = (SENSOR_STATUS)item.Bit;
                s = item.Bit.ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.SensorStatus2 || item.Category == StatusData.StatusCategory.DMetrio || item.Category == StatusData.StatusCategory.MetrioDeviceStatus)
            {
                var e = (SENSOR_STATUS)(item.Bit + 32);
                s = (item.Bit + 32).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.IQPositiveSafety || item.Category == StatusData.StatusCategory.IRPositiveSafety)
                s = AppGlobalsModule.LoadEStr((Renriren.Device.IQ.POSITIVE_SAFETY)item.Bit);
            else if (item.Category == StatusData.StatusCategory.IRHostStatus)
                s = AppGlobalsModule.LoadEStr((HOST_STATUS)item.Bit);
            else if (item.Category == StatusData.StatusCategory.HarmonyPositiveSafety)
                s = AppGlobalsModule.LoadEStr((Renriren.Device.Harmony.POSITIVE_SAFETY)(item.Bit - 1));
            else if (item.Category == StatusData.StatusCategory.HarmonyFaultStatusPart1)
            {
                var e = (FAULT_ID)item.Bit;
                s = item.Bit.ToString() + ": " + AppGlobalsModule.LoadEStr(e);
                // The TEC control faults get a numeric suffix after their name so the five entries
                // can be told apart in the list.
                if (e == FAULT_ID.HW_TEC_CONTROL_1)
                    s += " (1)";
                else if (e == FAULT_ID.HW_TEC_CONTROL_2)
                    s += " (2)";
                else if (e == FAULT_ID.HW_TEC_CONTROL_3)
                    s += " (3)";
                else if (e == FAULT_ID.HW_TEC_CONTROL_4)
                    s += " (4)";
                else if (e == FAULT_ID.HW_TEC_CONTROL_5)
                    s += " (5)";
            }
            else if (item.Category == StatusData.StatusCategory.HarmonyFaultStatusPart2)
            {
                var e = (FAULT_ID)(item.Bit + 32);
                s = (item.Bit + 32).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
                // Each fault kind appears in five versions. The suffix gives the version number,
                // so INVALID_SENSOR_META_3 ends in " (3)".
                if (e == FAULT_ID.INVALID_SENSOR_to_IR_1 || e == FAULT_ID.INVALID_NarrowBandData_NoCompensation_1 || e == FAULT_ID.INVALID_SENSOR_META_1 || e == FAULT_ID.INVALID_LightLevelFault_1)
                    s += " (1)";
                else if (e == FAULT_ID.INVALID_SENSOR_to_IR_2 || e == FAULT_ID.INVALID_NarrowBandData_NoCompensation_2 || e == FAULT_ID.INVALID_SENSOR_META_2 || e == FAULT_ID.INVALID_LightLevelFault_2)
                    s += " (2)";
                else if (e == FAULT_ID.INVALID_SENSOR_to_IR_3 || e == FAULT_ID.INVALID_NarrowBandData_NoCompensation_3 || e == FAULT_ID.INVALID_SENSOR_META_3 || e == FAULT_ID.INVALID_LightLevelFault_3)
                    s += " (3)";
                else if (e == FAULT_ID.INVALID_SENSOR_to_IR_4 || e == FAULT_ID.INVALID_NarrowBandData_NoCompensation_4 || e == FAULT_ID.INVALID_SENSOR_META_4 || e == FAULT_ID.INVALID_LightLevelFault_4)
                    s += " (4)";
                else if (e == FAULT_ID.INVALID_SENSOR_to_IR_5 || e == FAULT_ID.INVALID_NarrowBandData_NoCompensation_5 || e == FAULT_ID.INVALID_SENSOR_META_5 || e == FAULT_ID.INVALID_LightLevelFault_5)
                    s += " (5)";
            }
            else if (item.Category == StatusData.StatusCategory.HarmonyFaultStatusPart3)
            {
                var e = (FAULT_ID)(item.Bit + 64);
                s = (item.Bit + 64).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
                // Unlike part 2, these suffixes number four different faults and do not mark
                // versions of one fault.
                if (e == FAULT_ID.INVALID_SENSOR_TemperatureStatus)
                    s += " (1)";
                else if (e == FAULT_ID.INVALID_MemoryTestFailed)
                    s += " (2)";
                else if (e == FAULT_ID.INVALID_TypeRegister)
                    s += " (3)";
                else if (e == FAULT_ID.INVALID_HardwareFailure)
                    s += " (4)";
            }
            else if (item.Category == StatusData.StatusCategory.HarmonyFaultStatusPart4)
            {
                var e = (FAULT_ID)(item.Bit + 96);
                s = (item.Bit + 96).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.IRCAlarmStates)
                s = "Alarm on channel #" + (item.Bit + 1);
            else if (item.Category == StatusData.StatusCategory.IRCCardFaultStates)
                s = "Card fault on channel #" + (item.Bit + 1);
            else if (item.Category == StatusData.StatusCategory.IRCFaultStates)
                s = "Fault on channel #" + (item.Bit + 1);
            else if (item.Category == StatusData.StatusCategory.IRCInhibitStates)
                s = "Inhibit set on channel #" + (item.Bit + 1);
            else if (item.Category == StatusData.StatusCategory.GasmasterFaultStatus1)
            {
                // The Gasmaster enums are indexed by the raw bit, but the shown number is 1-based.
                // In the second word it continues from 33, so bit 0 of GasmasterFaultStatus2 shows
                // as "33: …".
                var e = (GasmasterFault1)item.Bit;
                s = (item.Bit + 1).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.GasmasterFaultStatus2)
            {
                var e = (GasmasterFault2)item.Bit;
                s = (item.Bit + 33).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.GasmasterWarningStatus1)
            {
                var e = (GasmasterWarning1)item.Bit;
                s = (item.Bit + 1).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.GasmasterWarningStatus2)
            {
                var e = (GasmasterWarning2)item.Bit;
                s = (item.Bit + 33).ToString() + ": " + AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraStatus1)
            {
                // Tetra entries show only the enum name with no number. The channel is shown by
                // the group the item is placed in, because all four channel categories use the
                // same TetraChannelStatus enum.
                var e = (TetraStatus1)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraStatus2)
            {
                var e = (TetraStatus2)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraChannelStatus1)
            {
                var e = (TetraChannelStatus)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraChannelStatus2)
            {
                var e = (TetraChannelStatus)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraChannelStatus3)
            {
                var e = (TetraChannelStatus)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }
            else if (item.Category == StatusData.StatusCategory.TetraChannelStatus4)
            {
                var e = (TetraChannelStatus)item.Bit;
                s = AppGlobalsModule.LoadEStr(e);
            }

            return s;
        }

        /// <summary>
        /// Every 500 ms, toggles the status label while the device reports Warning or Fault. Once
        /// the status is OK or Nag, it leaves the label visible and stops itself.
        /// </summary>
        private void tmrFlash_Tick(object sender, EventArgs e)
        {
            if (Device is null)
                return;
            if (Device.GetOverallStatus() == Status.OK || Device.GetOverallStatus() == Status.Nag)
            {
                lblStatusValue.Visible = true;
                tmrFlash.Stop();
                return;
            }
            else
                lblStatusValue.Visible = !lblStatusValue.Visible;
        }

        /// <summary>
        /// While auto-refresh is on, the manual refresh button is disabled and the poll timer
        /// drives all reads. When it is off, reads happen only on demand.
        /// </summary>
        private void chkAutoRefresh_CheckedChanged(object sender, EventArgs e)
        {
            tmrStatus.Enabled = chkAutoRefresh.Checked;
            btnRefresh.Enabled = !chkAutoRefresh.Checked;
        }

        private void btnRefresh_Click(object sender, EventArgs e)
        {
            RefreshStatus();
        }

        private void btnClearPS_Click(object sender, EventArgs e)
        {
            // The button is disabled right after the worker starts, on the same UI thread, so no
            // second click can reach RunWorkerAsync while the clear is still running.
            bgwClear.RunWorkerAsync();
            btnClearPS.Enabled = false;
        }

        private void bgwClear_DoWork(object sender, DoWorkEventArgs e)
        {
            // Sends the clear command from the background thread, so the UI does not block while
            // the device is contacted.
            Device.SetProcessState(FeatureType.ClearPosSafety, 0x0001);
        }

        private void bgwClear_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
        {
            // Re-enables the button whether or not the command threw, then queues a read so the
            // list shows the state after the clear.
            btnClearPS.Enabled = true;
            RefreshStatus();
        }
    }
}
