/*
 * Drives one kind of fixed sensor module over a register interface. It identifies the module and
 * moves two data sets between the program, a database and the device. The outer class reads a
 * 64-byte identity from two register groups, then either passes it on to SetCommonIDData or
 * compares it with the stored identity strings. ConfigurationData holds three production strings
 * written as one block, and CharacterisationData holds the full sensor set-up, loaded from a
 * database row or read back group by group. Both nested classes write the same way: open a section
 * at register 1301, write their groups, then seal it with a verify code computed over a separate
 * byte image while polling registers 1303 and 1304, where a final status of 4 counts as success.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Renriren.Device
{
    /// <summary>
    /// Keeps its two data sets in the base class's Configuration and Characterisation slots and
    /// exposes them with their concrete types through the two cast properties below.
    /// </summary>
    public class IRmaxIModule : Fixed
    {
        /// <summary>
        /// The type is fixed; the setter discards any value, so assigning Type has no effect.
        /// </summary>
        public override DeviceType Type { get { return DeviceType.IRmaxIModule; } set { } }
        /// <summary>
        /// Casts the base Configuration slot, which holds this class's ConfigurationData once
        /// InitData has run, because InitData assigns it after the base call.
        /// </summary>
        public ConfigurationData IRmaxIModuleConfiguration { get { return (ConfigurationData)Configuration; } }
        public CharacterisationData IRmaxIModuleCharacterisation
        {
            get
            {
                // Created lazily with the field-initialiser defaults, not read from the device or
                // database, so the first access returns defaults until ReadFromDevice or
                // SetGasCharacterisation fills it.
                if (Characterisation == null) { Characterisation = new CharacterisationData(this); }
                // The cast throws InvalidCastException if the slot was given another
                // Fixed.CharacterisationData subtype through the second SetGasCharacterisation
                // overload.
                return (CharacterisationData)Characterisation;
            }
        }

        /// <summary>
        /// Loads the database row keyed by id through the CharacterisationData constructor and then
        /// writes it. A missing row or a DBNull column throws from that constructor before anything
        /// is sent to the device.
        /// </summary>
        public override bool SetGasCharacterisation(int id, BackgroundWorker thread = null)
        {
            return SetGasCharacterisation(new CharacterisationData(this, id), thread);
        }

        /// <summary>
        /// Replaces Characterisation before writing, so the new data stays in place even when the
        /// write returns false. The thread is passed on, but this file's
        /// CharacterisationData.WriteToDevice uses neither it nor the sections argument.
        /// </summary>
        public override bool SetGasCharacterisation(Fixed.CharacterisationData fixedCharData, BackgroundWorker thread = null)
        {
            Characterisation = fixedCharData;
            return Characterisation.WriteToDevice(null, thread);
        }

        /// <summary>
        /// base.InitData runs first and Configuration is assigned after it, so whatever the base
        /// leaves there is replaced by this class's ConfigurationData, the type
        /// IRmaxIModuleConfiguration casts to.
        /// </summary>
        protected override void InitData(Device dev)
        {
            base.InitData(dev);
            Configuration = new ConfigurationData(dev);
        }

        /// <summary>
        /// A virtual device takes the base path and reports true whatever that call returns. For a
        /// real device, if either read fails, false is returned and nothing is decoded; otherwise
        /// all 64 bytes go to SetCommonIDData.
        /// </summary>
        public override bool GetIDData()
        {
            if (IsVirtual)  // check virtual device
            {
                base.GetIDData();
                return true;
            }

            // Sized for both reads. The offsets AreYouThere decodes place Read(1, 24) in bytes 0
            // to 47 and Read(9, 8) in bytes 48 to 63.
            byte[] data = new byte[64];

            // read fixed data
            if (!Read(1, 24)) return false;
            MBComms.ResultBytes.CopyTo(data, 0);

            // read variable data
            if (!Read(9, 8)) return false;
            // Offset 48 is directly after the first read's bytes, where AreYouThere expects the
            // 16-byte serial.
            MBComms.ResultBytes.CopyTo(data, 48);

            // decode core data
            SetCommonIDData(data);
            return true;
        }

        /// <summary>
        /// Confirms that the module answering is the one already identified. It re-reads the same
        /// two groups as GetIDData and compares four 16-byte fields with the stored properties. A
        /// virtual device returns the base result with no reads, and a failed read gives false
        /// rather than an exception.
        /// </summary>
        public override bool AreYouThere()
        {
            bool yes = false;

            if (IsVirtual) return base.AreYouThere();  // check virtual device

            byte[] ident = new byte[64];

            // read fixed data
            if (!Read(1, 24)) return false;
            MBComms.ResultBytes.CopyTo(ident, 0);

            // read variable data
            if (!Read(9, 8)) return false;
            MBComms.ResultBytes.CopyTo(ident, 48);

            // check identification
            if (Identifier == AppGlobals.StringFromBytes(ident, 0, 16, true) &&
                Manufacturer == AppGlobals.StringFromBytes(ident, 16, 16, true) &&
                Version == AppGlobals.StringFromBytes(ident, 32, 16, true) &&
                Serial == AppGlobals.StringFromBytes(ident, 48, 16, true))
            {
                // Reached only when all four fields match exactly: identifier in bytes 0-15,
                // manufacturer in 16-31, version in 32-47 and serial in 48-63. String == is
                // ordinal and case-sensitive, so one differing character gives false.
                yes = true;
            }

            return yes;
        }

        /// <summary>
        /// Only delegates and adds nothing to the base status.
        /// </summary>
        public override Status GetOverallStatus()
        {
            return base.GetOverallStatus();
        }

        #region ConfigurationData class
        /// <summary>
        /// Production block of three strings at register 7: sensor serial in bytes 0-15,
        /// manufacture date in 16-23 and module serial in 24-39. The write, ReadFromDevice and
        /// CalculateVerifyCode all use these same offsets, so they must change together.
        /// </summary>
        public class ConfigurationData : Fixed.ConfigurationData
        {
            /// <summary>
            /// These defaults are written as they stand if the block is written before
            /// ReadFromDevice or a caller has set the properties.
            /// </summary>
            public string SensorSerialNumber { get; set; } = "123456/01-001";
            public string ProdDateManufacture { get; set; } = "01/01/01";
            public string ModuleSerialNumber { get; set; } = "654321/01-001";

            public ConfigurationData(Device par) : base(par) { }  // Constructor

            /// <summary>
            /// Writes the three production strings as one 40-byte block to register 7, then seals
            /// the section with a verify code. If opening the section fails, nothing is written and
            /// false is returned.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                // Report progress to UI
                if (thread != null) thread.ReportProgress(0, "WritingProductionData");

                // Open section for writing
                SaveResult = 0;
                if (OpenWrite())
                {
                    // Create data block
                    byte[] data = new byte[40];
                    // InitArray discards the array just created and assigns a fresh 40-byte one
                    // filled with 0xFF, so any byte the string writers leave untouched goes out as
                    // 0xFF.
                    InitArray(ref data, 40);

                    // Write fields - make sure they are the correct length
                    AppGlobals.AddStringToArray(ref data, 0, AppGlobals.StringToLength(SensorSerialNumber, 16), false);
                    // The date takes only 8 bytes, so the module serial starts at 24 rather than
                    // 32; 16 + 8 + 16 = 40 fills the block exactly.
                    AppGlobals.AddStringToArray(ref data, 16, AppGlobals.StringToLength(ProdDateManufacture, 8), false);
                    AppGlobals.AddStringToArray(ref data, 24, AppGlobals.StringToLength(ModuleSerialNumber, 16), false);
                    // A failed write returns at once without CloseWrite, so no verify code is sent
                    // and SaveResult keeps the 0 set above.
                    if (!Write(7, data)) return false;

                    // Close section and store result
                    SaveResult = CloseWrite();
                }
                // Any status other than 4 gives false, including -1 from a failed poll read.
                // SaveResult keeps the raw value, so a final status of 3 leaves SaveResult at 3
                // for callers that inspect it.
                return SaveResult == 4;
            }

            /// <summary>
            /// Builds an 8-byte command for register 1301. The first word is 0 here, against 1 in
            /// CharacterisationData.OpenWrite, and the word at byte 6 is 1. Bytes 2 to 5 stay zero
            /// from the array's default values. Write's result is returned unchanged.
            /// </summary>
            private bool OpenWrite()
            {
                // Open the section for writing
                byte[] data = new byte[8];
                AppGlobals.AddUInt16ToArray(ref data, 0, 0, false);
                AppGlobals.AddUInt16ToArray(ref data, 6, 1, false);
                return Write(1301, data);
            }

            /// <summary>
            /// Replaces the caller's array instead of filling it, so the size argument decides the
            /// length whatever was passed in; for example, size 3 gives {0xFF, 0xFF, 0xFF}. The
            /// UInt16 parameter limits sizes to 65535.
            /// </summary>
            private void InitArray(ref byte[] bytes, UInt16 size)
            {
                bytes = new byte[size];
                for (int i = 0; i < size; i++) bytes[i] = 0xff;
            }

            /// <summary>
            /// Seals the production section. It writes the verify code, waits for the verification
            /// flag to clear, requests the close, and returns the final section status.
            /// WriteToDevice treats 4 as success. The return values of Write are ignored, a failed
            /// Read returns -1, and both polling loops repeat until the device reports a different value, with
            /// no retry limit or timeout.
            /// </summary>
            private int CloseWrite()
            {
                // Calculate Code
                UInt32 code = CalculateVerifyCode();

                // Write code
                byte[] data = new byte[4];
                AppGlobals.AddUInt32ToArray(ref data, 0, code, false);
                Write(1302, data);

                // Poll EEPROM verify in progress flag until flag clear
                int result = 0;
                // Register 1303 reads 0 once verification is done; for example, reads of 1, 1, 0
                // leave the loop after three passes.
                do
                {
                    if (!Read(1303, 1)) return -1;
                    result = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                while (result != 0);

                // Close section
                data = new byte[2];
                // Sent only after the flag has read 0, so the close request is never issued while
                // verification is still running.
                AppGlobals.AddUInt16ToArray(ref data, 0, 0x0002, false);
                Write(1303, data);

                // Poll for section status until no longer busy
                UInt16 state = 0x0002;
                do
                {
                    if (!Read(1304, 1)) return -1;
                    state = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                while (state == 0x0002);

                return state;
            }

            /// <summary>
            /// Builds a 190-byte image, all 0xFF, then zeroes bytes 0-39 before copying the three
            /// strings in at the register-block offsets, so bytes 40-189 stay 0xFF. Zeroing first
            /// means any byte a string does not reach is 0 here, where the register block leaves
            /// such bytes at 0xFF. The strings use the true flag of AddStringToArray, while the
            /// register block uses false. Any change to sizes or offsets changes the code the
            /// device receives in CloseWrite.
            /// </summary>
            private UInt32 CalculateVerifyCode()
            {
                byte[] bytes = new byte[0];
                InitArray(ref bytes, 190);

                // init first 40 bytes to 0
                for (int i = 0; i <= 39; i++) bytes[i] = 0;
                // copy checksum bytes
                AppGlobals.AddStringToArray(ref bytes, 0, AppGlobals.StringToLength(SensorSerialNumber, 16), true);
                AppGlobals.AddStringToArray(ref bytes, 16, AppGlobals.StringToLength(ProdDateManufacture, 8), true);
                AppGlobals.AddStringToArray(ref bytes, 24, AppGlobals.StringToLength(ModuleSerialNumber, 16), true);

                // Calc checksum
                return AppGlobals.CalculateIRmaxVerifyCode(bytes, 1);
            }

            /// <summary>
            /// Reads the 40-byte block from register 7 and splits it at offsets 0, 16 and 24 with
            /// lengths 16, 8 and 16. The properties change only after the read succeeds; a failed
            /// read returns false and leaves all three as they were.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] bytes = null;

                // Read group (7, 20)
                if (!Read(7, 20)) return false;
                bytes = MBComms.ResultBytes;

                // Set Data
                SensorSerialNumber = AppGlobals.StringFromBytes(bytes, 0, 16, true);
                ProdDateManufacture = AppGlobals.StringFromBytes(bytes, 16, 8, true);
                ModuleSerialNumber = AppGlobals.StringFromBytes(bytes, 24, 16, true);

                return true;
            }
        }
        #endregion

        #region CharacterisationData class
        /// <summary>
        /// Holds the full sensor set-up. The field initialisers are the defaults kept by the plain
        /// constructor; the keyed constructor overwrites most of them from a database row, and
        /// ReadFromDevice overwrites them from the device. SensorManufacturer, SensorID,
        /// LinearisationIssue, ProdCalLowerLimit, ProdCalUpperLimit and ObscurationWarningLevel are
        /// not set by ReadFromDatabase, so a database-loaded instance writes their defaults.
        /// </summary>
        public class CharacterisationData : Fixed.CharacterisationData
        {
            /// <summary>
            /// The trailing length notes match the widths passed to StringToLength in the write
            /// blocks and the verify image.
            /// </summary>
            public string ModuleDescription = "IR Explosive gas detector";  // 32 chars
            public string SensorManufacturer = "Renriren";  // 16 chars
            public string SensorID = "LSA-940";  // 16 chars
            /// <summary>
            /// Byte-typed fields such as this one go to the device widened to a 16-bit word but
            /// enter the verify image as a single byte; here that means word 0 of group 1800 and
            /// byte 64 of the image.
            /// </summary>
            public byte CharacterisationVersion = 9;
            public byte ProductionVersion = 2;
            public uint UID = 1001;
            public byte ModuleType = 0;
            public byte SubType = 1;
            public UInt16 NominalLife = 60;
            public UInt16 ColdStartTime = 30;
            public UInt16 WarmStartTime = 0;
            public float UpdateTime = 1f;
            public UInt16 TransferredConfigCompleteTime = 0;
            public byte PowerControl = 0;
            public float Range = 100;
            public string Name = "Methane ATEX 100 %LEL";  // 16 chars
            public string Units = "%LEL";  // 16 chars
            public UInt16 LinearisationIssue = 1;
            public float IdealGain = 0f;
            public float ProdCalLowerLimit = 0f;
            public float ProdCalUpperLimit = 0f;
            public float FieldCalLowerLimit = 0.8f;
            public float FieldCalUpperLimit = 1.25f;
            public float ZeroShiftFraction = 0.059f;
            public float DefaultCalLevel = 50f;

            public UInt16 NoLinearisationPoints = 5;
            /// <summary>
            /// Twenty slots, sent as two groups of ten pairs. NoLinearisationPoints does not limit
            /// the write: all 20 pairs are written to the device.
            /// </summary>
            public float[] ApparentGasLevel = new float[20];
            public float[] ActualGasLevel = new float[20];

            public UInt16 CompensationIssue = 4;
            public UInt16 NoTemperaturePoints = 10;
            public UInt16 NoConcentrationPoints = 4;
            public Int16[] Temperature = new Int16[10];
            /// <summary>
            /// Each Conc array has ten entries. On the wire, index i of all five arrays travels
            /// together as one 10-byte row, while the verify image stores each array as one
            /// contiguous run.
            /// </summary>
            public Int16[] Conc0Temp = new Int16[10];
            public Int16[] Conc1Temp = new Int16[10];
            public Int16[] Conc2Temp = new Int16[10];
            public Int16[] Conc3Temp = new Int16[10];
            public Int16[] Conc4Temp = new Int16[10];
            public byte UseIdealGasLaw = 1;

            public float ZeroFaultLevel = -10.0f;
            public float SpanFaultLevel = -1.0f;
            public float ObscurationFaultLevel = 90.0f;
            public byte ZeroDisable = 0;
            public float ObscurationWarningLevel = 75.0f;

            public byte Damping = 2;
            public byte MBBaudRate = 0;
            public byte MBParity = 0;
            public UInt16 MBMessageTurnAroundDelay = 50;
            public UInt16 VccLow = 2200;
            public UInt16 VccHigh = 3600;
            public Int16 TempLow = -300;
            public Int16 TempHigh = 900;
            public float RefVoltage = 3.1f;

            public float Alarm1 = 20f;
            public byte Alarm1Type = 1;
            public float Alarm2 = 40f;
            public byte Alarm2Type = 1;
            public float Alarm3 = 80f;
            public byte Alarm3Type = 1;
            public float PellistorSaverLevel = 0f;
            public string DisplayName = "Methane";  // 16 chars
            public string DisplayUnits = "%LEL";  // 16 chars

            public byte STWATime = 0;
            public float STWAAlarm = 0f;
            public float LTWAAlarm = 0f;
            public byte DecimalPoint = 0;
            public byte ZeroSuppression = 2;
            public float BumpTestLower = 45f;
            public float BumpTestUpper = 55f;
            public float BumpCal = 50f;
            public float AutoZeroSpan = 50;
            public UInt16 OnCurrent = 0;
            public UInt16 OffCurrent = 0;
            public float AmbientGas = -1f;

            public CharacterisationData(Device par) : base(par) { }  // Constructor
            /// <summary>
            /// Loads from the database at once. ReadFromDatabase has no row or DBNull checks, so a
            /// missing key or an empty column makes this constructor throw.
            /// </summary>
            public CharacterisationData(Device par, int key) : base(par)
            {
                DBKey = key;
                ReadFromDatabase();
            }  // Constructor

            /// <summary>
            /// Returns true whenever it returns at all. Failures surface as exceptions from the
            /// database call, from Rows[0] on an empty table, or from Convert on DBNull or an
            /// out-of-range value; for example, 300 in a byte column throws OverflowException.
            /// </summary>
            public override bool ReadFromDatabase()
            {
                bool result = false;
                int i;
                IRmaxDatabaseComms dbc;
                DataTable table;

                // Init any data that needs defining before can assign
                for (i = 0; i <= 19; i++)
                {
                    // Gas-level slots 5 to 19 are not supplied by the row, so they stay NaN here
                    // and are written to the device as NaN. The temperature arrays are all filled
                    // below, so their -1 survives only if a conversion throws part way through.
                    ApparentGasLevel[i] = float.NaN;
                    ActualGasLevel[i] = float.NaN;
                }
                for (i = 0; i <= 9; i++)
                {
                    Temperature[i] = -1;
                    Conc0Temp[i] = -1;
                    Conc1Temp[i] = -1;
                    Conc2Temp[i] = -1;
                    Conc3Temp[i] = -1;
                    Conc4Temp[i] = -1;
                }

                // Passes null to the database helper and reads the characterisation table for
                // DBKey. Only row 0 is used, so any further rows are ignored.
                dbc = new IRmaxDatabaseComms(null);
                table = dbc.GetCharacterisation(DBKey);
                //Set data from main DB table
                SubType = Convert.ToByte(table.Rows[0]["ModuleSubType"]);
                ModuleDescription = Convert.ToString(table.Rows[0]["ModuleDescription"]);
                ProductionVersion = Convert.ToByte(table.Rows[0]["ProdConfigRevision"]);
                OffCurrent = Convert.ToUInt16(table.Rows[0]["OffCurrent"]);
                OnCurrent = Convert.ToUInt16(table.Rows[0]["OnCurrent"]);
                MBParity = Convert.ToByte(table.Rows[0]["Parity"]);
                MBBaudRate = Convert.ToByte(table.Rows[0]["BaudRate"]);
                RefVoltage = Convert.ToSingle(table.Rows[0]["ADCRefVoltage"]);
                VccHigh = Convert.ToUInt16(table.Rows[0]["ProcessorVCCHigh"]);
                VccLow = Convert.ToUInt16(table.Rows[0]["ProcessorVCCLow"]);
                PowerControl = Convert.ToByte(table.Rows[0]["PowerControl"]);
                TransferredConfigCompleteTime = Convert.ToUInt16(table.Rows[0]["TransferedCompleteTime"]);
                MBMessageTurnAroundDelay = Convert.ToUInt16(table.Rows[0]["MessageDelay"]);
                ModuleType = Convert.ToByte(table.Rows[0]["ModuleType"]);
                UID = Convert.ToUInt32(table.Rows[0]["UniqueModuleType"]);
                // CharacterisationVersion is assigned again from IdentifyingVersion further down,
                // and that later assignment is the one kept.
                CharacterisationVersion = Convert.ToByte(table.Rows[0]["ConfigurationVersion"]);
                ColdStartTime = Convert.ToUInt16(table.Rows[0]["ColdStartTime"]);
                WarmStartTime = Convert.ToUInt16(table.Rows[0]["WarmStartTime"]);
                UpdateTime = Convert.ToSingle(table.Rows[0]["UpdateTime"]);
                Damping = Convert.ToByte(table.Rows[0]["DampingLevel"]);
                TempHigh = Convert.ToInt16(table.Rows[0]["TemperatureHighLimit"]);
                TempLow = Convert.ToInt16(table.Rows[0]["TemperatureLowLimit"]);
                NominalLife = Convert.ToUInt16(table.Rows[0]["NominalLife"]);
                ObscurationFaultLevel = Convert.ToSingle(table.Rows[0]["ObscurationFaultLevel"]);
                SpanFaultLevel = Convert.ToSingle(table.Rows[0]["SpanFaultLevel"]);
                ZeroDisable = Convert.ToByte(table.Rows[0]["ZeroDisabled"]);
                ZeroFaultLevel = Convert.ToSingle(table.Rows[0]["ZeroFaultLevel"]);
                BumpCal = Convert.ToSingle(table.Rows[0]["BumpCalLevel"]);
                Alarm1 = Convert.ToSingle(table.Rows[0]["Alarm1Level"]);
                Alarm1Type = Convert.ToByte(table.Rows[0]["Alarm1Type"]);
                Alarm2 = Convert.ToSingle(table.Rows[0]["Alarm2Level"]);
                Alarm2Type = Convert.ToByte(table.Rows[0]["Alarm2Type"]);
                Alarm3 = Convert.ToSingle(table.Rows[0]["Alarm3Level"]);
                Alarm3Type = Convert.ToByte(table.Rows[0]["Alarm3Type"]);
                DecimalPoint = Convert.ToByte(table.Rows[0]["DisplayDecimalPoint"]);
                ZeroSuppression = Convert.ToByte(table.Rows[0]["ZeroSuppression"]);
                DisplayName = Convert.ToString(table.Rows[0]["DisplayName"]);
                DisplayUnits = Convert.ToString(table.Rows[0]["DisplayUnits"]);
                BumpTestLower = Convert.ToSingle(table.Rows[0]["BumpTestPassLowLevel"]);
                BumpTestUpper = Convert.ToSingle(table.Rows[0]["BumpTestPassHighLevel"]);
                // DefaultCalLevel is overwritten later from the DefaultCalLevel column, so the
                // value kept comes from that column.
                DefaultCalLevel = Convert.ToSingle(table.Rows[0]["DefaultCalibrationLevel"]);
                STWAAlarm = Convert.ToSingle(table.Rows[0]["STWAAlarmLevel"]);
                LTWAAlarm = Convert.ToSingle(table.Rows[0]["LTWAAlarmLevel"]);
                AutoZeroSpan = Convert.ToSingle(table.Rows[0]["AutoZeroSpan"]);
                AmbientGas = Convert.ToSingle(table.Rows[0]["AmbientGasLevel"]);
                PellistorSaverLevel = Convert.ToSingle(table.Rows[0]["PellistorSaverLevel"]);
                STWATime = Convert.ToByte(table.Rows[0]["STWATime"]);
                // Compensation tables
                CompensationIssue = Convert.ToUInt16(table.Rows[0]["TableIssue"]);
                NoTemperaturePoints = Convert.ToUInt16(table.Rows[0]["NumberOfPoints"]);
                NoConcentrationPoints = Convert.ToUInt16(table.Rows[0]["NumberOfCompensations"]);
                UseIdealGasLaw = Convert.ToByte(table.Rows[0]["UseIdealGasLaw"]);
                // Columns are numbered 1 to 10 and the arrays from 0. TemperaturePoint1 goes to
                // Temperature[0], and CompensationNTemperatureM goes to Conc(N-1)Temp[M-1]; for
                // example, Compensation3Temperature7 goes into Conc2Temp[6].
                for (i = 1; i <= 10; i++)
                {
                    Temperature[i - 1] = Convert.ToInt16(table.Rows[0]["TemperaturePoint" + i.ToString()]);
                    Conc0Temp[i - 1] = Convert.ToInt16(table.Rows[0]["Compensation1Temperature" + i.ToString()]);
                    Conc1Temp[i - 1] = Convert.ToInt16(table.Rows[0]["Compensation2Temperature" + i.ToString()]);
                    Conc2Temp[i - 1] = Convert.ToInt16(table.Rows[0]["Compensation3Temperature" + i.ToString()]);
                    Conc3Temp[i - 1] = Convert.ToInt16(table.Rows[0]["Compensation4Temperature" + i.ToString()]);
                    Conc4Temp[i - 1] = Convert.ToInt16(table.Rows[0]["Compensation5Temperature" + i.ToString()]);
                }
                // Linearisation tables
                Name = Convert.ToString(table.Rows[0]["LinearisationName"]);
                Units = Convert.ToString(table.Rows[0]["IdentifyingUnits"]);
                CharacterisationVersion = Convert.ToByte(table.Rows[0]["IdentifyingVersion"]);
                Range = Convert.ToSingle(table.Rows[0]["Range"]);
                IdealGain = Convert.ToSingle(table.Rows[0]["IdealGain"]);
                FieldCalLowerLimit = Convert.ToSingle(table.Rows[0]["FieldCalLowerLimit"]);
                FieldCalUpperLimit = Convert.ToSingle(table.Rows[0]["FieldCalUpperLimit"]);
                ZeroShiftFraction = Convert.ToSingle(table.Rows[0]["ZeroShiftFraction"]);
                DefaultCalLevel = Convert.ToSingle(table.Rows[0]["DefaultCalLevel"]);
                NoLinearisationPoints = Convert.ToUInt16(table.Rows[0]["NumberOfLinearizationPoints"]);
                // Only five pairs come from the row, ApparentGasPoint1-5 and ActualGasPoint1-5
                // into indices 0-4. NoLinearisationPoints is stored as read and does not decide
                // how many pairs are loaded.
                for (i = 1; i <= 5; i++)
                {
                    ApparentGasLevel[i - 1] = Convert.ToSingle(table.Rows[0]["ApparentGasPoint" + i.ToString()]);
                    ActualGasLevel[i - 1] = Convert.ToSingle(table.Rows[0]["ActualGasPoint" + i.ToString()]);
                }

                result = true;

                return result;
            }

            /// <summary>
            /// Opens the characterisation section, writes every register group, and seals it only
            /// if all the writes succeeded. If any step fails, CloseWrite is skipped and false is
            /// returned.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                // Write to device configuration
                SaveResult = 0;
                if (OpenWrite())
                {
                   if (PerformWrite())
                    {
                        SaveResult = CloseWrite();
                    }
                }

                return SaveResult == 4;
            }

            /// <summary>
            /// Reads twelve register groups in a fixed order and decodes each one straight into the
            /// fields. A failed read returns false at once, leaving the fields from earlier groups
            /// already updated and later ones unchanged. The offsets mirror the blocks built by the
            /// Write methods, so a layout change must be made in both places.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] bytes = null;

                // Read group  (4, 32)
                if (!Read(4, 32)) return false;
                bytes = MBComms.ResultBytes;
                ModuleDescription = AppGlobals.StringFromBytes(bytes, 0, 32, false);  // 32 chars
                SensorManufacturer = AppGlobals.StringFromBytes(bytes, 32, 16, false);  // 16 chars
                SensorID = AppGlobals.StringFromBytes(bytes, 48, 16, false);  // 16 chars

                // Read group (10, 1)
                if (!Read(10, 1)) return false;
                bytes = MBComms.ResultBytes;
                // The device holds a 16-bit word, and the cast keeps only its low 8 bits; for
                // example, 0x0102 becomes 2.
                ModuleType = (byte)AppGlobals.UInt16FromBytes(bytes, 0);

                // Read group (13, 4)
                if (!Read(13, 4)) return false;
                bytes = MBComms.ResultBytes;
                // Group 13 is 8 bytes: UID as 32 bits at 0, then SubType and ProductionVersion as
                // words at 4 and 6.
                UID = AppGlobals.UInt32FromBytes(bytes, 0);
                SubType = (byte)AppGlobals.UInt16FromBytes(bytes, 4);
                ProductionVersion = (byte)AppGlobals.UInt16FromBytes(bytes, 6);

                // Read group (1700, 33)
                if (!Read(1700, 33)) return false;
                // 66 bytes are decoded, with the last field, BumpTestUpper, ending at byte 65.
                // Floats take 4 bytes and alarm types 2, so fields fall at offsets 0, 4, 8, 10 and
                // so on.
                bytes = MBComms.ResultBytes;
                BumpCal = AppGlobals.FloatFromBytes(bytes, 0);
                Alarm1 = AppGlobals.FloatFromBytes(bytes, 4);
                Alarm1Type = (byte)AppGlobals.UInt16FromBytes(bytes, 8);
                Alarm2 = AppGlobals.FloatFromBytes(bytes, 10);
                Alarm2Type = (byte)AppGlobals.UInt16FromBytes(bytes, 14);
                Alarm3 = AppGlobals.FloatFromBytes(bytes, 16);
                Alarm3Type = (byte)AppGlobals.UInt16FromBytes(bytes, 20);
                DecimalPoint = (byte)AppGlobals.UInt16FromBytes(bytes, 22);
                ZeroSuppression = (byte)AppGlobals.UInt16FromBytes(bytes, 24);
                DisplayName = AppGlobals.StringFromBytes(bytes, 26, 16, false);  // 16 chars
                DisplayUnits = AppGlobals.StringFromBytes(bytes, 42, 16, false);  // 16 chars
                BumpTestLower = AppGlobals.FloatFromBytes(bytes, 58);
                BumpTestUpper = AppGlobals.FloatFromBytes(bytes, 62);

                // Read group (1713, 16)
                if (!Read(1713, 16)) return false;
                bytes = MBComms.ResultBytes;
                DefaultCalLevel = AppGlobals.FloatFromBytes(bytes, 0);
                STWAAlarm = AppGlobals.FloatFromBytes(bytes, 4);
                LTWAAlarm = AppGlobals.FloatFromBytes(bytes, 8);
                AutoZeroSpan = AppGlobals.FloatFromBytes(bytes, 12);
                OnCurrent = AppGlobals.UInt16FromBytes(bytes, 16);
                OffCurrent = AppGlobals.UInt16FromBytes(bytes, 18);
                PowerControl = (byte)AppGlobals.UInt16FromBytes(bytes, 20);
                AmbientGas = AppGlobals.FloatFromBytes(bytes, 22);
                PellistorSaverLevel = AppGlobals.FloatFromBytes(bytes, 26);
                STWATime = (byte)AppGlobals.UInt16FromBytes(bytes, 30);

                // Read group (1800, 26)
                if (!Read(1800, 26)) return false;
                // 52 bytes are decoded. TempLow and TempHigh are read signed while the
                // neighbouring limits are unsigned, matching AddInt16ToArray in WriteFaultCalData.
                bytes = MBComms.ResultBytes;
                CharacterisationVersion = (byte)AppGlobals.UInt16FromBytes(bytes, 0);
                ColdStartTime = AppGlobals.UInt16FromBytes(bytes, 2);
                WarmStartTime = AppGlobals.UInt16FromBytes(bytes, 4);
                UpdateTime = AppGlobals.FloatFromBytes(bytes, 6);
                TransferredConfigCompleteTime = AppGlobals.UInt16FromBytes(bytes, 10);
                Damping = (byte)AppGlobals.UInt16FromBytes(bytes, 12);
                MBBaudRate = (byte)AppGlobals.UInt16FromBytes(bytes, 14);
                MBParity = (byte)AppGlobals.UInt16FromBytes(bytes, 16);
                MBMessageTurnAroundDelay = AppGlobals.UInt16FromBytes(bytes, 18);
                TempLow = AppGlobals.Int16FromBytes(bytes, 20);
                TempHigh = AppGlobals.Int16FromBytes(bytes, 22);
                VccLow = AppGlobals.UInt16FromBytes(bytes, 24);
                VccHigh = AppGlobals.UInt16FromBytes(bytes, 26);
                RefVoltage = AppGlobals.FloatFromBytes(bytes, 28);
                NominalLife = AppGlobals.UInt16FromBytes(bytes, 32);
                ObscurationFaultLevel = AppGlobals.FloatFromBytes(bytes, 34);
                ZeroFaultLevel = AppGlobals.FloatFromBytes(bytes, 38);
                SpanFaultLevel = AppGlobals.FloatFromBytes(bytes, 42);
                ZeroDisable = (byte)AppGlobals.UInt16FromBytes(bytes, 46);
                ObscurationWarningLevel = AppGlobals.FloatFromBytes(bytes, 48);

                // Read group (2002, 34)
                if (!Read(2002, 34)) return false;
                bytes = MBComms.ResultBytes;
                Name = AppGlobals.StringFromBytes(bytes, 0, 16, false);  // 16 chars
                Units = AppGlobals.StringFromBytes(bytes, 16, 16, false);  // 16 chars
                Range = AppGlobals.FloatFromBytes(bytes, 32);
                LinearisationIssue = AppGlobals.UInt16FromBytes(bytes, 36);
                IdealGain = AppGlobals.FloatFromBytes(bytes, 38);
                ProdCalLowerLimit = AppGlobals.FloatFromBytes(bytes, 42);
                ProdCalUpperLimit = AppGlobals.FloatFromBytes(bytes, 46);
                FieldCalLowerLimit = AppGlobals.FloatFromBytes(bytes, 50);
                FieldCalUpperLimit = AppGlobals.FloatFromBytes(bytes, 54);
                ZeroShiftFraction = AppGlobals.FloatFromBytes(bytes, 58);
                // DefaultCalLevel was already read from group 1713; this later read overwrites it,
                // so the copy from group 2002 is kept.
                DefaultCalLevel = AppGlobals.FloatFromBytes(bytes, 62);
                NoLinearisationPoints = AppGlobals.UInt16FromBytes(bytes, 66);

                // Read group (2014, 40)
                if (!Read(2014, 40)) return false;
                bytes = MBComms.ResultBytes;
                // Pairs are interleaved on the wire: pair i has its apparent level at i*8 and its
                // actual level at i*8+4. For example, i = 3 uses bytes 24-27 and 28-31. This group
                // fills indices 0-9, and group 2034 fills 10-19.
                for (int i = 0; i <= 9; i++)
                {
                    ApparentGasLevel[i] = AppGlobals.FloatFromBytes(bytes, i * 8);
                    ActualGasLevel[i] = AppGlobals.FloatFromBytes(bytes, 4 + i * 8);
                }

                // Read group (2034, 40)
                if (!Read(2034, 40)) return false;
                bytes = MBComms.ResultBytes;
                for (int i = 0; i <= 9; i++)
                {
                    ApparentGasLevel[10 + i] = AppGlobals.FloatFromBytes(bytes, i * 8);
                    ActualGasLevel[10 + i] = AppGlobals.FloatFromBytes(bytes, 4 + i * 8);
                }

                // Read group (2102, 12)
                if (!Read(2102, 12)) return false;
                // Temperature points start at byte 4, after the issue and count words, at two
                // bytes each, so Temperature[9] sits at bytes 22-23, the end of the 24-byte block.
                bytes = MBComms.ResultBytes;
                CompensationIssue = AppGlobals.UInt16FromBytes(bytes, 0);
                NoTemperaturePoints = AppGlobals.UInt16FromBytes(bytes, 2);
                for (int i = 0; i <= 9; i++) Temperature[i] = AppGlobals.Int16FromBytes(bytes, 4 + i * 2);

                // Read group (2114, 26)
                if (!Read(2114, 26)) return false;
                // The block starts with NoConcentrationPoints, then five rows of ten bytes, one
                // Int16 per Conc array. Row i starts at 2 + 10i; for example, row 2 puts
                // Conc0Temp[2] at 22 and Conc4Temp[2] at 30. 2 + 50 = 52 bytes.
                bytes = MBComms.ResultBytes;
                NoConcentrationPoints = AppGlobals.UInt16FromBytes(bytes, 0);
                for (int i = 0; i <= 4; i++)
                {
                    Conc0Temp[i] = AppGlobals.Int16FromBytes(bytes, 2 + i * 10);
                    Conc1Temp[i] = AppGlobals.Int16FromBytes(bytes, 4 + i * 10);
                    Conc2Temp[i] = AppGlobals.Int16FromBytes(bytes, 6 + i * 10);
                    Conc3Temp[i] = AppGlobals.Int16FromBytes(bytes, 8 + i * 10);
                    Conc4Temp[i] = AppGlobals.Int16FromBytes(bytes, 10 + i * 10);
                }

                // Read group (2140, 26)
                if (!Read(2140, 26)) return false;
                // Rows for indices 5-9 start at byte 0 because this block has no count word, so
                // they use bytes 0-49, and UseIdealGasLaw follows at 50.
                bytes = MBComms.ResultBytes;
                for (int i = 0; i <= 4; i++)
                {
                    Conc0Temp[i + 5] = AppGlobals.Int16FromBytes(bytes, i * 10);
                    Conc1Temp[i + 5] = AppGlobals.Int16FromBytes(bytes, 2 + i * 10);
                    Conc2Temp[i + 5] = AppGlobals.Int16FromBytes(bytes, 4 + i * 10);
                    Conc3Temp[i + 5] = AppGlobals.Int16FromBytes(bytes, 6 + i * 10);
                    Conc4Temp[i + 5] = AppGlobals.Int16FromBytes(bytes, 8 + i * 10);
                }
                UseIdealGasLaw = (byte)AppGlobals.UInt16FromBytes(bytes, 50);

                return true;
            }

            /// <summary>
            /// Same 1301 command as ConfigurationData.OpenWrite, except that the first word is 1
            /// instead of 0.
            /// </summary>
            private bool OpenWrite()
            {
                // Open the section for writing
                byte[] data = new byte[8];
                AppGlobals.AddUInt16ToArray(ref data, 0, 1, false);
                AppGlobals.AddUInt16ToArray(ref data, 6, 1, false);
                return Write(1301, data);
            }

            /// <summary>
            /// The one-byte array is only a holder, since each Write method replaces it through
            /// InitArray by ref. Groups go out in this order: identification, alarm, fault and
            /// linearisation header, linearisation points, then concentration points. The first
            /// failure stops the rest, and groups already written are not undone.
            /// </summary>
            private bool PerformWrite()
            {
                // Create data block for intitial write
                byte[] data = new byte[1];

                if (WriteIdentificationData(ref data) == false) return false;
                if (WriteAlarmData(ref data) == false) return false;
                if (WriteFaultCalData(ref data) == false) return false;
                if (WriteLinearisationPoints(ref data) == false) return false;
                if (WriteConcentrationPoints(ref data) == false) return false;

                return true;
            }

            /// <summary>
            /// Writes group 4 (64 bytes of strings), then group 10 (ModuleType widened to a word),
            /// then group 13 (UID, SubType and ProductionVersion), stopping at the first failed
            /// write.
            /// </summary>
            private bool WriteIdentificationData(ref byte[] bytes)
            {
                InitArray(ref bytes, 64);
                AppGlobals.AddStringToArray(ref bytes, 0, AppGlobals.StringToLength(ModuleDescription, 32), false);
                AppGlobals.AddStringToArray(ref bytes, 32, AppGlobals.StringToLength(SensorManufacturer, 16), false);
                AppGlobals.AddStringToArray(ref bytes, 48, AppGlobals.StringToLength(SensorID, 16), false);
                if (!Write(4, bytes)) return false;

                InitArray(ref bytes, 2);
                AppGlobals.AddUInt16ToArray(ref bytes, 0, ModuleType, false);
                if (!Write(10, bytes)) return false;

                InitArray(ref bytes, 8);
                AppGlobals.AddUInt32ToArray(ref bytes, 0, UID, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 4, SubType, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 6, ProductionVersion, false);
                if (!Write(13, bytes)) return false;

                return true;
            }

            /// <summary>
            /// Mirrors reads 1700 and 1713: a 66-byte alarm and display block, then a 32-byte block
            /// of levels, currents and STWATime, with byte-typed fields widened to words.
            /// </summary>
            private bool WriteAlarmData(ref byte[] bytes)
            {
                InitArray(ref bytes, 66);
                AppGlobals.AddFloatToArray(ref bytes, 0, BumpCal, false);
                AppGlobals.AddFloatToArray(ref bytes, 4, Alarm1, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 8, Alarm1Type, false);
                AppGlobals.AddFloatToArray(ref bytes, 10, Alarm2, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 14, Alarm2Type, false);
                AppGlobals.AddFloatToArray(ref bytes, 16, Alarm3, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 20, Alarm3Type, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 22, DecimalPoint, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 24, ZeroSuppression, false);
                AppGlobals.AddStringToArray(ref bytes, 26, AppGlobals.StringToLength(DisplayName, 16), false);
                AppGlobals.AddStringToArray(ref bytes, 42, AppGlobals.StringToLength(DisplayUnits, 16), false);
                AppGlobals.AddFloatToArray(ref bytes, 58, BumpTestLower, false);
                AppGlobals.AddFloatToArray(ref bytes, 62, BumpTestUpper, false);
                if (!Write(1700, bytes)) return false;

                InitArray(ref bytes, 32);
                AppGlobals.AddFloatToArray(ref bytes, 0, DefaultCalLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 4, STWAAlarm, false);
                AppGlobals.AddFloatToArray(ref bytes, 8, LTWAAlarm, false);
                AppGlobals.AddFloatToArray(ref bytes, 12, AutoZeroSpan, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 16, OnCurrent, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 18, OffCurrent, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 20, PowerControl, false);
                AppGlobals.AddFloatToArray(ref bytes, 22, AmbientGas, false);
                AppGlobals.AddFloatToArray(ref bytes, 26, PellistorSaverLevel, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 30, STWATime, false);
                if (!Write(1713, bytes)) return false;

                return true;
            }

            /// <summary>
            /// Group 1800 carries start-up times, serial settings and limits in 52 bytes, and group
            /// 2002 carries the linearisation header in 68 bytes. DefaultCalLevel is sent both here
            /// at offset 62 and in group 1713 at offset 0, so one field sets both registers.
            /// </summary>
            private bool WriteFaultCalData(ref byte[] bytes)
            {
                InitArray(ref bytes, 52);
                AppGlobals.AddUInt16ToArray(ref bytes, 0, CharacterisationVersion, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, ColdStartTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 4, WarmStartTime, false);
                AppGlobals.AddFloatToArray(ref bytes, 6, UpdateTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 10, TransferredConfigCompleteTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 12, Damping, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 14, MBBaudRate, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 16, MBParity, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 18, MBMessageTurnAroundDelay, false);
                // The temperature limits use the signed writer, so negative values such as the
                // default -300 are written as signed values.
                AppGlobals.AddInt16ToArray(ref bytes, 20, TempLow);
                AppGlobals.AddInt16ToArray(ref bytes, 22, TempHigh);
                AppGlobals.AddUInt16ToArray(ref bytes, 24, VccLow, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 26, VccHigh, false);
                AppGlobals.AddFloatToArray(ref bytes, 28, RefVoltage, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 32, NominalLife, false);
                AppGlobals.AddFloatToArray(ref bytes, 34, ObscurationFaultLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 38, ZeroFaultLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 42, SpanFaultLevel, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 46, ZeroDisable, false);
                AppGlobals.AddFloatToArray(ref bytes, 48, ObscurationWarningLevel, false);
                if (!Write(1800, bytes)) return false;

                InitArray(ref bytes, 68);
                AppGlobals.AddStringToArray(ref bytes, 0, AppGlobals.StringToLength(Name, 16), false);
                AppGlobals.AddStringToArray(ref bytes, 16, AppGlobals.StringToLength(Units, 16), false);
                AppGlobals.AddFloatToArray(ref bytes, 32, Range, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 36, LinearisationIssue, false);
                AppGlobals.AddFloatToArray(ref bytes, 38, IdealGain, false);
                AppGlobals.AddFloatToArray(ref bytes, 42, ProdCalLowerLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 46, ProdCalUpperLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 50, FieldCalLowerLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 54, FieldCalUpperLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 58, ZeroShiftFraction, false);
                AppGlobals.AddFloatToArray(ref bytes, 62, DefaultCalLevel, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 66, NoLinearisationPoints, false);
                if (!Write(2002, bytes)) return false;
                
                return true;
            }

            /// <summary>
            /// Sends all 20 apparent and actual pairs as two 80-byte groups with the interleaving
            /// ReadFromDevice expects. It then sends the 24-byte compensation header and
            /// temperature list as group 2102.
            /// </summary>
            private bool WriteLinearisationPoints(ref byte[] bytes)
            {
                InitArray(ref bytes, 80);
                for (int i = 0; i <= 9; i++)
                {
                    AppGlobals.AddFloatToArray(ref bytes, i * 8, ApparentGasLevel[i], false);
                    AppGlobals.AddFloatToArray(ref bytes, 4 + i * 8, ActualGasLevel[i], false);
                }
                if (!Write(2014, bytes)) return false;

                InitArray(ref bytes, 80);
                for (int i = 0; i <= 9; i++)
                {
                    AppGlobals.AddFloatToArray(ref bytes, i * 8, ApparentGasLevel[10 + i], false);
                    AppGlobals.AddFloatToArray(ref bytes, 4 + i * 8, ActualGasLevel[10 + i], false);
                }
                if (!Write(2034, bytes)) return false;

                InitArray(ref bytes, 24);
                AppGlobals.AddUInt16ToArray(ref bytes, 0, CompensationIssue, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, NoTemperaturePoints, false);
                for (int i = 0; i <= 9; i++) AppGlobals.AddInt16ToArray(ref bytes, 4 + i * 2, Temperature[i]);
                if (!Write(2102, bytes)) return false;

                return true;
            }

            /// <summary>
            /// The first block holds the count word, then rows 0-4 at 2 + 10i. The second holds
            /// rows 5-9 at 10i, with UseIdealGasLaw at byte 50. Both blocks are 52 bytes, matching
            /// ReadFromDevice.
            /// </summary>
            private bool WriteConcentrationPoints(ref byte[] bytes)
            {
                InitArray(ref bytes, 52);
                AppGlobals.AddUInt16ToArray(ref bytes, 0, NoConcentrationPoints, false);
                for (int i = 0; i <= 4; i++)
                {
                    AppGlobals.AddInt16ToArray(ref bytes, 2 + i * 10, Conc0Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 4 + i * 10, Conc1Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 6 + i * 10, Conc2Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 8 + i * 10, Conc3Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 10 + i * 10, Conc4Temp[i]);
                }
                if (!Write(2114, bytes)) return false;

                InitArray(ref bytes, 52);
                for (int i = 0; i <= 4; i++)
                {
                    AppGlobals.AddInt16ToArray(ref bytes, i * 10, Conc0Temp[i + 5]);
                    AppGlobals.AddInt16ToArray(ref bytes, 2 + i * 10, Conc1Temp[i + 5]);
                    AppGlobals.AddInt16ToArray(ref bytes, 4 + i * 10, Conc2Temp[i + 5]);
                    AppGlobals.AddInt16ToArray(ref bytes, 6 + i * 10, Conc3Temp[i + 5]);
                    AppGlobals.AddInt16ToArray(ref bytes, 8 + i * 10, Conc4Temp[i + 5]);
                }
                AppGlobals.AddUInt16ToArray(ref bytes, 50, UseIdealGasLaw, false);
                if (!Write(2140, bytes)) return false;

                return true;
            }

            /// <summary>
            /// Same seal sequence as ConfigurationData.CloseWrite, but the code covers this class's
            /// 1022-byte image, and WriteToDevice calls it only after every group write has
            /// succeeded.
            /// </summary>
            private int CloseWrite()
            {
                // Calculate Code
                UInt32 code = CalculateVerifyCode();

                // Write code
                byte[] data = new byte[4];
                AppGlobals.AddUInt32ToArray(ref data, 0, code, false);
                Write(1302, data);

                // Poll EEPROM verify in progress flag until flag clear
                int result = 0;
                do
                {
                    if (!Read(1303, 1)) return -1;
                    result = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                while (result != 0);

                // Close section
                data = new byte[2];
                AppGlobals.AddUInt16ToArray(ref data, 0, 0x0002, false);
                Write(1303, data);

                // Poll for section status until no longer busy
                UInt16 state = 0x0002;
                do
                {
                    if (!Read(1304, 1)) return -1;
                    state = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                while (state == 0x0002);

                return state;
            }

            /// <summary>
            /// Same as ConfigurationData.InitArray: assigns a new array of size bytes, each 0xFF.
            /// </summary>
            private void InitArray(ref byte[] bytes, UInt16 size)
            {
                bytes = new byte[size];
                for (int i = 0; i < size; i++) bytes[i] = 0xff;
            }

            /// <summary>
            /// Public, so the code can be computed without a device. It fills a 1022-byte image
            /// with 0xFF, places each field at a fixed offset and passes the image to
            /// CalculateIRmaxVerifyCode. The layout differs from the register groups: byte-typed
            /// fields take one byte, the arrays are stored one at a time, and gaps such as 85-93
            /// and 626-1021 stay 0xFF. Changing any offset, width or order changes the resulting
            /// code.
            /// </summary>
            public UInt32 CalculateVerifyCode()
            {
                byte[] bytes = new byte[0];
                InitArray(ref bytes, 1022);

                // Copy checksum bytes
                AppGlobals.AddStringToArray(ref bytes, 0, AppGlobals.StringToLength(ModuleDescription, 32), true);
                AppGlobals.AddStringToArray(ref bytes, 32, AppGlobals.StringToLength(SensorManufacturer, 16), true);
                AppGlobals.AddStringToArray(ref bytes, 48, AppGlobals.StringToLength(SensorID, 16), true);
                AppGlobals.AddByteToArray(ref bytes, 64, CharacterisationVersion);
                AppGlobals.AddByteToArray(ref bytes, 65, ProductionVersion);
                // UID fills bytes 66-69, between the one-byte version fields at 64-65 and
                // ModuleType at 70.
                AppGlobals.AddUInt32ToArray(ref bytes, 66, UID, true);
                AppGlobals.AddByteToArray(ref bytes, 70, ModuleType);
                AppGlobals.AddByteToArray(ref bytes, 71, SubType);
                AppGlobals.AddUInt16ToArray(ref bytes, 72, NominalLife, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 74, ColdStartTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 76, WarmStartTime, false);
                AppGlobals.AddFloatToArray(ref bytes, 78, UpdateTime, true);
                AppGlobals.AddUInt16ToArray(ref bytes, 82, TransferredConfigCompleteTime, false);
                AppGlobals.AddByteToArray(ref bytes, 84, PowerControl);
                // PowerControl is the single byte at 84 and Range starts at 94, so bytes 85-93
                // stay 0xFF.
                AppGlobals.AddFloatToArray(ref bytes, 94, Range, true);
                AppGlobals.AddStringToArray(ref bytes, 98, AppGlobals.StringToLength(Name, 16), true);
                AppGlobals.AddStringToArray(ref bytes, 114, AppGlobals.StringToLength(Units, 16), true);
                AppGlobals.AddUInt16ToArray(ref bytes, 130, LinearisationIssue, false);
                AppGlobals.AddFloatToArray(ref bytes, 132, IdealGain, true);
                AppGlobals.AddFloatToArray(ref bytes, 136, ProdCalLowerLimit, true);
                AppGlobals.AddFloatToArray(ref bytes, 140, ProdCalUpperLimit, true);
                AppGlobals.AddFloatToArray(ref bytes, 144, FieldCalLowerLimit, true);
                AppGlobals.AddFloatToArray(ref bytes, 148, FieldCalUpperLimit, true);
                AppGlobals.AddFloatToArray(ref bytes, 152, ZeroShiftFraction, true);
                AppGlobals.AddFloatToArray(ref bytes, 156, DefaultCalLevel, true);
                AppGlobals.AddUInt16ToArray(ref bytes, 160, NoLinearisationPoints, false);
                // All 20 apparent levels come first, at 162 + 4i (the last at 238-241), then all
                // 20 actual levels at 242 + 4i (the last at 318-321). Unlike the wire groups these
                // are not interleaved, and bytes 322-329 stay 0xFF.
                for (int i = 0; i <= 19; i++)
                {
                    AppGlobals.AddFloatToArray(ref bytes, 162 + i * 4, ApparentGasLevel[i], true);
                    AppGlobals.AddFloatToArray(ref bytes, 242 + i * 4, ActualGasLevel[i], true);
                }
                AppGlobals.AddUInt16ToArray(ref bytes, 330, CompensationIssue, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 332, NoTemperaturePoints, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 334, NoConcentrationPoints, false);
                // Each array fills 20 contiguous bytes: Temperature 336-355, then Conc0Temp
                // 356-375, up to Conc4Temp 436-455; for example, Conc2Temp[4] lands at 404.
                for (int i = 0; i <= 9; i++)
                {
                    AppGlobals.AddInt16ToArray(ref bytes, 336 + i * 2, Temperature[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 356 + i * 2, Conc0Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 376 + i * 2, Conc1Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 396 + i * 2, Conc2Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 416 + i * 2, Conc3Temp[i]);
                    AppGlobals.AddInt16ToArray(ref bytes, 436 + i * 2, Conc4Temp[i]);
                }
                // The fault and serial settings that follow leave gaps at 457-463, 477, 482-485
                // and 487-495, which stay 0xFF.
                AppGlobals.AddByteToArray(ref bytes, 456, UseIdealGasLaw);
                AppGlobals.AddFloatToArray(ref bytes, 464, ZeroFaultLevel, true);
                AppGlobals.AddFloatToArray(ref bytes, 468, SpanFaultLevel, true);
                AppGlobals.AddFloatToArray(ref bytes, 472, ObscurationFaultLevel, true);
                AppGlobals.AddByteToArray(ref bytes, 476, ZeroDisable);
                AppGlobals.AddFloatToArray(ref bytes, 478, ObscurationWarningLevel, true);
                AppGlobals.AddByteToArray(ref bytes, 486, Damping);
                AppGlobals.AddByteToArray(ref bytes, 496, MBBaudRate);
                AppGlobals.AddByteToArray(ref bytes, 497, MBParity);
                AppGlobals.AddUInt16ToArray(ref bytes, 498, MBMessageTurnAroundDelay, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 508, VccLow, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 510, VccHigh, false);
                AppGlobals.AddInt16ToArray(ref bytes, 512, TempLow);
                AppGlobals.AddInt16ToArray(ref bytes, 514, TempHigh);
                AppGlobals.AddFloatToArray(ref bytes, 524, RefVoltage, true);
                // Each alarm level is a 4-byte float followed by a one-byte type, so bytes 541,
                // 547 and 553 stay 0xFF.
                AppGlobals.AddFloatToArray(ref bytes, 536, Alarm1, true);
                AppGlobals.AddByteToArray(ref bytes, 540, Alarm1Type);
                AppGlobals.AddFloatToArray(ref bytes, 542, Alarm2, true);
                AppGlobals.AddByteToArray(ref bytes, 546, Alarm2Type);
                AppGlobals.AddFloatToArray(ref bytes, 548, Alarm3, true);
                AppGlobals.AddByteToArray(ref bytes, 552, Alarm3Type);
                AppGlobals.AddFloatToArray(ref bytes, 554, PellistorSaverLevel, true);
                AppGlobals.AddStringToArray(ref bytes, 558, AppGlobals.StringToLength(DisplayName, 16), true);
                AppGlobals.AddStringToArray(ref bytes, 574, AppGlobals.StringToLength(DisplayUnits, 16), true);
                AppGlobals.AddByteToArray(ref bytes, 590, STWATime);
                AppGlobals.AddFloatToArray(ref bytes, 592, STWAAlarm, true);
                AppGlobals.AddFloatToArray(ref bytes, 596, LTWAAlarm, true);
                AppGlobals.AddByteToArray(ref bytes, 600, DecimalPoint);
                AppGlobals.AddByteToArray(ref bytes, 601, ZeroSuppression);
                AppGlobals.AddFloatToArray(ref bytes, 602, BumpTestLower, true);
                AppGlobals.AddFloatToArray(ref bytes, 606, BumpTestUpper, true);
                AppGlobals.AddFloatToArray(ref bytes, 610, BumpCal, true);
                AppGlobals.AddFloatToArray(ref bytes, 614, AutoZeroSpan, true);
                AppGlobals.AddUInt16ToArray(ref bytes, 618, OnCurrent, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 620, OffCurrent, false);
                AppGlobals.AddFloatToArray(ref bytes, 622, AmbientGas, true);

                // Calc checksum
                return AppGlobals.CalculateIRmaxVerifyCode(bytes, 1);
            }
        }
        #endregion
    }
}
