/*
 * Builds a configuration report for the active device and stores it in three database tables: a
 * Reports row, ReportConfig_Section rows and ReportConfig_Item rows. Generate resets the shared
 * Key and Sections state, writes the report row and parses its key from the ref string, then
 * dispatches on device type to a builder that fills Sections with sections and their items. After
 * that each section is written with the report key, and each item with the ID its section write
 * returned, so the writes must run in that order. All device data is read from
 * AppGlobalsModule.ActiveDevice, and each builder casts it to its own device class.
 */
using System;
using System.Collections.Generic;
using Renriren.Device;
using ReadWriteObject = Renriren.Device.DatabaseComms.ReadWriteObject;

namespace Renriren.Controls
{
    /// <summary>
    /// Creates a report on the current config of the selected device.
    /// </summary>
    public class ConfigReportGenerator
    {
        /// <summary>
        /// Row ID of the report written by the last Generate call; it is 0 when the database output
        /// could not be parsed as an integer.
        /// </summary>
        protected int Key;
        /// <summary>
        /// Sections in the order the builders add them, which is also the order they are written to
        /// the database.
        /// </summary>
        protected List<ConfigReportSection> Sections = new List<ConfigReportSection>();

        /// <summary>
        /// Creat the Report entry and generate all section/items
        /// </summary>
        /// <returns></returns>
        public int Generate()
        {
            // Clearing both fields lets one instance be reused: a second call neither reuses the
            // old key nor writes the previous report's sections again.
            this.Key = 0;
            this.Sections.Clear();

            List<ReadWriteObject> reportObject = new List<ReadWriteObject>();
            // Enum values are stored as plain integers, because every field in this row is typed
            // as either Int or String.
            reportObject.Add(new ReadWriteObject("ReportType", Convert.ToInt32(ReportHandler.ReportType.CONFIG), ReadWriteObject.FieldType.Int));
            reportObject.Add(new ReadWriteObject("DeviceType", Convert.ToInt32(AppGlobalsModule.ActiveDevice.Type), ReadWriteObject.FieldType.Int));
            // The creation time is stored as the integer that AppGlobals.CalcSecs returns for the
            // local time now.
            reportObject.Add(new ReadWriteObject("Created", AppGlobals.CalcSecs(DateTime.Now), ReadWriteObject.FieldType.Int));
            reportObject.Add(new ReadWriteObject("DeviceSerial", AppGlobalsModule.ActiveDevice.Serial, ReadWriteObject.FieldType.String));
            reportObject.Add(new ReadWriteObject("DeviceFirmware", AppGlobalsModule.ActiveDevice.Version, ReadWriteObject.FieldType.String));

            //report
            string output = Convert.ToString(this.Key);
            // output goes in as "0" and the text left in it afterwards is treated as the new row's
            // ID.
            AppGlobalsModule.ActiveDevice.DBComms.WriteValuesToTable("Reports", reportObject, ref output, true, "ID");
            // If output is not a valid integer, TryParse sets Key to 0, and every section below is
            // then written against report ID 0.
            int.TryParse(output, out this.Key);

            // The device-specific builder only fills Sections; nothing is written to the database
            // until the loop below.
            Generate(AppGlobalsModule.ActiveDevice.Type);

            //write out the sections and their items
            foreach (ConfigReportSection section in this.Sections)
            {
                // A section's row must exist before its items, because the ID returned here is the
                // foreign key written on each of its items.
                int sectionID = section.WriteToDB(this.Key);
                foreach (ConfigReportItem item in section.Items)
                {
                    item.WriteToDB(sectionID);
                }
            }

            // Callers get the same key the sections were linked to, which is 0 if parsing failed.
            return this.Key;
        }

