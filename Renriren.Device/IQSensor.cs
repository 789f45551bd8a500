/*
 * Drives an IQ gas sensor by turning feature requests, process states, resets and characterisation
 * writes into reads and writes at fixed register addresses, decoding each successful Read from
 * MBComms.ResultBytes. Its data sits in four nested holders built by InitData and reached through
 * typed properties that cast the inherited Identification, Operational, Configuration and
 * Characterisation members. Virtual instances take identification and main output from the base
 * class or the database, and they skip the status, notification and fault checks. Writes made in
 * this class pass through the Write override, which calls WaitOnBuffer after each successful
 * write.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;
using System.ComponentModel;

namespace Renriren.Device
{
    public partial class IQSensor : Fixed
    {
        /// <summary>
        /// Creates the identification holder on first use if none is set yet. The cast throws
        /// InvalidCastException if Identification holds a different subclass.
        /// </summary>
        public new IdentificationData IQSensorIdentification
        {
            get {
                if (Identification == null)
                {
                    Identification = new IdentificationData(this);
                }
                return (IdentificationData) Identification; }
        }

        /// <summary>
        /// These three accessors create nothing. They return null while the inherited member is
        /// null, and throw InvalidCastException if it holds another type.
        /// </summary>
        public new OperationalData IQSensorOperational
        {
            get { return (OperationalData) Operational; }
        }

        public new ConfigurationData IQSensorConfiguration
        {
            get { return (ConfigurationData)Configuration; }
        }

        public new CharacterisationData IQSensorCharacterisation
        {
            get { return (CharacterisationData)Characterisation; }
        }


        /// <summary>
        /// PellistorSaver depends on SensorType as last read by IdentificationData.ReadFromDevice.
        /// Features not listed report false, including PositiveSafety and IRLearn, which the
        /// process-state methods still handle.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.FieldZero:
                case FeatureType.FieldCal:
                case FeatureType.ProdZero:
                case FeatureType.ProdZeroFast:
                case FeatureType.ProdCal:
                case FeatureType.ProdCalFast:
                case FeatureType.CrossCalSelection:
                case FeatureType.Bootloader:
                    return true;

                case FeatureType.PellistorSaver:
                    if (IQSensorIdentification.SensorType == Convert.ToUInt16(IQ.SENSOR_TECH.PELLISTOR))
                        return true;
                    return false;

                default:
                    return false;
            }
        }

        /// <summary>
        /// Replaces any existing holders with new ones built around the same device; these are the
        /// objects the typed accessors cast back.
        /// </summary>
        protected override void InitData(Device dev)
        {
            Configuration = new ConfigurationData(dev);
            Identification = new IdentificationData(dev);
            Operational = new OperationalData(dev);
            Characterisation = new CharacterisationData(dev);
        }

        /// <summary>
        /// The setter discards its value, so Type is always XgardIQSensor.
        /// </summary>
        public override DeviceType Type
        {
            get
            {
                return DeviceType.XgardIQSensor;
            }

            set
            {
            }
        }

        /// <summary>
        /// Virtual sensors defer to the base class; real ones return the success flag of the four
        /// identification block reads.
        /// </summary>
        public override bool GetIDData()
        {
            bool retVal = false;

            if (IsVirtual)
            {
                retVal = base.GetIDData();
            }
            else
            {
                retVal = IQSensorIdentification.ReadFromDevice();
            }

            return retVal;
        }

        public override bool GetMainOutput()
        {
            bool retVal = false;

            if (IsVirtual)
            {
                retVal = IQSensorOperational.ReadFromDatabase();
            }
            else
            {
                retVal = IQSensorOperational.ReadFromDevice();
            }

            return retVal;
        }

        /// <summary>
        /// Returns 0xFF when the feature is unhandled or the read fails. Only the zero and
        /// calibration cases refresh StateTimeout.
        /// </summary>
        public override ushort GetProcessState(FeatureType type)
        {
            ushort processState = 0xFF;

            switch (type)
            {
                case FeatureType.FieldZero:
                    // Reads 31 registers, 62 bytes. The field zero state is the word at byte 0 and
                    // the timeout is the last word, at byte 60. The field and production
                    // calibration cases read this same block and take their state from bytes 10
                    // and 12.
                    if (Read(1200, 31))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 60);
                    }
                    break;

                case FeatureType.FieldCal:
                    if (Read(1200, 31))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 10);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 60);
                    }
                    break;

                case FeatureType.ProdZero:
                case FeatureType.ProdZeroFast:
                    // Production zero uses a separate two-register block, with the state at byte 0
                    // and the timeout at byte 2.
                    if (Read(1211, 2))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 2);
                    }
                    break;

                case FeatureType.ProdCal:
                case FeatureType.ProdCalFast:
                    if (Read(1200, 31))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 12);
                        StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 60);
                    }
                    break;

                case FeatureType.PellistorSaver:
                    // These three states are single registers with no timeout, at the addresses
                    // SetProcessState writes for the same features.
                    if (Read(1506, 1))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;

                case FeatureType.PositiveSafety:
                    if (Read(1508, 1))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;

                case FeatureType.IRLearn:
                    if (Read(2501, 1))
                    {
                        processState = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
            }
            return processState;
        }

        /// <summary>
        /// Returns an empty list for a virtual sensor or a failed read. Otherwise a general Status
        /// entry comes first, then whatever ProcessStateBitData adds for Status1, Status2 and
        /// PositiveSafety, in that order.
        /// </summary>
        public override List<StatusData> GetStatusData()
        {
            var data = new List<StatusData>();

            if (IsVirtual == false)
            {
                if (IQSensorOperational.ReadFromDevice())
                {
                    data.Add(new StatusData(IQSensorOperational.Status, StatusData.StatusCategory.IQSensor_General));
                    ProcessStateBitData(ref data, IQSensorOperational.Status1, StatusData.StatusCategory.IQSensor_1);
                    ProcessStateBitData(ref data, IQSensorOperational.Status2, StatusData.StatusCategory.IQSensor_2);
                    ProcessStateBitData(ref data, IQSensorOperational.PositiveSafety, StatusData.StatusCategory.IQSensor_PositiveSafety);
                }
            }

            return data;
        }

        public override List<NotificationData> GetNotifications()
        {
            var notifications = new List<NotificationData>();

            if (IsVirtual == false)
            {
                // The checks below use the operational values held after this read. A fault
                // notification and a positive-safety notification can both be added, and either
                // status word being non-zero gives a single InFault entry.
                IQSensorOperational.ReadFromDevice();

                if ((IQSensorOperational.Status1 != 0) || (IQSensorOperational.Status2 != 0))
                {
                    notifications.Add(new NotificationData(this, NotificationType.InFault, (int)NotificationListType.AlarmNotification));
                }

                if (IQSensorOperational.PositiveSafety != 0)
                {
                    notifications.Add(new NotificationData(this, NotificationType.PositiveSafety, 2));
                }
            }

            return notifications;
        }

        /// <summary>
        /// Does no read of its own: it uses the Status1 and Status2 last read into the operational
        /// holder, for example by GetMainOutput, GetStatusData or GetNotifications.
        /// </summary>
        public override Status GetOverallStatus()
        {
            var retVal = Status.OK;

            if (!IsVirtual)
            {
                if ((IQSensorOperational.Status1 != 0) || (IQSensorOperational.Status2 != 0))
                {
                    retVal = Status.Fault;
                }
            }
            return retVal;
        }

        /// <summary>
        /// WaitOnBuffer runs with 2201 only after a successful write, and the value returned is the
        /// base write's result alone.
        /// </summary>
        public override bool Write(int Address, byte[] bytes)
        {
            bool result = base.Write(Address, bytes);

            if (result)
            {
                WaitOnBuffer(2201);
            }

            return result;
        }

        /// <summary>
        /// Reads the 32-bit counter at 2423, writes 1 to 1509, waits, then reads the counter again.
        /// Success needs the new count to be strictly lower, so 12 then 0 passes while 12 then 12
        /// or 13 fails. An 8-register read from address 1 must then succeed before SetModbusMapMode
        /// is called with ModeResetToPublic.
        /// </summary>
        public override bool Reset(int count = 1)
        {
            uint resetCount = 0;
            uint newResetCount = 0xFFFFFFFF;

            if (Read(2423, 2) == false)
            {
                return false;
            }

            resetCount = AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
            // The result of this write is not checked; only the counter comparison below judges
            // whether the reset happened.
            byte[] bytes = new byte[2];
            AppGlobals.AddUInt16ToArray(ref bytes, 0, 1, false);
            Write(1509, bytes);
            // Wait for a minimum of 5 seconds before trying to communicate again
            System.Threading.Thread.Sleep(5500);

            if (Read(2423, 2) == false)
            {
                return false;
            }

            newResetCount = AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
            if (newResetCount >= resetCount)
            {
                return false;
            }
            if (Read(1, 8) == false)
            {
                return false;
            }
            SetModbusMapMode(ModbusMapMode.ModeResetToPublic);

            return true;
        }

        public override bool SetGasCharacterisation(List<int> sections = null, BackgroundWorker thread = null)
        {
            return IQSensorCharacterisation.WriteToDevice(sections, thread);
        }



        /// <summary>
        /// DbCRC true keeps the CRC already held, such as one loaded from the database, and false
        /// takes it from the device.
        /// </summary>
        public override bool SetGasCharacterisation(bool DbCRC, List<int> sections = null, BackgroundWorker thread = null)
        {
            return IQSensorCharacterisation.WriteToDeviceDbCRC(DbCRC, sections, thread);
        }

        /// <summary>
        /// Loads record id from the database through the CharacterisationData constructor, then
        /// installs it and writes it via the overload below.
        /// </summary>
        public override bool SetGasCharacterisation(int id, BackgroundWorker thread = null)
        {
            return SetGasCharacterisation(new CharacterisationData(this, id), null);
        }

        /// <summary>
        /// The object must be an IQSensor.CharacterisationData, because the write goes through the
        /// IQSensorCharacterisation cast. It is written with an empty section list and the device
        /// CRC.
        /// </summary>
        public override bool SetGasCharacterisation(Fixed.CharacterisationData fixedCharData, BackgroundWorker thread = null)
        {
            Characterisation = fixedCharData;
            return SetGasCharacterisation(new List<int>(), thread);
        }

        /// <summary>
        /// Each handled feature writes one 16-bit word and returns that write's result; other
        /// features go to the base class. The fast production variants write state + 1 to the
        /// normal register, so state 2 is sent as 3, and 0xFFFF wraps to 0 in the default unchecked
        /// context.
        /// </summary>
        public override bool SetProcessState(FeatureType type, ushort state)
        {
            switch (type)
            {
                case FeatureType.FieldZero:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1200, bytes);
                    }
                case FeatureType.ProdZero:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1211, bytes);
                    }
                case FeatureType.ProdZeroFast:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, (ushort)(state + 1), false);
                        return Write(1211, bytes);
                    }
                case FeatureType.FieldCal:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1203, bytes);
                    }
                case FeatureType.ProdCal:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1204, bytes);
                    }
                case FeatureType.ProdCalFast:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, (ushort)(state + 1), false);
                        return Write(1204, bytes);
                    }
                case FeatureType.PellistorSaver:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1506, bytes);
                    }
                case FeatureType.PositiveSafety:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1508, bytes);
                    }
                case FeatureType.CrossCalSelection:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(1507, bytes);
                    }
                case FeatureType.IRLearn:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddUInt16ToArray(ref bytes, 0, state, false);
                        return Write(2501, bytes);
                    }
            }
            return base.SetProcessState(type, state);

        }

        /// <summary>
        /// FieldZeroWBG, FieldCal, BumpTest and SpeedyBump share one 4-byte float at 1202, and
        /// IRLearn sends a signed 16-bit value to 2500. Any other feature writes nothing and
        /// returns false. Convert throws if val cannot be converted.
        /// </summary>
        public override bool SetProcessValue(FeatureType type, object val)
        {
            bool retVal = false;

            switch (type)
            {
                case FeatureType.FieldZeroWBG:
                case FeatureType.FieldCal:
                case FeatureType.BumpTest:
                case FeatureType.SpeedyBump:
                    {
                        byte[] bytes = new byte[4];
                        AppGlobals.AddFloatToArray(ref bytes, 0, Convert.ToSingle(val), false);
                        retVal = Write(1202, bytes);
                    }
                    break;

                case FeatureType.IRLearn:
                    {
                        byte[] bytes = new byte[2];
                        AppGlobals.AddInt16ToArray(ref bytes, 0, Convert.ToInt16(val));
                        return Write(2500, bytes);
                    }

                default:
                    return retVal;

            }
            return retVal;
        }

        /// <summary>
        /// The time is AppGlobals.CalcSecs of now, or 0 when reset is true, sent as a 32-bit value,
        /// and the user name fills a 16-byte field. Calibration writes the pair twice, to 1205/1210
        /// and 1214/1213, and bumps use 1215/1213, so 1213 holds whichever ran last. The first
        /// failed write returns false and earlier writes stay in place. Unhandled feature types
        /// write nothing and return true.
        /// </summary>
        public bool SetCalProcessInfo(FeatureType type, string userName, bool reset = false)
        {
            byte[] bytes = null;
            UInt32 time = (UInt32)(reset ? 0 : AppGlobals.CalcSecs(DateTime.Now));

            switch (type)
            {
                case FeatureType.FieldZero:
                case FeatureType.ProdZero:
                case FeatureType.ProdZeroFast:
                    bytes = new byte[4];
                    AppGlobals.AddUInt32ToArray(ref bytes, 0, time, false);

                    if (Write(1201, bytes) == false)
                    {
                        return false;
                    }
                    bytes = new byte[16];
                    AppGlobals.AddStringToArray(ref bytes, 0, userName, false);
                    if (Write(1209, bytes) == false)
                    {
                        return false;
                    }
                    break;

                case FeatureType.FieldCal:
                case FeatureType.ProdCal:
                case FeatureType.ProdCalFast:
                    bytes = new byte[4];
                    AppGlobals.AddUInt32ToArray(ref bytes, 0, time, false);
                    if (Write(1205, bytes) == false)
                    {
                        return false;
                    }
                    bytes = new byte[16];
                    AppGlobals.AddStringToArray(ref bytes, 0, userName, false);
                    if (Write(1210, bytes) == false)
                    {
                        return false;
                    }
                    bytes = new byte[4];
                    AppGlobals.AddUInt32ToArray(ref bytes, 0, time, false);
                    if (Write(1214, bytes) == false)
                    {
                        return false;
                    }
                    bytes = new byte[16];
                    AppGlobals.AddStringToArray(ref bytes, 0, userName, false);
                    if (Write(1213, bytes) == false)
                    {
                        return false;
                    }
                    break;

                case FeatureType.SpeedyBump:
                case FeatureType.SmartBump:
                    bytes = new byte[4];
                    AppGlobals.AddUInt32ToArray(ref bytes, 0, time, false);
                    if (Write(1215, bytes) == false)
                    {
                        return false;
                    }
                    bytes = new byte[16];
                    AppGlobals.AddStringToArray(ref bytes, 0, userName, false);
                    if (Write(1213, bytes) == false)
                    {
                        return false;
                    }
                    break;
            }
            return true;
        }

        /// <summary>
        /// Identifier is set after the base set-up, overriding any value the base gave it.
        /// </summary>
        public override void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
        {
            base.InitVirtual(_filename, dbFactory);

            Identifier = "IQ-Sensor";
        }

        /// <summary>
        /// Returns ReadError if 2203 cannot be read. WriteToDeviceCRC reads this same register into
        /// SaveResult after a commit.
        /// </summary>
        public IQ.ConfigLastError ReadConfigLastError()
        {
            if (Read(2203, 1) == false)
            {
                return IQ.ConfigLastError.ReadError;
            }
            else
            {
                return (IQ.ConfigLastError)AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
            }
        }

        public bool GetGasCharacterisation()
        {
            return IQSensorCharacterisation.ReadFromDevice();
        }

        /// <summary>
        /// Convert.ToUInt32 throws for values it cannot convert. The code goes out as four bytes to
        /// 10000 through the Write override.
        /// </summary>
        public override bool EnterBootloaderMode(object code)
        {
            uint bootCode = Convert.ToUInt32(code);
            byte[] bytes = new byte[4];
            AppGlobals.AddUInt32ToArray(ref bytes, 0, bootCode, false);
            return Write(10000, bytes);
        }
    }
}
