/*
 * Drives a family of portable gas detectors over Modbus. Harmony extends Portable, and each nested
 * data object reads and writes fixed register blocks through the inherited Read and Write, parsing
 * each reply from MBComms.ResultBytes straight after the call because the next Read replaces that
 * buffer. Writes depend on a shared unlock: SetProtect writes 0 to register 201 and restarts
 * ProtectTimer, whose ticks write 1 there again once 30 s pass without a fresh unlock, so long
 * sequences call SetProtect again partway. GetIDData reads in a fixed order: identification and
 * configuration, then bays, channels, bay-to-channel links and finally each channel's
 * characterisation. LoggingData uploads 36-byte log entries five at a time, parses them into
 * sections and subsections, and queues raw rows per section for FlushLogs to store with a CRC.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Text;
using Renriren.Device.Properties;

namespace Renriren.Device
{
    /// <summary>
    /// Values read from the device are cached on the nested data objects and on the Bays and
    /// Channels lists. Most methods here return false on the first failed register access and keep
    /// whatever was cached up to that point, so a partial read can leave old and new values side by
    /// side.
    /// </summary>
    public class Harmony : Portable
    {
        /// <summary>
        /// The three typed views cast the base Configuration, Operational and Identification
        /// objects that InitData creates. They throw InvalidCastException if an object of another
        /// type has been assigned in their place.
        /// </summary>
        public ConfigurationData HarmonyConfiguration
        {
            get { return (ConfigurationData)Configuration; }
        }

        public OperationalData HarmonyOperational
        {
            get { return (OperationalData)Operational; }
        }

        public IdentificationData HarmonyIdentification
        {
            get { return (IdentificationData)Identification; }
        }

        /// <summary>
        /// Created in InitData next to the other data objects. The base class has no logging
        /// member, so this property is the only route to log upload, parsing and storage on this
        /// device.
        /// </summary>
        public virtual LoggingData Logging { get; set; }

        public override Device.LanguageData Language
        {
            // Reads return the object stored by the base class. After any assignment through this
            // property, that object is this file's LanguageData wrapping the assigned one.
            get
            {
                return base.Language;
            }
            set
            {
                // The assigned language is wrapped in this device's LanguageData, so
                // GetLanguageName and WriteToDevice work on it.
                base.Language = new LanguageData(this, value);
            }
        }

        /// <summary>
        /// Guards InitializeInstanceFields so the protect timer is created once per instance. It is
        /// set only after the timer exists.
        /// </summary>
        private bool InstanceFieldsInitialized = false;

        /// <summary>
        /// The base constructor runs before this body, so ProtectTimer is still null while the base
        /// class is being constructed; the timer is built here afterwards.
        /// </summary>
        public Harmony() : base()
        {
            if (!InstanceFieldsInitialized)
            {
                InitializeInstanceFields();
                InstanceFieldsInitialized = true;
            }
        }

        public ModelVariantType ModelVariant
        {
            get
            {
                // Standard is kept when no bay of exact type HarmonyBay has one of the two
                // deciding sensor types, including when Bays is empty.
                ModelVariantType retVal = ModelVariantType.Standard;
                foreach (Bay bay in Bays)
                {
                    // The match is on the exact type, so subclasses of HarmonyBay are not
                    // inspected. The first dual-range or CO2 ppm bay found decides the variant.
                    if (bay.GetType() == typeof(HarmonyBay))
                    {
                        HarmonyBay hBay = (HarmonyBay)bay;

                        // IRCO2PPM is the same test IsClandestine applies, so a Clandestine
                        // variant and IsClandestine() agree for the same bay list.
                        if (hBay.SensorType == BAYTYPE.IRCO2PPM)
                        {
                            retVal = ModelVariantType.Clandestine;
                            break;
                        }
                        if (hBay.SensorType == BAYTYPE.IRDUALRANGE)
                        {
                            retVal = ModelVariantType.TankPro;
                            break;
                        }
                    }
                }
                return retVal;
            }
        }

        /// <summary>
        /// Used as a firmware gate elsewhere in this file. OperationalData, for example, treats a
        /// GasPro with a value below 18 as one whose fault bits must be reshaped.
        /// </summary>
        public override int VersionValue
        {
            get
            {
                // The default is the largest value, so an unknown version counts as the newest.
                int val = int.MaxValue;
                // Substring needs at least four characters, so a shorter Version throws
                // ArgumentOutOfRangeException. For example, a version string "0118" gives 18,
                // which is not below 18.
                if ((Version != null) && (!IsVirtual))
                {
                    // The version number is the two characters at positions 2 and 3 of the version
                    // string. If parsing fails, TryParse sets val to 0. A virtual device, or one
                    // with no version string, reports int.MaxValue so that every "version below"
                    // check is false.
                    int.TryParse(Version.Substring(2, 2), out val);
                }
                return val;
            }
        }

        /// <summary>
        /// The returned object is a HarmonyDatabaseComms. The casts in
        /// CharacterisationData.ReadFromDatabase and LanguageData.GetLanguageName rely on this to
        /// reach GetIRLinearization and UniqueStringToLanguageName.
        /// </summary>
        protected override GasDatabaseComms InitGasDB()
        {
            return new HarmonyDatabaseComms(Type, DBComms.DBFactory, null);
        }

        /// <summary>
        /// Zero-based index into Bays, while device bay numbers are one-based. An index past the
        /// list throws ArgumentOutOfRangeException, and a bay of another type throws
        /// InvalidCastException.
        /// </summary>
        public HarmonyBay get_HarmonyBay(int idx)
        {
            return (HarmonyBay)Bays[idx];
        }

        /// <summary>
        /// Also zero-based. get_Unit, get_GasName and get_Range pass a one-based channel number
        /// minus one.
        /// </summary>
        public HarmonyChannel get_HarmonyChannel(int idx)
        {
            return (HarmonyChannel)Channels[idx];
        }

        public HarmonyChannel get_HarmonyChannelPhysical(int idx)
        {
            // Stays null when idx is past every counted slot. For example, with bay 1 carrying the
            // extra slot there are five slots, so idx 5 returns null.
            HarmonyChannel retVal = null;

            // Physical channel numbering counts one channel per bay. Only the bay at index
            // secondChannel may add a second channel, and only if that bay is a dual toxic sensor.
            // Every other device has no such bay (-1).
            int secondChannel = -1;
            int cnt = 0;

            if (Type == DeviceType.GasPro) // GasPro
            {
                // Hardware revision 512 was the earliest morpheus, that has dual-channel bay with second channel connected to second sensor ADC input.				
                // Older, 256-rev morphues in api12 or less, had second channel connected to first sensor input
                if (HarmonyIdentification.PCBVersion == 512)
                {
                    // With secondChannel 1 the extra slot follows bay 1. So idx 1 is bay 1's first
                    // channel and idx 2 its second, when that bay is dual.
                    secondChannel = 1;
                }
                else
                {
                    // With secondChannel 0 the extra slot follows bay 0. So idx 0 is bay 0 channel
                    // 1, idx 1 is bay 0 channel 2 when that bay is dual, and idx 2 is bay 1.
                    secondChannel = 0;
                }
            }

            // Example with secondChannel = 1 and a dual toxic sensor in bay 1: idx 0 is bay 0, idx
            // 1 is bay 1 channel 1, idx 2 is bay 1 channel 2, idx 3 is bay 2. If no match is
            // found, the result is null.
            for (int i = 0; i < 4; i++)
            {
                // The loop fetches bays 0 to 3 in turn until it finds a match. A device with fewer
                // than four bays therefore throws ArgumentOutOfRangeException for an idx that
                // reaches past its last bay.
                var bay = get_HarmonyBay(i);

                if (cnt == idx)
                {
                    retVal = bay.Channel(1);
                    break;
                }

                cnt++;
                if (i == secondChannel)
                {
                    // The counter still advances past the second slot when the bay is not dual. So
                    // the numbering stays fixed whatever sensor is fitted.
                    if ((cnt == idx) && (bay?.SensorType ?? BAYTYPE.NONE) == BAYTYPE.TOXICDUAL)
                    {
                        retVal = bay.Channel(2);
                        break;
                    }
                    cnt++;
                }
            }
            return retVal;
        }

        /// <summary>
        /// Only these eleven features report true. SetProcessState and SetProcessValue also act on
        /// others, such as PumpControl or DualRangeCal, without consulting this list.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.ChangeLanguage:
                case FeatureType.EventLogging:
                case FeatureType.DataLogging:
                case FeatureType.FieldZero:
                case FeatureType.FieldCal:
                case FeatureType.ProdZero:
                case FeatureType.ProdCal:
                case FeatureType.SpeedyBump:
                case FeatureType.PellistorSaver:
                case FeatureType.ForceNVMSave:
                case FeatureType.ClearPosSafety:
                    return true;
            }

            return false;
        }

        /// <summary>
        /// idx is the one-based channel number. A null list entry gives an empty string, while an
        /// idx outside the list throws from get_HarmonyChannel.
        /// </summary>
        public override string get_Unit(int idx)
        {
            HarmonyChannel chan = get_HarmonyChannel(idx - 1);
            if (chan != null)
            {
                // Each unit maps to a key string rather than display text. A unit value outside
                // the three named members also falls through to the empty string.
                switch (chan.DisplayUnits)
                {
                    case CharacterisationData.Unit.PPM:
                        return "UnitPPM";
                    case CharacterisationData.Unit.PercentVol:
                        return "UnitPercentVol";
                    case CharacterisationData.Unit.PercentLEL:
                        return "UnitPercentLEL";
                }
            }

            return "";
        }

        /// <summary>
        /// Ignored on this device. Units, gas names and ranges come from each channel's
        /// characterisation and are written with it, so the three setters here do nothing.
        /// </summary>
        public override void set_Unit(int idx, string value)
        {
            return;
        }

        /// <summary>
        /// DisplayName is the channel copy that UpdateChannel and
        /// CharacterisationData.WriteToDevice keep in step with the characterisation.
        /// </summary>
        public override string get_GasName(int idx)
        {
            HarmonyChannel chan = get_HarmonyChannel(idx - 1);
            if (chan != null)
            {
                return chan.DisplayName;
            }

            return "";
        }

        public override void set_GasName(int idx, string value)
        {
            return;
        }

        /// <summary>
        /// Returns 0 for a null channel entry. The range itself is copied onto the channel by
        /// UpdateChannel and by ConfigurationData.ReadFromDatabase.
        /// </summary>
        public override float get_Range(int idx)
        {
            HarmonyChannel chan = get_HarmonyChannel(idx - 1);
            if (chan != null)
            {
                return chan.Range;
            }

            return 0;
        }

        public override void set_Range(int idx, float value)
        {
            return;
        }

        /// <summary>
        /// Existing Bays and Channels lists are kept, so bays and channels built by an earlier
        /// GetIDData survive. Every data object, however, is replaced with a fresh one bound to
        /// dev.
        /// </summary>
        protected override void InitData(Device dev)
        {
            if (Bays == null)
            {
                Bays = new List<Bay>();
            }
            if (Channels == null)
            {
                Channels = new List<Channel>();
            }
            Configuration = new ConfigurationData(dev);
            Identification = new IdentificationData(dev);
            Logging = new LoggingData(dev);
            Operational = new OperationalData(dev);
            // This assignment runs through the overridden Language setter. The new object is
            // therefore wrapped once more in a LanguageData built with this device as parent.
            Language = new LanguageData(dev);
        }

        protected override bool SetChannel(ushort idx)
        {
            // The base call records the channel first, even if the wait below later fails.
            base.SetChannel(idx);
            int retryCount = 0;
            // The channel select is not written while an NVM save is in progress. The check polls
            // every 200 ms and gives up after 26 polls, about 5 s.
            while (GetProcessState(FeatureType.ForceNVMSave) != 0)
            {
                System.Threading.Thread.Sleep(200);
                retryCount++;
                if (retryCount > 25) return false;
            }
            // Register 350 is the channel select also written by CharacterisationData's reads and
            // writes. The due-date writes that follow SetChannel rely on this select to reach
            // channel idx.
            return Write(350, idx, ModbusComms.IntegerType.UInt16);
        }

        public override List<NotificationData> GetNotifications()
        {
            // This refreshes the states first. If the read fails, earlier values are reused.
            HarmonyConfiguration.PositiveSafety.GetState();
            var retVal = new List<NotificationData>();

            // The state getters already return 0 for a GasPro setting that is switched off. A
            // bump-due or cal-due flag is therefore only raised for settings that are on.
            if (HarmonyConfiguration.PositiveSafety.BumpDueState != 0)
            {
                // Bump and calibration due rank VERYHIGH, being in alarm ranks HIGH, and positive
                // safety ranks INTERMEDIATE.
                retVal.Add(new NotificationData(this, NotificationType.BumpDue, (int)NOTIFICATION_PRIORITY.VERYHIGH));
            }
            if (HarmonyConfiguration.PositiveSafety.CalDueState != 0)
            {
                retVal.Add(new NotificationData(this, NotificationType.CalDue, (int)NOTIFICATION_PRIORITY.VERYHIGH));
            }
            // InAlarmState has no matching setting, so it is reported whatever the configuration
            // holds.
            if (HarmonyConfiguration.PositiveSafety.InAlarmState != 0)
            {
                retVal.Add(new NotificationData(this, NotificationType.InAlarm, (int)NOTIFICATION_PRIORITY.HIGH));
            }
            // Positive safety is reported for every GasPro, and otherwise only when
            // ConfidenceEnable is above 3.
            if (Type == DeviceType.GasPro || HarmonyConfiguration.ConfidenceEnable > 3)
            {
                // Active is true when any of the ten states is non-zero. This notification can
                // therefore appear alongside the specific ones above.
                if (HarmonyConfiguration.PositiveSafety.Active)
                {
                    retVal.Add(new NotificationData(this, NotificationType.PositiveSafety, (int)NOTIFICATION_PRIORITY.INTERMEDIATE));
                }
            }
            return retVal;
        }

        public override bool AcknowledgeNotification(NotificationType t, bool bPositive)
        {
            return base.AcknowledgeNotification(t, bPositive);
        }

        public override DateTime GetDateTime()
        {
            DateTime val = DateTime.Now;

            if ((!IsVirtual) && Read(252, 2))
            {
                // The device clock is a 32-bit seconds count in registers 252 to 253. If the read
                // fails, or the device is virtual, local time is returned.
                val = AppGlobals.CalcDate((object)AppGlobals.Int32FromBytes(MBComms.ResultBytes, 0));
            }

            return val;
        }

        public override bool SetDateTime(DateTime? dt)
        {
            // A null argument means the PC's current local time.
            if (!dt.HasValue)
            {
                dt = DateTime.Now;
            }

            // Times before the device's earliest representable date are clamped up to it.
            if (dt < new DateTime(2010, 1, 1))
            {
                dt = new DateTime(2010, 1, 1);
            }

            // The unlock comes first. If it fails, nothing has been written and the clock is
            // unchanged.
            if (!SetProtect())
            {
                return false;
            }

            // CalcSecs clamps to the range 1970 to 2038, so the value always fits the 32-bit
            // register. For example, 2010-01-01 00:00 gives 1,262,304,000.
            if (!Write(252, AppGlobals.CalcSecs(dt.Value), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            // The clock write is only kept if an NVM save is forced afterwards.
            if (!SetProcessState(FeatureType.ForceNVMSave, 1))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Non-virtual devices are rebuilt from the device registers. A virtual device leaves this
        /// to the base class.
        /// </summary>
        public override bool GetIDData()
        {
            if (!IsVirtual)
            {
                // Any failed read returns false at once and keeps the bays and channels read so
                // far.
                if (!Identification.ReadFromDevice())
                {
                    return false;
                }

                if (!Configuration.ReadFromDevice())
                    return false;

                // Order matters. Identity and configuration set the bay and channel counts, bays
                // must exist before channels link to them, and linking must happen before channels
                // read, because the characterisation read checks the bay's sensor type.
                for (int bayIdx = 0; bayIdx < BayCount; bayIdx++)
                {
                    // Bays already in the list are reused and read again, so repeated calls do not
                    // add duplicates. Only missing positions get new objects.
                    if (Bays.Count <= bayIdx)
                    {
                        // Bay and channel numbers are 1-based on the device and 0-based in the
                        // lists.
                        Bays.Add(new HarmonyBay(this, (short)(bayIdx + 1)));
                    }
                    if (!Bays[bayIdx].ReadFromDevice())
                        return false;
                }

                for (int chanIdx = 0; chanIdx < ChannelCount; chanIdx++)
                {
                    // Channels are only created here. They are read further down, after
                    // LinkChannels has tied them to their bays.
                    if (Channels.Count <= chanIdx)
                    {
                        Channels.Add(new HarmonyChannel(this, chanIdx + 1));
                    }
                }

                foreach (var bay in Bays)
                {
                    // The exact-type match means a subclass of HarmonyBay in the list is not
                    // linked by this loop.
                    if (bay.GetType() == typeof(HarmonyBay))
                    {
                        HarmonyBay hBay = (HarmonyBay)bay;
                        hBay.LinkChannels();
                    }
                }

                foreach (HarmonyChannel chan in Channels)
                {
                    if (!chan.ReadFromDevice())
                        return false;
                }

                ((LanguageData)Language).GetLanguageName();
                // The language name has been looked up just before. That lookup catches its own
                // errors and sets an empty name, so it cannot make this method fail.
                return true;
            }
            else
            {
                return base.GetIDData();
            }
        }

        public override ushort GetProcessState(FeatureType type)
        {
            // 255 means the state could not be read, or the feature has no state register.
            ushort retVal = 255;

            // A virtual device always reports idle.
            if (IsVirtual)
            {
                return 0;
            }
            switch (type)
            {
                case FeatureType.FieldZero:
                case FeatureType.FieldZeroWBG:
                case FeatureType.FieldCal:
                case FeatureType.ProdZero:
                case FeatureType.ProdCal:
                case FeatureType.SpeedyBump:
                case FeatureType.SmartBump:
                    // All seven zero, calibration and bump features share register 502. The value
                    // read therefore reflects whichever of them last ran, not only the one asked
                    // for.
                    if (Read(502, 1))
                    {
                        retVal = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
                case FeatureType.DualRangeCal:
                    // Dual-range calibration and dual-range mode have their own registers, 536 and
                    // 371. SetProcessState writes those same registers for these features.
                    if (Read(536, 1))
                    {
                        retVal = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
                case FeatureType.DualRangeMode:
                    if (Read(371, 1))
                    {
                        retVal = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
                case FeatureType.PumpCal:
                    // Pump calibration progress is in register 278, next to the 277 pump value
                    // that GetProcessValue and SetProcessValue use.
                    if (Read(278, 1))
                    {
                        retVal = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
                case FeatureType.ForceNVMSave:
                    if (Read(200, 1))
                    {
                        // Must interpret as Int16, not UInt16
                        retVal = (ushort)AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    }
                    break;
            }

            // Feature types without a case return 255, the same value as a failed read, so callers
            // cannot tell the two apart. A raw NVM value of -1 becomes 65535 through the cast.
            return retVal;
        }

        public override object GetProcessValue(FeatureType type)
        {
            // The result type depends on the feature. Dual-range and pump give float[2], the audit
            // log gives a List<object>, battery calibration gives a float, and any failed read
            // gives a boxed false.
            switch (type)
            {
                case FeatureType.DualRangeMode:

                    var val = new float[2];
                    if (!Read(372, 2))
                    {
                        // On a read failure a boxed false is returned instead of the value array,
                        // so callers must check the type.
                        return false;
                    }
                    val[0] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                    if (!Read(370, 2))
                    {
                        return false;
                    }
                    val[1] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                    return val;

                case FeatureType.AuditLog:
                    var retVal = new List<object>();

                    // 21 registers give 42 bytes. Six floats fill bytes 0 to 23, and six 16-bit
                    // words are taken from bytes 30 to 41. Bytes 24 to 29 are not returned.
                    if (!Read(5000, 21))
                    {
                        return false;
                    }

                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0));
                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 4));
                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 8));
                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 12));
                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 16));
                    retVal.Add(AppGlobals.FloatFromBytes(MBComms.ResultBytes, 20));

                    // The six words are boxed UInt16 values after six boxed floats. A caller
                    // reading the list must therefore unbox each item as its own type.
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 30));
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 32));
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 34));
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 36));
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 38));
                    retVal.Add(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 40));

                    return retVal;

                case FeatureType.PumpCal:
                    var pump = new float[2];
                    // Index 0 comes from register 256 and index 1 from 277, the order
                    // SetProcessValue writes them in.
                    if (!Read(256, 2))
                    {
                        return false;
                    }
                    pump[0] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                    if (!Read(277, 2))
                    {
                        return false;
                    }
                    pump[1] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                    return pump;

                case FeatureType.BatteryCal:
                    var batteryCal = (float)0;

                    // Even this read needs the device unlocked first, so it also restarts the
                    // protect window.
                    if (!SetProtect())
                    {
                        return false;
                    }

                    if (!Read(1124, 2))
                    {
                        return false;
                    }
                    // The value is returned as a boxed float.
                    batteryCal = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                    return batteryCal;
            }

            // Every other feature is left to the base class.
            return base.GetProcessValue(type);
        }

        protected virtual bool CheckChannelBusy()
        {
            int retryCount = 0;
            // This waits while a production calibration is running or an NVM save is pending. It
            // polls every 100 ms, up to 26 times.
            while ((GetProcessState(FeatureType.ProdCal) == 1) || (GetProcessState(FeatureType.ForceNVMSave) != 0))
            {
                System.Threading.Thread.Sleep(100);
                retryCount++;
                if (retryCount > 25) return false;
            }

            // Returns true at once if neither condition holds; otherwise about 2.6 s of polling
            // ends in false. Each poll reads registers 502 and 200 through GetProcessState, and a
            // failed read of 200 returns 255, which counts as busy.
            return true;
        }

        public override bool SetProcessState(FeatureType type, ushort state)
        {
            // outcome stays false for any feature without a case. Those features therefore report
            // failure after the unlock has already happened.
            bool outcome = false;
            int retryCount = 0;

            if (IsVirtual)
            {
                return true;
            }

            // Every command needs the protect register unlocked first. Each successful unlock
            // pushes the re-lock back by 30 s.
            if (!SetProtect())
            {
                return false;
            }

            switch (type)
            {
                // The caller's state is ignored here and in the zero, calibration and bump cases,
                // which write fixed values instead.
                case FeatureType.ButtonPush:
                    outcome = Write(202, 1, ModbusComms.IntegerType.Int16);
                    break;
                // When the current channel has an ambient gas level above 0 and the device is not
                // clandestine, FieldZero re-enters this method as FieldZeroWBG. That path unlocks
                // again and writes command 3 instead of 1.
                case FeatureType.FieldZero:
                    // Zero with background gas (ZeroWithBGGas) is available only on ChCFG that support it!
                    if (get_HarmonyChannel(CurrentChannel - 1).AmbientGasLevel > 0 && !IsClandestine())
                        return SetProcessState(FeatureType.FieldZeroWBG, state);

                    if (!CheckChannelBusy()) return false;
                    // Register 502 is the shared command register. The value chooses the action: 1
                    // field zero, 2 production zero, 3 zero with background gas, 5 field
                    // calibration, 6 production calibration, 7 speedy bump, 8 smart bump.
                    // GetProcessState reads progress back from the same register.
                    outcome = Write(502, 1, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.ProdZero:
                    if (!CheckChannelBusy()) return false;
                    // ACTIVATE only, no more inputs supported, setting ChannelCfg index during operation has no effect at all
                    outcome = Write(502, 2, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FieldZeroWBG:
                    if (!CheckChannelBusy()) return false;
                    outcome = Write(502, 3, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FieldCal:
                    if (!CheckChannelBusy()) return false;
                    outcome = Write(502, 5, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.ProdCal:
                    if (!CheckChannelBusy()) return false;
                    // ACTIVATE only, no more inputs supported, setting ChannelCfg index during operation has no effect at all
                    outcome = Write(502, 6, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.DualRangeCal:
                    // Unlike the 502 commands, dual-range calibration passes the caller's state
                    // through and does no busy check.
                    outcome = Write(536, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.SpeedyBump:
                    if (!CheckChannelBusy()) return false;
                    outcome = Write(502, 7, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.SmartBump:
                    if (!CheckChannelBusy()) return false;
                    outcome = Write(502, 8, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.FlashBump:
                    outcome = false; // We don't support this, Morpheuses have no smart sensors.
                    break;
                case FeatureType.PumpControl:
                    // Pump, vibrate and tone controls write the caller's state unchanged to 204,
                    // 205 and 605.
                    outcome = Write(204, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.VibrateControl:
                    outcome = Write(205, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.PreviewTone:
                    outcome = Write(605, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.ForceNVMSave:
                    outcome = Write(200, state, ModbusComms.IntegerType.Int16);

                    if (outcome) // Check result of NVM save
                    {
                        // Polls register 200 every 250 ms while it reads 1. The wait has no limit
                        // while reads succeed, and more than five failed reads in total return
                        // false.
                        int flag = 1;
                        int errCounter = 0;
                        while (flag == 1)
                        {
                            System.Threading.Thread.Sleep(250);
                            if (!Read(200, 1))
                            {
                                errCounter++;
                                if (errCounter > 5) return false;
                            }
                            flag = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                        }
                    }
                    break;
                case FeatureType.ChannelReinit:
                    // ChannelReinit, Mute, DualRangeMode, PellistorSaver and ClearPosSafety also
                    // write the caller's state as given. ClearPosSafety uses register 558, the
                    // same one PositiveSafety.Clear writes 1 to.
                    outcome = Write(307, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.Mute:
                    outcome = Write(600, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.DualRangeMode:
                    outcome = Write(371, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.PellistorSaver:
                    outcome = Write(254, state, ModbusComms.IntegerType.Int16);
                    break;
                case FeatureType.ClearPosSafety:
                    outcome = Write(558, state, ModbusComms.IntegerType.Int16);
                    break;
            }

            return outcome;
        }

        public override bool SetProcessValue(FeatureType type, object val)
        {
            // Virtual devices accept every value without sending anything.
            if (IsVirtual)
            {
                return true;
            }

            if (!SetProtect())
            {
                return false;
            }

            switch (type)
            {
                case FeatureType.FieldCal:
                case FeatureType.ProdCal:
                    // The calibration gas level goes to register 501. CharacterisationData reads
                    // and writes that same register as DefaultCalLevel.
                    if (!Write(501, Convert.ToSingle(val)))
                    {
                        return false;
                    }
                    break;

                case FeatureType.SpeedyBump:
                case FeatureType.SmartBump:
                    // Bumps expect a list: the gas level first, then three 16-bit values written
                    // together to register 532.
                    if (!(val is List<object>))
                        throw new ArgumentException();

                    // The list needs at least four items, or it throws
                    // ArgumentOutOfRangeException. Items that cannot convert to Single or Int16
                    // throw from Convert.
                    var valArray = (List<object>)val;
                    if (!Write(501, Convert.ToSingle(valArray[0])))
                    {
                        return false;
                    }

                    // Six bytes fill three registers from 532, each value placed through
                    // AddInt16ToArray.
                    var extra = new byte[6];
                    AppGlobals.AddInt16ToArray(ref extra, 0, Convert.ToInt16(valArray[1]));
                    AppGlobals.AddInt16ToArray(ref extra, 2, Convert.ToInt16(valArray[2]));
                    AppGlobals.AddInt16ToArray(ref extra, 4, Convert.ToInt16(valArray[3]));
                    if (!Write(532, extra))
                    {
                        return false;
                    }

                    break;
                case FeatureType.DualRangeMode:
                    // Index 0 goes to register 372 and index 1 to register 370. This is the same
                    // order GetProcessValue reads them back in.
                    var n = (float[])val;
                    if (!Write(372, n[0]))
                    {
                        return false;
                    }
                    if (!Write(370, n[1]))
                    {
                        return false;
                    }
                    break;

                case FeatureType.PumpCal:
                    // Index 0 goes to 256 and index 1 to 277. A float[] shorter than two throws
                    // IndexOutOfRangeException, and any other type throws InvalidCastException
                    // from the cast.
                    var cal = (float[])val;
                    if (!Write(256, cal[0]))
                    {
                        return false;
                    }
                    if (!Write(277, cal[1]))
                    {
                        return false;
                    }
                    break;

                case FeatureType.BatteryCal:
                    // The cast needs a boxed sbyte, so any other boxed type throws. The value is
                    // clamped to between 49.2 and 100. For example, 30 becomes 49.2 and 120
                    // becomes 100. Register 1100 is then set to 1 after the value is written.
                    var current = Convert.ToSingle(Math.Max(Math.Min((sbyte)val, (sbyte)100), 49.2));
                    // The clamped level is written before register 1100 is set. If the second
                    // write fails, the level stays written.
                    if (!Write(1124, current))
                    {
                        return false;
                    }
                    if (!Write(1100, 1, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                    break;
            }

            // Feature types without a case also end here and report true after the unlock, whereas
            // SetProcessState reports false for them.
            return true;
        }

        public override bool SetCalDueDate(int idx, DateTime? dt)
        {
            // A null date is replaced by BaseDate. The check below then treats BaseDate as a
            // request to keep the stored due date.
            if (!dt.HasValue)
            {
                dt = AppGlobals.BaseDate;
            }
            if (IsVirtual)
            {
                return true;
            }

            int flag = 1;

            // This waits with no limit until no NVM save is pending (register 200 ≠ 1). The loop
            // exits early only on a read failure.
            while (flag == 1)
            {
                if (!Read(200, 1))
                {
                    return false;
                }
                flag = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
            }

            // idx is the one-based channel number. It is used both as the select value and, minus
            // one, as the Channels index. SetChannel repeats its own bounded NVM wait.
            if (!SetChannel((ushort)idx))
            {
                return false;
            }

            // A missing date, or the placeholder used for it, keeps the channel's existing due
            // date rather than clearing it.
            if (dt == AppGlobals.BaseDate || !dt.HasValue)
            {
                // The cached CalDueDate is a seconds count. CalcDate turns it back into a
                // DateTime, so the same value is written again.
                dt = AppGlobals.CalcDate(get_HarmonyChannel(idx - 1).CalDueDate);
            }

            // The cached channel value is updated before the write. If the write fails, the cache
            // and the device differ.
            get_HarmonyChannel(idx - 1).CalDueDate = Convert.ToUInt32(AppGlobals.CalcSecs(dt.Value));

            if (!SetProtect())
            {
                return false;
            }

            // CalcSecs keeps the value between 0 and Int32.MaxValue, so both conversions succeed.
            // Register 518 receives it as a 32-bit unsigned value.
            if (!Write(518, Convert.ToInt32(get_HarmonyChannel(idx - 1).CalDueDate), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Same sequence as SetCalDueDate, with no null or keep-existing handling. The date goes to
        /// register 510 and to the cached BumpDueDateTime.
        /// </summary>
        public bool SetBumpDueDate(int idx, DateTime dt)
        {
            // Virtual devices return true without caching the date.
            if (IsVirtual)
            {
                return true;
            }

            int flag = 1;
            // This NVM wait has no limit and only ends early on a read failure.
            while (flag == 1)
            {
                if (!Read(200, 1))
                {
                    return false;
                }
                flag = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
            }

            if (!SetChannel((ushort)idx))
            {
                return false;
            }

            get_HarmonyChannel(idx - 1).BumpDueDateTime = Convert.ToUInt32(AppGlobals.CalcSecs(dt));

            if (!SetProtect())
            {
                return false;
            }

            if (!Write(510, Convert.ToInt32(get_HarmonyChannel(idx - 1).BumpDueDateTime), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Same shape again. The first calibration date is cached on the channel before the write,
        /// so a failed write leaves the cache ahead of the device.
        /// </summary>
        public bool SetFirstCalDate(int idx, DateTime dt)
        {
            if (IsVirtual)
            {
                return true;
            }

            int flag = 1;
            while (flag == 1)
            {
                if (!Read(200, 1))
                {
                    return false;
                }
                flag = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
            }

            if (!SetChannel((ushort)idx))
            {
                return false;
            }

            get_HarmonyChannel(idx - 1).FirstCalDate = Convert.ToUInt32(AppGlobals.CalcSecs(dt));

            if (!SetProtect())
            {
                return false;
            }

            // The first cal date is written as a 32-bit seconds count.
            if (!Write(536, Convert.ToInt32(get_HarmonyChannel(idx - 1).FirstCalDate), ModbusComms.IntegerType.UInt32))
            {
                return false;
            }

            return true;
        }

        public bool SetProtect()
        {
            int retryC = 0;
            // This unlocks by writing 0 to register 201, retrying every 250 ms for up to 12
            // attempts.
            while (!Write(201, 0, ModbusComms.IntegerType.Int16))
            {
                if (retryC > 10)
                {
                    return false;
                }
                System.Threading.Thread.Sleep(250);
                retryC++;
            }
            // Timer will re-enable protect after 30 seconds of inactivity on desktop.
            ProtectTimer.Stop();
            // Stop followed by Start restarts the 500 ms tick cycle. With the new expiry, the
            // re-lock happens between 30 and about 30.5 s after the latest successful unlock.
            ProtectTimer.Start();
            ExpiryTime = DateTime.Now.AddSeconds(30);

            return true;
        }

        /// <summary>
        /// Written by SetProtect on the caller's thread and read by the timer handler on a
        /// thread-pool thread.
        /// </summary>
        private DateTime ExpiryTime;
        private System.Timers.Timer _ProtectTimer;

        private void InitializeInstanceFields()
        {
			// The timer checks every 500 ms and only acts once the expiry has passed. It starts
			// disabled and SetProtect starts it.
			ProtectTimer = new System.Timers.Timer { Interval = 500, AutoReset = true, Enabled = false };
        }
        /// <summary>
        /// The setter is synchronised, and DebuggerNonUserCode keeps the debugger from stepping
        /// into either accessor.
        /// </summary>
        private System.Timers.Timer ProtectTimer
        {
            [System.Diagnostics.DebuggerNonUserCode]
            get
            {
                return _ProtectTimer;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized), System.Diagnostics.DebuggerNonUserCode]
            set
            {
                // The Elapsed handler moves with the timer instance, so swapping timers never
                // leaves two handlers attached.
                if (_ProtectTimer != null)
                {
                    _ProtectTimer.Elapsed -= ProtectTimer_Elapsed;
                }
                _ProtectTimer = value;
                if (value != null)
                {
                    _ProtectTimer.Elapsed += ProtectTimer_Elapsed;
                }
            }
        }

        private void ProtectTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            // The tick runs on a thread-pool thread. It does nothing until 30 s after the last
            // unlock, then stops the timer and re-locks by writing 1. It gives up after 5 failed
            // attempts.
            if (ExpiryTime > DateTime.Now)
            {
                return;
            }
            // Stopping before the write keeps further ticks from starting another re-lock while
            // this one retries. Only the next SetProtect starts the timer again.
            ProtectTimer.Stop();
            int retryCount = 0;
            while (!Write(201, 1, ModbusComms.IntegerType.Int16))
            {
                if (retryCount > 3)
                {
                    return;
                }
                System.Threading.Thread.Sleep(500);
                retryCount++;
            }
        }

        /// <summary>
        /// Uses cached values only. The positive safety states and fault words must have been
        /// refreshed beforehand by GetState, GetStatusData or OperationalData.ReadFromDevice. The
        /// result is either OK or Warning.
        /// </summary>
        public override Status GetOverallStatus()
        {
            var overallStatus = Status.OK;

            if (
                    ((HarmonyConfiguration.PositiveSafety.Active) ||
                     (HarmonyOperational.Faults1 != 0) ||
                     (HarmonyOperational.Faults2 != 0) ||
                     (HarmonyOperational.Faults3 != 0))
             || (HarmonyOperational.Faults4 != 0)
               )

            {
                overallStatus = Status.Warning;
            }
            return overallStatus;
        }

        public override List<StatusData> GetStatusData()
        {
            var retVal = new List<StatusData>();

            // A virtual device returns an empty list.
            if (!(IsVirtual))
            {
                var ps = HarmonyConfiguration.PositiveSafety;
                // The positive safety flags are added only if the state read succeeds. Each is
                // reported with a fixed code from 1 to 10 in register order.
                if (ps.GetState())
                {
                    if (ps.LTWAState != 0)
                    {
                        retVal.Add(new StatusData(1, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.STWAState != 0)
                    {
                        retVal.Add(new StatusData(2, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.Alarm1State != 0)
                    {
                        retVal.Add(new StatusData(3, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.Alarm2State != 0)
                    {
                        retVal.Add(new StatusData(4, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.CalDueState != 0)
                    {
                        retVal.Add(new StatusData(5, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.BumpDueState != 0)
                    {
                        retVal.Add(new StatusData(6, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.OverrangeState != 0)
                    {
                        retVal.Add(new StatusData(7, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.InAlarmState != 0)
                    {
                        retVal.Add(new StatusData(8, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.InFaultState != 0)
                    {
                        retVal.Add(new StatusData(9, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }

                    if (ps.BatteryLowState != 0)
                    {
                        retVal.Add(new StatusData(10, StatusData.StatusCategory.Harmony_PositiveSafety));
                    }
                }
                // Fault words are turned into entries only when the operational read succeeds.
                // Each word goes to ProcessStateBitData with its own category.
                if (Operational.ReadFromDevice())
                {
                    ProcessStateBitData(ref retVal, HarmonyOperational.Faults1, StatusData.StatusCategory.Harmony_Fault1);
                    ProcessStateBitData(ref retVal, HarmonyOperational.Faults2, StatusData.StatusCategory.Harmony_Fault2);
                    ProcessStateBitData(ref retVal, HarmonyOperational.Faults3, StatusData.StatusCategory.Harmony_Fault3);
                    ProcessStateBitData(ref retVal, HarmonyOperational.Faults4, StatusData.StatusCategory.Harmony_Fault4);
                }
            }

            return retVal;
        }

        public override bool Reset(int count = 1)
        {
            return base.Reset(count);
        }

        public override bool SetGasCharacterisation(int index, int id, System.ComponentModel.BackgroundWorker thread = null)
        {
            // This constructor loads the characterisation from the database for key id at
            // certification 1. The worker argument is dropped and null is passed on.
            var chData = new Harmony.CharacterisationData(this, id);

            return SetGasCharacterisation(index, chData, null);
        }

        public override bool SetGasCharacterisation(int index, Portable.CharacterisationData charData, System.ComponentModel.BackgroundWorker thread = null)
        {
            // The cast throws InvalidCastException if charData is not this device's
            // CharacterisationData. The channel keeps the new object even if the write then fails.
            get_HarmonyChannel(index - 1).Characterisation = (Harmony.CharacterisationData)charData;
            return SetGasCharacterisation(index, new List<int>(), thread);
        }

        public override bool SetGasCharacterisation(int index, List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
        {
            // The characterisation's WriteToDevice does not use sections, so the whole set of
            // blocks is written either way.
            return get_HarmonyChannel(index - 1).Characterisation.WriteToDevice(sections, thread);
        }

        /// <summary>
        /// Get Battery Params
        /// </summary>
        /// <returns>  
        /// item[0] = battery manufactured date as string; 
        /// item[1] = battery use time as uint32;
        /// item[2] = battery max charge time as uint32; 
        /// item[3] = battery nominal capacity level float; 
        /// item[4] = battery current capcacity level float; 
        /// item[5] = battery warn time as int16;
        /// item[6] = battery shutdown time as int16; 
        /// item[7] = battery current level percent float; 
        /// item[8] = T4's battery cycle count (other devices always 0) </returns>
        public List<object> GetBatteryParams()
        {
            var retVal = new List<object>();

            // Any failed read returns null rather than a partial list.
            if (!Read(252, 2))
            {
                return null;
            }
            // The first value is the date read from register 252.
            uint date = Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
            // Register 252 is the clock that GetDateTime reads as signed; here it is read
            // unsigned. ToString uses the current culture's date format.
            retVal.Add(Renriren.Device.AppGlobals.CalcDate(date).ToString());

            if (!Read(101, 4))
            {
                return null;
            }
            // Four registers from 101 give two 32-bit values, the use time and the maximum charge
            // time.
            retVal.Add(Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0));
            retVal.Add(Renriren.Device.AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 4));

            if (!Read(144, 7))
            {
                return null;
            }
            retVal.Add(Renriren.Device.AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0));
            retVal.Add(Renriren.Device.AppGlobals.FloatFromBytes(MBComms.ResultBytes, 4));
            retVal.Add(Renriren.Device.AppGlobals.Int16FromBytes(MBComms.ResultBytes, 8));
            // Bytes 8 and 12 are read, and bytes 10 and 11 are skipped.
            retVal.Add(Renriren.Device.AppGlobals.Int16FromBytes(MBComms.ResultBytes, 12));
            if (!Read(1121, 2))
            {
                return null;
            }
            // Register 1121 is the same battery percentage that OperationalData reads into
            // BatteryPercent.
            retVal.Add(Renriren.Device.AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0));

            if (Type == DeviceType.T4)
            {
                if (!Read(153, 8))
                {
                    return null;
                }
                byte[] result = MBComms.ResultBytes;
                // Only the third 32-bit word of the register 153 block is returned for T4.
                retVal.Add(Renriren.Device.AppGlobals.UInt32FromBytes(result, 8)); // Get the power cycle count as an unsigned int 32.
            }
            else
            {
                // Other types add a boxed int 0, whereas T4 adds a boxed uint, so callers should
                // convert item 8 rather than cast it.
                retVal.Add(0);
            }

            return retVal;
        }

        public override bool IsClandestine()
        {
            // Uses the same exact-type match as ModelVariant. Any IRCO2PPM bay makes the device
            // count as clandestine, which FieldZero in SetProcessState uses to skip the
            // background-gas zero.
            foreach (var bay in Bays)
            {
                if (bay.GetType() == typeof(HarmonyBay))
                {
                    HarmonyBay hBay = (HarmonyBay)bay;

                    if (hBay.SensorType == BAYTYPE.IRCO2PPM)
                    {
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// CharacterisationData.
        /// </summary>
        /// <returns></returns>
        public class CharacterisationData : Portable.CharacterisationData
        {
            /// <summary>
            /// One-based channel number, written to register 350 before every channel block read or
            /// write.
            /// </summary>
            public short ChannelIndex;
            /// <summary>
            /// One-based bay number, written to register 300. A value of 0 skips both the bay block
            /// and the IR tables.
            /// </summary>
            public short BayIndex;

            public short SensorID { get; set; }

            /// <summary>
            /// CH01 4 char name
            /// </summary>
            public string DisplayName { get; set; }

            /// <summary>
            /// CH01 units
            /// </summary>
            public Unit DisplayUnits { get; set; }

            /// <summary>
            /// CH01 Range
            /// </summary>
            public float Range { get; set; }

            /// <summary>
            /// CH01 sensor damping 5
            /// </summary>
            public short Damping { get; set; }

            /// <summary>
            /// CH01 sensor zero suppression 0
            /// </summary>
            public short ZeroSuppression { get; set; }

            /// <summary>
            /// CH01 sensor startup time 20
            /// </summary>
            public short StartUpTime { get; set; }

            /// <summary>
            /// CH01 sensor zero level
            /// </summary>
            public short ZeroLevel { get; set; } = 0;

            /// <summary>
            /// CH01 sensor ideal gain 500.0
            /// </summary>
            public float IdealGain { get; set; }

            /// <summary>
            /// CH01 Gain Rise Factor 0
            /// </summary>
            public short GainRiseFactor { get; set; }

            /// <summary>
            /// CH01 Ideal Gain Limit 0
            /// </summary>
            public short IdealGainLimit { get; set; }

            /// <summary>
            /// CH01 Limit Gain Factor 0
            /// </summary>
            public short LimitGainFactor { get; set; }

            /// <summary>
            /// CH01 sensor Cal Original Gain 0.0
            /// </summary>
            public float CalOriginalGain { get; set; }

            /// <summary>
            /// CH01 sensor User Gain 50
            /// </summary>
            public float UserGain { get; set; }

            /// <summary>
            /// CH01 sensor Gain Switch 1
            /// </summary>
            public int GainSwitch { get; set; }

            /// <summary>
            /// CH01 sensor ADC Gain 202
            /// </summary>
            public int ADCGain { get; set; }

            /// <summary>
            /// CH01 sensor Load Switch 0
            /// </summary>
            public short LoadSwitch { get; set; }

            /// <summary>
            /// CH01 sensor Bias Switch 2 
            /// </summary>
            public int BiasSwitch { get; set; }

            /// <summary>
            /// CH01 sensor Default Cal Level 50.0
            /// </summary>
            public float DefaultCalLevel { get; set; }

            /// <summary>
            /// CH01 sensor ambi level 0.0
            /// </summary>
            public float CalAmbientLevel { get; set; }

            /// <summary>
            /// CH01 sensor WBG capable
            /// </summary>
            public int ZeroWBGCapable { get; set; }

            /// <summary>
            /// CH01 sensor AutoZero Span Level
            /// </summary>
            public short AutoZeroSpanLevel { get; set; }

            /// <summary>
            /// CH01 sensor Bump Stabilise Time 240
            /// </summary>
            public int BumpStabiliseTime { get; set; }

            /// <summary>
            /// CH01 sensor Bump Gas Level 50.0
            /// </summary>
            public float BumpGasLevel { get; set; }

            /// <summary>
            /// CH01 sensor BUMP test limits 15
            /// </summary>
            public int BumpTestLimits { get; set; }

            /// <summary>
            /// CH01 sensor Manufacturer from bay id
            /// </summary>
            public string SensorManufacturer { get; set; }

            /// <summary>
            /// CH01 sensor Model from bay id
            /// </summary>
            public string SensorModel { get; set; }

            /// <summary>
            /// CH01 sensor Sensor Life from bay id
            /// </summary>
            public short SensorLife { get; set; }

            /// <summary>
            /// CH01 sensor High Range Gain
            /// </summary>
            public float HighRangeGain { get; set; }

            /// <summary>
            /// The three tables are fixed-size arrays. ReadFromDatabase zeroes them in place before
            /// refilling them.
            /// </summary>
            public TempComp TempComp = new TempComp();
            public Linearisation Linearisation = new Linearisation();
            public IRLinearisation IRLinearisation = new IRLinearisation();

            /// <summary>
            /// Channel.
            /// </summary>
            public HarmonyChannel Channel { get; set; } = null;

            /// <summary>
            /// Passed to GetCharacterisation together with DBKey. The two-argument constructor uses
            /// 1.
            /// </summary>
            private int Certification = 1;

            /// <summary>
            /// Builds an empty characterisation without touching the database.
            /// </summary>
            public CharacterisationData(Device dev) : base(dev)
            {
            }

            public CharacterisationData(Device dev, int key) : this(dev, key, 1)
            {
            }

            /// <summary>
            /// Loads from the database at once. The boolean result is ignored, so a key with no
            /// rows leaves every property at its default.
            /// </summary>
            public CharacterisationData(Device dev, int key, int certification) : base(dev)
            {
                DBKey = key;
                Certification = certification;
                ReadFromDatabase();
            }

            public override bool ReadFromDatabase()
            {
                // The three linked-table keys stay 0 if their columns are absent, and the linked
                // tables are then queried with 0.
                int tempCompKey = 0;
                int linKey = 0;
                int irLinKey = 0;

                // Only the first row of the characterisation is used, and no rows returns false.
                // Columns are matched to properties by name, except the keys and the two columns
                // whose names differ from their properties.
                DataTable source = Parent.GasDBComms.GetCharacterisation(DBKey, Certification);
                if (source.Rows.Count == 0)
                {
                    return false;
                }

                var fieldsFailed = new List<string>();
                for (int j = 0; j < source.Columns.Count; j++)
                {
                    string fieldName = source.Columns[j].ColumnName;
                    // Only row 0 is read for each column.
                    var fieldValue = source.Rows[0][fieldName];
                    switch (fieldName)
                    {
                        case "LinearizationKey":
                            linKey = Convert.ToInt32(fieldValue);
                            break;

                        case "TemperatureCompensationKey":
                            tempCompKey = Convert.ToInt32(fieldValue);
                            break;

                        case "ExtendedSensorIRFlamKey":
                            irLinKey = Convert.ToInt32(fieldValue);
                            break;

                        // These two columns have names that differ from their properties, so they
                        // are mapped by hand.
                        case "CalIdealGain":
                            IdealGain = Convert.ToSingle(fieldValue);
                            break;

                        case "BumpstabiliseTime":
                            BumpStabiliseTime = Convert.ToInt32(fieldValue);
                            break;

                        default:
                            // SetValue reports false only when no property has this name;
                            // read-only properties count as success. Any such names are gathered
                            // in fieldsFailed.
                            if (!AppGlobals.SetValue(this, fieldName, fieldValue))
                            {
                                fieldsFailed.Add(fieldName);
                            }
                            break;
                    }
                }

                // The tables are zeroed first, so a missing linked row leaves them empty rather
                // than keeping stale values.
                Linearisation.NumberOfPoints = 0;
                for (int i = 0; i <= 9; i++)
                {
                    Linearisation.ActualGas[i] = 0f;
                    Linearisation.ApparentGas[i] = 0f;
                }

                // Only the first row of the linked table is used. With no row, the zeroed points
                // are kept.
                source = Parent.GasDBComms.GetLinearization(linKey);
                if (source.Rows.Count > 0)
                {
                    for (int j = 0; j < source.Columns.Count; j++)
                    {
                        string fieldName = source.Columns[j].ColumnName;
                        var fieldValue = source.Rows[0][fieldName];
                        int fieldIndex = 0;
                        if (fieldName == "NumberOfActivePoints")
                        {
                            Linearisation.NumberOfPoints = Convert.ToInt16(fieldValue);
                        }
                        else if (fieldName.StartsWith("RealGasLevel", StringComparison.Ordinal))
                        {
                            // Column names end in a 1-based index. For example, RealGasLevel3
                            // fills ActualGas[2].
                            fieldIndex = int.Parse(fieldName.Replace("RealGasLevel", ""));
                            Linearisation.ActualGas[fieldIndex - 1] = Convert.ToSingle(fieldValue);
                        }
                        else if (fieldName.StartsWith("SensorGasLevel", StringComparison.Ordinal))
                        {
                            fieldIndex = int.Parse(fieldName.Replace("SensorGasLevel", ""));
                            Linearisation.ApparentGas[fieldIndex - 1] = Convert.ToSingle(fieldValue);
                        }
                    }
                }

                TempComp.NumberOfPoints = 0;
                for (int i = 0; i <= 9; i++)
                {
                    TempComp.GainVariation[i] = 0f;
                    TempComp.OffsetVariation[i] = 0f;
                    TempComp.Temperature[i] = 0;
                }

                // Temperature compensation follows the same pattern: first row only, and zeroed
                // points when there is no row.
                source = Parent.GasDBComms.GetTemperatureCompensation(tempCompKey);
                if (source.Rows.Count > 0)
                {
                    for (int j = 0; j < source.Columns.Count; j++)
                    {
                        string fieldName = source.Columns[j].ColumnName;
                        var fieldValue = source.Rows[0][fieldName];
                        int fieldIndex = 0;
                        if (fieldName == "NumberOfTemperaturePoints")
                        {
                            TempComp.NumberOfPoints = Convert.ToInt16(fieldValue);
                        }
                        else if (fieldName.StartsWith("OffsetVariation", StringComparison.Ordinal))
                        {
                            fieldIndex = int.Parse(fieldName.Replace("OffsetVariation", ""));
                            TempComp.OffsetVariation[fieldIndex - 1] = Convert.ToSingle(fieldValue);
                        }
                        else if (fieldName.StartsWith("GainVariation", StringComparison.Ordinal))
                        {
                            fieldIndex = int.Parse(fieldName.Replace("GainVariation", ""));
                            TempComp.GainVariation[fieldIndex - 1] = Convert.ToSingle(fieldValue);
                        }
                        else if (fieldName.StartsWith("Temperature", StringComparison.Ordinal))
                        {
                            // TryParse skips columns such as NumberOfTemperaturePoints. The
                            // earlier branch has already handled that one.
                            if (int.TryParse(fieldName.Replace("Temperature", ""), out fieldIndex))
                            {
                                TempComp.Temperature[fieldIndex - 1] = Convert.ToInt16(fieldValue);
                            }
                        }
                    }
                }

                // The IR tables are zeroed for every device type, but only GasPro refills them
                // below.
                IRLinearisation.LevelsPerLine = 0;
                IRLinearisation.TemperatureLines = 0;
                for (int i = 0; i <= 4; i++)
                {
                    IRLinearisation.LinearisationLine[i].Temperature = 0;
                    for (int j = 0; j <= 10; j++)
                    {
                        IRLinearisation.LinearisationLine[i].ApparentGas[j] = 0f;
                    }
                }
                for (int i = 0; i <= 10; i++)
                {
                    IRLinearisation.ActualGas[i] = 0f;
                }

                if (Parent.Type == DeviceType.GasPro)
                {
                    // The cast relies on InitGasDB having created a HarmonyDatabaseComms. Only
                    // this lookup is checked for a null table.
                    source = ((HarmonyDatabaseComms)Parent.GasDBComms).GetIRLinearization(irLinKey);
                    if (source != null && source.Rows.Count > 0)
                    {
                        for (int j = 0; j < source.Columns.Count; j++)
                        {
                            string fieldName = source.Columns[j].ColumnName;
                            var fieldValue = source.Rows[0][fieldName];
                            int fieldIndex = 0;
                            int fieldIndex2 = 0;
                            // Scalar columns are matched by exact name before the prefixed table
                            // columns.
                            if (fieldName == "LELCrossoverThreshold")
                            {
                                IRLinearisation.LELCrossoverThreshold = Convert.ToSingle(fieldValue);
                            }
                            else if (fieldName == "VolFor100LELConversion")
                            {
                                IRLinearisation.VolFor100LELConversion = Convert.ToSingle(fieldValue);
                            }
                            else if (fieldName == "NumberOfTemperatureLines")
                            {
                                IRLinearisation.TemperatureLines = Convert.ToInt16(fieldValue);
                            }
                            else if (fieldName == "NumberOfGasLevels")
                            {
                                IRLinearisation.LevelsPerLine = Convert.ToInt16(fieldValue);
                            }
                            else if (fieldName.StartsWith("ActualGas"))
                            {
                                // ActualGas1 to ActualGas11 fill indexes 0 to 10. A number above
                                // 11 throws IndexOutOfRangeException.
                                fieldIndex = int.Parse(fieldName.Replace("ActualGas", ""));
                                IRLinearisation.ActualGas[fieldIndex - 1] = Convert.ToSingle(fieldValue);
                            }
                            else if (fieldName.StartsWith("TemperatureLine"))
                            {
                                // The line index comes from "lineNN" and the gas index from the
                                // last two digits. For example, a name with line02 that ends in 11
                                // fills LinearisationLine[1].ApparentGas[10].
                                fieldIndex = GetLineIndex(fieldName);
                                // GetLineIndex returns 0 when no lineNN part is found. That makes
                                // this index -1, which throws.
                                IRLinearisation.LinearisationLine[fieldIndex - 1].Temperature = Convert.ToInt16(fieldValue);
                            }
                            else if (fieldName.StartsWith("TemperatureLline"))
                            {
                                fieldIndex = GetLineIndex(fieldName);
                                // Both indexes must be found. GetGasIndex returns 0 for a name not
                                // ending in 01 to 11, which also throws here.
                                fieldIndex2 = GetGasIndex(fieldName);
                                IRLinearisation.LinearisationLine[fieldIndex - 1].ApparentGas[fieldIndex2 - 1] = Convert.ToSingle(fieldValue);
                            }
                        }
                    }
                }

                // Pushes the display values just loaded onto the linked channel, if one is set.
                UpdateChannel();

                // After loading from the database, the gains are reset to these fixed values
                // rather than taken from the database.
                CalOriginalGain = 0f;
                UserGain = 999.9f;

                return true;
            }

            /// <summary>
            /// Called after every database or device load. It returns early when Channel is still
            /// null, which is the case before linking.
            /// </summary>
            public void UpdateChannel()
            {
                if (Channel == null)
                    return;

                // A channel with SensorID 0 is unconfigured, so the linked channel keeps its
                // previous display data.
                if (SensorID == 0)
                    return;

                // Display name, units, range, ambient level and bump settings follow the sensor ID
                // onto the channel.
                Channel.SensorID = SensorID;
                Channel.DisplayName = DisplayName;
                Channel.DisplayUnits = DisplayUnits;
                Channel.Range = Range;
                Channel.AmbientGasLevel = CalAmbientLevel;
                Channel.BumpTestLevel = BumpGasLevel;
                // Convert.ToInt16 throws OverflowException for a stabilise time above 32767.
                Channel.BumpStabTime = Convert.ToInt16(BumpStabiliseTime);
            }

            /// <summary>
            /// Matches case-insensitively and checks line01 to line05 in order. For example, a name
            /// containing LINE04 gives 4, and a name with none of them gives 0.
            /// </summary>
            private int GetLineIndex(string str)
            {
                int retVal = 0;
                if (str.ToLower().Contains("line01"))
                {
                    retVal = 1;
                }
                else if (str.ToLower().Contains("line02"))
                {
                    retVal = 2;
                }
                else if (str.ToLower().Contains("line03"))
                {
                    retVal = 3;
                }
                else if (str.ToLower().Contains("line04"))
                {
                    retVal = 4;
                }
                else if (str.ToLower().Contains("line05"))
                {
                    retVal = 5;
                }

                return retVal;
            }

            private int GetGasIndex(string str)
            {
                int retVal = 0;
                // Tries the suffixes 01 to 11 in order and returns the first that ends the name.
                // For example, a name ending in 10 gives 10.
                for (int i = 1; i <= 11; i++)
                {
                    string s = i.ToString();
                    // This pads to two digits, so a 1 matches "01" and not every name ending in 1.
                    if (s.Length < 2)
                        s = "0" + s;
                    if (str.ToLower().EndsWith(s))
                    {
                        retVal = i;
                        break;
                    }
                }

                return retVal;
            }

            public override bool ReadFromDevice()
            {
                // Registers 300 and 350 are written to select the bay and the channel, so the
                // device must be unlocked first.
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                // Bay index 0 means no bay block. Otherwise the bay is selected first and its
                // 34-byte block is read: a 16-char manufacturer, a 16-char model and a 16-bit
                // life.
                if (BayIndex != 0)
                {
                    // Register 300 selects the bay whose block is read from 304.
                    if (!Write(300, BayIndex, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    // 17 registers give the 34 bytes parsed below.
                    if (!Read(304, 17))
                    {
                        return false;
                    }
                    SensorManufacturer = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 16);
                    SensorModel = AppGlobals.StringFromBytes(MBComms.ResultBytes, 16, 16);
                    SensorLife = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 32);
                }

                // Register 350 selects the channel. All later reads in this method are for that
                // channel.
                if (!Write(350, (int)ChannelIndex, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // Four registers from 351: the ID at byte 0, a 4-character name at bytes 2 to 5,
                // and the unit at byte 6.
                if (!Read(351, 4))
                {
                    return false;
                }

                // The ID read here decides whether UpdateChannel copies anything. In WriteToDevice
                // it also decides whether the rest of the channel is written.
                SensorID = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                DisplayName = AppGlobals.StringFromBytes(MBComms.ResultBytes, 2, 4);
                DisplayUnits = (Unit)AppGlobals.Int16FromBytes(MBComms.ResultBytes, 6);

                // Five registers from 354: a float range, then damping, zero suppression and
                // start-up time as 16-bit words.
                if (!Read(354, 5))
                {
                    return false;
                }

                Range = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
                Damping = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 4);
                ZeroSuppression = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 6);
                StartUpTime = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 8);

                if (!Read(431, 41))
                {
                    return false;
                }

                Linearisation.NumberOfPoints = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                // The linearisation uses 8 bytes per point: the apparent float at 2 + 8i and the
                // actual float at 6 + 8i. So 10 points and a count make 82 bytes (41 registers).
                for (int i = 0; i <= 9; i++)
                {
                    Linearisation.ApparentGas[i] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (2 + 8 * i));
                    Linearisation.ActualGas[i] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (6 + 8 * i));
                }

                if (!Read(400, 51))
                {
                    return false;
                }

                TempComp.NumberOfPoints = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                // Temperature compensation uses 10 bytes per point: offset, gain, then a 16-bit
                // temperature. So 10 points and a count make 102 bytes (51 registers).
                for (int i = 0; i <= 9; i++)
                {
                    TempComp.OffsetVariation[i] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (2 + i * 10));
                    TempComp.GainVariation[i] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (6 + i * 10));
                    TempComp.Temperature[i] = AppGlobals.Int16FromBytes(MBComms.ResultBytes, (10 + i * 10));
                }

                // The IR tables are read only for dual-range IR bays. This needs Channel and its
                // bay to be linked.
                if (BayIndex != 0 && this.Channel.HarmonyBay.SensorType == BAYTYPE.IRDUALRANGE)
                {
                    if (!ReadIR())
                    {
                        return false;
                    }
                }

                // Registers 365 to 368 hold the four switch and gain words, the same 8-byte block
                // WriteToDevice sends.
                if (!Read(365, 4))
                {
                    return false;
                }

                // These int properties are filled from signed 16-bit words, so they hold values
                // from −32768 to 32767.
                GainSwitch = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                ADCGain = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 2);
                LoadSwitch = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 4);
                BiasSwitch = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 6);

                if (!Read(519, 1))
                {
                    return false;
                }

                ZeroLevel = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                // Nine registers from 521: three floats at bytes 0, 4 and 8, then three 16-bit
                // limits at 12, 14 and 16.
                if (!Read(521, 9))
                {
                    return false;
                }

                IdealGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
                CalOriginalGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 4);
                UserGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 8);
                IdealGainLimit = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 12);
                LimitGainFactor = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 14);
                GainRiseFactor = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 16);

                // Register 501 is also where SetProcessValue writes the gas level for a
                // calibration or bump. This read therefore returns the most recent value written
                // there.
                if (!Read(501, 2))
                {
                    return false;
                }

                DefaultCalLevel = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                if (!Read(520, 2))
                {
                    return false;
                }

                CalAmbientLevel = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                if (!Read(527, 1))
                {
                    return false;
                }

                ZeroWBGCapable = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                if (!Read(515, 2))
                {
                    return false;
                }

                BumpGasLevel = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                if (!Read(516, 1))
                {
                    return false;
                }

                BumpTestLimits = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                if (!Read(512, 1))
                {
                    return false;
                }

                // Stored as an int but read from a single signed 16-bit register.
                BumpStabiliseTime = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                if (!Read(508, 1))
                {
                    return false;
                }

                AutoZeroSpanLevel = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                // Copies the fresh device values onto the linked channel.
                UpdateChannel();


                return true;
            }

            /// <summary>
            /// Writes the blocks in roughly the order ReadFromDevice reads them. The section list
            /// and worker are not used, and the first failed write returns false with earlier
            /// blocks already on the device.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                byte[] extra = null;
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                if (BayIndex != 0)
                {
                    if (!Write(300, BayIndex, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    // The same 34-byte bay block as the read: 16 characters of manufacturer, 16 of
                    // model, then the life.
                    extra = new byte[34];
                    AppGlobals.AddStringToArray(ref extra, 0, SensorManufacturer);
                    AppGlobals.AddStringToArray(ref extra, 16, SensorModel);
                    AppGlobals.AddInt16ToArray(ref extra, 32, SensorLife);
                    if (!Write(304, extra))
                    {
                        return false;
                    }
                }

                if (!Write(350, (int)ChannelIndex, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // The sensor ID is written before anything else for the channel, so a 0 reaches
                // the device even though nothing follows it.
                if (!Write(351, SensorID, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // A SensorID of 0 clears the channel on the device. Nothing else is written for
                // it.
                if (SensorID == 0)
                {
                    // Channel must be linked here; a null Channel throws NullReferenceException.
                    this.Channel.SensorID = 0;
                    return true;
                }

                // Six bytes from register 352: the 4-character name at 0 and the unit at 4. The ID
                // has already gone to 351.
                extra = new byte[6];
                // The display name is cut to 4 characters to fit its slot.
                AppGlobals.AddStringToArray(ref extra, 0, DisplayName.Length > 4 ? DisplayName.Substring(0, 4) : DisplayName);
                AppGlobals.AddInt16ToArray(ref extra, 4, (short)DisplayUnits);
                if (!Write(352, extra))
                {
                    return false;
                }

                // The linked channel is updated after each successful block, so a later failure
                // leaves it partly updated.
                this.Channel.DisplayName = DisplayName;
                this.Channel.DisplayUnits = DisplayUnits;

                extra = new byte[10];
                AppGlobals.AddFloatToArray(ref extra, 0, Range);
                AppGlobals.AddInt16ToArray(ref extra, 4, Damping);
                AppGlobals.AddInt16ToArray(ref extra, 6, ZeroSuppression);
                AppGlobals.AddInt16ToArray(ref extra, 8, StartUpTime);
                if (!Write(354, extra))
                {
                    return false;
                }

                this.Channel.Range = Range;

                // 82 bytes from register 431, in the layout ReadFromDevice reads: the count, then
                // apparent and actual gas for each of ten points.
                extra = new byte[82];
                AppGlobals.AddInt16ToArray(ref extra, 0, Linearisation.NumberOfPoints);
                for (int i = 0; i <= 9; i++)
                {
                    AppGlobals.AddFloatToArray(ref extra, (2 + 8 * i), Linearisation.ApparentGas[i]);
                    AppGlobals.AddFloatToArray(ref extra, (6 + 8 * i), Linearisation.ActualGas[i]);
                }
                if (!Write(431, extra))
                {
                    return false;
                }

                // 102 bytes from register 400, in the read's layout: the count, then offset, gain
                // and temperature for each of ten points.
                extra = new byte[102];
                AppGlobals.AddInt16ToArray(ref extra, 0, TempComp.NumberOfPoints);
                for (int i = 0; i <= 9; i++)
                {
                    AppGlobals.AddFloatToArray(ref extra, (2 + i * 10), TempComp.OffsetVariation[i]);
                    AppGlobals.AddFloatToArray(ref extra, (6 + i * 10), TempComp.GainVariation[i]);
                    AppGlobals.AddInt16ToArray(ref extra, (10 + i * 10), TempComp.Temperature[i]);
                }
                if (!Write(400, extra))
                {
                    return false;
                }

                if (BayIndex != 0 && this.Channel.HarmonyBay.SensorType == BAYTYPE.IRDUALRANGE)
                {
                    if (!WriteIR())
                    {
                        return false;
                    }
                }

                if (!Write(519, ZeroLevel, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // The int properties are cast to short, so values outside the 16-bit range keep
                // only their low 16 bits.
                extra = new byte[8];
                AppGlobals.AddInt16ToArray(ref extra, 0, (short)GainSwitch);
                AppGlobals.AddInt16ToArray(ref extra, 2, (short)ADCGain);
                AppGlobals.AddInt16ToArray(ref extra, 4, LoadSwitch);
                AppGlobals.AddInt16ToArray(ref extra, 6, (short)BiasSwitch);
                if (!Write(365, extra))
                {
                    return false;
                }

                // 18 bytes from register 521: three gains as floats, then the three 16-bit limits.
                extra = new byte[18];
                AppGlobals.AddFloatToArray(ref extra, 0, IdealGain);
                AppGlobals.AddFloatToArray(ref extra, 4, CalOriginalGain);
                AppGlobals.AddFloatToArray(ref extra, 8, UserGain);
                AppGlobals.AddInt16ToArray(ref extra, 12, IdealGainLimit);
                AppGlobals.AddInt16ToArray(ref extra, 14, LimitGainFactor);
                AppGlobals.AddInt16ToArray(ref extra, 16, GainRiseFactor);
                if (!Write(521, extra))
                {
                    return false;
                }

                // Unlocking again partway through keeps the long write sequence inside the 30 s
                // protect window.
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                // DefaultCalLevel goes to 501 and CalAmbientLevel to 520, both as floats.
                if (!Write(501, DefaultCalLevel))
                {
                    return false;
                }

                if (!Write(520, CalAmbientLevel))
                {
                    return false;
                }

                if (!Write(527, ZeroWBGCapable, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                if (ZeroWBGCapable != 0)
                {
                    // Register 528 is written only when zero with background gas is enabled.
                    if (!Write(528, ZeroWBGCapable, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                }

                // The channel's ambient level drives the FieldZero redirect in SetProcessState, so
                // it is refreshed here.
                this.Channel.AmbientGasLevel = CalAmbientLevel;

                if (!Write(515, BumpGasLevel))
                {
                    return false;
                }

                if (!Write(516, BumpTestLimits, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                if (!Write(512, BumpStabiliseTime, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                if (!Write(508, AutoZeroSpanLevel, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // Writing a characterisation also resets the channel's cal and bump due dates to
                // now.
                if (!((Harmony)Parent).SetCalDueDate(ChannelIndex, DateTime.Now))
                {
                    return false;
                }

                if (!((Harmony)Parent).SetBumpDueDate(ChannelIndex, DateTime.Now))
                {
                    return false;
                }

                return true;
            }

            public bool ReadCalibrationData()
            {
                if (!Write(350, (int)ChannelIndex, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                if (!Read(519, 9))
                {
                    return false;
                }

                ZeroLevel = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                // This block starts at register 519. Bytes 2 to 5 are skipped, and the gains sit
                // at 6, 10 and 14, with the same layout as WriteCalibrationData.
                IdealGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 6);
                CalOriginalGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 10);
                UserGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 14);

                // HighRangeGain, at register 537, is read only for a dual-range IR bay. A null bay
                // is checked first.
                if (this.Channel.HarmonyBay != null && this.Channel.HarmonyBay.SensorType == BAYTYPE.IRDUALRANGE)
                {
                    if (!Read(537, 2))
                    {
                        return false;
                    }
                    HighRangeGain = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
                }

                return true;
            }

            public bool WriteCalibrationData()
            {
                // Bytes 2 to 5 of the 18-byte block are never set, so zeros are sent for them.
                // Otherwise the layout matches ReadCalibrationData.
                byte[] extra = new byte[18];
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                if (!Write(350, (int)ChannelIndex, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                AppGlobals.AddInt16ToArray(ref extra, 0, ZeroLevel);
                AppGlobals.AddFloatToArray(ref extra, 6, IdealGain);
                AppGlobals.AddFloatToArray(ref extra, 10, CalOriginalGain);
                AppGlobals.AddFloatToArray(ref extra, 14, UserGain);
                if (!Write(519, extra))
                {
                    return false;
                }

                if (this.Channel.HarmonyBay != null && this.Channel.HarmonyBay.SensorType == BAYTYPE.IRDUALRANGE)
                {
                    // Only dual-range IR bays have the high-range gain written.
                    if (!Write(537, HighRangeGain))
                    {
                        return false;
                    }
                }

                return true;
            }

            public bool ReadIR()
            {
                // Registers 370 and 372 hold LELCrossoverThreshold and VolFor100LELConversion.
                // GetProcessValue and SetProcessValue use the same registers for DualRangeMode.
                if (!Read(370, 2))
                {
                    return false;
                }
                IRLinearisation.LELCrossoverThreshold = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                if (!Read(372, 2))
                {
                    return false;
                }
                IRLinearisation.VolFor100LELConversion = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                // 24 registers from 850 give 48 bytes: two 16-bit counts, then eleven actual-gas
                // floats at 4 + 4i.
                if (!Read(850, 24))
                {
                    return false;
                }
                // The first two words give the number of temperature lines and the gas levels per
                // line.
                IRLinearisation.TemperatureLines = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                IRLinearisation.LevelsPerLine = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 2);
                for (int i = 0; i <= 10; i++)
                {
                    IRLinearisation.ActualGas[i] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (4 + i * 4));
                }

                for (int i = 0; i <= 4; i++)
                {
                    // Each line object is replaced before its read. A failure partway therefore
                    // leaves line i empty and later lines as they were.
                    IRLinearisation.LinearisationLine[i] = new IRLinearisationLine();
                    // Each IR line occupies 12 registers from 863 but is read as 23: a 16-bit
                    // temperature and 11 floats (46 bytes).
                    if (!Read(863 + (i * 12), 23))
                    {
                        return false;
                    }
                    IRLinearisation.LinearisationLine[i].Temperature = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    for (int j = 0; j <= 10; j++)
                    {
                        IRLinearisation.LinearisationLine[i].ApparentGas[j] = AppGlobals.FloatFromBytes(MBComms.ResultBytes, (2 + j * 4));
                    }
                }

                return true;
            }

            public bool WriteIR()
            {
                Harmony harmony = (Harmony)Parent;
                if (!harmony.SetProtect())
                {
                    return false;
                }

                if (!Write(370, IRLinearisation.LELCrossoverThreshold))
                {
                    return false;
                }

                if (!Write(372, IRLinearisation.VolFor100LELConversion))
                {
                    return false;
                }

                // 48 bytes go to register 850 in the same layout ReadIR parses.
                byte[] extra = new byte[48];
                AppGlobals.AddInt16ToArray(ref extra, 0, IRLinearisation.TemperatureLines);
                AppGlobals.AddInt16ToArray(ref extra, 2, IRLinearisation.LevelsPerLine);
                for (int i = 0; i <= 10; i++)
                {
                    AppGlobals.AddFloatToArray(ref extra, (4 + i * 4), IRLinearisation.ActualGas[i]);
                }
                if (!Write(850, extra))
                {
                    return false;
                }

                // One 46-byte buffer is reused for every line. All of its fields are overwritten
                // on each pass.
                extra = new byte[46];
                for (int i = 0; i <= 4; i++)
                {
                    AppGlobals.AddInt16ToArray(ref extra, 0, IRLinearisation.LinearisationLine[i].Temperature);
                    for (int j = 0; j <= 10; j++)
                    {
                        AppGlobals.AddFloatToArray(ref extra, (2 + j * 4), IRLinearisation.LinearisationLine[i].ApparentGas[j]);
                    }
                    // Each line starts 12 registers after the previous one, at 863, 875, 887, 899
                    // and 911.
                    if (!Write(863 + (i * 12), extra))
                    {
                        return false;
                    }
                }

                return true;
            }

            /// <summary>
            /// Values are cast straight from a 16-bit register, so a number other than 0 to 2 gives
            /// an unnamed value that get_Unit turns into an empty string.
            /// </summary>
            public enum Unit
            {
                PPM,
                PercentVol,
                PercentLEL,
            }
        }

        /// <summary>
        /// Ten points, matching the 102-byte device block of a count plus 10 bytes per point.
        /// </summary>
        public class TempComp
        {
            public short NumberOfPoints;
            public float[] OffsetVariation = new float[10];
            public float[] GainVariation = new float[10];
            public short[] Temperature = new short[10];
        }

        /// <summary>
        /// Ten points, matching the 82-byte device block of a count plus 8 bytes per point.
        /// </summary>
        public class Linearisation
        {
            public short NumberOfPoints;
            public float[] ApparentGas = new float[10];
            public float[] ActualGas = new float[10];
        }

        public class IRLinearisation
        {
            /// <summary>
            /// Every line is created here, so the zeroing loops in ReadFromDatabase never meet a
            /// null line.
            /// </summary>
            public IRLinearisation()
            {
                for (int i = 0; i <= 4; i++)
                {
                    LinearisationLine[i] = new IRLinearisationLine();
                }
            }

            public float LELCrossoverThreshold;
            public float VolFor100LELConversion;
            public short TemperatureLines;
            public short LevelsPerLine;
            /// <summary>
            /// Eleven gas levels and five temperature lines, matching ReadIR and WriteIR.
            /// </summary>
            public float[] ActualGas = new float[11];
            public IRLinearisationLine[] LinearisationLine = new IRLinearisationLine[5];
        }

        public class IRLinearisationLine
        {
            public short Temperature;
            public float[] ApparentGas = new float[11];
        }

        public class LanguageData : Device.LanguageData
        {
            public LanguageData() : base()
            {
            }

            public LanguageData(Device dev) : base(dev)
            {
            }

            /// <summary>
            /// Wraps another language object; Harmony's Language setter uses this form.
            /// </summary>
            public LanguageData(Device par, Device.LanguageData lang) : base(par, lang)
            {
            }

            /// <summary>
            /// Any exception from the lookup leaves Name empty. A failed register access gives an
            /// empty unique string, which is still looked up.
            /// </summary>
            public void GetLanguageName()
            {
                string uString = GetUniqueString();
                try
                {
                    // The cast assumes the database object from InitGasDB; a failed cast lands in
                    // the catch below.
                    Name = ((HarmonyDatabaseComms)Parent.GasDBComms).UniqueStringToLanguageName(uString);
                }
                catch (Exception)
                {
                    Name = "";
                }
            }

            private string GetUniqueString()
            {
                string uString = "";
                if (Parent.Type == DeviceType.GasPro)
                {
                    // Writing the ID selects a string (26 on GasPro, 16 on others). Its text is
                    // then read as 48 bytes from register 754 and used to look up the language
                    // name.
                    if (!Write(751, 26, ModbusComms.IntegerType.Int16))//Get the Unique string for the device's current language
                    {
                        return "";
                    }
                }
                else
                {
                    if (!Write(751, 16, ModbusComms.IntegerType.Int16))
                    {
                        return "";
                    }
                }
                if (!Read(754, 24))
                {
                    return "";
                }
                // 24 registers give 48 bytes. NULs are stripped and trailing white space is
                // trimmed.
                uString = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 48);
                return uString;
            }

            public override bool WriteToDevice(List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                byte[] extra = null;

                Harmony harmony = (Harmony)Parent;
                int status = 0;
                // The unlock test runs before the skip checks, so a string whose ID is 0 still
                // triggers an unlock.
                foreach (LanguageString str in Strings)
                {
                    // The device is re-unlocked every tenth string ID, so long uploads do not
                    // outlast the 30 s protect window.
                    if (str.ID % 10 == 0)
                    {
                        if (!harmony.SetProtect())
                        {
                            return false;
                        }
                    }
                    if (!(str.ID > 0))
                    {
                        continue;
                    }
                    if (string.IsNullOrWhiteSpace(str.Translation))
                    {
                        continue;
                    }
                    string val = str.Translation;
                    if (val.Length > str.MaxLength)
                    {
                        // Translations are cut to the string's own maximum length, and the buffer
                        // is always 48 bytes.
                        val = val.Substring(0, str.MaxLength);
                    }
                    extra = new byte[48];
                    AppGlobals.AddStringToArray(ref extra, 0, val);
                    // Register 751 selects the string slot, the same selector GetUniqueString
                    // uses. The status at 752 is checked before the text goes to 754.
                    if (!Write(751, str.ID, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                    if (!Read(752, 1))
                    {
                        return false;
                    }
                    status = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    // A status of 0 from the device stops the upload. The NVM save still runs
                    // afterwards.
                    if (status == 0)
                        break;
                    if (!Write(754, extra))
                    {
                        return false;
                    }
                }
                // Runs whether the loop ends or breaks on status 0, so strings already written are
                // saved.
                if (!harmony.SetProcessState(FeatureType.ForceNVMSave, 1))
                {
                    return false;
                }
                return true;
            }
        }

        /// <summary>
        /// Reading, RawReading and Peak on each ChannelBlock are stored through the base class's
        /// per-channel accessors. STWA, LTWA and Status are kept on the block itself.
        /// </summary>
        public class OperationalData : Device.OperationalData
        {
            public short IRRefRawReading { get; set; }
            public short IRTemperature { get; set; }
            public short RawTemperature { get; set; }
            public short RawPumpCurrent { get; set; }
            public short ReedSwitch { get; set; }
            public short RawChargerStatus { get; set; }
            public short RawChargerPresent { get; set; }
            public short RawBatteryVolts { get; set; }
            public short RawAverageCurrent { get; set; }

            public float BatteryPercent { get; set; }
            public short SystemState { get; set; }
            public uint Faults1 { get; set; }
            public uint Faults2 { get; set; }
            public uint Faults3 { get; set; }
            public uint Faults4 { get; set; }

            public ChannelBlock ChannelData1 { get; set; }
            public ChannelBlock ChannelData2 { get; set; }
            public ChannelBlock ChannelData3 { get; set; }
            public ChannelBlock ChannelData4 { get; set; }
            public ChannelBlock ChannelData5 { get; set; }
            public ChannelBlock ChannelData6 { get; set; }
            public ChannelBlock ChannelData7 { get; set; }
            public ChannelBlock ChannelData8 { get; set; }

            /// <summary>
            /// One-based; any index outside 1 to 8 gives null.
            /// </summary>
            public ChannelBlock get_ChannelData(int idx)
            {
                switch (idx)
                {
                    case 1: return ChannelData1;
                    case 2: return ChannelData2;
                    case 3: return ChannelData3;
                    case 4: return ChannelData4;
                    case 5: return ChannelData5;
                    case 6: return ChannelData6;
                    case 7: return ChannelData7;
                    case 8: return ChannelData8;
                }
                return null;
            }

            public float PumpCurrent { get; set; }

            public float BatteryVolts { get; set; }
            public float BatteryCurrent { get; set; }
            public short BatteryLevel { get; set; }
            public short ChargerStatus { get; set; }
            public short AssertFileID { get; set; }
            public short AssertLineNo { get; set; }
            public short AssertReason { get; set; }
            public short AllChannelsWarmed { get; set; }

            public OperationalData(Device par) : base(par)
            {
                // Eight blocks are built whatever the channel count. They are numbered 1 to 8 to
                // match the base accessors.
                ChannelData1 = new ChannelBlock(1, this);
                ChannelData2 = new ChannelBlock(2, this);
                ChannelData3 = new ChannelBlock(3, this);
                ChannelData4 = new ChannelBlock(4, this);
                ChannelData5 = new ChannelBlock(5, this);
                ChannelData6 = new ChannelBlock(6, this);
                ChannelData7 = new ChannelBlock(7, this);
                ChannelData8 = new ChannelBlock(8, this);
            }

            public override bool ReadFromDevice()
            {
                byte[] result = null;

                // 90 registers give 180 bytes; the offsets used below run up to 179.
                if (!Read(100, 90))
                {
                    return false;
                }
                // The block is kept in a local because the next Read replaces MBComms.ResultBytes.
                // All the parsing below register 100 uses this copy.
                result = MBComms.ResultBytes;

                if (!Read(74, 1))
                {
                    return false;
                }
                short flags = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                // SystemState is the first word of the block.
                SystemState = (short)AppGlobals.UInt16FromBytes(result, 0);

                // GasPro below version 18 returns its fault bits inside the block at register 100.
                // They are reshaped once the raw readings have been read. Every other device reads
                // four fault words from register 153 instead.
                if (Parent.Type == DeviceType.GasPro && Parent.VersionValue < 18)
                {
                    //GP has its positive safety bits in 2 uint32
                    Faults1 = AppGlobals.UInt32FromBytes(result, 2);
                    Faults2 = AppGlobals.UInt32FromBytes(result, 6);
                }

                // Each channel block takes 18 bytes: reading, STWA, LTWA, peak and a 16-bit
                // status. So channel n starts at 10 + 18 × (n − 1); channel 8 starts at 136.
                ChannelData1.Init(result, 10);
                ChannelData2.Init(result, 28);
                ChannelData3.Init(result, 46);
                ChannelData4.Init(result, 64);
                ChannelData5.Init(result, 82);
                ChannelData6.Init(result, 100);
                ChannelData7.Init(result, 118);
                ChannelData8.Init(result, 136);
                // The values after the eight channel blocks start at byte 154.
                PumpCurrent = AppGlobals.FloatFromBytes(result, 154);
                BatteryVolts = AppGlobals.FloatFromBytes(result, 158);
                BatteryCurrent = AppGlobals.FloatFromBytes(result, 162);
                BatteryLevel = AppGlobals.Int16FromBytes(result, 166);
                ChargerStatus = AppGlobals.Int16FromBytes(result, 168);
                // Temperature is a base-class property, filled from byte 170 of the same block.
                Temperature = AppGlobals.Int16FromBytes(result, 170);
                AssertFileID = AppGlobals.Int16FromBytes(result, 172);
                AssertLineNo = AppGlobals.Int16FromBytes(result, 174);
                AssertReason = AppGlobals.Int16FromBytes(result, 176);
                AllChannelsWarmed = AppGlobals.Int16FromBytes(result, 178);

                if (!Read(1121, 2))
                {
                    return false;
                }

                BatteryPercent = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                // 17 registers give 34 bytes: eight raw channel readings, then nine raw words.
                if (!Read(50, 17))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                ChannelData1.RawReading = AppGlobals.Int16FromBytes(result, 0);
                ChannelData2.RawReading = AppGlobals.Int16FromBytes(result, 2);
                ChannelData3.RawReading = AppGlobals.Int16FromBytes(result, 4);
                ChannelData4.RawReading = AppGlobals.Int16FromBytes(result, 6);
                ChannelData5.RawReading = AppGlobals.Int16FromBytes(result, 8);
                ChannelData6.RawReading = AppGlobals.Int16FromBytes(result, 10);
                ChannelData7.RawReading = AppGlobals.Int16FromBytes(result, 12);
                ChannelData8.RawReading = AppGlobals.Int16FromBytes(result, 14);
                // IRRefRawReading follows the eight channel readings at byte 16.
                IRRefRawReading = AppGlobals.Int16FromBytes(result, 16);
                IRTemperature = AppGlobals.Int16FromBytes(result, 18);
                RawTemperature = AppGlobals.Int16FromBytes(result, 20);
                RawPumpCurrent = AppGlobals.Int16FromBytes(result, 22);
                ReedSwitch = AppGlobals.Int16FromBytes(result, 24);
                RawChargerStatus = AppGlobals.Int16FromBytes(result, 26);
                RawChargerPresent = AppGlobals.Int16FromBytes(result, 28);
                RawBatteryVolts = AppGlobals.Int16FromBytes(result, 30);
                RawAverageCurrent = AppGlobals.Int16FromBytes(result, 32);

                if (Parent.Type == DeviceType.GasPro && Parent.VersionValue < 18)
                {
                    //Resume on GP only, already handled on T4
                    //Combine 2 sets to make 3, reversing bits rather than part-reversing
                    uint shiftedFaults2 = (Faults2 >> 1);
                    // Bits 0 to 21 of the reversed Faults2 become bits 10 to 31 of Faults2, and
                    // bits 22 to 31 become bits 0 to 9 of Faults3. For example, a raw Faults2 with
                    // only bit 1 set shifts to 1, reverses to 0x80000000, and ends as Faults2 0
                    // and Faults3 0x200. A raw Faults1 with bit 1 set becomes 0x80000000.
                    Faults1 = ReverseUint32((Faults1 >> 1));
                    Faults2 = (ReverseUint32(shiftedFaults2)) << 10;
                    Faults3 = ReverseUint32(shiftedFaults2) >> 22;
                    Faults4 = 0;
                }
                else
                {
                    // Sixteen bytes from register 153 hold the four fault words. GetBatteryParams
                    // reads the same block for its T4 cycle count.
                    if (!Read(153, 8))
                    {
                        return false;
                    }
                    result = MBComms.ResultBytes;
                    Faults1 = AppGlobals.UInt32FromBytes(result, 0);
                    Faults2 = AppGlobals.UInt32FromBytes(result, 4);
                    Faults3 = AppGlobals.UInt32FromBytes(result, 8);
                    Faults4 = AppGlobals.UInt32FromBytes(result, 12);
                }

                return true;
            }

            private uint ReverseUint32(uint source)
            {
                // Reverses all 32 bits by padding the binary text to 32 digits and reading it
                // backwards, so bit 0 becomes bit 31. For example, 1 becomes 0x80000000.
                string workInProgress = Convert.ToString(source, 2).PadLeft(32, '0');
                string destination = "";
                foreach (char c in workInProgress) destination = c + destination;
                return Convert.ToUInt32(destination, 2);
            }

            public class ChannelBlock
            {
                public int ChannelIndex { get; set; }
                public float STWA { get; set; } = 0;
                public float LTWA { get; set; } = 0;
                public float Reading
                {
                    get { return Parent.get_Value(ChannelIndex); }
                    set { Parent.set_Value(ChannelIndex, value); }
                }
                public short RawReading
                {
                    get { return Parent.get_RawGas(ChannelIndex); }
                    set { Parent.set_RawGas(ChannelIndex, value); }
                }
                public float Peak
                {
                    get { return Parent.get_MaxValue(ChannelIndex); }
                    set { Parent.set_MaxValue(ChannelIndex, value); }
                }
                public short Status { get; set; } = 0;
                public Harmony.OperationalData Parent { get; set; }

                public ChannelBlock(int idx, OperationalData par)
                {
                    ChannelIndex = idx;
                    Parent = par;
                }

                public void Init(byte[] bytes, int StartIndex)
                {
                    // The reading and peak go into the parent's per-channel storage rather than
                    // onto the block.
                    Reading = AppGlobals.FloatFromBytes(bytes, StartIndex);
                    STWA = AppGlobals.FloatFromBytes(bytes, (StartIndex + 4));
                    LTWA = AppGlobals.FloatFromBytes(bytes, (StartIndex + 8));
                    Peak = AppGlobals.FloatFromBytes(bytes, (StartIndex + 12));
                    Status = AppGlobals.Int16FromBytes(bytes, (StartIndex + 16));
                }
            }
        }

        /// <summary>
        /// Holds the parsed logs, the raw 36-byte entries they came from, and pending database rows
        /// grouped into one batch per closed section.
        /// </summary>
        public class LoggingData : DeviceDataObject
        {
            /// <summary>
            /// Key of the Logs row that pending raw rows are stored under. CreateNewLogEntry and
            /// FlushLogs replace it.
            /// </summary>
            public int DBKey { get; set; }

            public List<byte[]> RawEvents = new List<byte[]>();
            public List<byte[]> RawData = new List<byte[]>();
            public HarmonyLog DataLogs = new HarmonyLog();
            public HarmonyLog EventLogs = new HarmonyLog();

            /// <summary>
            /// The parsing targets: WorkingList is DataLogs or EventLogs itself, and WorkingSection
            /// is the section that entries are added to.
            /// </summary>
            private HarmonyLogSection WorkingSection = null;
            private HarmonyLog WorkingList = null;

            /// <summary>
            /// PendingWritesList holds one batch per section closed while a worker is present.
            /// PendingWrites is the batch being filled, so AddRawLog and SetRawLogTime write into
            /// its last row.
            /// </summary>
            private List<List<List<DatabaseComms.ReadWriteObject>>> PendingWritesList = new List<List<List<DatabaseComms.ReadWriteObject>>>();
            private List<List<DatabaseComms.ReadWriteObject>> PendingWrites = null;

            public LoggingData(Device par) : base(par)
            {
            }

            private int GetLogAddress(LOG_TYPE type, bool bLogs = false)
            {
                int retVal = 0;
                switch (type)
                {
                    case LOG_TYPE.DATALOG:
                        if (bLogs)
                        {
                            // Each log type has two registers: a control register (950 or 951) and
                            // a data window (999 or 1009). Any other type gives 0.
                            retVal = 999;
                        }
                        else
                        {
                            retVal = 950;
                        }
                        break;

                    case LOG_TYPE.EVENTLOG:
                        if (bLogs)
                        {
                            retVal = 1009;
                        }
                        else
                        {
                            retVal = 951;
                        }
                        break;
                }

                return retVal;
            }

            private HarmonyLog GetLogList(LOG_TYPE type, bool bClear = false)
            {
                HarmonyLog retVal = null;
                switch (type)
                {
                    case LOG_TYPE.DATALOG:
                        // The returned object is the live DataLogs or EventLogs, not a copy, so
                        // clearing it also clears what callers may already hold.
                        retVal = DataLogs;
                        if (bClear)
                        {
                            RawData.Clear();
                        }
                        break;

                    case LOG_TYPE.EVENTLOG:
                        retVal = EventLogs;
                        if (bClear)
                        {
                            RawEvents.Clear();
                        }
                        break;
                }
                // retVal is null for an unrecognised type, so clearing it would throw.
                if (bClear)
                {
                    retVal.Clear();
                }
                return retVal;
            }

            public bool ClearLog(LOG_TYPE type)
            {
                short result = 0;
                // An unknown log type gives address 0, which is then written and polled.
                int LogAddress = GetLogAddress(type);

                // Writing 2 starts the clear; the loop below waits for the register to read 0.
                if (!Write(LogAddress, 2, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                // This loop polls every 500 ms until the device reports 0. It has no retry limit,
                // so it returns only when the clear finishes or a read fails.
                do
                {
                    System.Threading.Thread.Sleep(500);
                    if (!Read(LogAddress, 1))
                    {
                        return false;
                    }
                    result = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                } while (result != 0);

                return true;
            }

            private bool CreateNewLogEntry(LOG_TYPE type)
            {
                bool bRetVal = false;
                var extra = new List<DatabaseComms.ReadWriteObject>();

                // The new Logs row records the device type, serial, retrieval time in seconds and
                // log type.
                extra.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(Parent.Type), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                extra.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", Parent.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
                extra.Add(new DatabaseComms.ReadWriteObject("DeviceUnit", "", DatabaseComms.ReadWriteObject.FieldType.StringType));
                extra.Add(new DatabaseComms.ReadWriteObject("RetrieveTime", AppGlobals.CalcSecs(System.DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                extra.Add(new DatabaseComms.ReadWriteObject("[Type]", Convert.ToInt32(type), DatabaseComms.ReadWriteObject.FieldType.NumberType));

                string key = DBKey.ToString();
                // WriteValuesToTable inserts the row and hands the new ID back through key, which
                // becomes DBKey.
                DBComms.WriteValuesToTable("Logs", extra, ref key, true, "ID");
                DBKey = Convert.ToInt32(key);

                return bRetVal;
            }

            public bool PerformRead(LOG_TYPE type, System.ComponentModel.BackgroundWorker bgw = null, bool saveToDB = true)
            {
                int completionTime = 0;
                int retryCount = 0;
                int LogAddress = GetLogAddress(type);
                int DataAddress = GetLogAddress(type, true);
                bool logRetVal = false;

                // clears all logs in memory
                WorkingList = GetLogList(type, true);
                // GetLogList has just rebuilt the log with one empty section, so Sections[0]
                // exists.
                WorkingSection = WorkingList.Sections[0];
                PendingWritesList.Clear();
                // A fresh first batch collects raw rows until a section closes.
                PendingWrites = new List<List<DatabaseComms.ReadWriteObject>>();
                PendingWritesList.Add(PendingWrites);


                // Writing 1 to the log control register starts the upload. ClearLog writes 2 to
                // the same register.
                if (!Write(LogAddress, 1, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                bool finished = false;
                while (true)
                {
                    // A cancellation seen here returns false with nothing stored.
                    if (bgw != null && bgw.CancellationPending)
                    {
                        return false;
                    }

                    byte[] bytes = null;
                    // This flag is set only around the log read and cleared straight after, so
                    // other Modbus reads are not affected by it.
                    MBComms.GasProLogging = (Parent.Type == DeviceType.GasPro);
                    var result = Read(DataAddress, 91);
                    MBComms.GasProLogging = false;

                    if (!result)
                    {
                        // Communications failed.
                        return false;
                    }

                    // GasPro log reads return the 180 log bytes from offset 0. Other devices carry
                    // 2 leading bytes that are skipped. Either way, five 36-byte entries are
                    // parsed per read.
                    if (Parent.Type == DeviceType.GasPro)
                    {
                        bytes = AppGlobals.CropArray(MBComms.ResultBytes, 0, 180);
                    }
                    else
                    {
                        bytes = AppGlobals.CropArray(MBComms.ResultBytes, 2, 180);
                    }

                    // Report progress to UI.
                    completionTime += 5;
                    retryCount++;
                    // completionTime grows by 5 per block of five entries and is reported every
                    // eleventh block, so the worker sees 55, 110 and so on.
                    if (retryCount > 10)
                    {
                        retryCount = 0;

                        bgw?.ReportProgress(completionTime);
                    }

                    //We have a full set of log data in the buffer
                    //Now parse it into the log entry Structure

                    int ix = 0;
                    byte[] lEntryBytes;
                    // Parsing stops in the middle of a block once an end-of-log entry is seen. Any
                    // entries after it in the same block are ignored.
                    while (ix <= 4 && !finished)
                    {
                        // Isolate this log entry and add it to the list
                        lEntryBytes = AppGlobals.CropArray(bytes, ix * 36, 36);

                        // Each raw entry is queued for the database before it is interpreted.
                        // Interpreting may attach a time to this row or start a new pending batch.
                        AddRawLog(lEntryBytes);

                        // Send the data to the parsing function
                        switch (type)
                        {
                            case LOG_TYPE.DATALOG:
                                // RawData keeps the 36-byte entry so the log can be parsed again
                                // later through ParseRawLogs.
                                RawData.Add(lEntryBytes);
                                if (InterpretDataLog(lEntryBytes, bgw))
                                {
                                    finished = true;
                                }
                                break;

                            case LOG_TYPE.EVENTLOG:
                                RawEvents.Add(lEntryBytes);
                                if (InterpretEventLog(lEntryBytes, bgw))
                                {
                                    finished = true;
                                }
                                break;
                        }
                        ix += 1;
                    }

                    if (finished)
                    {
                        break;
                    }

                    // A cancellation seen after a block leaves the loop normally, so the entries
                    // read so far are still flushed when saveToDB is set.
                    if (bgw != null && bgw.CancellationPending)
                    {
                        break;
                    }
                }

                if (saveToDB)
                {
                    // Without saveToDB the pending rows stay queued until the next PerformRead
                    // clears them.
                    logRetVal = FlushLogs(type);
                }
                else
                {
                    logRetVal = true;
                }
                return logRetVal;

            }

            private void AddRawLog(byte[] bytes)
            {
                // Each byte becomes its decimal value, joined by commas. FlushLogs recognises data
                // rows by the leading "1,".
                string strData = string.Join(",", bytes);
                var extra = new List<DatabaseComms.ReadWriteObject>();

                // Column order matters: FlushLogs reads LogKey at 0, Raw at 1 and the optional
                // time at 2. The LogKey here is provisional and is replaced when the batch is
                // stored.
                extra.Add(new DatabaseComms.ReadWriteObject("LogKey", DBKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));
                extra.Add(new DatabaseComms.ReadWriteObject("Raw", strData, DatabaseComms.ReadWriteObject.FieldType.StringType));
                PendingWrites.Add(extra);
            }

            private void SetRawLogTime(DateTime dt)
            {
                SetRawLogTime(Convert.ToUInt32(AppGlobals.CalcSecs(dt)));
            }

            private void SetRawLogTime(uint secs)
            {
                // The time is attached to the most recently queued raw row, so it must be called
                // after AddRawLog for that entry.
                PendingWrites.Last().Add(new DatabaseComms.ReadWriteObject("[Time]", secs, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            }

            public HarmonyLog ParseRawLogs(LOG_TYPE type, List<byte[]> logs)
            {
                // Rebuilds a log from stored raw entries with no worker, so no database rows or
                // raw-row times are touched. Parsing stops at the first end-of-log entry.
                WorkingList = GetLogList(type, true);
                WorkingSection = WorkingList.Sections[0];

                switch (type)
                {
                    case LOG_TYPE.EVENTLOG:
                        foreach (byte[] bytes in logs)
                        {
                            if (InterpretEventLog(bytes))
                            {
                                break;
                            }
                        }
                        break;
                    case LOG_TYPE.DATALOG:
                        foreach (byte[] bytes in logs)
                        {
                            if (InterpretDataLog(bytes))
                            {
                                break;
                            }
                        }
                        break;
                }

                return WorkingList;
            }

            /// <summary>
            /// Parses one data log entry. Returns true when the end of the log is reached.
            /// </summary>
            private bool InterpretDataLog(byte[] bytes, System.ComponentModel.BackgroundWorker bgw = null)
            {
                var item = new RawDataLogItem(bytes);
                switch (item.Type)
                {
                    case (int)GAS_LOG.HEADER1:
                        // Interval and start time go on the current subsection, so each header
                        // pair starts a subsection with its own timing.
                        WorkingSection.CurrentSubSection.Interval = (ushort)item.Interval;
                        WorkingSection.CurrentSubSection.RawStartTime = item.Time;
                        if (bgw != null)
                        {
                            // A header time of 0 is stored as 1. FlushLogs treats only a time
                            // above 0 as the first log time.
                            SetRawLogTime(Convert.ToUInt32(item.Time > 0 ? item.Time : 1));
                        }
                        for (int i = 0; i <= 4; i++)
                        {
                            // Header 1 fills names and units for channels 0 to 4; header 2 fills 5
                            // to 7 of the same subsection.
                            WorkingSection.CurrentSubSection.Name[i] = item.get_Name(i);
                            WorkingSection.CurrentSubSection.Unit[i] = Convert.ToUInt16(item.get_Unit(i));
                        }
                        break;

                    case (int)GAS_LOG.HEADER2:
                        for (int i = 5; i <= 7; i++)
                        {
                            WorkingSection.CurrentSubSection.Name[i] = item.get_Name2(i);
                            WorkingSection.CurrentSubSection.Unit[i] = Convert.ToUInt16(item.get_Unit2(i));
                        }
                        // Header2 completes a header pair. Data that follows goes into a new
                        // subsection, so each subsection has one name and unit set.
                        WorkingSection.NewSubSection();
                        break;

                    case (int)GAS_LOG.DATA:
                        // Data entries carry values only; TimeStamp is left at its default.
                        var dataItem = (HarmonyDataLogItem)WorkingSection.AddLog(LOG_TYPE.DATALOG);
                        dataItem.Type = HarmonyDataLogItem.LogItemType.DataEntry;
                        for (int i = 0; i <= 7; i++)
                        {
                            dataItem.Value[i] = item.get_Value(i);
                        }
                        break;

                    case (int)GAS_LOG.THRESHOLD:
                        var thresholdItem = (HarmonyDataLogItem)WorkingSection.AddLog(LOG_TYPE.DATALOG);
                        // A ThresholdType of 1 opens a threshold period; any other value closes
                        // one.
                        if (item.ThresholdType == 1)
                        {
                            thresholdItem.Type = HarmonyDataLogItem.LogItemType.ThresholdOpen;
                        }
                        else
                        {
                            thresholdItem.Type = HarmonyDataLogItem.LogItemType.ThresholdClose;
                        }
                        // Threshold entries carry their own time at bytes 2 to 5.
                        thresholdItem.TimeStamp = AppGlobals.CalcDate((object)item.Time);
                        for (int i = 0; i <= 7; i++)
                        {
                            // Threshold rows carry no readings, so NaN marks every value as
                            // absent.
                            thresholdItem.Value[i] = float.NaN;
                        }
                        break;

                    case (int)GAS_LOG.FOOTER:
                        // The footer's close time drives the start-time check in CloseSection.
                        CloseSection(AppGlobals.CalcDate((object)item.FooterCloseTime), bgw);
                        break;

                    case (int)GAS_LOG.GPS:
                        break;

                    case (int)GAS_LOG.BUSY:
                        // A busy entry only pauses for 100 ms; parsing then moves on to the next
                        // entry.
                        System.Threading.Thread.Sleep(100);
                        break;

                    case (int)GAS_LOG.EOL:
                        // On GasPro an end-of-log closes the open section using the current time
                        // as its close time. Other devices leave the last section unclosed.
                        if (Parent.Type == DeviceType.GasPro)
                        {
                            CloseSection(DateTime.Now, bgw);
                        }
                        return true;
                }

                return false;
            }

            /// <summary>
            /// Corrects the start time of the working section from its close time and starts a new section.
            /// </summary>
            private void CloseSection(DateTime closeTime, System.ComponentModel.BackgroundWorker bgw)
            {
                // The interval comes from the first subsection, even when later subsections have
                // their own.
                int interval = WorkingSection.FirstSubSection.Interval;
                // The start is worked back from the close time. For example, an interval of 60 s
                // with 10 items closed at 12:10:00 gives 12:00:00. The stored start is replaced
                // only if it is more than one interval away from that value.
                DateTime startTime = closeTime.AddSeconds(interval * WorkingSection.ItemCount * -1);
                if (WorkingSection.Time < startTime.AddSeconds(-interval) || WorkingSection.Time > startTime.AddSeconds(interval))
                {
                    WorkingSection.FirstSubSection.RawStartTime = AppGlobals.CalcSecs(startTime);
                }

                // With a worker present, every closed section gets its own pending write batch.
                // FlushLogs then stores or skips each section separately.
                if (bgw != null)
                {
                    bgw.ReportProgress(0, WorkingSection);
                    PendingWrites = new List<List<DatabaseComms.ReadWriteObject>>();
                    PendingWritesList.Add(PendingWrites);
                }

                // A new section is started with or without a worker, so parsing continues into it.
                WorkingSection = WorkingList.AddSection();
            }

            /// <summary>
            /// Parses one event log entry. Returns true when the end of the log is reached.
            /// </summary>
            private bool InterpretEventLog(byte[] bytes, System.ComponentModel.BackgroundWorker bgw = null)
            {
                var item = new RawEventLogItem(bytes);
                // Only DATA and EOL entries are handled; header, footer and busy entries are
                // skipped.
                switch (item.Type)
                {
                    case (int)EVENT_LOG.DATA:
                        // A power-up or an events-cleared entry starts a new section, so each
                        // section covers one run.
                        if (item.EventID == EVENT_TYPE.POWERUP || item.EventID == EVENT_TYPE.EVENTCLEARED)
                        {
                            // A new section replaces the working one only for these two events;
                            // every other event joins the current section.
                            WorkingSection = WorkingList.AddSection();
                        }

                        var logItem = (HarmonyEventLogItem)WorkingSection.AddLog(LOG_TYPE.EVENTLOG);
                        logItem.RawTime = item.Time;
                        logItem.EventID = item.EventID;
                        logItem.Channel = (HarmonyEventLogItem.CHANNEL_TYPE)item.Channel;
                        logItem.FloatData = item.FloatData;
                        logItem.StringData = item.StringData;
                        logItem.IntData = item.IntData;
                        logItem.Bytes = item.RawBytes;

                        if (bgw != null)
                        {
                            // The time is attached to the raw row that PerformRead queued for this
                            // same entry just before.
                            SetRawLogTime(logItem.Time);
                            bgw.ReportProgress(0, logItem);
                        }
                        break;

                    case (int)EVENT_LOG.EOL:
                        return true;
                }

                return false;
            }

            private bool FlushLogs(LOG_TYPE type)
            {
                // The list holds the first batch plus one per section closed with a worker. The
                // last batch may hold no data rows and is then skipped.
                foreach (var writes in PendingWritesList)
                {
                    var allRaw = new StringBuilder();
                    uint firstLog = uint.MaxValue;
                    bool hasData = false;

                    // Only store sections that hold at least one data entry
                    foreach (var row in writes)
                    {
                        // Raw rows are comma-joined bytes, and a leading "1," means type byte 1.
                        // That is a data entry in the gas log enum and a data entry in the event
                        // log enum. A batch with none of these is not stored.
                        if (Convert.ToString(row[1].Value).StartsWith("1,", StringComparison.Ordinal))
                        {
                            hasData = true;
                            break;
                        }
                    }
                    if (!hasData)
                    {
                        continue;
                    }

                    foreach (var row in writes)
                    {
                        // Rows with a time have a third column added by SetRawLogTime. The first
                        // time above 0 becomes the batch's FirstLog. If no row has one, FirstLog
                        // stays uint.MaxValue.
                        if (row.Count > 2 && Convert.ToInt32(row[2].Value) > 0 && firstLog == uint.MaxValue)
                        {
                            // The time comes from the third column that SetRawLogTime appended.
                            firstLog = Convert.ToUInt32(row[2].Value);
                            break;
                        }
                    }

                    // A batch already in the database is skipped, matched on device, serial, first
                    // time, type and row count. This stops repeat downloads from duplicating logs.
                    if (DBComms.LogsExist(Parent.Type, Parent.Serial, firstLog, Convert.ToInt32(type), writes.Count))
                    {
                        continue;
                    }

                    // CreateNewLogEntry inserts a Logs row and updates DBKey. Every row in the
                    // batch is then re-keyed to it.
                    CreateNewLogEntry(type);
                    foreach (var row in writes)
                    {
                        row[0].Value = DBKey;
                        allRaw.Append(row[1].Value);
                    }
                    // All rows of the batch go to LogData in one call, each keyed to the new Logs
                    // row.
                    DBComms.WriteMultiValuesToTable("LogData", writes);

                    // The CRC covers the concatenated raw text of the batch. It is stored with
                    // FirstLog on the same Logs row.
                    byte[] rawBytes = Encoding.ASCII.GetBytes(allRaw.ToString());
                    var verify = new List<DatabaseComms.ReadWriteObject>();
                    verify.Add(new DatabaseComms.ReadWriteObject("Verify", AppGlobals.GetCRC(rawBytes), DatabaseComms.ReadWriteObject.FieldType.NumberType));
                    verify.Add(new DatabaseComms.ReadWriteObject("FirstLog", firstLog, DatabaseComms.ReadWriteObject.FieldType.NumberType));

                    string key = DBKey.ToString();
                    // Updates the row just inserted, since insert is false and key holds its ID.
                    DBComms.WriteValuesToTable("Logs", verify, ref key, false, "ID");
                    DBKey = Convert.ToInt32(key);
                }

                return true;
            }

            /// <summary>
            /// Exception - thrown when the log type is incorrect.
            /// </summary>
            public class UnexpectedLogTypeException : Exception
            {
                public UnexpectedLogTypeException() : base()
                {
                }
            }

            #region Structural types
            /// <summary>
            /// RawLogItem.
            /// </summary>
            private class RawLogItem
            {
                /// <summary>
                /// RawBytes. 
                /// </summary>
                public byte[] RawBytes;

                /// <summary>
                /// Log Type.
                /// </summary>
                public int Type
                {
                    // Byte 0 of every entry is its type, compared with GAS_LOG or EVENT_LOG
                    // values.
                    get { return RawBytes[0]; }
                }
            }

            /// <summary>
            /// RawDataLogItem.
            /// </summary>
            private class RawDataLogItem : RawLogItem
            {
                public RawDataLogItem(byte[] bytes)
                {
                    RawBytes = bytes;
                }

                /// <summary>
                /// Byte 1; only threshold entries use it.
                /// </summary>
                public short ThresholdType
                {
                    get { return RawBytes[1]; }
                }

                public int Time
                {
                    get
                    {
                        // CropArray reverses bytes 2 to 5 and Int32FromBytes reverses them back,
                        // so the value is read least significant byte first. For example, bytes 10
                        // 0E 00 00 give 3600.
                        byte[] timeBytes = AppGlobals.CropArray(RawBytes, 2, 4, true);
                        return AppGlobals.Int32FromBytes(timeBytes, 0, true);
                    }
                }

                public int FooterCloseTime
                {
                    get
                    {
                        // The same double reversal, applied to bytes 6 to 9.
                        byte[] timeBytes = AppGlobals.CropArray(RawBytes, 6, 4, true);
                        return AppGlobals.Int32FromBytes(timeBytes, 0, true);
                    }
                }

                /// <summary>
                /// The interval overlaps the first two bytes of FooterCloseTime (byte 6). Which one
                /// applies depends on whether the entry is a header or a footer.
                /// </summary>
                public short Interval
                {
                    get
                    {
                        // Bytes 6 and 7 are read least significant first through the same double
                        // reversal. For example, 3C 00 gives 60, which CloseSection uses as
                        // seconds.
                        byte[] timeBytes = AppGlobals.CropArray(RawBytes, 6, 2, true);
                        return AppGlobals.Int16FromBytes(timeBytes, 0);
                    }
                }

                public string get_Name(int idx)
                {
                    // Header1 holds five channel slots of 5 bytes each, starting at byte 8: one
                    // unit byte followed by a 4-character name. Slot 2, for example, has its unit
                    // at byte 18 and its name at bytes 19 to 22. NULs and padding are removed.
                    return AppGlobals.StringFromBytes(RawBytes, (9 + (idx * 5)), 4, true).Trim().Replace(Convert.ToChar(0).ToString(), "");
                }

                public int get_Unit(int idx)
                {
                    // The unit byte leads each slot. For example, idx 0 reads byte 8 and idx 4
                    // reads byte 28.
                    return RawBytes[8 + (idx * 5)];
                }

                public string get_Name2(int idx)
                {
                    // Header2 holds channels 5 to 7 with the same 5-byte layout, starting at byte
                    // 1. So channel 6 has its unit at byte 6 and its name at bytes 7 to 10.
                    idx -= 5;
                    return AppGlobals.StringFromBytes(RawBytes, (2 + (idx * 5)), 4, true).Trim().Replace(Convert.ToChar(0).ToString(), "");
                }

                public int get_Unit2(int idx)
                {
                    idx -= 5;
                    // idx runs from 5 to 7; idx 5 reads byte 1 and idx 7 reads byte 11.
                    return RawBytes[1 + (idx * 5)];
                }

                public float get_Value(int idx)
                {
                    // Data entries hold eight 4-byte floats from byte 4. Channel i is at 4 + 4i,
                    // so channel 7 ends at byte 35, the last byte of the 36-byte entry.
                    byte[] valBytes = AppGlobals.CropArray(RawBytes, 4 + (idx * 4), 4, true);
                    // CropArray and FloatFromBytes each reverse the four bytes, so the float is
                    // read least significant byte first.
                    return AppGlobals.FloatFromBytes(valBytes, 0);
                }
            }

            /// <summary>
            /// RawEventLogItem.
            /// </summary>
            private class RawEventLogItem : RawLogItem
            {
                public RawEventLogItem(byte[] bytes)
                {
                    RawBytes = bytes;
                }

                public int Time
                {
                    get
                    {
                        // The event time is stored most significant byte first in bytes 2 to 5.
                        // The bytes are reversed here before conversion.
                        byte[] timeBytes = new byte[4];
                        timeBytes[0] = RawBytes[5];
                        timeBytes[1] = RawBytes[4];
                        timeBytes[2] = RawBytes[3];
                        timeBytes[3] = RawBytes[2];
                        return AppGlobals.Int32FromBytes(timeBytes, 0, true);
                    }
                }

                public EVENT_TYPE EventID
                {
                    // Byte 6 is cast straight to EVENT_TYPE, so values past RESUMESHIFT give
                    // unnamed members.
                    get { return (EVENT_TYPE)RawBytes[6]; }
                }

                public byte Channel
                {
                    // Byte 7. HarmonyEventLogItem casts it to CHANNEL_TYPE, where 10 means the
                    // device itself.
                    get { return RawBytes[7]; }
                }

                public float FloatData
                {
                    get
                    {
                        // The float payload swaps the bytes within each 16-bit half: bytes 8/9 and
                        // 10/11 change places.
                        byte[] floatBytes = new byte[4];
                        floatBytes[1] = RawBytes[8];
                        floatBytes[0] = RawBytes[9];
                        floatBytes[3] = RawBytes[10];
                        floatBytes[2] = RawBytes[11];
                        return AppGlobals.FloatFromBytes(floatBytes, 0);
                    }
                }

                /// <summary>
                /// StringData, FloatData and IntData all read the same bytes starting at 8. Which
                /// one is meaningful depends on EventID.
                /// </summary>
                public string StringData
                {
                    get { return AppGlobals.StringFromBytes(RawBytes, 8, 4, true); }
                }

                public short IntData
                {
                    get
                    {
                        // Byte 8 becomes the low byte after the reversal in Int16FromBytes. For
                        // example, bytes 2C 01 give 300.
                        byte[] intBytes = new byte[2];
                        intBytes[1] = RawBytes[8];
                        intBytes[0] = RawBytes[9];
                        return AppGlobals.Int16FromBytes(intBytes, 0);
                    }
                }
            }
            #endregion

            /// <summary>
            /// Log structures.
            /// These basically store the log file, grouped by similar reading formats.
            /// </summary>

            #region Logging structures
            public class HarmonyLog
            {
                /// <summary>
                /// Holds at least one section from construction and after Clear, so Sections[0]
                /// exists after either.
                /// </summary>
                public List<HarmonyLogSection> Sections = new List<HarmonyLogSection>();

                public HarmonyLog()
                {
                    Sections.Add(new HarmonyLogSection());
                }

                public void Clear()
                {
                    Sections.Clear();
                    Sections.Add(new HarmonyLogSection());
                }

                public HarmonyLogSection AddSection()
                {
                    HarmonyLogSection sect = new HarmonyLogSection();
                    Sections.Add(sect);
                    return sect;
                }
            }

            public class HarmonyLogSection
            {
                /// <summary>
                /// Starts with one subsection, so FirstSubSection and CurrentSubSection both have
                /// an item to return.
                /// </summary>
                public List<HarmonyLogSubSection> SubSections = new List<HarmonyLogSubSection>();

                public HarmonyLogSection()
                {
                    NewSubSection();
                }

                public void NewSubSection()
                {
                    SubSections.Add(new HarmonyLogSubSection());
                }

                public DateTime Time
                {
                    // The start time, in seconds since 1970, comes from the first subsection only.
                    get { return AppGlobals.CalcDate(FirstSubSection.RawStartTime); }
                }

                public int ItemCount
                {
                    // Counts items across every subsection. CloseSection multiplies this count by
                    // the interval to work back the start time.
                    get
                    {
                        int retVal = 0;
                        foreach (HarmonyLogSubSection hsub in SubSections)
                        {
                            retVal += hsub.Items.Count;
                        }
                        return retVal;
                    }
                }

                public HarmonyLogSubSection FirstSubSection
                {
                    get { return SubSections.First(); }
                }

                public HarmonyLogSubSection CurrentSubSection
                {
                    get { return SubSections.Last(); }
                }

                public HarmonyLogItem AddLog(LOG_TYPE type)
                {
                    // An unrecognised type adds a null item to the current subsection and returns
                    // null.
                    HarmonyLogItem retVal = null;
                    switch (type)
                    {
                        case LOG_TYPE.DATALOG:
                            retVal = new HarmonyDataLogItem(this);
                            break;
                        case LOG_TYPE.EVENTLOG:
                            retVal = new HarmonyEventLogItem(this);
                            break;
                    }
                    CurrentSubSection.Items.Add(retVal);
                    return retVal;
                }
            }

            public class HarmonyLogSubSection
            {
                /// <summary>
                /// Seconds since 1970 from the header, possibly replaced by CloseSection.
                /// </summary>
                public int RawStartTime = 0;
                public ushort Interval = 0;

                public string[] Name = new string[8];
                public ushort[] Unit = new ushort[8];

                public List<HarmonyLogItem> Items = new List<HarmonyLogItem>();
            }

            public class HarmonyLogItem
            {
                public HarmonyLogSection Section;
            }
            #endregion

            #region Logging item structures
            public class HarmonyDataLogItem : HarmonyLogItem
            {
                public enum LogItemType
                {
                    DataEntry,
                    ThresholdOpen,
                    ThresholdClose,
                }

                public LogItemType Type;
                public DateTime TimeStamp;
                /// <summary>
                /// Eight values, one per channel. Threshold items hold NaN in every slot.
                /// </summary>
                public float[] Value = new float[8];

                public HarmonyDataLogItem(HarmonyLogSection sect)
                {
                    Section = sect;
                }
            }

            public class HarmonyEventLogItem : HarmonyLogItem
            {
                /// <summary>
                /// Channel byte values 0 to 4 name channels; 10 marks the device.
                /// </summary>
                public enum CHANNEL_TYPE
                {
                    CHANNEL_ONE = 0,
                    CHANNEL_TWO,
                    CHANNEL_THREE,
                    CHANNEL_FOUR,
                    CHANNEL_FIVE,
                    DEVICE = 10
                }

                public HarmonyEventLogItem(HarmonyLogSection sect)
                {
                    Section = sect;
                }

                public int RawTime { get; set; }

                public DateTime Time
                {
                    // Converts the raw seconds each time it is read.
                    get { return AppGlobals.CalcDate(this.RawTime); }
                }

                /// <summary>
                /// Id.
                /// </summary>
                public EVENT_TYPE EventID { get; set; }
                public CHANNEL_TYPE Channel { get; set; }
                public float FloatData { get; set; }
                public string StringData { get; set; }
                public short IntData { get; set; }
                public byte[] Bytes { get; set; }

                public string Raw
                {
                    // Uses the same comma-joined form that AddRawLog stores in the database.
                    get { return string.Join(",", Bytes); }
                }
            }
            #endregion
        }

        public class ConfigurationData : Device.ConfigurationData
        {
            /// <summary>
            /// Raised once per row while GetSplash reads an image from the device.
            /// </summary>
            public event EventHandler<ImageUpdatedEventArgs> ImageUpdated;

            public string LanguageName { get; set; }
            public float GlobalBumpUpperLimit { get; set; }
            public Harmony.PositiveSafety PositiveSafety { get; set; }

            /// <summary>
            /// The defaults below hold until a device or database read replaces them.
            /// </summary>
            public short Pumped { get; set; } = 0;
            public float PumpStallCurrent { get; set; } = 0f;
            public short ConfidenceEnable { get; set; } = 1;
            public short ConfidenceInterval { get; set; } = 10;
            public short Splash1Enable { get; set; } = 1;
            public string Splash1Line1 { get; set; } = "Renriren";
            public string Splash1Line2 { get; set; } = "Detecing Gas, Saving Lives";
            public short Splash2Enable { get; set; } = 0;
            public string Splash2Line1 { get; set; } = "Your Company Here";
            public string Splash2Line2 { get; set; } = "Your Tagline Here";
            public short PreventSwitchOffInAlarm { get; set; } = 0;
            public float PellistorSaverLevel { get; set; } = 95f;
            public short UserConfigAdjust { get; set; } = 0;
            public int OEMCode { get; set; } = 0;
            public short StartupZeroAction { get; set; } = 0;
            public short BacklightControl { get; set; } = 1;
            public short ThresholdLoggingEnable { get; set; } = 0;
            public short LoggingInterval { get; set; } = 60;
            public short HomeScreenMode { get; set; } = 0;
            public string HomeScreenText { get; set; } = "Renriren";
            public short HomeScreenFlip { get; set; } = 0;
            public short SelectedLanguage { get; set; } = 0;
            public Image Splash1Image { get; set; } = null;
            public Image Splash2Image { get; set; } = null;
            public uint GlobalCalDue { get; set; } = 0;
            public short GlobalBumpTestEnable { get; set; } = 1;
            public short GlobalFollowOnCalEnable { get; set; } = 1;
            public short BumpTestIntermittentInterval { get; set; } = 7;
            public ushort BumpCalInterval { get; set; } = 30;
            public short CalDueLockout { get; set; } = 1;
            public short ZeroWithBgGasEnable { get; set; } = 1;
            public short BumpLock { get; set; } = 1;
            public short Volume { get; set; } = 1;
            public short Alarm1Tune { get; set; } = 1;
            public short Alarm2Tune { get; set; } = 2;
            public short TWATune { get; set; } = 3;
            public short SelectedUser { get; set; } = 0;
            public string User1 { get; set; } = "User One";
            public string User2 { get; set; } = "User Two";
            public string User3 { get; set; } = "User Three";
            public string User4 { get; set; } = "User Four";
            public string User5 { get; set; } = "User Five";
            public int SplashImageKey { get; set; } = 0;

            public ConfigurationData(Device par) : base(par)
            {
                // Built with the device, so its state getters can check the device type.
                PositiveSafety = new Harmony.PositiveSafety(par);
            }

            public override string TableName
            {
                // The table written by WriteToDatabase, keyed by the device key in column ID.
                get { return "Harmony_Configuration"; }
            }

            public override bool ReadFromDevice()
            {
                byte[] result = null;

                // 37 registers from 255 give 74 bytes: Pumped at 0, stall current at 2, the
                // confidence pair at 6 and 8, then splash 1 from byte 12 with a 24-character and a
                // 36-character line.
                if (!Read(255, 37))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                Pumped = AppGlobals.Int16FromBytes(result, 0);
                PumpStallCurrent = AppGlobals.FloatFromBytes(result, 2);
                ConfidenceEnable = AppGlobals.Int16FromBytes(result, 6);
                ConfidenceInterval = AppGlobals.Int16FromBytes(result, 8);
                Splash1Enable = AppGlobals.Int16FromBytes(result, 12);
                Splash1Line1 = AppGlobals.StringFromBytes(result, 14, 24, true);
                Splash1Line2 = AppGlobals.StringFromBytes(result, 38, 36, true);

                // 31 registers from 265 give the 62-byte splash 2 block, the same size
                // WriteToDevice sends there.
                if (!Read(265, 31))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                Splash2Enable = AppGlobals.Int16FromBytes(result, 0);
                Splash2Line1 = AppGlobals.StringFromBytes(result, 2, 24, true);
                Splash2Line2 = AppGlobals.StringFromBytes(result, 26, 36, true);

                // 14 registers from 271 give 28 bytes; bytes 14 to 23 are not parsed.
                if (!Read(271, 14))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                PreventSwitchOffInAlarm = AppGlobals.Int16FromBytes(result, 0);
                PellistorSaverLevel = AppGlobals.FloatFromBytes(result, 2);
                UserConfigAdjust = AppGlobals.Int16FromBytes(result, 6);
                // The true flag passed to Int32FromBytes selects its byte order for the OEM code.
                OEMCode = AppGlobals.Int32FromBytes(result, 8, true);
                StartupZeroAction = AppGlobals.Int16FromBytes(result, 12);
                BacklightControl = AppGlobals.Int16FromBytes(result, 24);
                ThresholdLoggingEnable = AppGlobals.Int16FromBytes(result, 26);

                // The positive safety settings are read as part of the configuration, and a
                // failure there fails the whole read.
                if (!PositiveSafety.ReadFromDevice())
                {
                    return false;
                }

                if (!Read(601, 4))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                Volume = AppGlobals.Int16FromBytes(result, 0);
                Alarm1Tune = AppGlobals.Int16FromBytes(result, 2);
                Alarm2Tune = AppGlobals.Int16FromBytes(result, 4);
                TWATune = AppGlobals.Int16FromBytes(result, 6);

                // 61 registers from 701 give 122 bytes: the selected user, then five 24-character
                // names.
                if (!Read(701, 61))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                SelectedUser = AppGlobals.Int16FromBytes(result, 0);
                User1 = AppGlobals.StringFromBytes(result, 2, 24, true);
                User2 = AppGlobals.StringFromBytes(result, 26, 24, true);
                User3 = AppGlobals.StringFromBytes(result, 50, 24, true);
                User4 = AppGlobals.StringFromBytes(result, 74, 24, true);
                User5 = AppGlobals.StringFromBytes(result, 98, 24, true);

                if (!Read(953, 1))
                {
                    return false;
                }
                // Convert.ToInt16 throws OverflowException for a register value above 32767.
                LoggingInterval = Convert.ToInt16(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0));

                if (!Read(503, 6))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                GlobalBumpTestEnable = AppGlobals.Int16FromBytes(result, 0);
                GlobalFollowOnCalEnable = AppGlobals.Int16FromBytes(result, 2);
                BumpTestIntermittentInterval = AppGlobals.Int16FromBytes(result, 4);
                // The interval is stored on the device in seconds and kept here in days. For
                // example, 2,592,000 s becomes 30. The write multiplies by 86,400.
                BumpCalInterval = Convert.ToUInt16(AppGlobals.UInt32FromBytes(result, 6) / 86400d);
                CalDueLockout = AppGlobals.Int16FromBytes(result, 10);

                if (!Read(529, 1))
                {
                    return false;
                }
                BumpLock = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                if (!Read(750, 1))
                {
                    return false;
                }
                SelectedLanguage = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                // Home-screen settings are read only for T4, so other types keep the defaults.
                if (Parent.Type == DeviceType.T4)
                {
                    if (!Read(281, 2))
                    {
                        return false;
                    }
                    HomeScreenMode = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                    HomeScreenFlip = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 2);

                    if (!Read(713, 12))
                    {
                        return false;
                    }
                    // Twelve registers give the 24-byte home-screen text.
                    HomeScreenText = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 24, true);
                }

                return true;
            }

            public override bool ReadFromDatabase()
            {
                int bayIndex = 0;
                bool isSecondChannel = false;

                // GetValuesFromDatabase fills DBComms.DataTable, whose first row is read below.
                if (!GetValuesFromDatabase(-1, true))
                {
                    return false;
                }

                DataTable source = DBComms.DataTable;
                // These columns are unboxed straight to short, so a column of any other numeric
                // type throws InvalidCastException.
                PositiveSafety.CalDue = (short)source.Rows[0]["PS_CalDue"];
                PositiveSafety.BumpDue = (short)source.Rows[0]["PS_BumpDue"];
                PositiveSafety.Overrange = (short)source.Rows[0]["PS_Overrange"];
                PositiveSafety.Alarm1 = (short)source.Rows[0]["PS_Alarm1"];
                PositiveSafety.Alarm2 = (short)source.Rows[0]["PS_Alarm2"];
                PositiveSafety.BatteryLow = (short)source.Rows[0]["PS_BatteryLow"];
                PositiveSafety.STWA = (short)source.Rows[0]["PS_STWA"];
                PositiveSafety.LTWA = (short)source.Rows[0]["PS_LTWA"];
                PositiveSafety.PSDefault = (short)source.Rows[0]["PS_Default"];

                Harmony harmony = (Harmony)Parent;
                List<GasDatabaseComms.GasItem> gasList = Parent.GasDBComms.GetCharacterisationList(0);
                // ToDictionary throws on a duplicate ID in the gas list.
                Dictionary<int, GasDatabaseComms.GasItem> gases = gasList.ToDictionary(x => x.ID);

                for (int chanIdx = 1; chanIdx <= harmony.ChannelCount; chanIdx++)
                {
                    HarmonyChannel chan = (HarmonyChannel)harmony.Channels[chanIdx - 1];
                    // Each channel's key comes from a KeyChannelN column, numbered from 1.
                    chan.Key = Convert.ToInt32(source.Rows[0]["KeyChannel" + chanIdx.ToString()]);
                    if (!chan.ReadFromDatabase())
                    {
                        return false;
                    }

                    int sensorID = chan.SensorID;
                    HarmonyBay bay = harmony.get_HarmonyBay(bayIndex);
                    // For GasPro, channel 2 is the second channel of bay 0. The bay index advances
                    // after every channel from 2 onwards. On T4 it advances after every channel,
                    // so each has its own bay.
                    isSecondChannel = chanIdx == 2 && Parent.Type == DeviceType.GasPro;

                    if (sensorID == 0)
                    {
                        // A sensor ID of 0 on the second channel only clears bay 0's B slot; on
                        // any other channel it empties the whole bay.
                        if (isSecondChannel)
                        {
                            bay.ChannelBID = 0;
                        }
                        else
                        {
                            bay.SensorType = BAYTYPE.NONE;
                            bay.ChannelAID = 0;
                            bay.ChannelBID = 0;
                        }
                    }
                    else
                    {
                        if (isSecondChannel)
                        {
                            bay.ChannelBID = (short)chanIdx;
                        }
                        else
                        {
                            // This throws if the sensor ID is missing from the gas list.
                            bay.SensorType = (BAYTYPE)gases[sensorID].FilterType;
                            bay.ChannelAID = (short)chanIdx;
                        }
                        // The channel's range is taken from the gas list entry for its sensor,
                        // replacing the value read with the channel.
                        chan.Range = gases[sensorID].Range;
                    }

                    // The bay link is dropped here and rebuilt from the bay IDs by LinkChannels
                    // below.
                    chan.Bay = null;
                    // For example, a GasPro with four channels maps channels 1 and 2 to bay 0,
                    // channel 3 to bay 1 and channel 4 to bay 2. On T4, channel n maps to bay n −
                    // 1.
                    if (chanIdx > 1 || Parent.Type == DeviceType.T4)
                    {
                        bayIndex++;
                    }
                }

                foreach (HarmonyBay hBay in harmony.Bays)
                {
                    // LinkChannels rebuilds the channel links from the IDs just set.
                    hBay.LinkChannels();
                }

                // Loads splash image 2 from the image tables, or the bundled image when there is
                // no key.
                SplashFromDB();
                return true;
            }

            public override bool WriteToDatabase(bool insert = false)
            {
                var values = new List<DatabaseComms.ReadWriteObject>();
                Harmony harmony = (Harmony)Parent;

                if (insert)
                {
                    // The ID column is sent only on insert; updates find the row through key
                    // instead.
                    AddToDBList(values, "ID", Parent.DeviceKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                }

                AddToDBList(values, "Pumped");
                AddToDBList(values, "PumpStallCurrent");
                AddToDBList(values, "ConfidenceEnable");
                AddToDBList(values, "ConfidenceInterval");
                AddToDBList(values, "Splash2Enable");
                AddToDBList(values, "Splash2Line1");
                AddToDBList(values, "Splash2Line2");
                AddToDBList(values, "PreventSwitchOffInAlarm");
                AddToDBList(values, "PellistorSaverLevel");
                AddToDBList(values, "UserConfigAdjust");
                AddToDBList(values, "OEMCode");
                AddToDBList(values, "StartupZeroAction");
                AddToDBList(values, "BacklightControl");
                AddToDBList(values, "ThresholdLoggingEnable");
                AddToDBList(values, "LoggingInterval");
                AddToDBList(values, "GlobalBumpTestEnable");
                AddToDBList(values, "GlobalFollowOnCalEnable");
                AddToDBList(values, "BumpTestIntermittentInterval");
                AddToDBList(values, "BumpCalInterval");
                AddToDBList(values, "CalDueLockout");
                AddToDBList(values, "ZeroWithBgGasEnable");
                AddToDBList(values, "BumpLock");
                AddToDBList(values, "GlobalBumpUpperLimit");
                AddToDBList(values, "HomeScreenMode");
                AddToDBList(values, "HomeScreenText");
                AddToDBList(values, "HomeScreenFlip");
                AddToDBList(values, "Volume");
                AddToDBList(values, "Alarm1Tune");
                AddToDBList(values, "Alarm2Tune");
                AddToDBList(values, "TWATune");
                AddToDBList(values, "User1");
                AddToDBList(values, "User2");
                AddToDBList(values, "User3");
                AddToDBList(values, "User4");
                AddToDBList(values, "User5");
                // Positive safety settings use the PS_ column names that ReadFromDatabase reads
                // back.
                AddToDBList(values, "PS_CalDue", PositiveSafety.CalDue, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_BumpDue", PositiveSafety.BumpDue, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_Overrange", PositiveSafety.Overrange, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_Alarm1", PositiveSafety.Alarm1, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_Alarm2", PositiveSafety.Alarm2, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_BatteryLow", PositiveSafety.BatteryLow, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_STWA", PositiveSafety.STWA, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_LTWA", PositiveSafety.LTWA, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                AddToDBList(values, "PS_Default", PositiveSafety.PSDefault, DatabaseComms.ReadWriteObject.FieldType.NumberType);

                for (int chanIdx = 1; chanIdx <= harmony.ChannelCount; chanIdx++)
                {
                    // Each channel is stored first, so its Key is current when the KeyChannelN
                    // column is added.
                    harmony.Channels[chanIdx - 1].WriteToDatabase(insert);
                    AddToDBList(values, "KeyChannel" + chanIdx.ToString(), harmony.Channels[chanIdx - 1].Key, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                }

                // The image is written only if SplashToDB stored it. A zero key means a new image
                // row is inserted first.
                if (SplashToDB(SplashImageKey == 0))
                {
                    AddToDBList(values, "SplashImageKey");
                }

                string key = Parent.DeviceKey.ToString();
                // Only a Success result counts. The splash rows have already been written by this
                // point.
                DatabaseComms.DatabaseResult result = DBComms.WriteValuesToTable(TableName, values, ref key, insert, "ID");
                return result == DatabaseComms.DatabaseResult.Success;
            }

            public override bool WriteToDevice(List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                byte[] extra = null;
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                // A null section list writes every section; otherwise only the listed ones are
                // written.
                if (sections == null || sections.Contains((int)SectionID.General))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingGeneralData");
                    }
                    // Pumped goes to 255, the confidence pair to 257 and 258, and the three single
                    // words to 271, 273 and 275.
                    if (!Write(255, Pumped, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    extra = new byte[4];
                    AppGlobals.AddInt16ToArray(ref extra, 0, ConfidenceEnable);
                    AppGlobals.AddInt16ToArray(ref extra, 2, ConfidenceInterval);
                    if (!Write(257, extra))
                    {
                        return false;
                    }

                    if (!Write(271, PreventSwitchOffInAlarm, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                    if (!Write(273, UserConfigAdjust, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                    if (!Write(275, StartupZeroAction, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    extra = new byte[4];
                    AppGlobals.AddInt16ToArray(ref extra, 0, BacklightControl);
                    AppGlobals.AddInt16ToArray(ref extra, 2, ThresholdLoggingEnable);
                    // Backlight and threshold logging go together to 279 and 280.
                    if (!Write(279, extra))
                    {
                        return false;
                    }

                    // The logging interval goes to 953, the register ReadFromDevice reads it from.
                    if (!Write(953, LoggingInterval, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }

                    if (Parent.Type == DeviceType.T4)
                    {
                        extra = new byte[4];
                        AppGlobals.AddInt16ToArray(ref extra, 0, HomeScreenMode);
                        AppGlobals.AddInt16ToArray(ref extra, 2, HomeScreenFlip);
                        if (!Write(281, extra))
                        {
                            return false;
                        }

                        extra = new byte[24];
                        AppGlobals.AddStringToArray(ref extra, 0, HomeScreenText, false);
                        if (!Write(713, extra))
                        {
                            return false;
                        }
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.SelectedLanguage))
                {
                    // The selected language goes to 750, where ReadFromDevice reads it.
                    if (!Write(750, SelectedLanguage, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.Splash))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingSplashData");
                    }

                    extra = new byte[62];
                    // Splash 1 is always written as enabled, whatever Splash1Enable holds.
                    AppGlobals.AddInt16ToArray(ref extra, 0, 1);
                    AppGlobals.AddStringToArray(ref extra, 2, Splash1Line1, false);
                    AppGlobals.AddStringToArray(ref extra, 26, Splash1Line2, false);
                    if (!Write(260, extra))
                    {
                        return false;
                    }

                    extra = new byte[62];
                    AppGlobals.AddInt16ToArray(ref extra, 0, Splash2Enable);
                    AppGlobals.AddStringToArray(ref extra, 2, Splash2Line1, false);
                    AppGlobals.AddStringToArray(ref extra, 26, Splash2Line2, false);
                    if (!Write(265, extra))
                    {
                        return false;
                    }
                }

                if (Parent.Type == DeviceType.GasPro)
                {
                    if (sections == null || sections.Contains((int)SectionID.SplashImage))
                    {
                        // The cast throws InvalidCastException if Splash2Image is an Image that is
                        // not a Bitmap. A null image is handled inside SetSplash.
                        if (!SetSplash(2, (Bitmap)Splash2Image))
                        {
                            return false;
                        }
                    }
                }

                // Unlocking again after the splash upload, which makes 128 register writes, keeps
                // the remaining writes inside the protect window.
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                if (sections == null || sections.Contains((int)SectionID.PosSafety))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingPositiveSafetyData");
                    }
                    // PositiveSafety writes its settings and default without its own unlock,
                    // relying on the one just above.
                    if (!PositiveSafety.WriteToDevice(sections, thread))
                    {
                        return false;
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.Sounder))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingSounderData");
                    }
                    extra = new byte[8];
                    AppGlobals.AddInt16ToArray(ref extra, 0, Volume);
                    AppGlobals.AddInt16ToArray(ref extra, 2, Alarm1Tune);
                    AppGlobals.AddInt16ToArray(ref extra, 4, Alarm2Tune);
                    AppGlobals.AddInt16ToArray(ref extra, 6, TWATune);
                    if (!Write(601, extra))
                    {
                        return false;
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.Users))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingUsersData");
                    }
                    extra = new byte[120];
                    AppGlobals.AddStringToArray(ref extra, 0, User1, false);
                    AppGlobals.AddStringToArray(ref extra, 24, User2, false);
                    AppGlobals.AddStringToArray(ref extra, 48, User3, false);
                    AppGlobals.AddStringToArray(ref extra, 72, User4, false);
                    AppGlobals.AddStringToArray(ref extra, 96, User5, false);
                    // The five names go from 702, and the selected user goes to 701 after them.
                    if (!Write(702, extra))
                    {
                        return false;
                    }
                    if (!Write(701, SelectedUser, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                }

                if (sections == null || sections.Contains((int)SectionID.CalBump))
                {
                    if (thread != null)
                    {
                        thread.ReportProgress(0, "WritingCalBumpData");
                    }
                    extra = new byte[12];
                    AppGlobals.AddInt16ToArray(ref extra, 0, GlobalBumpTestEnable);
                    AppGlobals.AddInt16ToArray(ref extra, 2, GlobalFollowOnCalEnable);
                    AppGlobals.AddInt16ToArray(ref extra, 4, BumpTestIntermittentInterval);
                    // Days become seconds here. For example, 30 becomes 2,592,000; above 24,855
                    // days the product exceeds the int range.
                    AppGlobals.AddUInt32ToArray(ref extra, 6, (uint)(Convert.ToInt32(BumpCalInterval) * 60 * 60 * 24), false);
                    AppGlobals.AddInt16ToArray(ref extra, 10, CalDueLockout);
                    if (!Write(503, extra))
                    {
                        return false;
                    }
                    if (!Write(529, BumpLock, ModbusComms.IntegerType.Int16))
                    {
                        return false;
                    }
                }

                return true;
            }

            public bool SetSplash(int idx, Bitmap img)
            {
                byte[] extra = null;
                // A fresh Bitmap's pixels are transparent black with R = 0, so a null image is
                // sent with every pixel dark.
                if (img == null)
                {
                    img = new Bitmap(64, 64);
                }

                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                // Each of the 64 rows is selected through register 249 + idx, then written as 8
                // bytes to 263 + 5 × (idx − 1).
                for (ushort row = 0; row <= 63; row++)
                {
                    extra = new byte[2];
                    AppGlobals.AddUInt16ToArray(ref extra, 0, row, false);
                    // The row select register is 250 for image 1 and 251 for image 2.
                    if (!Write(250 + (idx - 1), extra))
                    {
                        return false;
                    }

                    byte[] swapped = new byte[8];
                    extra = new byte[8];
                    for (int half = 0; half <= 1; half++)
                    {
                        var bits = new System.Collections.BitArray(32);
                        for (int col = 0; col <= 31; col++)
                        {
                            // Dark pixels are set bits, most significant bit first
                            bits[31 - col] = img.GetPixel(col + half * 32, row).R == 0;
                        }
                        // BitArray.CopyTo puts bit 0 in the low bit of the first byte, so column 0
                        // (bit 31) lands in the top bit of byte 3 of its half.
                        bits.CopyTo(extra, half * 4);
                    }

                    // Swap the bytes of each register
                    for (int i = 0; i <= 7; i++)
                    {
                        // Adjacent bytes are exchanged: 0↔1, 2↔3, and so on.
                        swapped[i] = extra[i + (i % 2 == 0 ? 1 : -1)];
                    }

                    // Row data goes to 263 for image 1 and 268 for image 2, five registers apart.
                    if (!Write(263 + 5 * (idx - 1), swapped))
                    {
                        return false;
                    }
                }

                // One NVM save after the last row makes the whole image permanent.
                if (!((Harmony)Parent).SetProcessState(FeatureType.ForceNVMSave, 1))
                {
                    return false;
                }
                return true;
            }

            public bool ReadSplashImages()
            {
                Splash1Image = GetSplash(1);
                Splash2Image = GetSplash(2);
                // Both images must read for true; a failed one is still stored as null.
                return Splash1Image != null && Splash2Image != null;
            }

            public Image GetSplash(int idx)
            {
                Bitmap img = new Bitmap(64, 64);
                byte[] extra = new byte[2];

                // A virtual device never touches the registers.
                if (!Parent.IsVirtual)
                {
                    for (ushort row = 0; row <= 63; row++)
                    {
                        AppGlobals.AddUInt16ToArray(ref extra, 0, row, false);
                        if (!Write(250 + (idx - 1), extra))
                        {
                            return null;
                        }
                        // Four registers give the 8 bytes of one row.
                        if (!Read(263 + 5 * (idx - 1), 4))
                        {
                            return null;
                        }

                        var bits = new System.Collections.BitArray(MBComms.ResultBytes);
                        for (int bit = 0; bit <= 63; bit++)
                        {
                            // The inverse of SetSplash's mapping. Bits 0 to 31 map to columns 31
                            // to 0, and bits 32 to 63 map to columns 63 to 32.
                            int col = bit < 32 ? 31 - bit : 95 - bit;
                            // For example, bit 0 sets column 31 and bit 32 sets column 63.
                            img.SetPixel(col, row, bits[bit] ? Color.Black : Color.White);
                        }

                        // The event fires after every row, so listeners see the image build up. It
                        // is the same bitmap instance each time.
                        ImageUpdated?.Invoke(this, new ImageUpdatedEventArgs(img));
                    }
                }
                else
                {
                    // A virtual device shows the bundled image instead.
                    img = Resources.renriren_gaspro;
                }

                return img;
            }

            private bool SplashToDB(bool insert)
            {
                if (Splash2Image == null)
                {
                    return false;
                }
                // The bundled image is never stored. It is the one used when no key exists.
                if (ReferenceEquals(Splash2Image, Resources.renriren_gaspro))
                {
                    return false;
                }

                // The stored copy is rescaled to 64 × 64 first.
                Bitmap img = new Bitmap(Splash2Image, 64, 64);

                if (insert)
                {
                    var imageValues = new List<DatabaseComms.ReadWriteObject>();
                    AddToDBList(imageValues, "SourceKey", Parent.DeviceKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    string imageKey = SplashImageKey.ToString();
                    DBComms.WriteValuesToTable("Harmony_Image", imageValues, ref imageKey, insert, "Key");
                    // The insert returns the new image key through imageKey.
                    SplashImageKey = int.Parse(imageKey);
                }

                for (int row = 0; row <= 63; row++)
                {
                    var lineValues = new List<DatabaseComms.ReadWriteObject>();
                    AddToDBList(lineValues, "[ImageKey]", SplashImageKey, DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(lineValues, "[Index]", row, DatabaseComms.ReadWriteObject.FieldType.NumberType);

                    var partA = new System.Collections.BitArray(32);
                    var partB = new System.Collections.BitArray(32);
                    for (int col = 0; col <= 31; col++)
                    {
                        // Here a bit is set for a dark pixel, as in the device encoding, but
                        // column 0 goes to bit 0.
                        partA[col] = img.GetPixel(col, row).R == 0;
                        partB[col] = img.GetPixel(col + 32, row).R == 0;
                    }

                    int[] parts = new int[2];
                    // Copying the two bit arrays into ints puts column 0 in bit 0 of PartA and
                    // column 32 in bit 0 of PartB.
                    partA.CopyTo(parts, 0);
                    partB.CopyTo(parts, 1);
                    AddToDBList(lineValues, "[PartA]", parts[0], DatabaseComms.ReadWriteObject.FieldType.NumberType);
                    AddToDBList(lineValues, "[PartB]", parts[1], DatabaseComms.ReadWriteObject.FieldType.NumberType);

                    // The key field carries the row condition, so each update targets one row of
                    // one image.
                    string keyField = "Index = " + row.ToString() + " AND ImageKey";
                    string keyValue = SplashImageKey.ToString();
                    if (DBComms.WriteValuesToTable("Harmony_ImageLine", lineValues, ref keyValue, insert, keyField) != DatabaseComms.DatabaseResult.Success)
                    {
                        return false;
                    }
                }

                return true;
            }

            private void SplashFromDB()
            {
                // A zero key means no stored image, so the bundled one is used.
                if (SplashImageKey == 0)
                {
                    Splash2Image = Resources.renriren_gaspro;
                    return;
                }

                if (DBComms.GetValuesFromTable("Harmony_ImageLine", SplashImageKey.ToString(), "ImageKey") == DatabaseComms.DatabaseResult.Success)
                {
                    DataTable source = DBComms.DataTable;
                    Bitmap img = new Bitmap(64, 64);
                    foreach (DataRow dataRow in source.Rows)
                    {
                        int row = Convert.ToInt32(dataRow["Index"]);
                        int[] parts = new int[2];
                        parts[0] = Convert.ToInt32(dataRow["PartA"]);
                        parts[1] = Convert.ToInt32(dataRow["PartB"]);
                        // Bits 0 to 31 come from PartA and 32 to 63 from PartB, so columns map
                        // back directly as SplashToDB stored them. If the read fails, Splash2Image
                        // keeps its previous value.
                        var bits = new System.Collections.BitArray(parts);
                        for (int col = 0; col <= 63; col++)
                        {
                            img.SetPixel(col, row, bits[col] ? Color.Black : Color.White);
                        }
                    }
                    Splash2Image = img;
                }
            }

            public class ImageUpdatedEventArgs : EventArgs
            {
                public Bitmap Image;

                public ImageUpdatedEventArgs(Bitmap img)
                {
                    Image = img;
                }
            }

            private class DatabaseImage
            {
                public int Key;

                private class DatabaseImagePiece
                {
                    public int Index;
                }
            }

            /// <summary>
            /// Section numbers for WriteToDevice. Production, DateTime and Language are not tested
            /// there.
            /// </summary>
            public enum SectionID
            {
                Production = 0,
                General,
                CalBump,
                PosSafety,
                Splash,
                SplashImage,
                Sounder,
                Users,
                DateTime,
                SelectedLanguage,
                Language
            }
        }

        /// <summary>
        /// Holds two sets of values: the settings at registers 550 to 557 and 559, and the live
        /// states at 560 to 569. The state getters combine the two for GasPro.
        /// </summary>
        public class PositiveSafety : DeviceDataObject
        {
            public short CalDue { get; set; } = 0;
            public short BumpDue { get; set; } = 0;
            public short Overrange { get; set; } = 0;
            /// <summary>
            /// Both alarm settings default to 3 and PSDefault to 2 until read from the device or
            /// the database.
            /// </summary>
            public short Alarm1 { get; set; } = 3;
            public short Alarm2 { get; set; } = 3;
            public short BatteryLow { get; set; } = 0;
            public short STWA { get; set; } = 0;
            public short LTWA { get; set; } = 0;

            public short PSDefault { get; set; } = 2;

            public short LTWAState
            {
                get
                {
                    // On GasPro a state is reported as 0 whenever its positive safety setting is
                    // 0. Other devices return the raw state.
                    if ((Parent.Type == DeviceType.GasPro) && (this.LTWA == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _LTWAState;
                    }
                }
                set { _LTWAState = value; }
            }
            public short STWAState
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.STWA == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _STWAState;
                    }
                }
                set { _STWAState = value; }
            }
            public short Alarm1State
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.Alarm1 == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _Alarm1State;
                    }
                }
                set { _Alarm1State = value; }
            }
            public short Alarm2State
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.Alarm2 == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _Alarm2State;
                    }
                }
                set { _Alarm2State = value; }
            }
            public short CalDueState
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.CalDue == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _CalDueState;
                    }
                }
                set { _CalDueState = value; }
            }
            public short BumpDueState
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.BumpDue == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _BumpDueState;
                    }
                }
                set { _BumpDueState = value; }
            }
            public short OverrangeState
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.Overrange == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _OverrangeState;
                    }
                }
                set { _OverrangeState = value; }
            }
            /// <summary>
            /// InAlarmState and InFaultState have no setting, so they are never masked.
            /// </summary>
            public short InAlarmState { get; set; }
            public short InFaultState { get; set; }
            public short BatteryLowState
            {
                get
                {
                    if ((Parent.Type == DeviceType.GasPro) && (this.BatteryLow == 0))
                    {
                        return 0;
                    }
                    else
                    {
                        return _BatteryLowState;
                    }
                }
                set { _BatteryLowState = value; }
            }

            public enum PositiveSafetyState
            {
                NotMonitored,
                Green,
                Amber,
                Red,
                Off
            }

            public bool Active
            {
                get
                {
                    // Any non-zero state makes positive safety active. Disabled GasPro settings
                    // contribute nothing.
                    return LTWAState != 0 ||
                           STWAState != 0 ||
                           Alarm1State != 0 ||
                           Alarm2State != 0 ||
                           CalDueState != 0 ||
                           BumpDueState != 0 ||
                           OverrangeState != 0 ||
                           InAlarmState != 0 ||
                           InFaultState != 0 ||
                           BatteryLowState != 0;
                }
            }


            private short _LTWAState;
            private short _STWAState;
            private short _Alarm1State;
            private short _Alarm2State;
            private short _CalDueState;
            private short _BumpDueState;
            private short _OverrangeState;
            private short _BatteryLowState;


            public PositiveSafety(Device dev) : base(dev)
            {
            }

            public override bool ReadFromDevice()
            {
                byte[] result = null;

                // Eight registers give the eight settings, in the order WriteToDevice writes back.
                if (!Read(550, 8))
                {
                    return false;
                }
                result = MBComms.ResultBytes;

                CalDue = AppGlobals.Int16FromBytes(result, 0);
                BumpDue = AppGlobals.Int16FromBytes(result, 2);
                Overrange = AppGlobals.Int16FromBytes(result, 4);
                Alarm1 = AppGlobals.Int16FromBytes(result, 6);
                Alarm2 = AppGlobals.Int16FromBytes(result, 8);
                BatteryLow = AppGlobals.Int16FromBytes(result, 10);
                STWA = AppGlobals.Int16FromBytes(result, 12);
                LTWA = AppGlobals.Int16FromBytes(result, 14);

                if (!Read(559, 1))
                {
                    return false;
                }
                PSDefault = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                return true;
            }

            public override bool WriteToDevice(List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                // The sections and worker are ignored; both blocks are written every time.
                byte[] extra = new byte[16];

                AppGlobals.AddInt16ToArray(ref extra, 0, CalDue);
                AppGlobals.AddInt16ToArray(ref extra, 2, BumpDue);
                AppGlobals.AddInt16ToArray(ref extra, 4, Overrange);
                AppGlobals.AddInt16ToArray(ref extra, 6, Alarm1);
                AppGlobals.AddInt16ToArray(ref extra, 8, Alarm2);
                AppGlobals.AddInt16ToArray(ref extra, 10, BatteryLow);
                AppGlobals.AddInt16ToArray(ref extra, 12, STWA);
                AppGlobals.AddInt16ToArray(ref extra, 14, LTWA);

                if (!Write(550, extra))
                {
                    return false;
                }

                if (!Write(559, PSDefault, ModbusComms.IntegerType.Int16))
                {
                    return false;
                }

                return true;
            }

            public bool Clear()
            {
                byte[] extra = new byte[2];

                // Writes 1 to register 558, like ClearPosSafety in SetProcessState, but without
                // unlocking first.
                AppGlobals.AddInt16ToArray(ref extra, 0, 1);

                return (Write(558, extra));
            }

            public bool GetState()
            {
                if (Parent.IsVirtual)
                {
                    // A virtual device reports success and keeps its cached states.
                    return true;
                }
                // Ten 16-bit states from register 560, in the order LTWA, STWA, Alarm1, Alarm2,
                // CalDue, BumpDue, Overrange, InAlarm, InFault, BatteryLow.
                if (!Read(560, 10))
                {
                    return false;
                }
                byte[] result = MBComms.ResultBytes;
                LTWAState = AppGlobals.Int16FromBytes(result, 0);
                STWAState = AppGlobals.Int16FromBytes(result, 2);
                Alarm1State = AppGlobals.Int16FromBytes(result, 4);
                Alarm2State = AppGlobals.Int16FromBytes(result, 6);
                CalDueState = AppGlobals.Int16FromBytes(result, 8);
                BumpDueState = AppGlobals.Int16FromBytes(result, 10);
                OverrangeState = AppGlobals.Int16FromBytes(result, 12);
                InAlarmState = AppGlobals.Int16FromBytes(result, 14);
                InFaultState = AppGlobals.Int16FromBytes(result, 16);
                BatteryLowState = AppGlobals.Int16FromBytes(result, 18);

                return true;
            }
        }

        /// <summary>
        /// Identification data.
        /// </summary>
        public class IdentificationData : Portable.IdentificationData
        {
            private Harmony Harmony
            {
                get { return (Harmony)Parent; }
            }

            /// <summary>
            /// Read from the identification block; get_HarmonyChannelPhysical checks it for 512.
            /// </summary>
            public ushort PCBVersion { get; set; } = 0;

            public short NumberOfChannels { get; set; } = 0;

            public short SensorIDChannel1 { get; set; } = 0;
            public short SensorIDChannel2 { get; set; } = 0;
            public short SensorIDChannel3 { get; set; } = 0;
            public short SensorIDChannel4 { get; set; } = 0;
            public short SensorIDChannel5 { get; set; } = 0;
            public short SensorIDChannel6 { get; set; } = 0;
            public short SensorIDChannel7 { get; set; } = 0;
            public short SensorIDChannel8 { get; set; } = 0;

            public string PartNumber { get; set; } = "";

            // T4 only
            public string ProdTestResult { get; set; } = "";


            public IdentificationData(Device par) : base(par)
            {
            }

            public override bool ReadFromDevice()
            {
                byte[] result = null;

                // 62 registers from 1 give 124 bytes. SetCommonIDData parses the shared fields
                // before the ones below.
                if (!Read(1, 62))
                {
                    return false;
                }
                result = MBComms.ResultBytes;
                Parent.SetCommonIDData(result);
                // The date of manufacture is a seconds count at bytes 64 to 67.
                DateOfManufacture = AppGlobals.CalcDate(AppGlobals.Int32FromBytes(result, 64));

                // If the date reads as before 1970, read it with the other byte order
                if (DateOfManufacture < AppGlobals.BaseDate)
                {
                    DateOfManufacture = AppGlobals.CalcDate(AppGlobals.Int32FromBytes(result, 64, false));
                }

                // From byte 68: the PCB version, channel count, eight sensor IDs and a
                // 36-character part number.
                PCBVersion = AppGlobals.UInt16FromBytes(result, 68);
                NumberOfChannels = AppGlobals.Int16FromBytes(result, 70);
                SensorIDChannel1 = AppGlobals.Int16FromBytes(result, 72);
                SensorIDChannel2 = AppGlobals.Int16FromBytes(result, 74);
                SensorIDChannel3 = AppGlobals.Int16FromBytes(result, 76);
                SensorIDChannel4 = AppGlobals.Int16FromBytes(result, 78);
                SensorIDChannel5 = AppGlobals.Int16FromBytes(result, 80);
                SensorIDChannel6 = AppGlobals.Int16FromBytes(result, 82);
                SensorIDChannel7 = AppGlobals.Int16FromBytes(result, 84);
                SensorIDChannel8 = AppGlobals.Int16FromBytes(result, 86);
                PartNumber = AppGlobals.StringFromBytes(result, 88, 36);

                if (Parent.Type == DeviceType.T4)
                {
                    // Sixteen registers from 17 give the 32-character production test result for
                    // T4.
                    if (!Read(17, 16))
                    {
                        return false;
                    }
                    ProdTestResult = AppGlobals.StringFromBytes(MBComms.ResultBytes, 0, 32, true);
                }

                return true;
            }

            public override bool WriteToDevice(List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                if (!((Harmony)Parent).SetProtect())
                {
                    return false;
                }

                // 20 bytes: a 16-character serial, then the date as seconds at offset 16.
                byte[] extra = new byte[4 + 8 + 8];
                // The serial fills the first 16 bytes, pair-swapped by AddStringToArray without
                // flip.
                AppGlobals.AddStringToArray(ref extra, 0, Parent.Serial);
                AppGlobals.AddInt32ToArray(ref extra, 16, AppGlobals.CalcSecs(DateOfManufacture));

                if (!Write(4, extra))
                {
                    return false;
                }

                // The part number layout depends on the device type. T4 adds the production test
                // result at offset 36, and other types write no part number.
                switch (Parent.Type)
                {
                    case DeviceType.GasPro:
                        extra = new byte[36];
                        AppGlobals.AddStringToArray(ref extra, 0, PartNumber);
                        // GasPro gets a 36-byte part number at register 16.
                        if (!Write(16, extra))
                        {
                            return false;
                        }
                        break;
                    case DeviceType.T4:
                        extra = new byte[68];
                        AppGlobals.AddStringToArray(ref extra, 0, PartNumber);
                        // T4 gets the part number and the 32-character production test result
                        // together in one 68-byte block.
                        AppGlobals.AddStringToArray(ref extra, 36, ProdTestResult);
                        if (!Write(16, extra))
                        {
                            return false;
                        }
                        break;
                }

                return true;
            }
        }

        public enum SYSTEM_STATE
        {
            UNKNOWN = 0,
            PREPARE_IDLE,
            PENDING_IDLE,
            IDLE,
            RESET,
            POWERUP,		//5
            CHARGING,
            PROD_TEST,
            TEST,
            INITIALISING,
            OPERATIONAL,	//10
            AUTOOFF,
            QUICKVIEW,
            BUTTON_WAKEUP,
            POWERDN,
            CHARGER_WAKEUP, //15
            CHARGEROUT,
            LVCHARGING
        }

        public enum CAL_RESULT
        {
            PASS = 0,
            BUSY,
            STABILISATION,
            PRODCAL_REQUIRED,
            HARDWARE_FAULT,
            PELLSAVER_WARMUP,
            GAIN_ERROR,
            GAIN_HIGH,
            GAIN_LOW,
            PASS_GAIN_WARNING,
            MISSING,
            INVALID_CHANNEL,
            ZERO_WBG_DISABLED,
            BUMP_FAIL_NO_GAS,
            BUMP_FAIL,
            BUMP_PASS,
            CAL_NO_ZERO,
            BUMP_CAL_PASS,
            /// <summary>
            /// NOTTESTED is -1. COMMSERROR shares the value 255 that GetProcessState returns on a
            /// failed read.
            /// </summary>
            NOTTESTED = -1,
            COMMSERROR = 255
        }

        #region public enums
        //Named Log Data structure.
        public enum GAS_LOG
        {
            /// <summary>
            /// Values of byte 0 in a data log entry. EOL ends parsing and BUSY pauses it.
            /// </summary>
            HEADER1 = 0,
            DATA,
            GPS,
            FOOTER,
            HEADER2,
            THRESHOLD,
            EOL = 10,
            BUSY = 255
        }

        //Named Event Log Data structure.
        public enum EVENT_LOG
        {
            /// <summary>
            /// InterpretEventLog acts only on DATA and EOL.
            /// </summary>
            HEADER = 0,
            DATA,
            FOOTER,
            EOL = 10,
            BUSY = 255
        }

        //Named Event Log Event Types.
        public enum EVENT_TYPE
        {
            /// <summary>
            /// Read from byte 6 of an event entry. POWERUP and EVENTCLEARED start a new section.
            /// </summary>
            POWERUP = 0,
            SHUTDOWN,
            EVENTUPLOADED,
            GASUPLOADED,
            EVENTCLEARED,
            DIAGUPLOADED,
            GASCLEARED,
            DIAGCLEARED,
            FAULTSET,
            FAULTACK,
            FAULTCLR,
            CALSUCCESS,
            CALFAIL,
            ZEROSUCCESS,
            ZEROFAIL,
            INSTALM1,
            INSTALM1CLR,
            INSTALM2,
            INSTALM2CLR,
            STWAALM,
            STWAALMCLR,
            LTWAALM,
            PELL,
            TIMECHANGE,
            AUTOZERO,
            ALMACK,
            MENUZERO,
            BUMP,
            BUMPCAL,
            CONFIG_CHANGE,
            PECENTRY,
            PECPEAK,
            CHARGER,
            PUMP,
            USERNAME,
            PEAKCLEARED,
            TWACLEARED,
            RESUMESHIFT
        }

        //Event Log Event Success Failure states.
        public enum CHANNEL_STATUS
        {
            ALARM1 = 0,
            ALARM2,
            STWA,
            LTWA,
            CHANNELFAULT,
            ZEROFAULT,
            SPANFAULT,
            UNDERRANGE,
            OVERRANGE,
            PELLSAVER,
            WARMUP,
            CALDUE
        }

        //Event Log Shutdown Flags
        public enum SHUTDOWN_TYPE
        {
            NORMAL = 0,
            BOOTLOADER
        }

        //Event Log Charger Event data
        public enum CHARGER_EVENT
        {
            CHARGER_ABSENT = 0,
            CHARGER_PRESENT
        }

        //Event Log Pellistor Event Data
        public enum PELL_EVENT
        {
            PELL_OFF = 0,
            PELL_ON,
            PELL_SAVER_DISABLED,
            PELL_SAVER_ENABLED
        }

        //Event Log Bump Event Data
        public enum BUMP_EVENT
        {
            UNKNOWN = 0,
            BUMP_SPEEDY_START,
            BUMP_SMART_START,
            BUMP_PASS,
            BUMP_FAIL
        }

        //Event Log BumpCal Event Data
        public enum BUMPCAL_EVENT
        {
            UNKNOWN = 0,
            BUMPCAL_START,
            BUMPCAL_PASS,
            BUMPCAL_FAIL
        }

        //Event Log AutoZero Event Data
        public enum AUTOZERO_EVENT
        {
            AUTOZERO_NEVER = 0,
            AUTOZERO_CONFIRM,
            AUTOZERO_ALWAYS,
            /// <summary>
            /// START shares the value 2 with AUTOZERO_ALWAYS.
            /// </summary>
            START = AUTOZERO_ALWAYS,
        }

        //Event Log ResumeShift Event Data
        public enum RESUMESHIFT_EVENT
        {
            ACCEPTED = 0,
            CLEARED
        }

        //Sounder tone types
        public enum TONE_TYPE
        {
            STUTTEREDFOURTONE = 0,
            FOURTONE,
            WARBLE,
            STUTTEREDFASTTWOTONE,
            TWOTONE,
            FASTTWOTONE,
            PULSE,
            FASTPULSE,
            FASTDOUBLEPULSE,
            BEE,
            RANDOM,
            SCREECH
        }

        //Sounder volume types
        public enum VOLUME_TYPE
        {
            NORMAL = 0,
            LOUD
        }

        //BAYID
        public enum BAYTYPE
        {
            /// <summary>
            /// Bay sensor types. TOXICDUAL enables a second physical channel, IRDUALRANGE brings in
            /// the IR tables and high-range gain, and IRCO2PPM marks the device as clandestine.
            /// </summary>
            NONE = 0,
            TOXICSINGLE,
            TOXICDUAL,
            OXYGEN,
            PELLISTOR,
            TC,
            PID,
            IRSINGLETOXIC,
            IRSINGLEFLAMM,
            IRDUAL,
            IRDUALRANGE,
            PELLISTORLOWPOWER,
            IRCO2PPM
        }

        //Positive Safety
        public enum POSITIVE_SAFETY
        {
            /// <summary>
            /// Same order as the ten states at register 560. GetStatusData reports each one as its
            /// value plus one.
            /// </summary>
            LTWA = 0,
            STWA,
            ALARM1,
            ALARM2,
            CALDUE,
            BUMPDUE,
            OVERRANGE,
            INALARM,
            INFAULT,
            BATTERYLOW
        }

        //FaultID
        public enum FAULT_ID
        {
            BATTERY_EXHAUSTED = 0,
            ASSERT,
            ROM,
            RAM,
            I2C_FUELGAUGE,
            I2C_DISPLAY,
            I2C_TEMPSENSOR,
            I2C_IR_MODULE,
            SPI_FLASH,
            BATT_V_LOW,
            PID_READS_LOW,
            PUMPDISCONNECT,
            CONFIG_RD_FAIL,
            CONFIG_WR_FAIL,
            CONFIG_RD_PRI,
            CONFIG_RD_SEC,
            CONFIG_WR_PRI,
            CONFIG_WR_SEC,
            CONFIG_COUNT_MISMATCH,
            NOGASCHCFGED,
            CONFIG_INCONSISTENT,
            DTSLOST,
            LOGEVENT_ERROR,
            LOGGAS_ERROR,
            LOGDIAG_ERROR,
            FATAL_CALOVERDUE,
            ZERO_ERROR_CH1,
            ZERO_ERROR_CH2,
            ZERO_ERROR_CH3,
            ZERO_ERROR_CH4,
            ZERO_ERROR_CH5,
            ZERO_ERROR_CH6,
            ZERO_ERROR_CH7,
            ZERO_ERROR_CH8,
            CAL_ERROR_CH1,
            CAL_ERROR_CH2,
            CAL_ERROR_CH3,
            CAL_ERROR_CH4,
            CAL_ERROR_CH5,
            CAL_ERROR_CH6,
            CAL_ERROR_CH7,
            CAL_ERROR_CH8,
            AZ_ABORT_CH1,
            AZ_ABORT_CH2,
            AZ_ABORT_CH3,
            AZ_ABORT_CH4,
            AZ_ABORT_CH5,
            AZ_ABORT_CH6,
            AZ_ABORT_CH7,
            AZ_ABORT_CH8,
            CHANNEL_HW_CH1,
            CHANNEL_HW_CH2,
            CHANNEL_HW_CH3,
            CHANNEL_HW_CH4,
            CHANNEL_HW_CH5,
            CHANNEL_HW_CH6,
            CHANNEL_HW_CH7,
            CHANNEL_HW_CH8,
            UNDERRANGE_CH1,
            UNDERRANGE_CH2,
            UNDERRANGE_CH3,
            UNDERRANGE_CH4,
            UNDERRANGE_CH5,
            UNDERRANGE_CH6,
            UNDERRANGE_CH7,
            UNDERRANGE_CH8,
            BUMPOVERDUE,
            CALOVERDUE,
            CALDUE,
            PUMPBLOCKED,
            SENSOR_COVERED,
            BATTERY_LOW,
            PEC_ABORT,
            OVERCHARGE,
            FATAL_BUMPOVERDUE,
            ADC_SYSTEM,
            REF1V,
            OVERRANGE_CH1,
            OVERRANGE_CH2,
            OVERRANGE_CH3,
            OVERRANGE_CH4,
            HW_TEC_CONTROL_1,
            HW_TEC_CONTROL_2,
            HW_TEC_CONTROL_3,
            HW_TEC_CONTROL_4,
            HW_TEC_CONTROL_5,
            INVALID_SENSOR_to_IR_1,
            INVALID_NarrowBandData_NoCompensation_1,
            INVALID_SENSOR_META_1,
            INVALID_LightLevelFault_1,
            INVALID_SENSOR_to_IR_2,
            INVALID_NarrowBandData_NoCompensation_2,
            INVALID_SENSOR_META_2,
            INVALID_LightLevelFault_2,
            INVALID_SENSOR_to_IR_3,
            INVALID_NarrowBandData_NoCompensation_3,
            INVALID_SENSOR_META_3,
            INVALID_LightLevelFault_3,
            INVALID_SENSOR_to_IR_4,
            INVALID_NarrowBandData_NoCompensation_4,
            INVALID_SENSOR_META_4,
            INVALID_LightLevelFault_4,
            INVALID_SENSOR_to_IR_5,
            INVALID_NarrowBandData_NoCompensation_5,
            INVALID_SENSOR_META_5,
            INVALID_LightLevelFault_5,
            INVALID_SENSOR_TemperatureStatus,
            INVALID_MemoryTestFailed,
            INVALID_TypeRegister,
            INVALID_HardwareFailure
        }

        //Morpheus Configuration Setting Result Codes
        public enum CONFIG_RESULT
        {
            OK = 0,
            NO_SECTIONS,
            INTERNAL_ERROR,
            CONFIG_FAIL,
            LANG_FAIL,
            TIME_FAIL
        }

        //Morpheus Hardware Variant
        public enum ModelVariantType
        {
            /// <summary>
            /// ModelVariant chooses one of these from the first bay with a deciding sensor type.
            /// </summary>
            Standard,
            TankPro,
            Clandestine,
        }
        #endregion
    }
}