        /// <summary>
        /// Exactly one builder runs for the matching type, tested against ActiveDevice.Type rather
        /// than the argument. A device of any other type adds no sections, so only the bare Reports
        /// row is written.
        /// </summary>
        protected virtual void Generate(DeviceType type)
        {
            if (AppGlobalsModule.ActiveDevice.Type == DeviceType.XgardIQ)
            {
                XGardIQ();
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.T4)
            {
                this.T4();
            }
            else if(AppGlobalsModule.ActiveDevice.Type == DeviceType.GasPro)
            {
                this.GasPro();
            }
            else if (AppGlobalsModule.ActiveDevice.Type == DeviceType.IREX || AppGlobalsModule.ActiveDevice.Type == DeviceType.IRmax)
            {
                IRxx();
            }
        }

        /// <summary>
        /// Create a alarm / auto off run up string
        /// </summary>
        /// <param name="level"></param>
        /// <param name="unit"></param>
        /// <param name="direction"></param>
        /// <param name="dp"></param>
        /// <returns></returns>
        private String MakeAlarmString(float level, string unit, bool direction, int dp = 2)
        {
            // Formats with the "N" specifier, so group separators follow the current culture. For
            // example, level 1234.5, unit "ppm", direction true and dp 2 gives "1,234.50 ppm ↑" in
            // an English culture; direction false gives a down arrow.
            return level.ToString("N" + dp.ToString()) + " " + unit + " " + (direction ? "↑" : "↓");
        }

