/*
 * Reads an IQ sensor's identity, calibration history and gas details from the device into its own
 * and inherited properties through four block reads. The first block goes whole to
 * Parent.SetCommonIDData and also supplies the date of manufacture. The others give sensor text
 * and numbers, the last zero, calibration and bump times and names, and the gas and
 * cross-calibration names, units and levels. The gas name and unit are then copied onto
 * this.Fixed, and writing defers to the base class.
 */
using System;

namespace Renriren.Device
{
    public partial class IQSensor
    {
        public class IdentificationData : Fixed.IdentificationData
        {
            #region Public Properties

            public ushort HardwareRevision { get; set; } = 0;

            public ushort ConfigVersion { get; set; } = 0;

            public ushort SoftwareIssue { get; set; } = 0;

            public string SensorDescription { get; set; } = "";

            public string SensorManufacturer { get; set; } = "";

            /// <summary>
            /// The three last-event times are kept as the raw signed 32-bit values read.
            /// DateOfManufacture, by contrast, goes through AppGlobals.CalcDate.
            /// </summary>
            public int LastZeroTime { get; set; } = 0;

            public int LastCalTime { get; set; } = 0;

            public int LastBumpTime { get; set; } = 0;

            /// <summary>
            /// Replaces the base table name with IQIdentification.
            /// </summary>
            public override string TableName
            {
                get
                {
                    return "IQIdentification";
                }
            }

            public string LastZeroBy { get; set; } = "";

            public string LastCalBy { get; set; } = "";

            public string LastBumpBy { get; set; } = "";

            public short NumberCrossCal { get; set; } = 0;

            public ushort SelectedCrossCal { get; set; } = 0;

            public string GasName { get; set; }

            public string GasUnit { get; set; }

            public float Range { get; set; }

            public UInt32 UID { get; set; }

            public string CrossCal1Name { get; set; }

            public string CrossCal1Unit { get; set; }

            public float CrossCal1Level { get; set; }

            public string CrossCal2Name { get; set; }

            public string CrossCal2Unit { get; set; }

            public float CrossCal2Level { get; set; }
            #endregion

            #region Public Methods

            #region Init Methods
            public IdentificationData(Device par)
                : base(par)
            {
            }
            #endregion

            #region Database Writing/Reading Methods
            /// <summary>
            /// Both arguments are ignored, and the base write runs with nulls.
            /// </summary>
            public override bool WriteToDevice(System.Collections.Generic.List<int> sections = null, System.ComponentModel.BackgroundWorker thread = null)
            {
                return base.WriteToDevice(null, null);
            }

            /// <summary>
            /// Returns false at the first failed read, keeping fields set by earlier blocks. Counts
            /// are 16-bit registers, so 34 registers give 68 bytes, and the manufacture date is the
            /// last four, at byte 64.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] bytes = null;

                if (Read(1, 34) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                
                Parent.SetCommonIDData(bytes);

                DateOfManufacture = AppGlobals.CalcDate(AppGlobals.Int32FromBytes(bytes, 64, true));

                // 114-byte sensor block: serial text at 0; type, config version, software issue
                // and 32-bit UID from byte 40; then three text fields. The SensorType read here is
                // what SupportsFeature checks for the pellistor saver.
                if (Read(7, 57) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                SensorSerial = AppGlobals.StringFromBytes(bytes, 0, 16, true);
                SensorType = AppGlobals.UInt16FromBytes(bytes, 40);
                ConfigVersion = AppGlobals.UInt16FromBytes(bytes, 42);
                SoftwareIssue = AppGlobals.UInt16FromBytes(bytes, 44);
                SensorUID = AppGlobals.UInt32FromBytes(bytes, 46);
                SensorDescription = AppGlobals.StringFromBytes(bytes, 50, 32, true);
                SensorManufacturer = AppGlobals.StringFromBytes(bytes, 82, 16, true);
                SensorIdent = AppGlobals.StringFromBytes(bytes, 98, 16, true);

                if (Read(1100, 46) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                SensorRange = AppGlobals.FloatFromBytes(bytes, 0);
                // A SensorRange that decodes as NaN is stored as 1.0; any other value, including
                // zero, is kept.
                if (float.IsNaN(SensorRange))
                {
                    SensorRange = 1.0f;
                }
                LastZeroTime = AppGlobals.Int32FromBytes(bytes, 10, true);
                LastCalTime = AppGlobals.Int32FromBytes(bytes, 14, true);
                LastZeroBy = AppGlobals.StringFromBytes(bytes, 38, 16, true);
                LastCalBy = AppGlobals.StringFromBytes(bytes, 54, 16, true);
                LastBumpBy = AppGlobals.StringFromBytes(bytes, 70, 16, true);
                LastBumpTime = AppGlobals.Int32FromBytes(bytes, 86, true);
                // The cross-calibration count is a signed word at byte 90, the end of the 92-byte
                // block.
                NumberCrossCal = AppGlobals.Int16FromBytes(bytes, 90);

                if (Read(1115, 54) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                GasName = AppGlobals.StringFromBytes(bytes, 0, 16, true);
                GasUnit = AppGlobals.StringFromBytes(bytes, 16, 16, true);
                Range = AppGlobals.FloatFromBytes(bytes, 32);
                CrossCal1Name = AppGlobals.StringFromBytes(bytes, 36, 16, true);
                CrossCal1Unit = AppGlobals.StringFromBytes(bytes, 52, 16, true);
                CrossCal1Level = AppGlobals.FloatFromBytes(bytes, 68);
                CrossCal2Name = AppGlobals.StringFromBytes(bytes, 72, 16, true);
                CrossCal2Unit = AppGlobals.StringFromBytes(bytes, 88, 16, true);
                CrossCal2Level = AppGlobals.FloatFromBytes(bytes, 104);
                // Range from this block is kept apart from the SensorRange read earlier. The gas
                // name and unit are also copied onto the GasName and Unit of this.Fixed.
                this.Fixed.GasName = GasName;
                this.Fixed.Unit = GasUnit;


                return true;
            }
            #endregion
            #endregion
        }
    }
}
