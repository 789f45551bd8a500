/*
 * Defines the four-channel T4 device on top of the Harmony base. It reports its type, enables the
 * flash-bump and bootloader features, and fills in a default four-bay, four-channel configuration
 * when initialized virtually. GetFlashBumpData pulls a recorded flash-bump trace over Modbus by
 * writing a sample index and reading four 16-bit values back, 310 times. Two tables map correction
 * factors to gas names, and GetNotifications adds a firmware-update notice when VersionValue is
 * below 3. EnterBootloaderMode sends a 32-bit code to a single register address.
 */
using Modbus.Client;
using Modbus.IO;
using System;
using Modbus;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
    public class T4 : Harmony
    {
        /// <summary>
        /// The type is fixed, and the setter discards any value.
        /// </summary>
        public override DeviceType Type { get => DeviceType.T4; set { } }

        public override int ChannelCount { get => 4; }
        public override bool AllowDBConfigurations { get => true; }

        /// <summary>
        /// Adds FlashBump and Bootloader to whatever the Harmony base supports.
        /// </summary>
        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.FlashBump:
                case FeatureType.Bootloader:
                    return true;
                default:
            return base.SupportsFeature(feature);
            }
        }

        /// <summary>
        /// Runs the base initialization before LoadDefaults fills in bays, channels and
        /// configuration.
        /// </summary>
        public override void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
        {
            base.InitVirtual(_filename, dbFactory);
            LoadDefaults();
        }

        /// <summary>
        /// Bay numbers passed to HarmonyBay run from 1 to 4, while get_HarmonyBay and
        /// get_HarmonyChannel below take zero-based indices.
        /// </summary>
        public override void LoadDefaults()
        {

            // create 4 bays
            for (int bay = 1; bay <= 4; bay++)
            {
                Bays.Add(new HarmonyBay(this, (short)bay));
            }

            // create 4 channels
            for (int chan = 1; chan <= 4; chan++)
            {
                Channels.Add(new HarmonyChannel(this, chan));
            }

            #region common configuration
            HarmonyConfiguration.ConfidenceEnable = 4;
            HarmonyConfiguration.ConfidenceInterval = 30;
            HarmonyConfiguration.Splash2Enable = 0;
            HarmonyConfiguration.Splash2Line1 = "YOUR MESSAGE HERE";
            HarmonyConfiguration.Splash2Line2 = "AND ANOTHER HERE";
            HarmonyConfiguration.UserConfigAdjust = 0;
            HarmonyConfiguration.StartupZeroAction = 1;
            HarmonyConfiguration.BacklightControl = 1;
            HarmonyConfiguration.ThresholdLoggingEnable = 0;
            HarmonyConfiguration.GlobalBumpTestEnable = 0;
            HarmonyConfiguration.BumpTestIntermittentInterval = 180;
            HarmonyConfiguration.BumpCalInterval = 180;
            HarmonyConfiguration.CalDueLockout = 0;
            HarmonyConfiguration.BumpLock = 0;
            HarmonyConfiguration.LoggingInterval = 10;
            HarmonyConfiguration.HomeScreenMode = 0;
            HarmonyConfiguration.HomeScreenFlip = 0;
            HarmonyConfiguration.HomeScreenText = "";
            #endregion

            #region four bay
            //put sensor in each bay
            get_HarmonyBay(0).SensorType = Harmony.BAYTYPE.TOXICSINGLE;
            get_HarmonyBay(1).SensorType = Harmony.BAYTYPE.OXYGEN;
            get_HarmonyBay(2).SensorType = Harmony.BAYTYPE.TOXICSINGLE;
            get_HarmonyBay(3).SensorType = Harmony.BAYTYPE.PELLISTOR;

            // set bay associations
            get_HarmonyBay(0).ChannelAID = 1;
            // Bay index n links to channel number n+1, so ChannelAID is one-based while the bay
            // index is zero-based.
            get_HarmonyBay(1).ChannelAID = 2;
            get_HarmonyBay(2).ChannelAID = 3;
            get_HarmonyBay(3).ChannelAID = 4;


            // set channel associations
            for (int index = 0; index < Channels.Count; index++)
            {
                HarmonyChannel chan = (HarmonyChannel)Channels[index];
                // Pairs each channel with the bay at the same list position, so Bays must hold at
                // least as many entries as Channels.
                chan.Bay = this.Bays[index];
            }

            // Sets shared channel defaults. The per-channel blocks after this loop run later and
            // override some of them: LTWA and STWA for H2S and CO, Alarm1Type for O2, and
            // DisplayUnits for O2 and FLAM. Swapping the order would lose those overrides.
            for (int chan = 0; chan <= 3; chan++)
            {
                get_HarmonyChannel(chan).CalInterval = 180;
                get_HarmonyChannel(chan).Alarm1Latching = 1;
                get_HarmonyChannel(chan).Alarm1Type = 1;
                get_HarmonyChannel(chan).Alarm2Type = 1;
                get_HarmonyChannel(chan).DisplayUnits = Harmony.CharacterisationData.Unit.PPM;
                get_HarmonyChannel(chan).LTWA = 0; 
                get_HarmonyChannel(chan).STWA = 0; 
                get_HarmonyChannel(chan).BumpTestLimits = 5;
                get_HarmonyChannel(chan).SerialBumpStabiliseTime = 45;
            }


            // CH1 H2S
            get_HarmonyChannel(0).SensorID = 1029;
            get_HarmonyChannel(0).DisplayName = "H2S";
            get_HarmonyChannel(0).Range = 100;
            get_HarmonyChannel(0).Alarm1Level = 5f;
            get_HarmonyChannel(0).Alarm2Level = 10f;
            get_HarmonyChannel(0).LTWA = 5;
            get_HarmonyChannel(0).STWA = 10;
            get_HarmonyChannel(0).LogThreshold = 1f;
            get_HarmonyChannel(0).SerialBumpStabiliseTime = 60;

            // CH2 O2
            get_HarmonyChannel(1).SensorID = 1030;
            get_HarmonyChannel(1).DisplayName = "O2";
            get_HarmonyChannel(1).Range = 30;
            get_HarmonyChannel(1).DisplayUnits = CharacterisationData.Unit.PercentVol;
            get_HarmonyChannel(1).Alarm1Level = 19f;
            get_HarmonyChannel(1).Alarm2Level = 23.5f;
            // O2 is the only channel whose Alarm1Type is set back to 0.
            get_HarmonyChannel(1).Alarm1Type = 0;
            get_HarmonyChannel(1).LogThreshold = 0.2f;
            get_HarmonyChannel(1).SerialBumpStabiliseTime = 30;

            // CH3 CO
            get_HarmonyChannel(2).SensorID = 1031;
            get_HarmonyChannel(2).DisplayName = "CO";
            get_HarmonyChannel(2).Range = 999f;
            get_HarmonyChannel(2).Alarm1Level = 30f;
            get_HarmonyChannel(2).Alarm2Level = 100f;
            get_HarmonyChannel(2).LTWA = 30;
            get_HarmonyChannel(2).STWA = 100;
            get_HarmonyChannel(2).LogThreshold = 3;

            // CH4 CH4
            get_HarmonyChannel(3).SensorID = 1032;
            get_HarmonyChannel(3).DisplayName = "FLAM";
            get_HarmonyChannel(3).Range = 100;
            get_HarmonyChannel(3).DisplayUnits = CharacterisationData.Unit.PercentLEL;
            get_HarmonyChannel(3).Alarm1Level = 20f;
            get_HarmonyChannel(3).Alarm2Level = 40f;
            // Only the flammable channel sets a PIDCorrectionFactor; 1.0 is the Methane entry in
            // both tables below.
            get_HarmonyChannel(3).PIDCorrectionFactor = 1f;
            get_HarmonyChannel(3).LogThreshold = 2;
           #endregion
        }

        /// <summary>
        /// Maps a correction factor to a gas name. The keys are floats, so a lookup only hits when
        /// the float matches a key exactly.
        /// </summary>
        public static readonly Dictionary<float, string> CorrectionFactorsSGX = new Dictionary<float, string>()
        {
            { 1.0f, "Methane" },
            { 1.01f, "Hydrogen" },
            { 1.22f, "Ethane" },
            { 1.69f, "Acetylene" },
            { 1.72f, "Propane" },
        };
        public static readonly Dictionary<float, string> CorrectionFactors4P75 = new Dictionary<float, string>()
        {
            { 1.0f, "Methane" },
            { 0.72f, "Hydrogen" },
            { 1.83f, "Propane/Butane" },
            { 2.22f, "Pentane" },
        };

        /// <summary>
        /// Reads 310 samples of four readings each. For each index it writes the index to register
        /// 5016 and then reads four registers from 5017. The read must follow the write because
        /// ResultBytes holds only the latest reply. Each reading is a big-endian Int16 at byte
        /// offsets 0, 2, 4 and 6, stored into CO, O2, Pell and H2S in that order.
        /// </summary>
        public DataTable GetFlashBumpData()
        {
            ushort Index = 0;
            DataTable dt = new DataTable();
            // Columns are created without a type, so DataColumn defaults them to string and each
            // number is stored as text.
            dt.Columns.Add(new System.Data.DataColumn("Secs"));
            dt.Columns.Add(new System.Data.DataColumn("CO"));
            dt.Columns.Add(new System.Data.DataColumn("O2"));
            dt.Columns.Add(new System.Data.DataColumn("Pell"));
            dt.Columns.Add(new System.Data.DataColumn("H2S"));

            for (Index = 0; Index < 310; Index++)
            {
                MBComms.WriteRegisters(5016, Index);
                MBComms.ReadRegisters(5017, 4);

                DataRow r = dt.NewRow();
                // Indexes below 300 map to tenths of a second, 0 to 29.9. From 300 on, 30 is
                // added, so index 300 is 60.0 and 309 is 60.9, leaving a gap between 29.9 and 60.
                r[0] = (Index < 300 ? (double)Index / 10 : (double)Index / 10 + 30d);
                r[1] = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
                r[2] = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 2);
                r[3] = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 4);
                r[4] = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 6);
                dt.Rows.Add(r);
            }
            return dt;
        }

        public override List<NotificationData> GetNotifications()
        {
            List<NotificationData> list = base.GetNotifications();

            // Firmware versions below 3 add one FirmwareUpdate notice to the base list.
            if (VersionValue < 3)
                list.Add(new NotificationData(this, NotificationType.FirmwareUpdate, 1));
            return list;
        }

        /// <summary>
        /// Converts code to a 32-bit value; Convert throws for non-numeric input. It packs the
        /// value with AddUInt32ToArray without flip, so on a little-endian host the high 16-bit
        /// word comes first, with each word low byte first. The four bytes go to register 5015, and
        /// Write's result is returned.
        /// </summary>
        public override bool EnterBootloaderMode(object code)
        {
            var flashCode = Convert.ToUInt32(code);

            byte[] bytes = new byte[4];
            AppGlobals.AddUInt32ToArray(ref bytes, 0, flashCode);

            return Write(5015, bytes);
        }
    }
}