        /// <summary>
        /// Generate config report for IQ
        /// </summary>
        private void XGardIQ()
        {
            // The cast throws if the active device is not an IQ; the dispatcher only calls this
            // method for the XgardIQ type.
            IQ device = (IQ)AppGlobalsModule.ActiveDevice;
            IQ.IdentificationData identificationData = device.IQIdentification;
            IQ.ConfigurationData configurationData = device.IQConfiguration;
            IQ.LanguageData languageData = device.IQLanguage;

            //sections
            ConfigReportSection sensorSection = new ConfigReportSection("Sensor");
            // These section headers are plain keys, whereas the T4 and GasPro builders pass
            // strings already run through LoadStr.
            ConfigReportSection calSection = new ConfigReportSection("CalibrationBump");
            ConfigReportSection moduleSection = new ConfigReportSection("ModularComponents");
            ConfigReportSection configurationSection = new ConfigReportSection("Configuration");

            //section list
            Sections.Add(sensorSection);
            // List order fixes report order: Sensor, CalibrationBump, ModularComponents,
            // Configuration.
            Sections.Add(calSection);
            Sections.Add(moduleSection);
            Sections.Add(configurationSection);

            // The raw sensor type is cast to the IQ.SENSOR_TECH enum and its member name is
            // appended to a prefix to form a text ID; a value that is not a defined member yields
            // its number instead.
            sensorSection.AddItem("SensorType", "SENSOR_TECH_" + ((IQ.SENSOR_TECH)identificationData.SensorType).ToString(), ConfigReportItem.ItemType.TextID);
            sensorSection.AddItem("GasName", device.GasName, ConfigReportItem.ItemType.Text);
            // "F" uses two decimals by default, so a range of 100 gives "0-100.00 " followed by
            // the unit.
            sensorSection.AddItem("Range", "0-" + identificationData.SensorRange.ToString("F") + " " + device.Unit, ConfigReportItem.ItemType.Text);

            // Dates are stored as the result of their ToString call, tagged with the Date item
            // type.
            calSection.AddItem("LastCalibration", identificationData.LastCalTime.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("LastCalibrationBy", identificationData.LastCalBy, ConfigReportItem.ItemType.Text);
            calSection.AddItem("LastZero", identificationData.LastZeroTime.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("LastZeroBy", identificationData.LastZeroBy, ConfigReportItem.ItemType.Text);

            // Equal calibration and bump times are reported as "not tested since last
            // calibration", with an empty "by" entry, instead of repeating the calibration time.
            if (identificationData.LastCalTime == identificationData.LastBumpTime)
            {
                // This value is a loaded message, but the item keeps the Date type.
                calSection.AddItem("LastBump", AppGlobalsModule.LoadStr("NotTestedSinceLastCal"), ConfigReportItem.ItemType.Date);
                calSection.AddItem("LastBumpBy", "", ConfigReportItem.ItemType.Text);
            }
            else {
                calSection.AddItem("LastBump", identificationData.LastBumpTime.ToString(), ConfigReportItem.ItemType.Date);
                calSection.AddItem("LastBumpBy", identificationData.LastBumpBy, ConfigReportItem.ItemType.Text);
            }
            // The two due dates come from device properties, while the nag date comes from the
            // identification data.
            calSection.AddItem("CalibrationDueDate", device.CalDueDate.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("CalibrationNagDate", identificationData.CalNagDate.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("BumpDueDate", device.BumpDueDate.ToString(), ConfigReportItem.ItemType.Date);

            // Module presence is stored as the text IDs "Fitted" or "NotFitted".
            moduleSection.AddItem("HART", identificationData.ModuleHART ? "Fitted" : "NotFitted", ConfigReportItem.ItemType.TextID);
            moduleSection.AddItem("Relays", identificationData.ModuleRelay ? "Fitted" : "NotFitted", ConfigReportItem.ItemType.TextID);

            // Convert.ToBoolean maps any nonzero polarity to an up arrow and zero to a down arrow;
            // the threshold uses the default two decimals.
            configurationSection.AddItem("AlarmOne", MakeAlarmString(configurationData.Alarm1OnThreshold, device.Unit, Convert.ToBoolean(configurationData.Alarm1Polarity)), ConfigReportItem.ItemType.Text);
            configurationSection.AddItem("AlarmTwo", MakeAlarmString(configurationData.Alarm2OnThreshold, device.Unit, Convert.ToBoolean(configurationData.Alarm2Polarity)), ConfigReportItem.ItemType.Text);
            // The raw mode is cast to AOutType, and the member name is prefixed to form a text ID.
            configurationSection.AddItem("AOutMode", "AOUTTYPE_" + ((AOutType)configurationData.AOutMode).ToString(), ConfigReportItem.ItemType.TextID);
            // With no secondary language loaded, the value is an empty string rather than null.
            configurationSection.AddItem("SecondaryLanguage", languageData != null ? languageData.Name : "", ConfigReportItem.ItemType.Text);

            string sensorChangeAction = "";
            // Values outside 0 to 3 match no case and leave the item value empty.
            switch (configurationData.ActionOnSensorChange)
            {
                case 0:
                    sensorChangeAction = "ChangeSameTypeOnlyWarning";
                    break;
                case 1:
                    sensorChangeAction = "ChangeSameTypeOnly";
                    break;
                case 2:
                    sensorChangeAction = "ChangeAllWarning";
                    break;
                case 3:
                    sensorChangeAction = "ChangeSameElseWarning";
                    break;
            }
            configurationSection.AddItem("ActionOnSensorChange", sensorChangeAction, ConfigReportItem.ItemType.TextID);
        }

        /// <summary>
        /// Generate config report for T4
        /// </summary>
        private void T4()
        {
            // Casts to Harmony; the dispatcher reaches this method only for the T4 type.
            Harmony device = (Harmony)AppGlobalsModule.ActiveDevice;
            short startupAction = device.HarmonyConfiguration.StartupZeroAction;
            string sAction = "";
            // Any startup action other than 0, 1 or 2 leaves sAction empty.
            switch (startupAction) {
                case 0:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_NEVER";
                    break;
                case 1:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_CONFIRM";
                    break;
                case 2:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_ALWAYS";
                    break;
            }
            string bumpStrat = "";
            // The same global bump setting also decides, further down, whether the bump interval
            // is listed.
            switch (device.HarmonyConfiguration.GlobalBumpTestEnable)
            {
                case 0:
                    bumpStrat = "BumpStrategy_Off";
                    break;
                case 1:
                    bumpStrat = "BumpStrategy_OnMenuOff";
                    break;
                case 2:
                    bumpStrat = "BumpStrategy_OnMenuOn";
                    break;
            }
            string confStrat = "";
            // Codes 0 to 5 map to text IDs; any other code gives an empty value.
            switch (device.HarmonyConfiguration.ConfidenceEnable)
            {
                case 0:
                    confStrat = "Off";
                    break;
                case 1:
                    confStrat = "Sounder";
                    break;
                case 2:
                    confStrat = "LED";
                    break;
                case 3:
                    confStrat = "SounderAndLED";
                    break;
                case 4:
                    confStrat = "PositiveSafety";
                    break;
                case 5:
                    confStrat = "SounderAndPositiveSafety";
                    break;
            }

            // Finds the shortest calibration interval among channels with a sensor fitted, capped
            // at 730. For example, fitted channels at 180 and 365 plus an empty channel at 90 give
            // 180; with no fitted channel the result stays 730.
            int calInt = 730;
            foreach (HarmonyChannel chan in device.Channels)
            {
                if (chan.SensorID != 0 && chan.CalInterval < calInt)
                {
                    calInt = chan.CalInterval;
                }
            }

            // Unlike the IQ headers, this header is stored as the loaded string.
            ConfigReportSection configurationSection = new ConfigReportSection(AppGlobalsModule.LoadStr("Configuration"));
            configurationSection.AddItem("StartupAction", sAction, ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("CalibrationInterval", calInt.ToString() + " " + AppGlobalsModule.LoadStr("UnitDays"), ConfigReportItem.ItemType.Text);
            configurationSection.AddItem("LockOnCalDue", (Convert.ToBoolean(device.HarmonyConfiguration.CalDueLockout)) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            // Any positive UserConfigAdjust counts as allowed.
            configurationSection.AddItem("AllowCal", (device.HarmonyConfiguration.UserConfigAdjust > 0) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("BumpStrategy", bumpStrat, ConfigReportItem.ItemType.TextID);
            // The interval is listed only when the bump strategy is not off (code 0).
            if (device.HarmonyConfiguration.GlobalBumpTestEnable > 0)
            {
                configurationSection.AddItem("BumpInterval", device.HarmonyConfiguration.BumpTestIntermittentInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitDays"), ConfigReportItem.ItemType.Text);
            }
            configurationSection.AddItem("LockOnBumpDue", (Convert.ToBoolean(device.HarmonyConfiguration.BumpLock)) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("ConfidenceStrategy", confStrat, ConfigReportItem.ItemType.TextID);
            // The interval is left out for Off (0) and PositiveSafety (4).
            if (device.HarmonyConfiguration.ConfidenceEnable != 0 && device.HarmonyConfiguration.ConfidenceEnable != 4)
            {
                configurationSection.AddItem("ConfidenceInterval", device.HarmonyConfiguration.ConfidenceInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitSeconds"), ConfigReportItem.ItemType.Text);
            }
            Sections.Add(configurationSection);

            // Each channel with a sensor fitted gets its own section, placed after the
            // Configuration section; channels whose SensorID is 0 are skipped.
            foreach (HarmonyChannel chan in device.Channels)
            {
                if(chan.SensorID != 0)
                {
                    // Builds a numeric format from the channel's decimal places; for example,
                    // RequiredDP 1 gives "N1".
                    string decimals = "N" + chan.RequiredDP.ToString();
                    // The unit entry at the channel's index is converted to a string and used as
                    // the resource key, so alarm, TWA and range values all share the localized
                    // unit.
                    string unit = AppGlobalsModule.LoadStr(AppGlobalsModule.ActiveDevice.Unit[(int)chan.Index].ToString());

                    // For example, DisplayName "CO", Range 500, RequiredDP 0 and unit "ppm" give
                    // the header "CO, 0 - 500 ppm".
                    ConfigReportSection secSection = new ConfigReportSection(chan.DisplayName + ", 0 - " + chan.Range.ToString(decimals) + " " + unit);
                    // Alarm types are turned into arrow direction the same way as IQ polarity:
                    // nonzero points up.
                    secSection.AddItem("AlarmOne", MakeAlarmString(chan.Alarm1Level, unit, Convert.ToBoolean(chan.Alarm1Type), chan.RequiredDP), ConfigReportItem.ItemType.Text);
                    secSection.AddItem("AlarmTwo", MakeAlarmString(chan.Alarm2Level, unit, Convert.ToBoolean(chan.Alarm2Type), chan.RequiredDP), ConfigReportItem.ItemType.Text);

                    // Zero STWA and LTWA values are left out of the section rather than shown as
                    // zero.
                    if (chan.STWA != 0)
                    {
                        secSection.AddItem("STWA", chan.STWA.ToString(decimals) + " " + unit, ConfigReportItem.ItemType.Text);
                    }
                    if (chan.LTWA != 0)
                    {
                        secSection.AddItem("LTWA", chan.LTWA.ToString(decimals) + " " + unit, ConfigReportItem.ItemType.Text);
                    }

                    secSection.AddItem("CalibrationDue", chan.CalDueDate.ToString(), ConfigReportItem.ItemType.Date);
                    secSection.AddItem("BumpDue", chan.BumpDueDateTime.ToString(), ConfigReportItem.ItemType.Date);

                    // Only PID bays get a configured-gas line.
                    if(chan.HarmonyBay.SensorType == Harmony.BAYTYPE.PID)
                    {
                        float cFactor = chan.PIDCorrectionFactor;
                        string cFText = "Custom, ";
                        // The lookup needs an exact float key match; for example, a factor of 1.5
                        // that is not in the table is shown as "Custom, 1.50".
                        if (Renriren.Device.T4.CorrectionFactors4P75.ContainsKey(cFactor))
                        {
                            cFText = Renriren.Device.T4.CorrectionFactors4P75[cFactor] + ", ";
                        }
                        secSection.AddItem("ConfiguredGas", cFText + cFactor.ToString("F"), ConfigReportItem.ItemType.Text);
                    }

                    Sections.Add(secSection);
                }
            }

        }

        /// <summary>
        /// Generate  config report for GasPro
        /// </summary>
        private void GasPro()
        {
            // Follows the T4 pattern, with GasPro labels for bump types and the Pumped, bump-fail
            // and per-channel interval and bump items.
            Harmony device = (Harmony)AppGlobalsModule.ActiveDevice;
            short startupAction = device.HarmonyConfiguration.StartupZeroAction;
            string sAction = "";
            // Any startup action outside 0 to 2 leaves sAction empty.
            switch (startupAction)
            {
                case 0:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_NEVER";
                    break;
                case 1:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_CONFIRM";
                    break;
                case 2:
                    sAction = "AUTOZERO_EVENT_AUTOZERO_ALWAYS";
                    break;
            }

            string bumpStrat = "";
            // Code 0 ("None") means bumping is off; bumpEnable below uses the same test.
            switch (device.HarmonyConfiguration.GlobalBumpTestEnable)
            {
                case 0:
                    bumpStrat = "None";
                    break;
                case 1:
                    bumpStrat = "Speedy";
                    break;
                case 2:
                    bumpStrat = "Smart";
                    break;
            }

            string confStrat = "";
            // Only codes 0 to 3 have labels here; any other code gives an empty strategy.
            switch (device.HarmonyConfiguration.ConfidenceEnable)
            {
                case 0:
                    confStrat = "Off";
                    break;
                case 1:
                    confStrat = "Sounder";
                    break;
                case 2:
                    confStrat = "LED";
                    break;
                case 3:
                    confStrat = "SounderAndLED";
                    break;
            }

            int calInt = 730;
            foreach (HarmonyChannel chan in device.Channels)
            {
                if (chan.SensorID != 0 && chan.CalInterval < calInt)
                {
                    calInt = chan.CalInterval;
                }
            }

            // This global flag gates all bump detail items, both in the configuration section and
            // in each channel section.
            bool bumpEnable = device.HarmonyConfiguration.GlobalBumpTestEnable > 0;

            ConfigReportSection configurationSection = new ConfigReportSection(AppGlobalsModule.LoadStr("Configuration"));
            configurationSection.AddItem("Pumped", (device.HarmonyConfiguration.Pumped > 0) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("StartupAction", sAction, ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("LockOnCalDue", (Convert.ToBoolean(device.HarmonyConfiguration.CalDueLockout)) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            configurationSection.AddItem("BumpType", bumpStrat, ConfigReportItem.ItemType.TextID);
            // Bump interval, lock, follow-on calibration and bump-calibration interval are listed
            // only while bumping is enabled.
            if (bumpEnable)
            {
                configurationSection.AddItem("BumpInterval", device.HarmonyConfiguration.BumpTestIntermittentInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitDays"), ConfigReportItem.ItemType.Text);
                configurationSection.AddItem("LockOnBumpFail", (Convert.ToBoolean(device.HarmonyConfiguration.BumpLock)) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
                configurationSection.AddItem("CalOnBumpFail", (Convert.ToBoolean(device.HarmonyConfiguration.GlobalFollowOnCalEnable)) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
                configurationSection.AddItem("BumpCalInterval", device.HarmonyConfiguration.BumpCalInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitDays"), ConfigReportItem.ItemType.Text);
            }
            configurationSection.AddItem("ConfidenceStrategy", confStrat, ConfigReportItem.ItemType.TextID);
            // The interval is left out when confidence is off (0) or when the code is 4.
            if (device.HarmonyConfiguration.ConfidenceEnable != 0 && device.HarmonyConfiguration.ConfidenceEnable != 4)
            {
                configurationSection.AddItem("ConfidenceInterval", device.HarmonyConfiguration.ConfidenceInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitSeconds"), ConfigReportItem.ItemType.Text);
            }
            configurationSection.AddItem("AllowUserConfigAdjust", (device.HarmonyConfiguration.UserConfigAdjust > 0) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
            Sections.Add(configurationSection);

            // Same per-channel rule as T4: only channels with a nonzero SensorID get a section.
            foreach (HarmonyChannel chan in device.Channels)
            {
                if (chan.SensorID != 0)
                {
                    string decimals = "N" + chan.RequiredDP.ToString();
                    string unit = AppGlobalsModule.LoadStr(AppGlobalsModule.ActiveDevice.Unit[(int)chan.Index].ToString());

                    string header = chan.DisplayName + ", 0 - " + chan.Range.ToString(decimals) + " " + unit;
                    // Dual-range IR bays append a fixed second range of 0 to 100 in percent volume
                    // to the header.
                    if (chan.HarmonyBay.SensorType == Harmony.BAYTYPE.IRDUALRANGE)
                    {
                        header += " / 0 - 100 " + AppGlobalsModule.LoadStr("UnitPercentVol");
                    }
                    ConfigReportSection secSection = new ConfigReportSection(header);

                    string bumpGroup = "";
                    // Group codes outside 0 to 2 leave the group value empty.
                    switch (chan.BumpTestGroup)
                    {
                        case 0:
                            bumpGroup = "None";
                            break;
                        case 1:
                            bumpGroup = "Daily";
                            break;
                        case 2:
                            bumpGroup = "Intermittent";
                            break;
                    }

                    // A channel's bump settings take effect only together with the global
                    // bumpEnable flag.
                    bool chanBumpEnabled = chan.BumpTestEnable > 0;

                    secSection.AddItem("AlarmOne", MakeAlarmString(chan.Alarm1Level, unit, Convert.ToBoolean(chan.Alarm1Type), chan.RequiredDP), ConfigReportItem.ItemType.Text);
                    secSection.AddItem("AlarmTwo", MakeAlarmString(chan.Alarm2Level, unit, Convert.ToBoolean(chan.Alarm2Type), chan.RequiredDP), ConfigReportItem.ItemType.Text);

                    if (chan.STWA != 0)
                    {
                        secSection.AddItem("STWA", chan.STWA.ToString(decimals) + " " + unit, ConfigReportItem.ItemType.Text);
                    }
                    if (chan.LTWA != 0)
                    {
                        secSection.AddItem("LTWA", chan.LTWA.ToString(decimals) + " " + unit, ConfigReportItem.ItemType.Text);
                    }

                    secSection.AddItem("CalibrationDue", chan.CalDueDate.ToString(), ConfigReportItem.ItemType.Date);
                    // Bump due date is shown only when bumping is enabled both globally and on
                    // this channel.
                    if (bumpEnable && chanBumpEnabled)
                    {
                        secSection.AddItem("BumpDue", chan.BumpDueDateTime.ToString(), ConfigReportItem.ItemType.Date);
                    }

                    // Unlike T4, each channel lists its own calibration interval instead of a
                    // single shared minimum.
                    secSection.AddItem("CalibrationInterval", chan.CalInterval.ToString() + " " + AppGlobalsModule.LoadStr("UnitDays"), ConfigReportItem.ItemType.Text);
                    // The channel's own bump flag is always reported, even when bumping is
                    // globally off.
                    secSection.AddItem("BumpEnabled", (chan.BumpTestEnable > 0) ? "Yes" : "No", ConfigReportItem.ItemType.TextID);
                    if (bumpEnable && chanBumpEnabled)
                    {
                        // The group is listed under the same double condition as the bump due
                        // date.
                        secSection.AddItem("BumpGroup", bumpGroup, ConfigReportItem.ItemType.TextID);
                    }


                    // GasPro shows only the numeric correction factor with two decimals, with no
                    // gas-name lookup.
                    if (chan.HarmonyBay.SensorType == Harmony.BAYTYPE.PID)
                    {
                        float cFactor = chan.PIDCorrectionFactor;
                        // "F" gives two decimals, so a factor of 0.5 appears as "0.50".
                        secSection.AddItem("CorrectionFactor", cFactor.ToString("F"), ConfigReportItem.ItemType.Text);
                    }


                    // Sections are added in channel order.
                    Sections.Add(secSection);
                }
            }

        }

        /// <summary>
        /// Generate config report for IRxx
        /// </summary>
        private void IRxx()
        {
            // Casts to IRxx; the dispatcher calls this method for both IREX and IRmax.
            IRxx device = (IRxx)AppGlobalsModule.ActiveDevice;
            // The generic Identification and Configuration objects are cast to their IRxx types;
            // these casts throw if the objects are of other types.
            IRxx.IdentificationData identificationData = (IRxx.IdentificationData)device.Identification;
            IRxx.ConfigurationData configurationData = (IRxx.ConfigurationData)device.Configuration;

            //sections
            ConfigReportSection sensorSection = new ConfigReportSection("Sensor");
            ConfigReportSection calSection = new ConfigReportSection("CalibrationBump");
            ConfigReportSection configurationSection = new ConfigReportSection("Configuration");

            //section list
            Sections.Add(sensorSection);
            Sections.Add(configurationSection);
            Sections.Add(calSection);

            //sensor
            sensorSection.AddItem("SensorType", "SENSOR_TECH_" + IQ.SENSOR_TECH.IR.ToString(), ConfigReportItem.ItemType.TextID);
            sensorSection.AddItem("GasName", device.GasName, ConfigReportItem.ItemType.Text);
            sensorSection.AddItem("Range", "0-" + identificationData.SensorRange.ToString("F") + " " + device.Unit, ConfigReportItem.ItemType.Text);

            //config
            configurationSection.AddItem("AlarmOne",  MakeAlarmString(configurationData.Alarm1, device.Unit, true, 2), ConfigReportItem.ItemType.Text);
            configurationSection.AddItem("AlarmTwo", MakeAlarmString(configurationData.Alarm2, device.Unit, true, 2), ConfigReportItem.ItemType.Text);
            // The analogue output text ID comes from the device's AOutUnit value rather than from
            // configuration data.
            configurationSection.AddItem("AOutMode", "AOUTTYPE_" + device.AOutUnit.ToString(), ConfigReportItem.ItemType.TextID);

            //cal
            calSection.AddItem("LastCalibration", identificationData.CalLastTime.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("LastZero", identificationData.ZeroLastTime.ToString(), ConfigReportItem.ItemType.Date);
            calSection.AddItem("CalibrationDueDate", identificationData.CalDueTime.ToString(), ConfigReportItem.ItemType.Date);
        }




    }

    /// <summary>
    /// OOP representation of a report item that can be written to the db
    /// </summary>
    public class ConfigReportItem
    {
        /// <summary>
        /// The data type of the Value
        /// </summary>
        public enum ItemType
        {
            /// <summary>
            /// Stored through Convert.ToInt32, so the default enum values Text = 0, TextID = 1 and
            /// Date = 2 are what the database holds; reordering the members changes stored
            /// meanings.
            /// </summary>
            Text,
            TextID,
            Date
        }

        /// <summary>
        /// Items are only built through ConfigReportSection.AddItem in this code.
        /// </summary>
        public ConfigReportItem(string header, string value, ItemType type)
        {
            this.Header = header;
            this.Value = value;
            this.Type = type;
        }

        /// <summary>
        /// Header is a text key for the item's label.
        /// </summary>
        public string Header { get; set; }
        /// <summary>
        /// Value may be literal text, a text ID or a date string, depending on Type.
        /// </summary>
        public string Value { get; set; }
        public ItemType Type { get; set; }

        /// <summary>
        /// Write this object to db
        /// </summary>
        /// <param name="sectionID"></param>
        public void WriteToDB(int sectionID)
        {
            // Item rows are not referenced by anything else, so the output written back by the
            // call below is never read.
            int COutput = 0;

            List<ReadWriteObject> itemObject = new List<ReadWriteObject>();
            itemObject.Add(new ReadWriteObject("SectionID", sectionID, ReadWriteObject.FieldType.Int));
            itemObject.Add(new ReadWriteObject("HeaderTextID", Header, ReadWriteObject.FieldType.String));
            // The brackets quote these column names, which are also SQL keywords.
            itemObject.Add(new ReadWriteObject("[Value]", Value, ReadWriteObject.FieldType.String));
            itemObject.Add(new ReadWriteObject("[Type]", Convert.ToInt32(Type), ReadWriteObject.FieldType.Int));

            string output = COutput.ToString();
            // Inserts one row linked to its section through SectionID.
            AppGlobalsModule.ActiveDevice.DBComms.WriteValuesToTable("ReportConfig_Item", itemObject, ref output, true, "ID");
        }
    }

    /// <summary>
    /// OOP representation of a report section that can be written to the db.  
    /// A section contains a header and 0-* items.
    /// </summary>
    public class ConfigReportSection
    {
        /// <summary>
        /// A section is written only when Generate's loop reaches it, after the report key is
        /// known.
        /// </summary>
        public ConfigReportSection(string header)
        {
            this.Header = header;
        }

        /// <summary>
        /// Holds either a plain key or an already localized string, depending on which builder
        /// created the section.
        /// </summary>
        public string Header;
        /// <summary>
        /// Items are written in insertion order after the section row; an empty list writes only
        /// the section row.
        /// </summary>
        public List<ConfigReportItem> Items = new List<ConfigReportItem>();

        /// <summary>
        /// Add item to this section
        /// </summary>
        /// <param name="header"></param>
        /// <param name="value"></param>
        /// <param name="type"></param>
        public void AddItem(string header, string value, ConfigReportItem.ItemType type)
        {
            // Creates the item and appends it in one step, so builders never hold items directly.
            ConfigReportItem item = new ConfigReportItem(header, value, type);
            Items.Add(item);
        }

        /// <summary>
        /// Write the section to the db
        /// </summary>
        /// <param name="reportID"></param>
        /// <returns></returns>
        public int WriteToDB(int reportID)
        {
            // Starts at 0, which is also what TryParse leaves when the output is not a number.
            int COutput = 0;

            List<ReadWriteObject> sectObject = new List<ReadWriteObject>();
            sectObject.Add(new ReadWriteObject("ReportID", reportID, ReadWriteObject.FieldType.Int));
            sectObject.Add(new ReadWriteObject("HeaderTextID", Header, ReadWriteObject.FieldType.String));

            string output = COutput.ToString();
            // The text left in output is taken as the new section row's ID.
            AppGlobalsModule.ActiveDevice.DBComms.WriteValuesToTable("ReportConfig_Section", sectObject, ref output, true, "ID");
            // A failed parse sets COutput to 0, so this section's items would be written with
            // SectionID 0.
            int.TryParse(output, out COutput);

            // Generate passes this ID to each item's WriteToDB call.
            return COutput;
        }
    }

}
