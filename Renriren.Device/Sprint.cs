/*
 * Models a Sprint-family gas analyser that is driven through inherited Modbus register Read/Write
 * helpers, with MBComms.ResultBytes holding the bytes of the latest read. Each counted register
 * yields two bytes, as the offsets used throughout show. ConfigurationData maps the settings
 * registers and the paged fuel records to properties and back, and LoggingData walks the device's
 * report pointer, parses each report and stores new ones in the user database. GetIDData reads
 * sensor types, the calibration due time, the password and the region, then loads the
 * configuration. The remaining overrides turn date, notification and process-state requests into
 * register reads and writes.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Threading;

namespace Renriren.Device
{
    using static SprintEnums;

    public class Sprint : FGA
    {
        #region Data Definitions

        public class CharacterisationData
        {
            public TempComp TempComp { get; set; }
            public Linearisation Linearisation { get; set; }
            public float IdealOriginalGain { get; set; }
            public float GainLimitFactor { get; set; }
            public float GainRiseFactor { get; set; }
            public short CalShiftFactor { get; set; }
        }

        /// <summary>
        /// Each array gets six slots on construction, so any NumberOfPoints handling must stay
        /// within indices 0–5.
        /// </summary>
        public class TempComp
        {
            public short NumberOfPoints;
            public float[] OffsetVariation = new float[6];
            public float[] GainVariation = new float[6];
            public short[] Temperature = new short[6];
        }

        /// <summary>
        /// Both arrays are fixed at six slots on construction, like TempComp.
        /// </summary>
        public class Linearisation
        {
            public short NumberOfPoints;
            public float[] ApparentGas = new float[6];
            public float[] ActualGas = new float[6];
        }

        /// <summary>
        /// Mirrors the device settings registers in properties that ReadFromDevice fills and
        /// WriteToDevice sends back.
        /// </summary>
        public class ConfigurationData : Device.ConfigurationData
        {
            public string HeaderOne { get; set; }
            public string HeaderTwo { get; set; }
            public short TemperatureUnit {get;set;}
            public short PressureUnit { get; set; }
            public short FuelSelection { get; set; }
            public short BacklightLevel { get; set; }
            public short AutoOffTimeout { get; set; }
            public short DisplayContrast { get; set; }
            public short KeyClickDisabled { get; set; }
            public short Efficiency { get; set; }
            public short COAlarm { get; set; }
            public short CO2Alarm { get; set; }
            public short NOAlarm { get; set; }

            /// <summary>
            /// Fuel records sit in ten fixed slots, indices 0–9, and an index outside that range
            /// throws IndexOutOfRangeException.
            /// </summary>
            private FuelData[] _FuelData = new FuelData[10];
            public FuelData get_FuelData(int idx)
            {
                return _FuelData[idx];
            }
            public void set_FuelData(int idx, FuelData value)
            {
                _FuelData[idx] = value;
            }

            /// <summary>
            /// Every slot starts with a default FuelData, so slots are non-null until a read or
            /// set_FuelData replaces them.
            /// </summary>
            public ConfigurationData(Device par) : base(par)
            {
                for (int n = 0; n <= 9; n++)
                    set_FuelData(n, new FuelData());
            }

            /// <summary>
            /// These values choose which blocks WriteToDevice sends. MenuProgramming equals Headers
            /// (1), so asking for either one writes the headers.
            /// </summary>
            public enum SectionID
            {
                Configuration = 0,
                Headers = 1,
                Fuels = 2,
                MenuProgramming = Headers
            }

            /// <summary>
            /// Reads run in sequence and return false at the first failed required read, and
            /// properties read before that failure keep their new values. Register 304 is optional:
            /// a failed read sets PressureUnit to -1, and WriteToDevice then skips that register.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] data = null;

                if (!Read(302, 2))
                    return false;

                // Get the selected fuel
                data = MBComms.ResultBytes;
                // Registers 302 and 303 come back as four bytes: fuel at offset 0 and temperature
                // unit at offset 2.
                FuelSelection = AppGlobals.Int16FromBytes(data);

                // Now get the temperature unit
                TemperatureUnit = AppGlobals.Int16FromBytes(data, 2);

                // For SprintEVOs, pressure unit is separate
                if (Read(304, 1))
                    PressureUnit = AppGlobals.Int16FromBytes(MBComms.ResultBytes);
                else
                    PressureUnit = -1;

                if (!Read(306, 1))
                    return false;
                data = MBComms.ResultBytes;
                BacklightLevel = AppGlobals.Int16FromBytes(data);

                // Contrast is read only on SprintV, so on other types DisplayContrast keeps
                // whatever value it already had.
                if (Parent.Type == DeviceType.SprintV)
                {
                    if (!Read(308, 1))
                        return false;
                    data = MBComms.ResultBytes;
                    DisplayContrast = AppGlobals.Int16FromBytes(data);
                }

                // Register 310 holds key click, 311 holds auto-off, and 312–313 hold a float that
                // becomes an on/off flag: any value above zero gives COAlarm 1.
                if (!Read(310, 4))
                    return false;
                data = MBComms.ResultBytes;
                KeyClickDisabled = AppGlobals.Int16FromBytes(data);
                AutoOffTimeout = AppGlobals.Int16FromBytes(data, 2);
                COAlarm = (AppGlobals.FloatFromBytes(data, 4) > 0 ? (short)(1) : (short)(0));

                // We need to use the new, larger version of efficiency as the NOx has a bigger range - existing devices have only 50% resolution
                if (!Read(321, 1))
                    return false;
                data = MBComms.ResultBytes;
                Efficiency = AppGlobals.Int16FromBytes(data);

                // Twenty-four registers give 48 bytes, which split into two 24-byte header
                // strings.
                if (!Read(350, 24))
                    return false;
                data = MBComms.ResultBytes;
                HeaderOne = AppGlobals.StringFromBytes(data, 0, 24, true);
                HeaderTwo = AppGlobals.StringFromBytes(data, 24, 24, true);

                // Fuel records are paged. Writing n to 1100 selects which fuel appears in the
                // 26-register (52-byte) window at 1101, so that write must come before each read.
                for (int n = 0; n <= 9; n++)
                {
                    if (!Write(1100, n, ModbusComms.IntegerType.Int16))
                        return false;
                    if (!Read(1101, 26))
                        return false;

                    _FuelData[n] = new FuelData(MBComms.ResultBytes);
                }

                return true;
            }

            /// <summary>
            /// A null sections list writes every block, and otherwise only the listed SectionID
            /// values are written. The method returns false at the first failed write, and writes
            /// made before it stay on the device.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread=null)
            {
                byte[] data = null;

                if (sections==null || sections.Contains((int)SectionID.Configuration))
                {
                    // Fuel and temperature unit go to 302–303 in one four-byte write, matching how
                    // ReadFromDevice reads them.
                    data = new byte[4];
                    AppGlobals.AddInt16ToArray(ref data, 0, FuelSelection);
                    AppGlobals.AddInt16ToArray(ref data, 2, TemperatureUnit);
                    if (!Write(302, data))
                        return false;

                    // A negative value, set when the 304 read failed, leaves that register
                    // untouched.
                    if (PressureUnit >= 0)
                    {
                        if (!Write(304, PressureUnit, ModbusComms.IntegerType.Int16))
                            return false;
                    }
                    if (!Write(306, BacklightLevel, ModbusComms.IntegerType.Int16))
                        return false;

                    // Auto-off is written only on SprintV, even though ReadFromDevice reads
                    // register 311 for every type.
                    if (Parent.Type == DeviceType.SprintV)
                    {
                        if (!Write(308, DisplayContrast, ModbusComms.IntegerType.Int16))
                            return false;
                        if (!Write(311, AutoOffTimeout, ModbusComms.IntegerType.Int16))
                            return false;
                    }
                    if (!Write(310, KeyClickDisabled, ModbusComms.IntegerType.Int16))
                        return false;
                    // The flag becomes a float threshold: 0 writes 0.0, and any other value, such
                    // as 1, writes 300.0 to 312.
                    if (!Write(312, (float)(COAlarm == 0 ? 0 : 300)))
                        return false;
                    if (!Write(321, Efficiency, ModbusComms.IntegerType.Int16))
                        return false;
                }

                if (sections==null || sections.Contains((int)SectionID.Headers))
                {
                    // Each header takes a fixed 24-byte field in the 48-byte block at 350.
                    data = new byte[48];
                    AppGlobals.AddStringToArray(ref data, 0, HeaderOne, false);
                    AppGlobals.AddStringToArray(ref data, 24, HeaderTwo, false);
                    if (!Write(350, data))
                        return false;
                }

                if (sections==null || sections.Contains((int)SectionID.Fuels))
                {
                    for (int n = 0; n <= 9; n++)
                    {
                        if (!Write(1100, n, ModbusComms.IntegerType.Int16))
                            return false;

                        // An empty slot is sent as a 52-byte placeholder whose first Int16 is -1
                        // and whose other bytes are zero.
                        if (get_FuelData(n) != null)
                        {
                            data = get_FuelData(n).ToBytes();
                        }
                        else
                        {
                            data = new byte[52];
                            AppGlobals.AddInt16ToArray(ref data, 0, -1);
                            for (int i = 2; i <= 51; i++)
                                data[i] = 0;
                        }

                        if (!Write(1101, data))
                            return false;
                    }
                }

                return true;
            }
        }

        /// <summary>
        /// Pulls the stored reports off the device and adds the ones not already stored to the user
        /// database.
        /// </summary>
        public class LoggingData : DeviceDataObject
        {
            public int DBKey { get; set; }
            /// <summary>
            /// This flag is checked after each report is added. Setting it during a read ends the
            /// loop early, and the reports collected so far are still flushed.
            /// </summary>
            public bool ReadCancelFlag { get; set; }

            public List<SprintReport> Reports = new List<SprintReport>();

            public LoggingData(Device par) : base(par)
            {
            }

            public override bool ReadFromDevice()
            {
                return ReadFromDeviceThread(null);
            }

            /// <summary>
            /// Reports is cleared first, so each call discards earlier results.
            /// </summary>
            public override bool ReadFromDeviceThread(BackgroundWorker thread)
            {
                int num = 0;

                ReadCancelFlag = false;
                Reports.Clear();

                // The tag is read from eight registers (16 characters). A match on either listed
                // tag returns true with an empty Reports list and no database writes.
                if (!Read(1, 8))        // Read device tag - if it says "SprintEVO1" or "SprintV1" then there is no data to get
                    return false;
                string tag = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 16, true);
                if (tag == "SprintEVO1" || tag=="SprintV1")
                    return true;

                if (!Read(1001, 1))    // Get number of reports
                    return false;
                // A count of zero or less skips the loop, and the flush of an empty list returns
                // true.
                num = AppGlobals.Int16FromBytes(MBComms.ResultBytes);

                for (int n = 1; n <= num; n++)
                {
                    // The report index is passed as the progress value and the total as user
                    // state, so report 5 of 20 gives ReportProgress(5, 20).
                    if (thread != null)
                        thread.ReportProgress(n, num);

                    // The reset at 1004 must come before the first advance at 1002, and only the
                    // first pass performs it.
                    if (n == 1)
                    {
                        if (!Write(1004, 1, ModbusComms.IntegerType.Int16))  // Reset pointer to top
                            return false;

                        if (!Write(1002, 2, ModbusComms.IntegerType.Int16))   // Tell device to move pointer to next report
                            return false;
                    }
                    else
                    {
                        if (!Write(1002, 1, ModbusComms.IntegerType.Int16))   // Tell device to move pointer to next report
                            return false;
                    }
                    
                    // The report window is 75 registers, which is 150 bytes.
                    if (!Read(1005, 75))     // Read report
                        return false;

                    var resultBytes = MBComms.ResultBytes;

                    SprintReport sr = new SprintReport((Sprint)this.Parent, resultBytes);
                    // Blank reports are dropped but still count toward num, so Reports can hold
                    // fewer than num entries.
                    if (sr.Type != SprintEnums.SprintLogType.BLANK)
                        Reports.Add(sr);

                    if (ReadCancelFlag)
                        break;
                }

                return FlushReports();
            }

           
            /// <summary>
            /// A report is skipped when one with the same serial, device type, timestamp seconds
            /// and report type already exists. Otherwise its header goes into Reports, and the
            /// returned ID keys its rows in ReportFGA_Data. If the header insert fails, that
            /// report's data is skipped and the loop continues. If the data insert fails, the
            /// method returns false at once, leaving that header stored and later reports
            /// unwritten.
            /// </summary>
            private bool FlushReports()
            {
                int key = 0;
                
                UserDatabaseComms comms = Parent.DBComms;
                foreach(SprintReport sr in Reports)
                {
                    var objs = sr.GetReportHeader();

                    // Check whether this seconds timestamp matched anything in the database for this device/type, in which case this one already exists
                    if(comms.ReportExists(Parent.Serial, Convert.ToInt32(Parent.Type), sr.TimeInt, (SprintEnums.SprintLogType)sr.ReportType))
                        continue;

                    // The key goes in and out as a string by ref, and after a successful insert
                    // its parsed value is passed to GetReportData to key the data rows.
                    string strReturnKey = key.ToString();
                    if (comms.WriteValuesToTable("Reports", objs, ref strReturnKey, true, "ID") != DatabaseComms.DatabaseResult.Success)
                        key = Convert.ToInt32(strReturnKey);
                    else
                    {
                        key = Convert.ToInt32(strReturnKey);
                        int innerKey = 0;

                        var rwObjs = sr.GetReportData(key);

                        string strRetInner = innerKey.ToString();
                        if (comms.WriteValuesToTable("ReportFGA_Data", rwObjs, ref strRetInner, true, "ID") != DatabaseComms.DatabaseResult.Success)
                        {
                            innerKey = Convert.ToInt32(strRetInner);
                            return false;
                        }
                        else
                        {
                            innerKey = Convert.ToInt32(strRetInner);
                        }
                    }
                }

                return true;
            }
        }


        public class OperationalData : Device.OperationalData
        {
            public OperationalData(Device par) : base(par) { }
        }

        #endregion

        /// <summary>
        /// Gives a typed view of the base Configuration, which InitData sets to this nested
        /// ConfigurationData.
        /// </summary>
        public ConfigurationData SprintConfiguration { get { return (ConfigurationData)Configuration; } set { Configuration = value; } }
        public LoggingData Logging { get; set; }

       /// <summary>
       /// Creates each data object bound to dev, so register access goes through that device.
       /// </summary>
       protected override void InitData(Device dev)
        {
            Configuration = new ConfigurationData(dev);
            Logging = new LoggingData(dev);
            Operational = new OperationalData(dev);
            Language = new LanguageData(dev);
        }

       public string ModelVariant { get; set; }
       public UInt32 CalibrationDue { get; set; }
       public string SupervisorPassword { get; set; }
       /// <summary>
       /// The three sensor types are filled by GetIDData from registers 10, 5 and 6.
       /// </summary>
       public SprintEnums.SprintSensorType Sensor1Type { get; set; }
       public SprintEnums.SprintSensorType Sensor2Type { get; set; }
       public SprintEnums.SprintSensorType Sensor3Type { get; set; }
       public int RegionCode { get; set; }

        /// <summary>
        /// Virtual devices return the base result without reading any registers. Otherwise the base
        /// ID read must succeed first, because ModelVariant copies the Identifier it set. The
        /// configuration read comes last, so if it fails the whole call returns false.
        /// </summary>
        public override bool GetIDData()
        {
            byte[] result = null;

            if (this.IsVirtual)
                return base.GetIDData();

            if (!base.GetIDData())
                return false;

            ModelVariant = this.Identifier;

            if (!Read(5, 2))
                return false;
            result = MBComms.ResultBytes;
            Sensor2Type = (SprintEnums.SprintSensorType)AppGlobals.Int16FromBytes(result);
            Sensor3Type = (SprintEnums.SprintSensorType)AppGlobals.Int16FromBytes(result, 2);

            if (!Read(10, 1))
                return false;
            Sensor1Type = (SprintEnums.SprintSensorType)AppGlobals.Int16FromBytes(MBComms.ResultBytes);

            if (!Read(301, 2))
                return false;

            // Registers 301–302 form a 32-bit seconds value, which GetNotifications converts with
            // CalcDate.
            CalibrationDue = AppGlobals.UInt32FromBytes(MBComms.ResultBytes);
            

            if (!Read(352, 8))
                return false;
            SupervisorPassword = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 16, true);
            

            if (!Read(331, 1))
                return false;
            RegionCode = AppGlobals.Int16FromBytes(MBComms.ResultBytes);

            if (!Configuration.ReadFromDevice())
                return false;

            return true;
        }

        /// <summary>
        /// An overdue calibration adds CalDue with 3, and one due within the next 30 days adds
        /// CalNag with 2. For example, a date ten days ahead gives CalNag, and a date forty days
        /// ahead gives an empty list.
        /// </summary>
        public override List<NotificationData> GetNotifications()
        {
            var lst = new List<NotificationData>();

            if (AppGlobals.CalcDate(CalibrationDue) < DateTime.Now)
                lst.Add(new NotificationData(this, NotificationType.CalDue, 3));
            else if (AppGlobals.CalcDate(CalibrationDue) < DateTime.Now.AddDays(30.0))
            {
                lst.Add(new NotificationData(this, NotificationType.CalNag, 2));
            }

            return lst;
        }

        protected override GasDatabaseComms InitGasDB()
        {
            // Every Sprint type gets SprintVDatabaseComms built on the user database factory.
            return new SprintVDatabaseComms(DBComms.DBFactory, null);
        }


        /// <summary>
        /// A failed read returns the local clock, so callers cannot tell that failure apart from a
        /// real device time.
        /// </summary>
        public override DateTime GetDateTime()
        {
            if (!Read(300, 2))
                return DateTime.Now;

            UInt32 h = AppGlobals.UInt32FromBytes(MBComms.ResultBytes);
            return AppGlobals.CalcDate(h);
        }

        /// <summary>
        /// A null argument means now. CalcSecs converts the time to seconds, which are written as a
        /// UInt32 across 300–301, where GetDateTime reads them.
        /// </summary>
        public override bool SetDateTime(DateTime? dt = null)
        {
            if (dt == null)
                dt = DateTime.Now;

            UInt32 num = Convert.ToUInt32(AppGlobals.CalcSecs(dt.Value));

            return Write(300, (int)num, ModbusComms.IntegerType.UInt32);
        }

        public override bool SetProcessState(FeatureType type, ushort state, ushort channel)
        {
            bool result = false;

            switch (type)
            {
                case FeatureType.ForceNVMSave:
                    // To select which gas(es) to save, write to addresses 200, 201, 202. Allow up to 2500ms for the save to complete before checking this.

                    //pars: state:    1 - CO channel ONLY, 2 CO2/NO/NO2
                    //       channel: 1, 2, 3

                    if (channel < 1 || channel > 3) return false;

                    // Channels 1–3 map to registers 200–202, so channel 2 writes state to 201.
                    // Unlike the two-argument overload, this one does not wait after the write.
                    result = Write((int)(199 + channel), (int)state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FieldZero:
                case FeatureType.FieldCal:
                case FeatureType.ProdZero:
                // All four calibration types write the same two registers, and the type itself is
                // never sent. The state goes to 801 only if the channel write to 800 succeeded.
                case FeatureType.ProdCal:
                    // the request address is the cal channel, then write the number (1-8) to the next address up
                    result = Write(800, (int)channel, ModbusComms.IntegerType.Int16);
                    if (result)
                    {
                        result = Write(801, (int)state, ModbusComms.IntegerType.Int16);
                    }
                    break;
                default:
                    result = base.SetProcessState(type, state, channel);
                    break;
            }

            return result;
        }

        public override bool SetProcessState(FeatureType type, ushort state)
        {
            bool result = false;

            switch (type)
            {
                case FeatureType.ForceNVMSave:
                    // The state argument is ignored and 2 is always written. On success the
                    // calling thread blocks for 2500 ms to give the save time to finish.
                    result = Write(200, 2, ModbusComms.IntegerType.Int16);
                    if (result)
                        Thread.Sleep(2500);
                    break;
                case FeatureType.PumpControl:
                    // Pump state goes to 203 and button pushes go to 204, both unchanged.
                    result = Write(203, (int)state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.ButtonPush:
                    result = Write(204, (int)state, ModbusComms.IntegerType.Int16);
                    break;
                default:
                    result = base.SetProcessState(type, state);
                    break;
            }

            return result;
        }
        




      
        // These are additional public 'getter' members, to make it easy to use for the UI

        public string ID { get { return Identifier;  } }


        /// <summary>
        /// Exposes Logging to code that works with the base device type.
        /// </summary>
        public override DeviceDataObject LoggingObject { get { return Logging; } }
    }
}
