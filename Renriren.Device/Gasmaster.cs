/*
 * Drives a Gasmaster panel over Modbus: it maps device features to register addresses and moves
 * configuration, calibration, language strings, live readings and the event log between the
 * device, a database and local XML files. The outer class picks the device or the database
 * depending on IsVirtual. It hands most register traffic to the nested data classes built in
 * InitData. GetOverallStatus and GetNotifications only read the cached OperationalData, so
 * GetMainOutput or GetStatusData must run first for them to reflect the device. Multi-register
 * write sequences write 0 to register 602 first and 1 at the end, and usually request ForceNVMSave
 * through SetProcessState before finishing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Data;
using System.ComponentModel;
using System.IO;
namespace Renriren.Device
{
    /// <summary>
    /// Panel subclass whose overrides route the feature calls to fixed register addresses. It
    /// exposes the nested data objects through typed casts of the base Configuration, Operational
    /// and Language members.
    /// </summary>
    public class Gasmaster : Panel
    {
        #region " Properties & Enumerations "
        /// <summary>
        /// Takes only the last dot-separated segment as an integer: "3.0.5" gives 5, and "7" with
        /// no dot gives 7. A non-numeric last segment makes Convert.ToInt32 throw FormatException.
        /// ConfigurationData compares this value with 4 to pick the older GasmasterII register
        /// layout.
        /// </summary>
        public override int VersionValue
        {
            get
            {
                return Convert.ToInt32(this.Version.Split('.').Last());
            }
        }
        /// <summary>
        /// Casts the base Operational object. This works because InitData stores a nested
        /// OperationalData there; any other object assigned to Operational makes this getter throw
        /// InvalidCastException.
        /// </summary>
        public OperationalData GasmasterOperational
        {
            get
            {
                return (OperationalData)this.Operational;
            }
        }
        public ConfigurationData GasmasterConfiguration
        {
            get
            {
                return (ConfigurationData)this.Configuration;
            }
        }
        /// <summary>
        /// The getter returns whatever the setter stored, and the setter always wraps the value.
        /// GetIDData can therefore cast Language to the nested LanguageData without checking.
        /// </summary>
        public override Device.LanguageData Language
        {
            get
            {
                return base.Language;
            }
            set
            {
                // Every assigned value, even one that is already a nested LanguageData, is copied
                // into a new nested LanguageData whose parent is this panel.
                base.Language = new LanguageData(this, value);
            }
        }
        public Device.LanguageData OEMLanguage
        {
            get
            {
                return _OEMLanguage;
            }
            set
            {
                // Wraps like the Language setter, so the OEM set is also a nested LanguageData
                // owned by this panel.
                _OEMLanguage = new LanguageData(this, value);
            }
        }
        private Device.LanguageData _OEMLanguage;

        public override bool AllowDBConfigurations
        {
            get
            {
                return true;
            }
        }
        #endregion
        #region " Initialisation "
        /// <summary>
        /// Creates every data object before any feature call can use them. The ConfigurationData
        /// constructor casts dev to Gasmaster for its CalData, so passing any other device type
        /// throws InvalidCastException at that step.
        /// </summary>
        protected override void InitData(Renriren.Device.Device dev)
        {
            this.Configuration = new ConfigurationData(dev);
            this.Operational = new OperationalData(dev);
            this.Logging = new LoggingData(dev);
            // Goes through the Language setter, so the stored object is a second LanguageData
            // wrapping the one created here, with this panel as parent.
            this.Language = new LanguageData(dev);
            this.OEMLanguage = new LanguageData(dev);
        }
        protected override GasDatabaseComms InitGasDB()
        {
            // The gas database helper is built for this panel's Type on the shared DBComms
            // factory. GetLanguageName later casts GasDBComms back to GasmasterDatabaseComms.
            return new GasmasterDatabaseComms(this.Type, DBComms.DBFactory, null);
        }
        #endregion
        #region " Get-Data features "
        /// <summary>
        /// A virtual panel defers to the base identity load. A real one reads the full
        /// configuration from the device and returns false only if that read fails.
        /// </summary>
        public override bool GetIDData()
        {
            if (this.IsVirtual)
            {
                base.GetIDData();
            }
            else
            {
                if (!this.GasmasterConfiguration.ReadFromDevice())
                    return false;
                ((LanguageData)this.Language).GetLanguageName();
            }
            return true;
        }
        /// <summary>
        /// Both branches fill the same OperationalData: a virtual panel from the database, a real
        /// one from registers 500 onward and 622 onward.
        /// </summary>
        public override bool GetMainOutput()
        {
            bool success = false;
            if (this.IsVirtual)
            {
                success = this.GasmasterOperational.ReadFromDatabase();
            }
            else
            {
                success = this.GasmasterOperational.ReadFromDevice();
            }
            return success;
        }
        /// <summary>
        /// Adds the two analogue-output features on top of whatever the base class supports. These
        /// are the two features that SetProcessState and SetProcessValue handle on the per-channel
        /// register block.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.AOutCal:
                case FeatureType.InhibitAOut:
                    return true;
                default:
                    return base.SupportsFeature(feature);
            }
        }
        public override DateTime GetDateTime()
        {
            // Returns the PC's local clock, not a time read from the device.
            return DateTime.Now;
        }
        /// <summary>
        /// Reports success without writing any register. The null default for dt only sets the
        /// local variable.
        /// </summary>
        public override bool SetDateTime(DateTime? dt = null)
        {
            if (dt == null)
                dt = AppGlobals.BaseDate;
            return true;
        }
        #endregion
        #region " Process Value features "
        /// <summary>
        /// Panel-wide states each use one Int16 register: ButtonPush writes to 600 and ForceNVMSave
        /// to 601. For example, ForceNVMSave with state 1 writes 1 to register 601. The
        /// configuration writes send 1 and the language write sends 4.
        /// </summary>
        public override bool SetProcessState(FeatureType type, ushort state)
        {
            switch (type)
            {
                case FeatureType.ButtonPush:
                    return this.Write(600, (int)state, ModbusComms.IntegerType.Int16);
                case FeatureType.ForceNVMSave:
                    return this.Write(601, (int)state, ModbusComms.IntegerType.Int16);
                default:
                    return base.SetProcessState(type, state);
            }
        }
        public override bool SetProcessState(FeatureType type, ushort state, ushort channel)
        {
            // Each 1-based channel owns a block of ten registers starting at 540. Channel 1 starts
            // at 540 and channel 3 at 540 + 2*10 = 560, so FieldCal on channel 3 writes register
            // 563.
            int add = 540 + ((channel - 1) * 10);
            switch (type)
            {
                case FeatureType.InhibitAOut:
                    return this.Write(add, (int)state, ModbusComms.IntegerType.Int16);
                case FeatureType.FieldZero:
                    return this.Write(add + 1, (int)state, ModbusComms.IntegerType.Int16);
                case FeatureType.FieldCal:
                    return this.Write(add + 3, (int)state, ModbusComms.IntegerType.Int16);
                case FeatureType.AOutCal:
                    return this.Write(add + 4, (int)state, ModbusComms.IntegerType.Int16);
                default:
                    return base.SetProcessState(type, state, channel);
            }
        }
        /// <summary>
        /// Reads the same per-channel registers that SetProcessState writes. It returns 255 when
        /// the Modbus read fails, so callers cannot tell a failed read from a register that holds
        /// 255.
        /// </summary>
        public override ushort GetProcessState(FeatureType type, ushort channel)
        {
            int add = 540 + ((channel - 1) * 10);
            switch (type)
            {
                case FeatureType.InhibitAOut:
                    if (!this.Read(add, 1))
                        return 255;
                    // The register is decoded as signed Int16 and then cast to ushort, so a stored
                    // -1 comes back as 65535.
                    return (ushort)AppGlobals.Int16FromBytes(this.MBComms.ResultBytes, 0);
                case FeatureType.FieldZero:
                    if (!this.Read(add + 1, 1))
                        return 255;
                    return (ushort)AppGlobals.Int16FromBytes(this.MBComms.ResultBytes, 0);
                case FeatureType.FieldCal:
                    if (!this.Read(add + 3, 1))
                        return 255;
                    return (ushort)AppGlobals.Int16FromBytes(this.MBComms.ResultBytes, 0);
                case FeatureType.AOutCal:
                    if (!this.Read(add + 4, 1))
                        return 255;
                    return (ushort)AppGlobals.Int16FromBytes(this.MBComms.ResultBytes, 0);
                default:
                    return base.GetProcessState(type, channel);
            }
        }
        /// <summary>
        /// The float values sit between the state registers: offset 2 holds the FieldCal value and
        /// offset 5 holds the AOutCal value. On channel 1 they go to 542 and 545. Convert.ToSingle
        /// turns a null val into 0.
        /// </summary>
        public override bool SetProcessValue(FeatureType type, object val, ushort channel)
        {
            int add = 540 + ((channel - 1) * 10);
            switch (type)
            {
                case FeatureType.FieldCal:
                    return this.Write(add + 2, Convert.ToSingle(val));
                case FeatureType.AOutCal:
                    return this.Write(add + 5, Convert.ToSingle(val));
                default:
                    return base.SetProcessValue(type, val, channel);
            }
        }
        #endregion
        #region " Status features "
        /// <summary>
        /// Uses only the fault and warning words cached by the last operational read; no device
        /// traffic happens here. Any nonzero fault word wins over any warning, so a panel with both
        /// reports Fault.
        /// </summary>
        public override Status GetOverallStatus()
        {
            Status os = Status.OK;
            if (this.GasmasterOperational.Fault1 > 0 || this.GasmasterOperational.Fault2 > 0)
                os = Status.Fault;
            else if (this.GasmasterOperational.Warning1 > 0 || this.GasmasterOperational.Warning2 > 0)
                os = Status.Warning;
            else
            {
                // Status is OK
            }
            return os;
        }
        /// <summary>
        /// Refreshes the operational data from the device and expands it into status entries. A
        /// virtual panel or a failed read both give an empty list, the same result as a healthy
        /// panel.
        /// </summary>
        public override List<StatusData> GetStatusData()
        {
            List<StatusData> sl = new List<StatusData>();
            if (this.IsVirtual)
            {
                return sl;
            }
            else
            {
                if (!this.GasmasterOperational.ReadFromDevice())
                    return sl;
                // Each of the four 32-bit words is handed with its own category to
                // ProcessStateBitData, which adds the entries to sl by reference.
                this.ProcessStateBitData(ref sl, this.GasmasterOperational.Fault1, StatusData.StatusCategory.Gasmaster_SystemFault1);
                this.ProcessStateBitData(ref sl, this.GasmasterOperational.Fault2, StatusData.StatusCategory.Gasmaster_SystemFault2);
                this.ProcessStateBitData(ref sl, this.GasmasterOperational.Warning1, StatusData.StatusCategory.Gasmaster_SystemWarning1);
                this.ProcessStateBitData(ref sl, this.GasmasterOperational.Warning2, StatusData.StatusCategory.Gasmaster_SystemWarning2);
                // Channels are indexed 0 to 3. Alarm1 entries use the index itself and Alarm2
                // entries add 4, so an Alarm2 on the third channel (i = 2) is reported as 6.
                for (int i = 0; i <= 3; i++)
                {
                    if (this.GasmasterOperational.ChannelStatus[i] == GasmasterEnums.GasmasterChannelStatus.Alarm1)
                        sl.Add(new StatusData(i, StatusData.StatusCategory.Gasmaster_Alarm));
                    if (this.GasmasterOperational.ChannelStatus[i] == GasmasterEnums.GasmasterChannelStatus.Alarm2)
                        sl.Add(new StatusData(i + 4, StatusData.StatusCategory.Gasmaster_Alarm));
                }
                return sl;
            }
        }
        /// <summary>
        /// Adds to the base notifications using cached data only. GetOverallStatus supplies at most
        /// one fault or warning entry, and the loop supplies at most one alarm entry.
        /// </summary>
        public override List<NotificationData> GetNotifications()
        {
            List<NotificationData> nl = base.GetNotifications();
            switch (this.GetOverallStatus())
            {
                case Status.Fault:
                    nl.Add(new NotificationData(this, NotificationType.InFault, (int)NotificationListType.AlarmNotification));
                    break;
                case Status.Warning:
                    nl.Add(new NotificationData(this, NotificationType.InWarning, (int)NotificationListType.WarningNotification));
                    break;
            }
            // The break stops at the first alarmed channel, so one InAlarm notification stands for
            // any number of channels in alarm.
            for (int i = 0; i <= 3; i++)
            {
                if (this.GasmasterOperational.ChannelStatus[i] == GasmasterEnums.GasmasterChannelStatus.Alarm1 ||
                    this.GasmasterOperational.ChannelStatus[i] == GasmasterEnums.GasmasterChannelStatus.Alarm2)
                {
                    nl.Add(new NotificationData(this, NotificationType.InAlarm, (int)NotificationListType.AlarmNotification));
                    break;
                }
            }
            return nl;
        }
        #endregion
        #region " Subclasses "
        /// <summary>
        /// Holds four calibration floats per channel and moves them between a local settings file
        /// and registers 119 + 100*ch. The nested CalData constructor ties it to the panel that
        /// does the Modbus traffic.
        /// </summary>
        public class CalData : XmlDocument
        {
            #region " XML Configuration "
            protected override string FileName { get; set; }
            protected override string Directory { get; set; }
            protected override string Extension { get; set; } = "gms";
            protected override bool Permissions { get; set; } = false;
            protected override string Root { get; set; } = "GasmasterCal";
            #endregion
            /// <summary>
            /// Panel used for every register read and write; it is set once by the constructor.
            /// </summary>
            public Gasmaster Gasmaster;
            /// <summary>
            /// The four arrays are indexed 0 to 3 for channels 1 to 4. File keys and register
            /// blocks both follow that order.
            /// </summary>
            public float[] InputZero = new float[4];
            public float[] InputScale = new float[4];
            public float[] OutputZero = new float[4];
            public float[] OutputScale = new float[4];
            public CalData(Gasmaster gm)
            {
                this.Gasmaster = gm;
            }
            /// <summary>
            /// Reads calibration data from local file
            /// </summary>
            /// <para>The file containing the cal data</para>
            /// <returns>True if reading calibration data is successful</returns>
            public bool FromFile(string filePath)
            {
                // The file path is split into Directory and a FileName without the extension
                // before any GetSetting call, so the settings come from that file.
                FileInfo fi = new FileInfo(filePath);
                this.Directory = fi.DirectoryName;
                // Replace drops ".gms" wherever it appears in the name: "site.gms" becomes "site",
                // and "a.gms.gms" becomes "a".
                this.FileName = fi.Name.Replace(".gms", "");
                for (int ch = 0; ch <= 3; ch++)
                {
                    // Keys are Value1 to Value4 under each section. A missing key falls back to
                    // "0.0", and Convert.ToSingle parses with the current culture.
                    this.InputZero[ch] = Convert.ToSingle(this.GetSetting("InputZero", "Value" + (ch + 1), "0.0"));
                    this.InputScale[ch] = Convert.ToSingle(this.GetSetting("InputScale", "Value" + (ch + 1), "0.0"));
                    this.OutputZero[ch] = Convert.ToSingle(this.GetSetting("OutputZero", "Value" + (ch + 1), "0.0"));
                    this.OutputScale[ch] = Convert.ToSingle(this.GetSetting("OutputScale", "Value" + (ch + 1), "0.0"));
                }
                // Returns true whatever GetSetting found, so a missing file shows up only as zero
                // values.
                return true;
            }
            /// <summary>
            /// Writes calibration data to local file
            /// </summary>
            /// <para>The file to write calibration data to</para>
            /// <returns>True if writing calibration data is successful</returns>
            public bool ToFile(string filePath)
            {
                // Points the base document at the target path in the same way as FromFile, so a
                // file written here can be read back with FromFile.
                FileInfo fi = new FileInfo(filePath);
                this.Directory = fi.DirectoryName;
                this.FileName = fi.Name.Replace(".gms", "");
                for (int ch = 0; ch <= 3; ch++)
                {
                    // float.ToString uses the current culture, which matches the culture-dependent
                    // parsing in FromFile on the same machine.
                    this.SaveSetting("InputZero", "Value" + (ch + 1), this.InputZero[ch].ToString());
                    this.SaveSetting("InputScale", "Value" + (ch + 1), this.InputScale[ch].ToString());
                    this.SaveSetting("OutputZero", "Value" + (ch + 1), this.OutputZero[ch].ToString());
                    this.SaveSetting("OutputScale", "Value" + (ch + 1), this.OutputScale[ch].ToString());
                }
                return true;
            }
            /// <summary>
            /// Writes all four channel blocks between the 0 and 1 writes to register 602, then
            /// requests ForceNVMSave with state 1. It returns false at the first failed step.
            /// </summary>
            public bool WriteToDevice()
            {
                // One 16-byte buffer (four floats, eight registers) is reused for every channel;
                // each pass overwrites all four slots.
                byte[] calb = new byte[16];
                int add = 0;
                if (!this.Gasmaster.Write(602, 0, ModbusComms.IntegerType.Int16))
                    return false;
                for (int ch = 0; ch <= 3; ch++)
                {
                    // Channel blocks start at 119, 219, 319 and 419.
                    add = 119 + (100 * ch);
                    AppGlobals.AddFloatToArray(ref calb, 0, this.InputZero[ch], false);
                    AppGlobals.AddFloatToArray(ref calb, 4, this.InputScale[ch], false);
                    AppGlobals.AddFloatToArray(ref calb, 8, this.OutputZero[ch], false);
                    AppGlobals.AddFloatToArray(ref calb, 12, this.OutputScale[ch], false);
                    if (!this.Gasmaster.Write(add, calb))
                    {
                        // Register 602 is set back to 1 before giving up on a channel, and the
                        // result of that write is not checked. Channels written before the failure
                        // stay written.
                        this.Gasmaster.Write(602, 1, ModbusComms.IntegerType.Int16);
                        return false;
                    }
                }
                // Here register 602 returns to 1 before the NVM save;
                // ConfigurationData.WriteToDevice does the save first.
                if (!this.Gasmaster.Write(602, 1, ModbusComms.IntegerType.Int16))
                    return false;
                if (!this.Gasmaster.SetProcessState(FeatureType.ForceNVMSave, 1))
                    return false;
                return true;
            }
            /// <summary>
            /// Reads the four channel blocks in order. If a read fails, the channels already read
            /// keep their new values and the rest keep their old ones.
            /// </summary>
            public bool ReadFromDevice()
            {
                byte[] calb = null;
                int add = 0;
                for (int ch = 0; ch <= 3; ch++)
                {
                    add = 119 + (100 * ch);
                    // Calibration data uses 4 Single register (8 Modbus registers)
                    if (!this.Gasmaster.Read(add, 8))
                        return false;
                    // The bytes are taken from ResultBytes right after each Read and decoded at 0,
                    // 4, 8 and 12 to mirror the write layout.
                    calb = this.Gasmaster.MBComms.ResultBytes;
                    this.InputZero[ch] = AppGlobals.FloatFromBytes(calb, 0);
                    this.InputScale[ch] = AppGlobals.FloatFromBytes(calb, 4);
                    this.OutputZero[ch] = AppGlobals.FloatFromBytes(calb, 8);
                    this.OutputScale[ch] = AppGlobals.FloatFromBytes(calb, 12);
                }
                return true;
            }
        }
        /// <summary>
        /// Downloads the device event log block by block, keeps the events in Events, and stores
        /// them in the Logs and LogData tables under DBKey. A BackgroundWorker, when set, gets
        /// per-event and per-block progress.
        /// </summary>
        public class LoggingData : DeviceDataObject
        {
            /// <summary>
            /// Key of the Logs row for the current download. CreateNewLogEntry replaces it with the
            /// key the database returns, and FlushLogs uses it for every LogData row.
            /// </summary>
            public int DBKey { get; set; }
        
            /// <summary>
            /// Tested only after a whole block is processed, and cleared at the start of
            /// ReadFromDevice. Setting it therefore has an effect only while a read is running,
            /// such as from another thread.
            /// </summary>
            public bool ReadCancelFlag { get; set; }
            /// <summary>
            /// Kept after the threaded call returns, so a later direct ReadFromDevice still reports
            /// to the same worker.
            /// </summary>
            private BackgroundWorker Thread = null;
            public List<GasmasterEvent> Events = new List<GasmasterEvent>();
            
            public LoggingData(Renriren.Device.Device par)
                : base(par)
            {
            }
            
            /// <summary>
            /// Stores the worker and runs the normal read on the caller's thread, which is the
            /// worker's thread when called from its DoWork.
            /// </summary>
            public override bool ReadFromDeviceThread(BackgroundWorker bgw)
            {
                this.Thread = bgw;
                return ReadFromDevice();
            }
            
            /// <summary>
            /// Refreshes UpTime, turns device-relative timestamps into clock times, and requests
            /// blocks until the terminator event or a cancel. It then writes everything to the
            /// database. A Modbus failure returns false without any database write and leaves the
            /// partial Events list in place.
            /// </summary>
            public override bool ReadFromDevice()
            {
                Gasmaster gm = (Gasmaster)this.Parent;
                bool isInitial = true;
                bool isEof = false;
                ReadCancelFlag = false;
                this.Events.Clear();
                // The result of this refresh is not checked. If it fails, UpTime keeps its
                // previous value and baseTime is computed from that.
                gm.Operational.ReadFromDevice();
                // Worked example: with UpTime 7200, baseTime is two hours before now, and each
                // event's time is placed against that moment.
                DateTime baseTime = System.DateTime.Now.AddSeconds(-(long)gm.GasmasterOperational.UpTime); // Needed to convert uptime-style timestamps to actual timestamps

                // Register 700 gets 1 for the first block and 2 for every later block, so the
                // first request differs from the follow-ups.
                do
                {
                    // Request next block of data
                    if (!this.Write(700, isInitial ? 1 : 2, ModbusComms.IntegerType.Int16))
                        return false;
                    // Read next batch of log data
                    if (!this.Read(702, 50))
                        return false;
                    // Interpret the block of data requested
                    byte[] data = this.MBComms.ResultBytes;
                    // Fifty registers give 100 bytes, split into ten 10-byte packets at offsets 0,
                    // 10, ..., 90.
                    for (int i = 0; i <= 99; i += 10)
                    {
                        byte[] packet = AppGlobals.CropArray(data, i, 10);
                        GasmasterEvent e = new GasmasterEvent(packet, baseTime);
                        if (e.EventID == GasmasterEnums.GasmasterEventID.EOL) // The terminator
                        {
                            isEof = true;
                            break;
                        }
                        else
                        {
                            // Only non-terminator events are kept; the break above also skips the
                            // progress report for the terminator itself.
                            this.Events.Add(e);
                        }
                        // Return an event
                        if (this.Thread != null)
                            this.Thread.ReportProgress(0, e);
                    }
                    // Progress 1 with no payload marks the end of each block, after its events
                    // have been reported with progress 0.
                    if (this.Thread != null)
                        this.Thread.ReportProgress(1);
                    isInitial = false;
                } while (!(isEof || this.ReadCancelFlag));
                // Also runs after a cancel, so the events read so far are stored as a complete
                // log.
                return FlushLogs();
            }
            
            /// <summary>
            /// First inserts a new Logs row to get DBKey, then writes one LogData row per event,
            /// then updates that Logs row with a CRC over all event strings and the first event's
            /// time. Only the final update decides the return value.
            /// </summary>
            private bool FlushLogs()
            {
                bool ret = false;
                StringBuilder sb = new StringBuilder();
                List<string> logStrings = new List<string>();
                foreach (GasmasterEvent e in Events)
                {
                    logStrings.Add(e.GetDBString());
                }
                // Must run before the LogData rows are built, because each row takes LogKey from
                // the DBKey it sets.
                CreateNewLogEntry();
                List<List<DatabaseComms.ReadWriteObject>> l = new List<List<DatabaseComms.ReadWriteObject>>();
                
                // Add each log to the list of log values
                foreach (string s in logStrings)
                {
                    List<DatabaseComms.ReadWriteObject> l2 = new List<DatabaseComms.ReadWriteObject>();
                    l2.Add(new DatabaseComms.ReadWriteObject("LogKey", this.DBKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));
                    l2.Add(new DatabaseComms.ReadWriteObject("Raw", s, DatabaseComms.ReadWriteObject.FieldType.StringType));
                    // The same strings in the same order feed both the LogData rows and the CRC
                    // input, so Verify covers exactly the stored Raw values.
                    sb.Append(s);
                    l.Add(l2);
                }

                // Write log to the database
                this.DBComms.WriteMultiValuesToTable("LogData", l);

                // Create the entry to the Logs table
                byte[] b = Encoding.ASCII.GetBytes(sb.ToString());
                List<DatabaseComms.ReadWriteObject> rows = new List<DatabaseComms.ReadWriteObject>();
                // The CRC is taken over the ASCII bytes of the concatenated strings. With no
                // events it covers an empty array.
                rows.Add(new DatabaseComms.ReadWriteObject("Verify", AppGlobals.GetCRC(b), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                // FirstLog is only stored when at least one event was read before the terminator.
                if (this.Events.Count > 0)
                    rows.Add(new DatabaseComms.ReadWriteObject("FirstLog", AppGlobals.CalcSecs(this.Events.First().CorrectedTime), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                // The update targets the row by its ID, passing insert as false. The key read back
                // from target is stored again in DBKey.
                string target = this.DBKey.ToString();
                ret = this.DBComms.WriteValuesToTable("Logs", rows, ref target, false, "ID") == DatabaseComms.DatabaseResult.Success;
                this.DBKey = Convert.ToInt32(target);
                return ret;
            }
            
            /// <summary>
            /// Inserts the header row for a download: device type as a number, serial, an empty
            /// unit, the retrieve time in CalcSecs seconds and Type 0. DBKey is then taken from the
            /// key the insert returns through target.
            /// </summary>
            private bool CreateNewLogEntry()
            {
                bool ret = false;
                List<DatabaseComms.ReadWriteObject> rows = new List<DatabaseComms.ReadWriteObject>();
                rows.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(this.Parent.Type), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                rows.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", this.Parent.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
                rows.Add(new DatabaseComms.ReadWriteObject("DeviceUnit", "", DatabaseComms.ReadWriteObject.FieldType.StringType));
                rows.Add(new DatabaseComms.ReadWriteObject("RetrieveTime", AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                rows.Add(new DatabaseComms.ReadWriteObject("[Type]", 0, DatabaseComms.ReadWriteObject.FieldType.NumberType));
                // The current DBKey goes in as target and comes back replaced. Convert.ToInt32
                // throws if the returned text is not numeric.
                string target = this.DBKey.ToString();
                this.DBComms.WriteValuesToTable("Logs", rows, ref target, true, "ID");
                DBKey = Convert.ToInt32(target);
                return ret;
            }
            
            /// <summary>
            /// Wraps a single GasmasterEvent so that it can travel as EventArgs.
            /// </summary>
            public class LogUpdatedEventArgs : EventArgs
            {
                public GasmasterEvent LogEvent;

                public LogUpdatedEventArgs(GasmasterEvent evt)
                {
                    this.LogEvent = evt;
                }
            }
        }
        /// <summary>
        /// Language strings for the panel: it finds the installed language name from a device
        /// identifier string and writes every translation into the device.
        /// </summary>
        public class LanguageData : Device.LanguageData
        {
            public LanguageData()
            {
            }
            
            public LanguageData(Renriren.Device.Device dev) : base(dev)
            {
            }
            
            public LanguageData(Renriren.Device.Device par, Device.LanguageData lang) : base(par, lang)
            {
            }
            #region " Thread-Used Methods "
            /// <summary>
            /// Any exception while looking up the name, including the cast of GasDBComms, leaves
            /// Name empty instead of propagating.
            /// </summary>
            public void GetLanguageName()
            {
                // A Modbus failure gives an empty string, which is still passed to the lookup.
                string us = this.GetUniqueString();
                try
                {
                    this.Name = ((GasmasterDatabaseComms)this.Parent.GasDBComms).UniqueStringToLanguageName(us);
                }
                catch (Exception)
                {
                    this.Name = "";
                }
            }
            /// <summary>
            /// Writes 6 to register 800, then reads 16 registers (32 bytes) from 803 as text. This
            /// is the same register pair WriteToDevice uses for each string.
            /// </summary>
            private string GetUniqueString()
            {
                string ret = "";
                if (!this.Write(800, 6, ModbusComms.IntegerType.Int16))
                    return "";
                if (!this.Read(803, 16))
                    return "";
                ret = AppGlobals.StringFromBytes(this.MBComms.ResultBytes, 0, 32);
                return ret;
            }
            #endregion
            /// <summary>
            /// Writes every string in Strings, whatever sections holds. It writes 0 to register 602
            /// first, then sends the strings, then 1 to register 53, ForceNVMSave with state 4, and
            /// finally 1 to register 602. Any failure returns false at once, before register 602 is
            /// set back to 1.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                // Convert the language strings into a dictionary for easy usage
                Dictionary<int, LanguageString> stringCatalogue = this.Strings.ToDictionary(x => x.ID);
                if (!this.Write(602, 0, ModbusComms.IntegerType.Int16))
                    return false;
                else
                {
                    // Write each string (translated or non-translated)
                    foreach (KeyValuePair<int, LanguageString> ls in stringCatalogue)
                    {
                        // Each string's ID goes to register 800 before its text goes to 803.
                        if (!this.Write(800, ls.Key, ModbusComms.IntegerType.Int16))
                            return false;
                        else
                        {
                            byte[] langb = new byte[32]; // 16 registers
                            string val = ls.Value.Translation;
                            // Text is cut to 32 characters to fit 16 registers: a 40-character
                            // translation keeps its first 32.
                            if (val.Length > 32)
                                val = val.Substring(0, 32);
                            AppGlobals.AddStringToArray(ref langb, 0, val, false); // Only write the custom language to the device
                            if (!this.Write(803, langb))
                                return false;
                        }
                    }
                }
                if (!this.Write(53, 1, ModbusComms.IntegerType.UInt16))
                    return false;
                if (!this.Parent.SetProcessState(FeatureType.ForceNVMSave, 4))
                    return false;
                if (!this.Write(602, 1, ModbusComms.IntegerType.Int16))
                    return false;
                return true;
            }
        }
        /// <summary>
        /// Live readings for the panel and its four channels, filled from two register reads. The
        /// fault and warning words feed GetOverallStatus, GetStatusData and the log time base.
        /// </summary>
        public class OperationalData : Device.OperationalData
        {
            public uint UpTime { get; set; } // Number of seconds since last power restored
            public GasmasterEnums.GasmasterStatus Status { get; set; }
            /// <summary>
            /// Stored in the base Status1 so that base-class code reading Status1 sees the first
            /// fault word; Fault2 does the same with Status2.
            /// </summary>
            public uint Fault1
            {
                get
                {
                    return this.Status1;
                }
                set
                {
                    this.Status1 = value;
                }
            }
            public uint Fault2
            {
                get
                {
                    return this.Status2;
                }
                set
                {
                    this.Status2 = value;
                }
            }
            public uint Warning1 { get; set; }
            public uint Warning2 { get; set; }
            /// <summary>
            /// Indexed 0 to 3 for channels 1 to 4.
            /// </summary>
            public GasmasterEnums.GasmasterChannelStatus[] ChannelStatus = new GasmasterEnums.GasmasterChannelStatus[4];
            /// <summary>
            /// These hide the base members of the same name and have five slots. Only indexes 1 to
            /// 4 are filled here, so the channel number can be used directly as the index.
            /// </summary>
            public new float[] Value = new float[5];
            public new short[] RawGas = new short[5];
            public OperationalData(Device par)
                : base(par)
            {
            }
            /// <summary>
            /// Reads 23 registers (46 bytes) from 500 in a fixed layout: uptime at 0, status at 4,
            /// four 32-bit fault/warning words at 6, 10, 14 and 18, then a 6-byte record per
            /// channel. It then reads four raw values from 622. A failed first read leaves every
            /// field unchanged.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] mdat = null;
                if (!this.Read(500, 23))
                    return false;
                mdat = this.MBComms.ResultBytes;
                this.UpTime = AppGlobals.UInt32FromBytes(mdat, 0);
                this.Status = (GasmasterEnums.GasmasterStatus)AppGlobals.Int16FromBytes(mdat, 4);
                this.Fault1 = AppGlobals.UInt32FromBytes(mdat, 6);
                this.Fault2 = AppGlobals.UInt32FromBytes(mdat, 10);
                this.Warning1 = AppGlobals.UInt32FromBytes(mdat, 14);
                this.Warning2 = AppGlobals.UInt32FromBytes(mdat, 18);
                for (int i = 0; i <= 3; i++)
                {
                    // Each channel record is a float value followed by a 16-bit status. For the
                    // last channel (i = 3) the value sits at 40 and the status at 44, ending
                    // exactly at byte 46.
                    this.Value[i + 1] = AppGlobals.FloatFromBytes(mdat, 22 + (i * 6));
                    this.ChannelStatus[i] = (GasmasterEnums.GasmasterChannelStatus)AppGlobals.UInt16FromBytes(mdat, 26 + (i * 6));
                }
                // If this second read fails, the live values above are already updated but RawGas
                // is not, and the method returns false.
                if (!this.Read(622, 4))
                    return false;
                mdat = this.MBComms.ResultBytes;
                for (int i = 0; i <= 3; i++)
                {
                    // Convert.ToInt16 throws OverflowException for raw readings above 32767
                    // instead of wrapping them to negative numbers.
                    this.RawGas[i + 1] = Convert.ToInt16(AppGlobals.UInt16FromBytes(mdat, i * 2));
                }

                return true;
            }
        }
        /// <summary>
        /// Panel and channel settings, with transfers to and from the device, the Gasmaster
        /// database tables and an XML file. The device layout depends on the model: GasmasterII
        /// below version 4, GasmasterIII, and all others.
        /// </summary>
        public class ConfigurationData : Device.ConfigurationData
        {
            /// <summary>
            /// WriteToDevice compares the section numbers as integers (Production 0, System 1,
            /// Channel 2); Language and OEM are not handled there.
            /// </summary>
            public enum SectionID
            {
                Production,
                System,
                Channel,
                Language,
                OEM
            }

            public string ConfiguredSerial { get; set; }
            public string SystemName { get; set; }
            public int ModbusAddress { get; set; }
            public GasmasterEnums.GasmasterStopBits ModbusStopBits { get; set; }
            public int NextServiceDue { get; set; }
            public int SelectedLanguage { get; set; }
            public GasmasterEnums.GasmasterSystemType SystemType { get; set; }
            public int MenuDisplayContrast { get; set; }
            public int ChannelDisplayContrast { get; set; }
            public GasmasterEnums.GasmasterRelayType CommonRelayLowType { get; set; }
            public GasmasterEnums.GasmasterRelayEnergisation CommonRelayLowEnergisation { get; set; }
            public GasmasterEnums.GasmasterRelayType CommonRelayHighType { get; set; }
            public GasmasterEnums.GasmasterRelayEnergisation CommonRelayHighEnergisation { get; set; }
            public GasmasterEnums.GasmasterRelayType CommonRelayFaultType { get; set; }
            public GasmasterEnums.GasmasterRelayEnergisation CommonRelayFaultEnergisation { get; set; }
            public GasmasterEnums.GasmasterRelayType SounderAVDriveType { get; set; }
            public GasmasterEnums.GasmasterRelayType BeaconAVDriveType { get; set; }
            public string SupervisorPassword { get; set; }
            public short ClockAdjustment { get; set; }
            public GasmasterEnums.GasmasterMainsFailType MainsFailConfig { get; set; }
            /// <summary>
            /// 90 stays in place until a GasmasterIII read, a database load or an XML load replaces
            /// it.
            /// </summary>
            public float PellSaverThreshold { get; set; } = 90.0f;
            public GasmasterChannelData[] ChannelData = new GasmasterChannelData[4];
            public CalData Cal;
            /// <summary>
            /// Builds four channel objects numbered 1 to 4 and the calibration holder. The cast of
            /// par to Gasmaster throws for any other device.
            /// </summary>
            public ConfigurationData(Renriren.Device.Device par) : base(par)
            {
                for (int Channel = 0; Channel <= 3; Channel++)
                {
                    this.ChannelData[Channel] = new GasmasterChannelData(Channel + 1);
                }
                this.Cal = new CalData((Gasmaster)par);
            }

            public override bool ReadFromDevice()
            {
                byte[] mdat = null;
                // For example, a GasmasterII reporting version "1.0.3" has VersionValue 3 and uses
                // the older layout, while "1.0.4" does not.
                bool isGMII = (this.Parent.Type == DeviceType.GasmasterII && this.Parent.VersionValue < 4);
                bool isGMIII = (this.Parent.Type == DeviceType.GasmasterIII);
                // Serial and System Name
                if (!this.Read(4, 16))
                    return false;
                // Serial and name are 16 bytes each in the 32 bytes read from register 4, so the
                // name starts at register 12.
                mdat = this.MBComms.ResultBytes;
                this.ConfiguredSerial = AppGlobals.StringFromBytes(mdat, 0, 16);
                this.SystemName = AppGlobals.StringFromBytes(mdat, 16, 16);
                // System Configuration
                if (!this.Read(50, isGMII ? 24 : 25))
                    return false;
                // The system block read from register 50 is 48 bytes for the older layout and 50
                // for the others. The extra two bytes hold MainsFailConfig.
                mdat = this.MBComms.ResultBytes;
                this.ModbusAddress = AppGlobals.Int16FromBytes(mdat, 0);
                this.ModbusStopBits = (GasmasterEnums.GasmasterStopBits)AppGlobals.Int16FromBytes(mdat, 2);
                this.NextServiceDue = AppGlobals.Int32FromBytes(mdat, 4);
                this.SelectedLanguage = AppGlobals.Int16FromBytes(mdat, 8);
                this.SystemType = (GasmasterEnums.GasmasterSystemType)AppGlobals.Int16FromBytes(mdat, 10);
                this.MenuDisplayContrast = AppGlobals.Int16FromBytes(mdat, 12);
                this.ChannelDisplayContrast = AppGlobals.Int16FromBytes(mdat, 14);
                this.CommonRelayLowType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(mdat, 16);
                this.CommonRelayLowEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)AppGlobals.Int16FromBytes(mdat, 18);
                this.CommonRelayHighType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(mdat, 20);
                this.CommonRelayHighEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)AppGlobals.Int16FromBytes(mdat, 22);
                this.CommonRelayFaultType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(mdat, 24);
                this.CommonRelayFaultEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)AppGlobals.Int16FromBytes(mdat, 26);
                this.SounderAVDriveType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(mdat, 28);
                this.BeaconAVDriveType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(mdat, 30);
                // The password takes 14 bytes at offsets 32 to 45, just before the clock
                // adjustment at 46.
                this.SupervisorPassword = AppGlobals.StringFromBytes(mdat, 32, 14);
                this.ClockAdjustment = AppGlobals.Int16FromBytes(mdat, 46);
                // On the older layout MainsFailConfig keeps whatever value it had before this
                // read.
                if (!isGMII)
                    this.MainsFailConfig = (GasmasterEnums.GasmasterMainsFailType)AppGlobals.Int16FromBytes(mdat, 48);
                // Only GasmasterIII has the float at register 68; other models keep the current
                // PellSaverThreshold.
                if (isGMIII)
                {
                    if (!this.Read(68, 2))
                        return false;
                    this.PellSaverThreshold = AppGlobals.FloatFromBytes(this.MBComms.ResultBytes, 0);
                }
                for (int ch = 0; ch <= 3; ch++)
                {
                    // Channel blocks start at 100, 200, 300 and 400. GasmasterIII reads two more
                    // registers per block, and FromBytes is told which layout it got.
                    int add = 100 * (ch + 1);
                    if (!this.Read(add, isGMIII ? 47 : 45))
                        return false;
                    this.ChannelData[ch].FromBytes(this.MBComms.ResultBytes, isGMIII);
                }

                return true;
            }
            /// <summary>
            /// Loads the subset of settings stored in the Gasmaster_Configuration and
            /// Gasmaster_ChannelData tables for this DeviceKey. Serial, name, Modbus, service and
            /// password fields are not part of it.
            /// </summary>
            public override bool ReadFromDatabase()
            {
                if (this.Parent == null)
                    throw new NullReferenceException("Parent Device not initialised");
                if (this.DBComms == null)
                    throw new NullReferenceException("Database Comms not initialised");
                DataTable dt = null;
                if (this.DBComms.GetValuesFromTable("Gasmaster_Configuration", Parent.DeviceKey.ToString(), "[ID]") != DatabaseComms.DatabaseResult.Success)
                    return false;
                dt = this.DBComms.DataTable;
                // Only the first row of the configuration result is used; an empty result throws
                // when Rows[0] is accessed.
                this.MenuDisplayContrast = Convert.ToInt32(dt.Rows[0]["MenuDisplayContrast"]);
                this.ChannelDisplayContrast = Convert.ToInt32(dt.Rows[0]["ChannelDisplayContrast"]);
                // These are direct casts of the boxed column values, so each column must come back
                // as exactly the enum's underlying type or float; otherwise InvalidCastException
                // is thrown.
                this.CommonRelayLowType = (GasmasterEnums.GasmasterRelayType)dt.Rows[0]["CommonRelayLowType"];
                this.CommonRelayLowEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)dt.Rows[0]["CommonRelayLowEnergisation"];
                this.CommonRelayHighType = (GasmasterEnums.GasmasterRelayType)dt.Rows[0]["CommonRelayHighType"];
                this.CommonRelayHighEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)dt.Rows[0]["CommonRelayHighEnergisation"];
                this.CommonRelayFaultType = (GasmasterEnums.GasmasterRelayType)dt.Rows[0]["CommonRelayFaultType"];
                this.CommonRelayFaultEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)dt.Rows[0]["CommonRelayFaultEnergisation"];
                this.SounderAVDriveType = (GasmasterEnums.GasmasterRelayType)dt.Rows[0]["SounderAVDriveType"];
                this.BeaconAVDriveType = (GasmasterEnums.GasmasterRelayType)dt.Rows[0]["BeaconAVDriveType"];
                this.MainsFailConfig = (GasmasterEnums.GasmasterMainsFailType)dt.Rows[0]["MainsFailConfig"];
                this.PellSaverThreshold = (float)dt.Rows[0]["PellSaverThreshold"];

                if (this.DBComms.GetValuesFromTable("Gasmaster_ChannelData", Parent.DeviceKey.ToString(), "DeviceKey") != DatabaseComms.DatabaseResult.Success)
                    return false;
                dt = this.DBComms.DataTable;
                // Exactly four channel rows are expected. Each row is placed by its 1-based Index
                // column, so the row order does not matter: Index 3 fills ChannelData[2].
                for (int i = 0; i <= 3; i++)
                {
                    int channelIndex = Convert.ToInt32(dt.Rows[i]["Index"]);
                    this.ChannelData[channelIndex - 1].FromRow(dt.Rows[i]);
                }
                return true;
            }

            /// <summary>
            /// Reads the same fields that WriteToXML saves, from a Device section and sections
            /// Channel_1 to Channel_4. Missing numeric keys become 0 and missing text becomes
            /// empty.
            /// </summary>
            public override bool ReadFromXML(string path)
            {
                ConfigXmlDocument xml = new ConfigXmlDocument(path, this.Parent.Type.ToString(), false);
                
                this.MenuDisplayContrast = Convert.ToInt32(xml.GetSetting("Device", "MenuDisplayContrast", "0"));
                this.ChannelDisplayContrast = Convert.ToInt32(xml.GetSetting("Device", "ChannelDisplayContrast", "0"));
                this.CommonRelayLowType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayLowType", "0"));
                this.CommonRelayLowEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayLowEnergisation", "0"));
                this.CommonRelayHighType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayHighType", "0"));
                this.CommonRelayHighEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayHighEnergisation", "0"));
                this.CommonRelayFaultType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayFaultType", "0"));
                this.CommonRelayFaultEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)Convert.ToInt32(xml.GetSetting("Device", "CommonRelayFaultEnergisation", "0"));
                this.SounderAVDriveType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting("Device", "SounderAVDriveType", "0"));
                this.BeaconAVDriveType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting("Device", "BeaconAVDriveType", "0"));
                this.MainsFailConfig = (GasmasterEnums.GasmasterMainsFailType)Convert.ToInt32(xml.GetSetting("Device", "MainsFailConfig", "0"));
                this.PellSaverThreshold = Convert.ToSingle(xml.GetSetting("Device", "PellSaverThreshold", "0"));
                for (int i = 0; i <= 3; i++)
                {
                    // Channel i is stored under Channel_(i+1), so ChannelData[0] comes from
                    // Channel_1.
                    string name = "Channel_" + (i + 1);
                    this.ChannelData[i].Location = Convert.ToString(xml.GetSetting(name, "Location", ""));
                    this.ChannelData[i].GasName = Convert.ToString(xml.GetSetting(name, "GasName", ""));
                    this.ChannelData[i].Type = (GasmasterEnums.GasmasterChannelType)Convert.ToInt32(xml.GetSetting(name, "Type", "0"));
                    this.ChannelData[i].Range = Convert.ToSingle(xml.GetSetting(name, "Range", "0"));
                    this.ChannelData[i].Unit = (GasmasterEnums.GasmasterUnitType)Convert.ToInt32(xml.GetSetting(name, "Unit", "0"));
                    this.ChannelData[i].Alarm1On = Convert.ToSingle(xml.GetSetting(name, "Alarm1On", "0"));
                    this.ChannelData[i].Alarm1Off = Convert.ToSingle(xml.GetSetting(name, "Alarm1Off", "0"));
                    this.ChannelData[i].Alarm1Direction = (GasmasterEnums.GasmasterChannelDirection)Convert.ToInt32(xml.GetSetting(name, "Alarm1Direction", "0"));
                    this.ChannelData[i].Alarm1RelayType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting(name, "Alarm1RelayType", "0"));
                    this.ChannelData[i].Alarm1RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)Convert.ToInt32(xml.GetSetting(name, "Alarm1RelayEnergisation", "0"));
                    this.ChannelData[i].Alarm2On = Convert.ToSingle(xml.GetSetting(name, "Alarm2On", "0"));
                    this.ChannelData[i].Alarm2Direction = (GasmasterEnums.GasmasterChannelDirection)Convert.ToInt32(xml.GetSetting(name, "Alarm2Direction", "0"));
                    this.ChannelData[i].Alarm2RelayType = (GasmasterEnums.GasmasterRelayType)Convert.ToInt32(xml.GetSetting(name, "Alarm2RelayType", "0"));
                    this.ChannelData[i].Alarm2RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)Convert.ToInt32(xml.GetSetting(name, "Alarm2RelayEnergisation", "0"));
                    this.ChannelData[i].InterpretLow = (GasmasterEnums.GasmasterChannelFaultInterpret)Convert.ToInt32(xml.GetSetting(name, "InterpretLow", "0"));
                    this.ChannelData[i].ApplyZFS = (GasmasterEnums.GasmasterChannelZFS)Convert.ToInt32(xml.GetSetting(name, "ApplyZFS", "0"));
                    this.ChannelData[i].ResetTime = Convert.ToInt32(xml.GetSetting(name, "ResetTime", "0"));
                    this.ChannelData[i].StabilisationTime = Convert.ToInt32(xml.GetSetting(name, "StabilisationTime", "0"));
                    this.ChannelData[i].Alarm1Silent = (GasmasterEnums.GasmasterAlarmSilentType)Convert.ToInt32(xml.GetSetting(name, "Alarm1Silent", "0"));
                    this.ChannelData[i].InputScaleLimit = Convert.ToSingle(xml.GetSetting(name, "InputScaleLimit", "0"));
                }
                return true;
            }
            /// <summary>
            /// Writes the chosen sections between the 0 and 1 writes to register 602. A null list
            /// means every section. ForceNVMSave with state 1 comes before the final 1 to register
            /// 602.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                byte[] cfgb = null;
                bool isGMII = (this.Parent.Type == DeviceType.GasmasterII && this.Parent.VersionValue < 4);
                bool isGMIII = (this.Parent.Type == DeviceType.GasmasterIII);
                if (!this.Write(602, 0, ModbusComms.IntegerType.Int16))
                    return false;
                // Sections are matched by the integer value of SectionID, so a caller's list must
                // hold those numbers.
                if (sections == null || sections.Contains((int)SectionID.Production))
                {
                    // Serial
                    cfgb = new byte[16];
                    AppGlobals.AddStringToArray(ref cfgb, 0, this.ConfiguredSerial, false);
                    if (!this.Write(4, cfgb))
                        return false;
                    // Parent.Serial is only updated after the device has accepted the serial.
                    this.Parent.Serial = this.ConfiguredSerial; // So if user re-tries write, it will note as changed device serial
                }
                if (sections == null || sections.Contains((int)SectionID.System))
                {
                    // System Name
                    cfgb = new byte[16];
                    AppGlobals.AddStringToArray(ref cfgb, 0, this.SystemName, false);
                    // The name goes to register 12, which is the second half of the 32 bytes that
                    // ReadFromDevice reads from register 4.
                    if (!this.Write(12, cfgb))
                        return false;
                    // Buffer size is the last offset used plus one: 47 + 1 = 48 bytes for the
                    // older layout and 49 + 1 = 50 otherwise, matching the read sizes of 24 and 25
                    // registers.
                    cfgb = new byte[(isGMII ? 47 : 49) + 1];
                    AppGlobals.AddInt16ToArray(ref cfgb, 0, (short)this.ModbusAddress);
                    AppGlobals.AddInt16ToArray(ref cfgb, 2, (short)this.ModbusStopBits);
                    AppGlobals.AddInt32ToArray(ref cfgb, 4, this.NextServiceDue, false);
                    AppGlobals.AddInt16ToArray(ref cfgb, 8, (short)this.SelectedLanguage);
                    AppGlobals.AddInt16ToArray(ref cfgb, 10, (short)this.SystemType);
                    AppGlobals.AddInt16ToArray(ref cfgb, 12, (short)this.MenuDisplayContrast);
                    AppGlobals.AddInt16ToArray(ref cfgb, 14, (short)this.ChannelDisplayContrast);
                    AppGlobals.AddInt16ToArray(ref cfgb, 16, (short)this.CommonRelayLowType);
                    AppGlobals.AddInt16ToArray(ref cfgb, 18, (short)this.CommonRelayLowEnergisation);
                    AppGlobals.AddInt16ToArray(ref cfgb, 20, (short)this.CommonRelayHighType);
                    AppGlobals.AddInt16ToArray(ref cfgb, 22, (short)this.CommonRelayHighEnergisation);
                    AppGlobals.AddInt16ToArray(ref cfgb, 24, (short)this.CommonRelayFaultType);
                    AppGlobals.AddInt16ToArray(ref cfgb, 26, (short)this.CommonRelayFaultEnergisation);
                    AppGlobals.AddInt16ToArray(ref cfgb, 28, (short)this.SounderAVDriveType);
                    AppGlobals.AddInt16ToArray(ref cfgb, 30, (short)this.BeaconAVDriveType);
                    AppGlobals.AddStringToArray(ref cfgb, 32, this.SupervisorPassword, false);
                    AppGlobals.AddInt16ToArray(ref cfgb, 46, this.ClockAdjustment);
                    if (!isGMII)
                        AppGlobals.AddInt16ToArray(ref cfgb, 48, (short)this.MainsFailConfig);
                    if (!this.Write(50, cfgb))
                        return false;
                    // The panel may answer on a new address from now on, so the rest of the
                    // session must use it.
                    this.MBComms.ChangeModbusAddress(this.ModbusAddress);
                    if (isGMIII)
                    {
                        cfgb = new byte[4];
                        AppGlobals.AddFloatToArray(ref cfgb, 0, this.PellSaverThreshold, false);
                        if (!this.Write(68, cfgb))
                            return false;
                    }
                }
                if (sections == null || sections.Contains((int)SectionID.Channel))
                {
                    for (int ch = 0; ch <= 3; ch++)
                    {
                        int add = 100 * (ch + 1);
                        // The base channel block goes to 100*(ch+1). On GasmasterIII the input
                        // scale limit follows as a float at offset 23, so for channel 1 that is
                        // register 123.
                        cfgb = this.ChannelData[ch].ToBytes();
                        if (!this.Write(add, cfgb))
                            return false;
                        if (isGMIII)
                        {
                            if (!this.Write(add + 23, this.ChannelData[ch].InputScaleLimit))
                                return false;
                        }
                    }
                }
                // Runs even when sections selects nothing, so an empty list still writes 0 and
                // then 1 to register 602 and requests a save.
                if (!this.Parent.SetProcessState(FeatureType.ForceNVMSave, 1))
                    return false;
                if (!this.Write(602, 1, ModbusComms.IntegerType.Int16))
                    return false;
                return true;
            }
            
            /// <summary>
            /// Writes the configuration row keyed by [ID], then one channel row per channel. With
            /// insert the key columns are added as values; otherwise existing rows are updated by
            /// key. The first failing write stops the method.
            /// </summary>
            public override bool WriteToDatabase(bool insert = false)
            {
                
                List<DatabaseComms.ReadWriteObject> rows = new List<DatabaseComms.ReadWriteObject>();
                if (insert)
                {
                    AddToDBList(rows, "[ID]", this.Parent.DeviceKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                }
                AddToDBList(rows, "MenuDisplayContrast");
                AddToDBList(rows, "ChannelDisplayContrast");
                AddToDBList(rows, "CommonRelayLowType");
                AddToDBList(rows, "CommonRelayLowEnergisation");
                AddToDBList(rows, "CommonRelayHighType");
                AddToDBList(rows, "CommonRelayHighEnergisation");
                AddToDBList(rows, "CommonRelayFaultType");
                AddToDBList(rows, "CommonRelayFaultEnergisation");
                AddToDBList(rows, "SounderAVDriveType");
                AddToDBList(rows, "BeaconAVDriveType");
                AddToDBList(rows, "MainsFailConfig");
                AddToDBList(rows, "PellSaverThreshold");
                // The same key text is the target for the configuration row and for the channel
                // updates below.
                string devKey = Convert.ToString(this.Parent.DeviceKey);
                if (this.DBComms.WriteValuesToTable("Gasmaster_Configuration", rows, ref devKey, insert, "[ID]") != DatabaseComms.DatabaseResult.Success)
                    return false;
                for (int chanInd = 0; chanInd <= 3; chanInd++)
                {
                    rows = new List<DatabaseComms.ReadWriteObject>();
                    if (insert)
                    {
                        AddToDBList(rows, "DeviceKey", this.Parent.DeviceKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                        AddToDBList(rows, "[Index]", chanInd + 1, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    }
                    AddToDBList(rows, "[Location]", this.ChannelData[chanInd].Location, DatabaseComms.ReadWriteObject.FieldType.StringType);
                    AddToDBList(rows, "GasName", this.ChannelData[chanInd].GasName, DatabaseComms.ReadWriteObject.FieldType.StringType);
                    AddToDBList(rows, "[Type]", Convert.ToInt32(this.ChannelData[chanInd].Type), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "[Range]", this.ChannelData[chanInd].Range, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "[Unit]", Convert.ToInt32(this.ChannelData[chanInd].Unit), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1On", this.ChannelData[chanInd].Alarm1On, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1Off", this.ChannelData[chanInd].Alarm1Off, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1Direction", Convert.ToInt32(this.ChannelData[chanInd].Alarm1Direction), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1RelayType", Convert.ToInt32(this.ChannelData[chanInd].Alarm1RelayType), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1RelayEnergisation", Convert.ToInt32(this.ChannelData[chanInd].Alarm1RelayEnergisation), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm2On", this.ChannelData[chanInd].Alarm2On, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm2Direction", Convert.ToInt32(this.ChannelData[chanInd].Alarm2Direction), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm2RelayType", Convert.ToInt32(this.ChannelData[chanInd].Alarm2RelayType), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm2RelayEnergisation", Convert.ToInt32(this.ChannelData[chanInd].Alarm2RelayEnergisation), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "InterpretLow", Convert.ToInt32(this.ChannelData[chanInd].InterpretLow), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "ApplyZFS", Convert.ToInt32(this.ChannelData[chanInd].ApplyZFS), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "ResetTime", this.ChannelData[chanInd].ResetTime, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "StabilisationTime", this.ChannelData[chanInd].StabilisationTime, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "Alarm1Silent", Convert.ToInt32(this.ChannelData[chanInd].Alarm1Silent), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(rows, "InputScaleLimit", this.ChannelData[chanInd].InputScaleLimit, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    // Worked example: the second channel gives "[Index] = 2 AND DeviceKey", which
                    // is combined with the target to select that one channel row.
                    string compare = "[Index] = " + (chanInd + 1) + " AND DeviceKey";
                    // Inserts pass a null target because the key columns are already in rows.
                    string target = (insert ? null : devKey);
                    if (this.DBComms.WriteValuesToTable("Gasmaster_ChannelData", rows, ref target, insert, compare) != DatabaseComms.DatabaseResult.Success)
                        return false;
                }
                return true;
            }
            
            /// <summary>
            /// Saves the same fields that ReadFromXML loads, with enums stored as integer text and
            /// floats in the current culture's format.
            /// </summary>
            public override bool WriteToXML(string path)
            {
                ConfigXmlDocument xml = new ConfigXmlDocument(path, this.Parent.Type.ToString(), true);

                xml.SaveSetting("Device", "MenuDisplayContrast", this.MenuDisplayContrast.ToString());
                xml.SaveSetting("Device", "ChannelDisplayContrast", this.ChannelDisplayContrast.ToString());
                xml.SaveSetting("Device", "CommonRelayLowType", Convert.ToInt32(this.CommonRelayLowType).ToString());
                xml.SaveSetting("Device", "CommonRelayLowEnergisation", Convert.ToInt32(this.CommonRelayLowEnergisation).ToString());
                xml.SaveSetting("Device", "CommonRelayHighType", Convert.ToInt32(this.CommonRelayHighType).ToString());
                xml.SaveSetting("Device", "CommonRelayHighEnergisation", Convert.ToInt32(this.CommonRelayHighEnergisation).ToString());
                xml.SaveSetting("Device", "CommonRelayFaultType", Convert.ToInt32(this.CommonRelayFaultType).ToString());
                xml.SaveSetting("Device", "CommonRelayFaultEnergisation", Convert.ToInt32(this.CommonRelayFaultEnergisation).ToString());
                xml.SaveSetting("Device", "SounderAVDriveType", Convert.ToInt32(this.SounderAVDriveType).ToString());
                xml.SaveSetting("Device", "BeaconAVDriveType", Convert.ToInt32(this.BeaconAVDriveType).ToString());
                xml.SaveSetting("Device", "MainsFailConfig", Convert.ToInt32(this.MainsFailConfig).ToString());
                xml.SaveSetting("Device", "PellSaverThreshold", this.PellSaverThreshold.ToString());
                for (int i = 0; i <= 3; i++)
                {
                    string name = "Channel_" + (i + 1);
                    xml.SaveSetting(name, "Location", this.ChannelData[i].Location.ToString());
                    xml.SaveSetting(name, "GasName", this.ChannelData[i].GasName.ToString());
                    xml.SaveSetting(name, "Type", Convert.ToInt32(this.ChannelData[i].Type).ToString());
                    xml.SaveSetting(name, "Range", this.ChannelData[i].Range.ToString());
                    xml.SaveSetting(name, "Unit", Convert.ToInt32(this.ChannelData[i].Unit).ToString());
                    xml.SaveSetting(name, "Alarm1On", this.ChannelData[i].Alarm1On.ToString());
                    xml.SaveSetting(name, "Alarm1Off", this.ChannelData[i].Alarm1Off.ToString());
                    xml.SaveSetting(name, "Alarm1Direction", Convert.ToInt32(this.ChannelData[i].Alarm1Direction).ToString());
                    xml.SaveSetting(name, "Alarm1RelayType", Convert.ToInt32(this.ChannelData[i].Alarm1RelayType).ToString());
                    xml.SaveSetting(name, "Alarm1RelayEnergisation", Convert.ToInt32(this.ChannelData[i].Alarm1RelayEnergisation).ToString());
                    xml.SaveSetting(name, "Alarm2On", this.ChannelData[i].Alarm2On.ToString());
                    xml.SaveSetting(name, "Alarm2Direction", Convert.ToInt32(this.ChannelData[i].Alarm2Direction).ToString());
                    xml.SaveSetting(name, "Alarm2RelayType", Convert.ToInt32(this.ChannelData[i].Alarm2RelayType).ToString());
                    xml.SaveSetting(name, "Alarm2RelayEnergisation", Convert.ToInt32(this.ChannelData[i].Alarm2RelayEnergisation).ToString());
                    xml.SaveSetting(name, "InterpretLow", Convert.ToInt32(this.ChannelData[i].InterpretLow).ToString());
                    xml.SaveSetting(name, "ApplyZFS", Convert.ToInt32(this.ChannelData[i].ApplyZFS).ToString());
                    xml.SaveSetting(name, "ResetTime", this.ChannelData[i].ResetTime.ToString());
                    xml.SaveSetting(name, "StabilisationTime", this.ChannelData[i].StabilisationTime.ToString());
                    xml.SaveSetting(name, "Alarm1Silent", Convert.ToInt32(this.ChannelData[i].Alarm1Silent).ToString());
                    xml.SaveSetting(name, "InputScaleLimit", this.ChannelData[i].InputScaleLimit.ToString());
                }
                return true;
            }

            #region  " Helper Methods "

            /// <summary>
            /// Writes only the service date between the 0 and 1 writes to register 602. With
            /// setLastDate it also stores the current time as CalcSecs seconds in register 701,
            /// then requests ForceNVMSave with state 1.
            /// </summary>
            public bool SetServiceDue(bool setLastDate)
            {
                if (!this.Write(602, 0, ModbusComms.IntegerType.Int16))
                    return false;
                // Register 52 is offset 4 of the system block at 50, where WriteToDevice puts
                // NextServiceDue as a 32-bit value.
                if (!this.Write(52, this.NextServiceDue, ModbusComms.IntegerType.UInt32))
                    return false;
                if (setLastDate)
                {
                    if (!this.Write(701, AppGlobals.CalcSecs(DateTime.Now), ModbusComms.IntegerType.UInt32))
                        return false;
                }
                if (!this.Parent.SetProcessState(FeatureType.ForceNVMSave, 1))
                    return false;
                if (!this.Write(602, 1, ModbusComms.IntegerType.Int16))
                    return false;
                return true;
            }
            #endregion
        }
        #endregion
    }
}
