/*
 * Drives one kind of fixed gas detector over Modbus: IRxx turns calibration features into register
 * reads and writes, and three nested sections hold its identification, live operational values and
 * configuration. InitData creates the sections. GetIDData reads identification, then operational
 * data, attaches an IRmaxIModule when the reported module type is nonzero, and only then reads
 * configuration, because the configuration and operational reads consult that module.
 * Configuration is written in blocks; each is opened by OpenWrite, filled with register groups,
 * and closed by CloseWrite with a verify code computed from the same property values. Level values
 * are converted between PC-side and register form using FSD, which depends on SignalRange and
 * device type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.ComponentModel;
using System.Threading;

namespace Renriren.Device
{
    /// <summary>
    /// For virtual devices, GetIDData uses the base class and GetMainOutput uses the database. Only
    /// real devices touch the registers here.
    /// </summary>
    public class IRxx : Fixed
    {
        /// <summary>
        /// GetIDData sets this when IModuleType is nonzero and clears it otherwise, and
        /// SetGasCharacterisation replaces it. While it is null, the operational and configuration
        /// reads skip their module queries.
        /// </summary>
        public IRmaxIModule IRmaxIModule { get; set; }

        /// <summary>
        /// The typed views below cast the base section properties. The casts hold because InitData
        /// assigns these nested types; storing another type there would make them throw
        /// InvalidCastException.
        /// </summary>
        public IRxx.OperationalData IRxxOperational
        {
            get
            {
                return (IRxx.OperationalData)this.Operational;
            }
        }

        public IRxx.IdentificationData IRxxIdentification
        {
            get
            {
                return (IRxx.IdentificationData)this.Identification;
            }
        }

        public IRxx.ConfigurationData IRxxConfiguration
        {
            get
            {
                return (IRxx.ConfigurationData)this.Configuration;
            }
        }

        /// <summary>
        /// Seven features report true. SetProcessState handles all seven, but SetProcessValue and
        /// GetProcessState cover only some of them, returning false or 0xFF for the rest.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.ZeroTrim:
                case FeatureType.SpanAdjust:
                case FeatureType.Ramp:
                case FeatureType.FieldZero:
                case FeatureType.FieldCal:
                case FeatureType.ProdZero:
                case FeatureType.ProdCal:
                    return true;
                default:
                    return false;
            }
        }

        public override bool AllowDBConfigurations
        {
            get
            {
                return true;
            }
        }

        protected override int? PrivateMapAddress
        {
            get
            {
                return 10000;
            }
        }

        public IRxx() : this(null)
        {
        }

        /// <summary>
        /// A null factory is replaced by a new DeviceFactory, so Factory is set after either
        /// constructor. GetIDData and SetGasCharacterisation use it to create the module object.
        /// </summary>
        public IRxx(IDeviceFactory factory)
        {
            if (factory == null)
            {
                Factory = new DeviceFactory();
            }
            else
            {
                Factory = factory;
            }
        }

        /// <summary>
        /// Logging uses the shared Fixed.LoggingData. The other three sections use the nested IRxx
        /// types that the typed accessors above cast to.
        /// </summary>
        protected override void InitData(Device dev)
        {
            Configuration = new IRxx.ConfigurationData(dev);
            Identification = new IRxx.IdentificationData(dev);
            Logging = new Fixed.LoggingData(dev);
            Operational = new IRxx.OperationalData(dev);
        }

        /// <summary>
        /// Each pass writes 1 to register 2504, blocks the calling thread for 15 seconds, then sets
        /// the map mode back, so count 3 blocks for about 45 seconds. A count of zero or less does
        /// nothing. The result is true in every case, whatever the write returned.
        /// </summary>
        public override bool Reset(int count = 1)
        {
            for (int i = 1; i <= count; i++)
            {
                Write(2504, 1);
                Thread.Sleep(15000);
                SetModbusMapMode(ModbusMapMode.ModeResetToPublic);
            }
            return true;
        }

        /// <summary>
        /// Returns only the identification read result; the operational and configuration reads
        /// that follow do not change it.
        /// </summary>
        public override bool GetIDData()
        {
            bool ret = false;

            if (IsVirtual)
            {
                ret = base.GetIDData();
            }
            else
            {
                ret = IRxxIdentification.ReadFromDevice();
                // The operational read supplies IModuleType, which decides below whether a module
                // object is created.
                IRxxOperational.ReadFromDevice();

                if (IRxxOperational.IModuleType != 0)
                {
                    // A new module object is taken from the factory on each call, replacing any
                    // earlier one.
                    this.IRmaxIModule = Factory.GetDevice<IRmaxIModule>(this, 1, 2000, 61);
                    if (this.IRmaxIModule.Read(2002, 16))
                    {
                        // The 16-register read returns 32 bytes: the first 16 hold the gas name
                        // and the next 16 the unit, and both are trimmed.
                        byte[] data = this.IRmaxIModule.MBComms.ResultBytes;

                        this.GasName = AppGlobals.StringFromBytes(data, 0, 16, true).Trim();
                        this.Unit = AppGlobals.StringFromBytes(data, 16, 16, true).Trim();
                    }
                }
                else
                {
                    // Without a module the field is cleared, so later reads do not query a module
                    // object left from an earlier call.
                    this.IRmaxIModule = null;
                }

                // Configuration is read last because its ReadFromDevice uses IRmaxIModule for the
                // obscuration limits, and that field must be set or cleared first.
                IRxxConfiguration.ReadFromDevice();
            }

            return ret;
        }

        /// <summary>
        /// Zero and calibration features write the state straight to their own registers.
        /// SpanAdjust and ZeroTrim act only on states 1 and 3. State 1 drives the ramp target to
        /// 100.0 or 0.0 through SetProcessValue (register 1316). State 3 goes through the Ramp
        /// case, which writes 1 to register 1309. Any other state, and any unlisted feature,
        /// returns false.
        /// </summary>
        public override bool SetProcessState(FeatureType type, ushort state)
        {
            bool ret = false;

            switch (type)
            {
                case FeatureType.FieldZero:
                    ret = Write(1200, state);
                    break;
                case FeatureType.ProdZero:
                    ret = Write(1209, state);
                    break;
                case FeatureType.FieldCal:
                    ret = Write(1203, state);
                    break;
                case FeatureType.ProdCal:
                    ret = Write(1204, state);
                    break;
                case FeatureType.SpanAdjust:
                    switch (state)
                    {
                        case 1:
                            ret = SetProcessValue(FeatureType.Ramp, 100.0);
                            break;
                        case 3:
                            ret = SetProcessState(FeatureType.Ramp, 0);
                            break;
                    }
                    break;
                case FeatureType.ZeroTrim:
                    switch (state)
                    {
                        case 1:
                            ret = SetProcessValue(FeatureType.Ramp, 0.0);
                            break;
                        case 3:
                            ret = SetProcessState(FeatureType.Ramp, 0);
                            break;
                    }
                    break;
                case FeatureType.Ramp:
                    // Only state 0 writes. Any other Ramp state reports success with no register
                    // access.
                    if (state == 0)
                    {
                        ret = Write(1309, 1);
                    }
                    else
                    {
                        ret = true;
                    }
                    break;
            }

            return ret;
        }

        /// <summary>
        /// The value goes through Convert.ToSingle and is written as a float, so an int, double or
        /// numeric string all work. A null object converts to 0, and a non-numeric string throws.
        /// FieldCal and ProdCal share register 1202. AOutZero, AOutCal and unlisted features return
        /// false without writing.
        /// </summary>
        public override bool SetProcessValue(FeatureType type, object val)
        {
            bool ret = false;

            switch (type)
            {
                case FeatureType.SpanAdjust:
                    ret = Write(1320, Convert.ToSingle(val));
                    break;
                case FeatureType.ZeroTrim:
                    ret = Write(1315, Convert.ToSingle(val));
                    break;
                case FeatureType.Ramp:
                    ret = Write(1316, Convert.ToSingle(val));
                    break;
                case FeatureType.FieldCal:
                case FeatureType.ProdCal:
                    ret = Write(1202, Convert.ToSingle(val));
                    break;
                case FeatureType.AOutZero:
                    break;
                case FeatureType.AOutCal:
                    break;
            }

            return ret;
        }

        /// <summary>
        /// 0xFF is the result for features with no state source and for a failed read. For the four
        /// supported features, one 29-register block (58 bytes) is read from 1200. The state comes
        /// from a byte offset set by the feature: 0 for FieldZero, 10 for FieldCal, 12 for ProdCal
        /// and 54 for ProdZero. Every successful read also refreshes StateTimeout from offset 56,
        /// the last two bytes of the block.
        /// </summary>
        public override ushort GetProcessState(FeatureType type)
        {
            ushort ret = 0xFF;

            switch (type)
            {
                case FeatureType.SpanAdjust:
                    break;
                case FeatureType.ZeroTrim:
                    break;
                case FeatureType.FieldZero:
                    if (Read(1200, 29))
                    {
                        ret = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 56);
                    }
                    break;
                case FeatureType.FieldCal:
                    if (Read(1200, 29))
                    {
                        ret = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 10);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 56);
                    }
                    break;
                case FeatureType.ProdZero:
                    if (Read(1200, 29))
                    {
                        ret = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 54);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 56);
                    }
                    break;
                case FeatureType.ProdCal:
                    if (Read(1200, 29))
                    {
                        ret = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 12);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 56);
                    }
                    break;
                case FeatureType.FieldZeroWBG:
                    break;
                case FeatureType.ProdZeroFast:
                    break;
            }

            return ret;
        }

        /// <summary>
        /// Virtual devices refresh operational values from the database and real ones from the
        /// registers. In both cases the section's read result is returned.
        /// </summary>
        public override bool GetMainOutput()
        {
            bool ret = false;

            if (IsVirtual)
            {
                ret = IRxxOperational.ReadFromDatabase();
            }
            else
            {
                ret = IRxxOperational.ReadFromDevice();
            }

            return ret;
        }

        /// <summary>
        /// The condition reduces to a Fault when any of Status1, IModuleStatus1 or IModuleStatus2
        /// is nonzero. For example, Status1 = 0, IModuleStatus1 = 0 and IModuleStatus2 = 4 is a
        /// Fault, and all three zero is OK. The check uses the values already held and does not
        /// read the device.
        /// </summary>
        public override Status GetOverallStatus()
        {
            Status ret = Status.OK;

            if (!(IRxxOperational.Status1 == 0 && IRxxOperational.IModuleStatus1 == 0) || IRxxOperational.IModuleStatus2 != 0)
            {
                ret = Status.Fault;
            }

            return ret;
        }

        /// <summary>
        /// Virtual devices get an empty list. Otherwise the operational values are refreshed, and
        /// each of the three status words is decoded under its own category: the host word first,
        /// then the two module words.
        /// </summary>
        public override List<StatusData> GetStatusData()
        {
            List<StatusData> ret = new List<StatusData>();

            if (!IsVirtual)
            {
                IRxxOperational.ReadFromDevice();

                ProcessStateBitData(ref ret, IRxxOperational.Status1, StatusData.StatusCategory.IRmax_Host);
                ProcessStateBitData(ref ret, IRxxOperational.IModuleStatus1, StatusData.StatusCategory.IRmax_iModule1);
                ProcessStateBitData(ref ret, IRxxOperational.IModuleStatus2, StatusData.StatusCategory.IRmax_iModule2);
            }

            return ret;
        }

        /// <summary>
        /// A fresh module object replaces IRmaxIModule even if the characterisation then fails. On
        /// success Reset runs once, blocking for its 15-second wait before true is returned.
        /// </summary>
        public override bool SetGasCharacterisation(int id, BackgroundWorker thread = null)
        {
            bool retVal = false;

            this.IRmaxIModule = Factory.GetDevice<IRmaxIModule>(this, 1, 2000, 61);
            if (this.IRmaxIModule.SetGasCharacterisation(id, thread))
            {
                retVal = true;
                // perform a system restart
                Reset();
            }

            return retVal;
        }


        #region CalibrationAndZero
        /// <summary>
        /// The time is written as a 32-bit unsigned value that CalcSecs computes from the local
        /// clock. The method stops at the first failed write and returns false, leaving any earlier
        /// write on the device.
        /// </summary>
        public bool SetZeroDetails()
        {
            // save system date as calibration date
            if (!Write(1201, AppGlobals.CalcSecs(DateTime.Now), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            // always write the instrument make string (probably pro)
            byte[] data = new byte[16];
            AppGlobals.AddStringToArray(ref data, 0, "Detectors-Pro", false);
            if (!Write(1207, data))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Writes the current time to 1205 and the same time one year later to 1206, then the maker
        /// string to 1208. As in SetZeroDetails, the first failure returns false and earlier writes
        /// stay on the device.
        /// </summary>
        public bool SetCalDetails()
        {
            // save system date as calibration date
            if (!Write(1205, AppGlobals.CalcSecs(DateTime.Now), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            // calib due date, 1 year
            if (!Write(1206, AppGlobals.CalcSecs(DateTime.Now.AddYears(1)), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            // always write the instrument make string (probably pro)
            byte[] data = new byte[16];
            AppGlobals.AddStringToArray(ref data, 0, "Detectors-Pro", false);
            if (!Write(1208, data))
            {
                return false;
            }
            return true;
        }
        #endregion

        /// <summary>
        /// Writes the same values to 1600 and 1602 that OpenWrite(Characterisation) writes, but
        /// neither waits nor closes with a verify code. It then writes the mode as an int into
        /// 1300, the register ConfigurationData maps to OutputType, and resets the device, which
        /// blocks for 15 seconds. None of the write results is checked.
        /// </summary>
        public void OutputRecovery(AOutUnit mode)
        {
            Write(1600, 1);
            Write(1602, 1);

            Write(1300, (int)mode);

            Reset();
        }

        #region data sections
        /// <summary>
        /// The group names given in the ModbusRegister attributes are the strings passed to Read
        /// and Write below. The MB-prefixed properties translate between register form and the
        /// PC-side values next to them.
        /// </summary>
        public class ConfigurationData : Fixed.ConfigurationData
        {
            /// <summary>
            /// These values are the ints callers place in the sections list for WriteToDevice. They
            /// are compared as ints, so renumbering changes which blocks run.
            /// </summary>
            public enum SectionID
            {
                Production = 0,
                Misc = 1,
                AOut = 2,
                Alarm = 3,
                Comms = 4,
                Characterisation = 5,
                IModuleConfig = 6
            };

            /// <summary>
            /// The owning device's type picks between the two output scales used by FSD,
            /// OutputType, the constructor defaults and the level conversions.
            /// </summary>
            private bool IsIRmax
            {
                get
                {
                    return (this.Parent.Type == DeviceType.IRmax);
                }
            }
            
            [ModbusRegister(1103, 2, "UID")]
            public uint UID { get; set; } = 0;
            
            /// <summary>
            /// FSD is derived from SignalRange, not stored: 1600 or 10000 divided by SignalRange,
            /// rounded to three decimals. With the default SignalRange of 100 it is 16 on an IRmax
            /// and 100 otherwise; SignalRange 80 on an IRmax gives 20. The setter inverts this, so
            /// reading FSD 20 sets SignalRange to 80. A value of 0 throws DivideByZeroException in
            /// the decimal division.
            /// </summary>
            [ModbusRegister(1305, 2, "AOut", "FSD")]
            public decimal FSD
            {
                get
                {
                    float ret = 0;
                    if (IsIRmax)
                    {
                        // 4mA - 20mA
                        ret = (float)decimal.Round(Convert.ToDecimal(1600.0f / SignalRange), 3);
                    }
                    else
                    {
                        // 0mA - 100mA
                        ret = (float)decimal.Round(Convert.ToDecimal(10000f / SignalRange), 3);
                    }
                    
                    return Convert.ToDecimal(ret);
                }
                set
                {
                    if (IsIRmax)
                    {
                        // 4mA - 20mA
                        SignalRange = Convert.ToSingle(new decimal(1600) / value);
                    }
                    else
                    {
                        // 0mA - 100mA
                        SignalRange = Convert.ToSingle(new decimal(10000) / value);
                    }
                }
            }

            /// <summary>
            /// Taken from the parent's DeviceKey. It has no setter, so no read can change it.
            /// </summary>
            [DatabaseField(true)]
            public int ID
            {
                get
                {
                    return this.Parent.DeviceKey;
                }
            }

            /// <summary>
            /// The Misc group is written in the Imodule block by SaveImoduleData. Its values,
            /// together with UID, are packed into the Imodule verify code.
            /// </summary>
            [DatabaseField(false)]
            [ModbusRegister(1700, 1, "Misc")]
            public ushort ZeroSuppression { get; set; } = 2;

            [DatabaseField(false)]
            [ModbusRegister(1703, 1, "Misc")]
            public ushort DecimalPointPos { get; set; }
            
            [DatabaseField(false)]
            [ModbusRegister(1701, 2, "Misc")]
            public float AmbientGasLevel { get; set; } = 0f;

            [DatabaseField(false)]
            [ModbusRegister(1702, 2, "Misc")]
            public float DefaultCalLevel { get; set; } = 50f;
            
            /// <summary>
            /// Register form of GasName: 8 registers hold 16 characters, so the getter passes 16 to
            /// StringToLength, and the setter trims what the device returns. MBGasUnit follows the
            /// same pattern, and MBIdentification does too with 16 registers and 32 characters.
            /// </summary>
            [ModbusRegister(1704, 8, "Misc")]
            public string MBGasName
            {
                get
                {
                    return AppGlobals.StringToLength(GasName, 16);
                }
                set
                {
                    GasName = value.Trim();
                }
            }

            [ModbusRegister(1705, 8, "Misc")]
            public string MBGasUnit
            {
                get
                {
                    return AppGlobals.StringToLength(GasUnit, 16);
                }
                set
                {
                    GasUnit = value.Trim();
                }
            }

            [ModbusRegister(1706, 16, "Identification")]
            public string MBIdentification
            {
                get
                {
                    return AppGlobals.StringToLength(Identification, 32);
                }
                set
                {
                    Identification = value.Trim();
                }
            }

            [DatabaseField(false)]
            public string GasName { get; set; } = "Methane";

            [DatabaseField(false)]
            public string GasUnit { get; set; } = "%LEL";

            [DatabaseField(false)]
            public string Identification { get; set; } = "IR Gas Detector";

            /// <summary>
            /// The stored value behind FSD. It carries DatabaseField while FSD does not, so FSD is
            /// recomputed from it after a database load.
            /// </summary>
            [DatabaseField(false)]
            public float SignalRange { get; set; } = 100f;
            
            /// <summary>
            /// The getter depends only on device type: 0 for an IRmax and 1 otherwise. The setter
            /// discards its value, so reading register 1300 never changes it.
            /// </summary>
            [DatabaseField(false)]
            [ModbusRegister(1300, 1, "AOut")]
            public ushort OutputType
            {
                get
                {
                    return (IsIRmax ? (ushort)0 : (ushort)1);
                }
                set { }
            }

            /// <summary>
            /// This and the other level properties without a register hold PC-side values, and
            /// their MB partners convert them. On an IRmax with FSD 16, FaultLevel 1 becomes (1 -
            /// 4) * 100 / 16 = -18.75 in the register. A register value of -18.75 reads back as 4 +
            /// 0.16 * -18.75 = 1.
            /// </summary>
            [DatabaseField(false)]
            public float FaultLevel { get; set; }

            [ModbusRegister(1303, 2, "AOut")]
            public float MBFaultLevel
            {
                get
                {
                    return PCToDevice(FaultLevel);
                }
                set
                {
                    FaultLevel = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public float WarningLevel { get; set; }

            [ModbusRegister(1304, 2, "AOut")]
            public float MBWarningLevel
            {
                get
                {
                    return PCToDevice(WarningLevel);
                }
                set
                {
                    WarningLevel = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public float InhibitLevel { get; set; }

            [ModbusRegister(1302, 2, "AOut")]
            public float MBInhibitLevel
            {
                get
                {
                    return PCToDevice(InhibitLevel);
                }
                set
                {
                    InhibitLevel = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public float PowerOnInhibitLevel { get; set; }

            [ModbusRegister(1301, 2, "AOut")]
            public float MBPowerOnInhibitLevel
            {
                get
                {
                    return PCToDevice(PowerOnInhibitLevel);
                }
                set
                {
                    PowerOnInhibitLevel = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public float OutputLimitLower { get; set; }

            [ModbusRegister(1306, 2, "AOut")]
            public float MBOutputLimitLower
            {
                get
                {
                    return PCToDevice(OutputLimitLower);
                }
                set
                {
                    OutputLimitLower = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public float OutputLimitUpper { get; set; }

            [ModbusRegister(1307, 2, "AOut")]
            public float MBOutputLimitUpper
            {
                get
                {
                    return PCToDevice(OutputLimitUpper);
                }
                set
                {
                    OutputLimitUpper = DeviceToPC(value);
                }
            }

            [DatabaseField(false)]
            public uint OutputHoldTimeout { get; set; } = 5;

            /// <summary>
            /// OutputHoldTimeout is held in minutes, and the register form is seconds, so the
            /// default 5 gives 300. Reading divides by 60, and Convert.ToUInt16 rounds to nearest
            /// with ties to even, so both 90 and 150 seconds become 2 minutes. A result above 65535
            /// throws OverflowException.
            /// </summary>
            [ModbusRegister(1308, 2, "AOut")]
            public uint MBOutputHoldTimeout
            {
                get
                {
                    uint secs = OutputHoldTimeout * 60;
                    return secs;
                }
                set
                {
                    OutputHoldTimeout = Convert.ToUInt16(value / 60.0);
                }
            }

            [DatabaseField(false)]
            [ModbusRegister(1322, 2, "Obscuration")]
            public float ObscurationWarningLevel { get; set; } = 10f;

            /// <summary>
            /// Alarm1 to Alarm3 form the Alarm group, which SaveImoduleData writes in the Imodule
            /// block.
            /// </summary>
            [DatabaseField(false)]
            [ModbusRegister(1110, 2, "Alarm")]
            public float Alarm1 { get; set; } = 20f;

            [DatabaseField(false)]
            [ModbusRegister(1111, 2, "Alarm")]
            public float Alarm2 { get; set; } = 40f;

            [DatabaseField(false)]
            [ModbusRegister(1112, 2, "Alarm")]
            public float Alarm3 { get; set; } = 40f;

            /// <summary>
            /// The production strings carry no DatabaseField and are only exchanged with the
            /// device. The serial gets 8 registers (16 characters) and the date 4 registers (8
            /// characters).
            /// </summary>
            public string ProdSerial { get; set; }
            [ModbusRegister(4, 8, "Production")]
            public string MBProdSerial
            {
                get
                {
                    return AppGlobals.StringToLength(ProdSerial, 16);
                }
                set
                {
                    ProdSerial = value.Trim();
                }
            }

            public string ProdDateManufacture { get; set; }
            [ModbusRegister(5, 4, "Production")]
            public string MBProdDateManufacture
            {
                get
                {
                    return AppGlobals.StringToLength(ProdDateManufacture, 8);
                }
                set
                {
                    ProdDateManufacture = value.Trim();
                }
            }

            /// <summary>
            /// After the characterisation block closes with success, SaveConfigData switches the
            /// connection to MBAddress and MBBaudRate.
            /// </summary>
            [DatabaseField(false)]
            [ModbusRegister(1400, 1, "Modbus")]
            public ushort MBAddress { get; set; } = 1;

            [DatabaseField(false)]
            [ModbusRegister(1401, 1, "Modbus")]
            public ushort MBBaudRate { get; set; } = 0;

            [DatabaseField(false)]
            [ModbusRegister(1402, 1, "Modbus")]
            public ushort MBParity { get; set; } = 0;

            [DatabaseField(false)]
            [ModbusRegister(1403, 1, "Modbus")]
            public ushort MBDelay { get; set; } = 25;

            /// <summary>
            /// ReadFromDevice fills these from the module and sets them to 100 when that read is
            /// unavailable, so the initial values here are always replaced after a configuration
            /// read.
            /// </summary>
            [DatabaseField(false)]
            public float IModuleObscurationWarning { get; set; } = 75f;
            [DatabaseField(false)]
            public float IModuleObscurationFault { get; set; } = 90f;

            public override string TableName
            {
                get
                {
                    return "IRxx_Configuration";
                }
            }

            /// <summary>
            /// IsIRmax decides the defaults from par's device type. An IRmax gets fault 1, warning
            /// 2, inhibit 4, power-on inhibit 1 and output limits 4 to 24. Any other type gets
            /// -100, -100, 0, -100 and limits 0 to 125. These are PC-side values, converted by the
            /// MB properties when written.
            /// </summary>
            public ConfigurationData(Device par) : base(par)
            {
                FaultLevel = IsIRmax ? 1 : -100;
                WarningLevel = IsIRmax ? 2 : -100;
                InhibitLevel = IsIRmax ? 4 : 0;
                PowerOnInhibitLevel = IsIRmax ? 1 : -100;
                OutputLimitLower = IsIRmax ? 4 : 0;
                OutputLimitUpper = IsIRmax ? 24 : 125;
            }

            /// <summary>
            /// OpenWrite writes these numbers to register 1600, and CloseWrite passes them to
            /// CalculateIRmaxVerifyCode, so the member order must stay as it is.
            /// </summary>
            enum VerifyCodeType
            {
                Production = 0,
                Characterisation,
                Imodule
            }

            #region writing
            /// <summary>
            /// Writes up to three blocks in a fixed order: characterisation, module, production. A
            /// null sections list writes all three; otherwise each block runs only if one of its
            /// SectionID values is listed. The first block that fails stops the rest and returns
            /// false. thread is kept in ProgressThread for the ReportProgress calls.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                ProgressThread = thread;

                if (!SaveConfigData(sections))
                {
                    return false;
                }

                if (!SaveImoduleData(sections))
                {
                    return false;
                }

                if (!SaveProdData(sections))
                {
                    return false;
                }

                return true;
            }

            /// <summary>
            /// Opens a block of the given type: its number goes to 1600, then 1 goes to 1602. The
            /// call then waits until 1602 reads 0 before any groups are written.
            /// </summary>
            private bool OpenWrite(VerifyCodeType type)
            {
                if (!Write(1600, Convert.ToInt32(type)))
                {
                    return false;
                }

                if (!Write(1602, 1))
                {
                    return false;
                }

                WaitForCompletedWrite();

                return true;
            }

            /// <summary>
            /// Closes a block. The verify code for the current property values is packed into four
            /// bytes; once 1602 reads 0, the code is written to 1601 and then 2 goes to 1602. The
            /// property values must therefore still match what was written since OpenWrite.
            /// </summary>
            private bool CloseWrite(VerifyCodeType type)
            {
                // calculate and write valid write code
                uint vc = CalculateVerifyCode(type);
                byte[] data = new byte[4];
                AppGlobals.AddUInt32ToArray(ref data, 0, vc, false);
                WaitForCompletedWrite();
                if (!Write(1601, data))
                {
                    return false;
                }

                // mark configuration data valid
                if (!Write(1602, 2))
                {
                    return false;
                }

                // Register 1603 is polled with no delay while it reads 2. Any other value ends the
                // loop, and only 4 counts as success. A failed read returns false.
                int verifyState = 2;
                while (verifyState == 2)
                {
                    if (!Read(1603, 1))
                    {
                        return false;
                    }
                    verifyState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                return verifyState == 4;
            }

            /// <summary>
            /// Polls 1602 every 100 ms until it reads 0. A failed read ends the wait. There is no
            /// upper time limit.
            /// </summary>
            private void WaitForCompletedWrite()
            {
                int writeState = 0;
                do
                {
                    if (writeState != 0)
                    {
                        Thread.Sleep(100);
                    }
                    if (!Read(1602, 1))
                    {
                        return;
                    }
                    writeState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                while (writeState != 0);
            }

            /// <summary>
            /// Runs when the list holds AOut, Comms or Misc, or is null. It writes the AOut,
            /// Obscuration, Modbus and Identification groups inside one Characterisation block.
            /// </summary>
            private bool SaveConfigData(List<int> sections)
            {
                if (sections != null)
                {
                    if (!sections.Contains((int)IRxx.ConfigurationData.SectionID.AOut) &&
                        !sections.Contains((int)IRxx.ConfigurationData.SectionID.Comms) &&
                        !sections.Contains((int)IRxx.ConfigurationData.SectionID.Misc))
                    {
                        return true;
                    }
                }

                ReportProgress("Configuration", 0);

                if (!OpenWrite(VerifyCodeType.Characterisation))
                {
                    return false;
                }

                if (!Write("AOut"))
                {
                    return false;
                }

                if (!Write("Obscuration"))
                {
                    return false;
                }

                if (!Write("Modbus"))
                {
                    return false;
                }

                if (!Write("Identification"))
                {
                    return false;
                }

                if (!CloseWrite(VerifyCodeType.Characterisation))
                {
                    return false;
                }

                // The address and baud rate just written take effect on the connection only after
                // the block closes with success. The verify exchange still uses the old settings,
                // and the later blocks use the new ones.
                MBComms.ChangeModbusAddress(MBAddress);
                MBComms.UpdateBaudRate(IQ.BaudRateDict[(IQ.BAUD_RATE)MBBaudRate]);
                return true;
            }

            /// <summary>
            /// Runs for Alarm or Misc in the list, or for a null list. It writes those two groups
            /// in one Imodule block.
            /// </summary>
            private bool SaveImoduleData(List<int> sections)
            {
                if (sections != null)
                {
                    if (!sections.Contains((int)IRxx.ConfigurationData.SectionID.Alarm) &&
                        !sections.Contains((int)IRxx.ConfigurationData.SectionID.Misc))
                    {
                        return true;
                    }
                }

                ReportProgress("Sensor", 0);

                if (!OpenWrite(VerifyCodeType.Imodule))
                {
                    return false;
                }

                // write alarm data
                if (!Write("Alarm"))
                {
                    return false;
                }

                // write miscellaneous data
                if (!Write("Misc"))
                {
                    return false;
                }

                if (!CloseWrite(VerifyCodeType.Imodule))
                {
                    return false;
                }

                return true;
            }

            /// <summary>
            /// Runs only for Production in the list, or for a null list.
            /// </summary>
            private bool SaveProdData(List<int> sections)
            {
                if (sections != null)
                {
                    if (!sections.Contains((int)IRxx.ConfigurationData.SectionID.Production))
                    {
                        return true;
                    }
                }

                ReportProgress("Production", 0);

                if (!OpenWrite(VerifyCodeType.Production))
                {
                    return false;
                }

                // write production data
                if (!Write("Production"))
                {
                    return false;
                }

                if (!CloseWrite(VerifyCodeType.Production))
                {
                    return false;
                }

                return true;
            }
            #endregion

            #region reading
            /// <summary>
            /// Reads the groups in order and returns false at the first failed read, leaving the
            /// groups already read updated. FSD comes before AOut because DeviceToPC, which the
            /// AOut setters call, reads FSD.
            /// </summary>
            public override bool ReadFromDevice()
            {
                IRxx dev = (IRxx)Parent;
                byte[] data = null;

                // read production parameters
                if (!Read("Production"))
                {
                    return false;
                }

                // read device UID
                if (!Read("UID"))
                {
                    return false;
                }

                // FSD
                if (!Read("FSD"))
                {
                    return false;
                }

                // Alarm and AOut
                if (!Read("Alarm"))
                {
                    return false;
                }

                if (!Read("AOut"))
                {
                    return false;
                }

                // Obscuration
                if (!Read("Obscuration"))
                {
                    return false;
                }

                // Comms
                if (!Read("Modbus"))
                {
                    return false;
                }

                // Miscellaneous
                if (!Read("Misc"))
                {
                    return false;
                }

                // Identification
                if (!Read("Identification"))
                {
                    return false;
                }

                // The obscuration limits come from a 26-register module read: warning at byte
                // offset 48 and fault at 34. With no module or a failed read both become NaN. Any
                // NaN, whether read or assigned, is then replaced by 100.
                IRmaxIModule imodule = dev.IRmaxIModule;
                if (imodule != null && imodule.Read(1800, 26))
                {
                    data = MBComms.ResultBytes;
                    IModuleObscurationWarning = AppGlobals.FloatFromBytes(data, 48);
                    IModuleObscurationFault = AppGlobals.FloatFromBytes(data, 34);
                }
                else
                {
                    IModuleObscurationFault = float.NaN;
                    IModuleObscurationWarning = float.NaN;
                }

                if (float.IsNaN(IModuleObscurationFault))
                {
                    IModuleObscurationFault = 100;
                }

                if (float.IsNaN(IModuleObscurationWarning))
                {
                    IModuleObscurationWarning = 100;
                }

                return true;
            }
            #endregion

            /// <summary>
            /// Turns a register value into the PC-side value: offset + FSD / 100 * value, with
            /// offset 4 on an IRmax and 0 otherwise. On an IRmax with FSD 16, register value 50
            /// gives 4 + 0.16 * 50 = 12. On other types with FSD 100, 50 stays 50.
            /// </summary>
            private float DeviceToPC(float value)
            {
                float ret = 0.0f;
                float offset = 4; // assume 4-20 by default

                if (!IsIRmax)
                {
                    offset = 0f; // O-100 actually
                }

                ret = (offset + (Convert.ToSingle(FSD) / 100.0f) * value);
                return ret;
            }

            /// <summary>
            /// Inverse of DeviceToPC: (value - offset) * 100 / FSD, computed in decimal and rounded
            /// to three places. On an IRmax with FSD 16, 12 gives (12 - 4) * 6.25 = 50, and the
            /// upper limit 24 gives 125. An FSD of 0 makes the decimal division throw.
            /// </summary>
            private float PCToDevice(float value)
            {
                decimal ret = 0;
                float offset = 4; // assume 4-20 by default

                if (!IsIRmax)
                {
                    offset = 0f; // O-100 actually
                }

                ret = Convert.ToDecimal((Convert.ToDecimal(value) - Convert.ToDecimal(offset)) * (new decimal(100) / FSD));
                float signal = (float)decimal.Round(ret, 3);

                return signal;
            }

            /// <summary>
            /// Builds a 510-byte image filled with 255 and packs the chosen block's values at fixed
            /// offsets. The image and the type number go to CalculateIRmaxVerifyCode. Bytes left
            /// unwritten keep 255. The Characterisation layout uses the MB register forms for
            /// levels, FSD itself, and seconds for the hold timeout, so changing those conversions
            /// also changes the code.
            /// </summary>
            private uint CalculateVerifyCode(VerifyCodeType type)
            {
                byte[] data = new byte[510];
                for (int i = 0; i <= 509; i++)
                {
                    data[i] = 255;
                }
                switch (type)
                {
                    case VerifyCodeType.Production:
                        AppGlobals.AddStringToArray(ref data, 0, MBProdSerial, true);
                        AppGlobals.AddStringToArray(ref data, 16, MBProdDateManufacture, true);
                        break;
                    case VerifyCodeType.Characterisation:
                        AppGlobals.AddFloatToArray(ref data, 0, MBInhibitLevel);
                        AppGlobals.AddFloatToArray(ref data, 4, MBPowerOnInhibitLevel);
                        AppGlobals.AddFloatToArray(ref data, 8, MBFaultLevel);
                        AppGlobals.AddFloatToArray(ref data, 12, MBWarningLevel);
                        AppGlobals.AddFloatToArray(ref data, 16, (float)FSD);
                        AppGlobals.AddByteToArray(ref data, 20, (byte)OutputType);
                        AppGlobals.AddFloatToArray(ref data, 22, MBOutputLimitLower);
                        AppGlobals.AddFloatToArray(ref data, 26, MBOutputLimitUpper);
                        AppGlobals.AddUInt32ToArray(ref data, 30, MBOutputHoldTimeout, true);
                        AppGlobals.AddFloatToArray(ref data, 34, ObscurationWarningLevel);
                        AppGlobals.AddStringToArray(ref data, 42, MBIdentification, true);
                        AppGlobals.AddByteToArray(ref data, 82, Convert.ToByte(MBBaudRate));
                        AppGlobals.AddByteToArray(ref data, 83, Convert.ToByte(MBParity));
                        AppGlobals.AddUInt16ToArray(ref data, 84, MBDelay, false);
                        AppGlobals.AddByteToArray(ref data, 86, Convert.ToByte(MBAddress));
                        break;
                    case VerifyCodeType.Imodule:
                        AppGlobals.AddUInt32ToArray(ref data, 0, UID, true);
                        AppGlobals.AddByteToArray(ref data, 4, (byte)DecimalPointPos);
                        AppGlobals.AddByteToArray(ref data, 5, Convert.ToByte(ZeroSuppression));
                        AppGlobals.AddStringToArray(ref data, 6, MBGasName, true);
                        AppGlobals.AddStringToArray(ref data, 22, MBGasUnit, true);
                        AppGlobals.AddFloatToArray(ref data, 38, DefaultCalLevel);
                        AppGlobals.AddFloatToArray(ref data, 42, AmbientGasLevel);
                        break;
                }
                return AppGlobals.CalculateIRmaxVerifyCode(data, (int)type);
            }
        }

        public class OperationalData : Fixed.OperationalData
        {
            #region normal properties
            public ushort InstrumentStatus { get; set; }

            public ushort ShortTWATotal { get; set; }

            public ushort LongTWATotal { get; set; }

            /// <summary>
            /// Module status words read from register 1506. GetOverallStatus and GetStatusData use
            /// them together with Status1.
            /// </summary>
            public uint IModuleStatus1 { get; set; }

            public uint IModuleStatus2 { get; set; }

            /// <summary>
            /// Read from register 1101. A nonzero value makes GetIDData attach a module object.
            /// </summary>
            public short IModuleType { get; set; }

            public override string TableName
            {
                get
                {
                    return "IQOperational";
                }
            }
            #endregion

            public OperationalData(Device par) : base(par)
            {
            }

            public override bool WriteToDatabase(bool insert = false)
            {
                bool retVal = false;
                return retVal;
            }

            public override bool ReadFromDatabase()
            {
                return false;
            }

            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                return false;
            }

            /// <summary>
            /// Three host reads fill the values, then an optional module read. A failure at any
            /// point returns false, and values set earlier in the call stay updated. The first
            /// block is 24 registers, or 48 bytes.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] data = null;

                if (!Read(999, 24))
                {
                    return false;
                }

                data = MBComms.ResultBytes;
                RawGasAvg = AppGlobals.Int16FromBytes(data, 0);
                RawGas = AppGlobals.Int16FromBytes(data, 2);
                WarmupCountdown = AppGlobals.UInt16FromBytes(data, 4);
                Status1 = AppGlobals.UInt32FromBytes(data, 6);
                Status2 = AppGlobals.UInt32FromBytes(data, 10);
                InstrumentStatus = AppGlobals.UInt16FromBytes(data, 14); // Operating State
                Value = AppGlobals.FloatFromBytes(data, 16);
                MaxValue = AppGlobals.FloatFromBytes(data, 20);
                // The two totals arrive as floats, and Convert.ToUInt16 rounds them to the nearest
                // integer. A negative value or one above 65535 throws OverflowException.
                ShortTWATotal = Convert.ToUInt16(AppGlobals.FloatFromBytes(data, 24));
                LongTWATotal = Convert.ToUInt16(AppGlobals.FloatFromBytes(data, 28));
                Obscuration = AppGlobals.FloatFromBytes(data, 32);
                // The raw value is divided by 1000, so 24000 gives 24.
                SupplyVoltage = AppGlobals.FloatFromBytes(data, 36) / 1000.0f;
                AnalogueOutputFeedback = AppGlobals.FloatFromBytes(data, 44);

                if (!Read(1101, 1))
                {
                    return false;
                }

                IModuleType = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                if (!Read(1506, 4))
                {
                    return false;
                }

                data = MBComms.ResultBytes;
                IModuleStatus1 = AppGlobals.UInt32FromBytes(data, 0);
                IModuleStatus2 = AppGlobals.UInt32FromBytes(data, 4);

                // query the imodule too, to get the latest values
                IRmaxIModule imodule = ((IRxx)Parent).IRmaxIModule;
                if (imodule != null)
                {
                    if (!imodule.Read(1600, 31))
                    {
                        return false;
                    }
                    data = imodule.MBComms.ResultBytes;
                    Temperature = Convert.ToSingle(AppGlobals.Int16FromBytes(data, 14) / 10.0);
                    ProcessorVcc = Convert.ToSingle(AppGlobals.UInt16FromBytes(data, 36) / 1000.0);
                }

                return true;
            }
        }

        public class IdentificationData : Fixed.IdentificationData
        {
            public ushort SensorState { get; set; }

            public ushort SensorSubType { get; set; }

            public ushort SensorSoftwareIssue { get; set; }

            public ushort SensorZeroDisable { get; set; }

            public float SensorAlarm1 { get; set; }

            public float SensorAlarm2 { get; set; }

            public float SensorAlarm3 { get; set; }

            public int CalLastTime { get; set; }

            public int CalDueTime { get; set; }

            public int ZeroLastTime { get; set; }

            public override string TableName
            {
                get
                {
                    return "IRmaxIdentification";
                }
            }

            public IdentificationData(Device dev) : base(dev)
            {
            }

            public override bool WriteToDatabase(bool insert = false)
            {
                List<DatabaseComms.ReadWriteObject> values = new List<DatabaseComms.ReadWriteObject>();
                AddToDBList(values, "ID", Parent.DeviceKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "DateOfManufacture", AppGlobals.CalcSecs(DateOfManufacture), DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    
                AddToDBList(values, "SensorAlarm1", SensorAlarm1, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "SensorAlarm2", SensorAlarm2, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "SensorAlarm3", SensorAlarm3, DatabaseComms.ReadWriteObject.FieldType.NumberType);

                AddToDBList(values, "GasName", this.Fixed.GasName, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "Unit", this.Fixed.Unit, DatabaseComms.ReadWriteObject.FieldType.NumberType);

                return true;
            }

            public override bool ReadFromDatabase()
            {
                return false;
            }

            /// <summary>
            /// Three reads. 36 registers from 1 give four text fields at 16-byte steps and then an
            /// 8-byte date. 32 registers from 1100 give the sensor fields. 10 registers from 1201
            /// give the zero and calibration times. The first failed read returns false, with
            /// earlier fields already set.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] data = null;

                if (!Read(1, 36))
                {
                    return false;
                }
                data = MBComms.ResultBytes;
                Parent.Identifier = AppGlobals.StringFromBytes(data, 0, 16).Trim();
                Parent.Manufacturer = AppGlobals.StringFromBytes(data, 16, 16).Trim();
                Parent.Version = AppGlobals.StringFromBytes(data, 32, 16).Trim();
                Parent.Serial = AppGlobals.StringFromBytes(data, 48, 16).Trim();
                string dom = AppGlobals.StringFromBytes(data, 64, 8).Trim();
                // The date text is split on '/' and read as day, month and two-digit year, with
                // 2000 added to the year. A missing part, a non-number or an impossible date lands
                // in the catch and sets a fixed fallback date.
                string[] date = dom.Split(new char[] { '/' });
                try
                {
                    this.DateOfManufacture = new DateTime(2000 + int.Parse(date[2]), int.Parse(date[1]), int.Parse(date[0]));
                }
                catch (Exception)
                {
                    this.DateOfManufacture = new DateTime(2010, 1, 1);
                }

                if (!Read(1100, 32))
                {
                    return false;
                }
                data = MBComms.ResultBytes;
                SensorState = AppGlobals.UInt16FromBytes(data, 0);
                SensorType = AppGlobals.UInt16FromBytes(data, 2);
                SensorSubType = AppGlobals.UInt16FromBytes(data, 4);
                SensorUID = AppGlobals.UInt32FromBytes(data, 6);
                SensorSerial = AppGlobals.StringFromBytes(data, 10, 16).Trim();
                SensorConfigVersion = AppGlobals.UInt16FromBytes(data, 26);
                SensorSoftwareIssue = AppGlobals.UInt16FromBytes(data, 28);
                SensorRange = AppGlobals.FloatFromBytes(data, 30);
                SensorZeroDisable = AppGlobals.UInt16FromBytes(data, 34);
                SensorVersion = AppGlobals.StringFromBytes(data, 36, 16).Trim();
                SensorAlarm1 = AppGlobals.FloatFromBytes(data, 52);
                SensorAlarm2 = AppGlobals.FloatFromBytes(data, 56);
                SensorAlarm3 = AppGlobals.FloatFromBytes(data, 60);

                if (!Read(1201, 10))
                {
                    return false;
                }
                data = MBComms.ResultBytes;
                // The three times are 32-bit values at byte offsets 0, 12 and 16 of the 20-byte
                // result.
                ZeroLastTime = AppGlobals.Int32FromBytes(data, 0, true);
                CalLastTime = AppGlobals.Int32FromBytes(data, 12, true);
                CalDueTime = AppGlobals.Int32FromBytes(data, 16, true);

                return true;
            }

            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                return false;
            }
        }
        #endregion

        #region enums
        /// <summary>
        /// Members take the values 0 to 29 in declaration order, so inserting or reordering one
        /// shifts every later value.
        /// </summary>
        public enum HOST_STATUS
        {
            IMODULE_OLD_VERSION,
            IMODULE_CHANGED,
            IMODULE_MISSING,
            IMODULE_RESPONSE,
            IMODULE_SENSOR,
            OPTICS_OBSCURED_ERR,
            IMODULE_ERROR,
            CFG_CHARACTER,
            CFG_IMODULE,
            CFG_PRODUCTION,
            CFG_RAMCFG_INIT,
            NVM_VERIFY,
            RAMCFG_NVM,
            RAMCFG_RAM,
            RAM_CHECK,
            ROM_CHECK,
            VCCLOW,
            VCCHIGH,
            BRIDGELOW,
            BRIDGEHIGH,
            STAB_LOW,
            WARMUP,
            ASSERT,
            IMODULE_ASSERT,
            ALARM_1,
            ALARM_2,
            ALARM_3,
            OPTICS_OBSCURED_WARNING,
            TEMP_ERR,
            AOUT_FEEDBACK
        }

        #endregion
    }
}
