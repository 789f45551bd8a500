/*
 * Holds one channel's configuration for a Gasmaster-type device and converts it between three
 * forms: a fixed-offset byte block read from the device, a database row, and a shorter byte block
 * built for writing back. FromBytes and ToBytes use the same offsets for everything from 0 to 73,
 * so a block made by ToBytes lines up with the first 74 bytes that FromBytes reads. The four
 * scaling values InputZero to OutputScale are filled only by FromBytes and are never written by
 * ToBytes or FromRow. Property initialisers give defaults that stay until one of the loaders
 * overwrites them.
 */
using System;

namespace Renriren.Device
{
    /// <summary>
    /// Index is set only by the constructor; none of the byte or row layouts carry it, so the
    /// caller decides which channel a block or row belongs to.
    /// </summary>
    public class GasmasterChannelData
    {
        public int Index { get; set; }
        public GasmasterEnums.GasmasterChannelType Type { get; set; } = GasmasterEnums.GasmasterChannelType.Detector4To20Source;
        public String Location { get; set; }
        public String GasName { get; set; }
        public float Range { get; set; } = 100f;
        public GasmasterEnums.GasmasterUnitType Unit { get; set; } = GasmasterEnums.GasmasterUnitType.UnitPPM;
        /// <summary>
        /// Default alarm levels sit on the default 0 to 100 range, with Alarm1Off one unit below
        /// Alarm1On; alarm 2 has an on level but no separate off level.
        /// </summary>
        public float Alarm1On { get; set; } = 10f;
        public float Alarm1Off { get; set; } = 9f;
        public GasmasterEnums.GasmasterChannelDirection Alarm1Direction { get; set; } = GasmasterEnums.GasmasterChannelDirection.Rising;
        public GasmasterEnums.GasmasterRelayType Alarm1RelayType { get; set; } = GasmasterEnums.GasmasterRelayType.NonLatching;
        public GasmasterEnums.GasmasterRelayEnergisation Alarm1RelayEnergisation { get; set; } = GasmasterEnums.GasmasterRelayEnergisation.DeEnergised;
        public float Alarm2On { get; set; } = 20f;
        public GasmasterEnums.GasmasterChannelDirection Alarm2Direction { get; set; } = GasmasterEnums.GasmasterChannelDirection.Rising;
        public GasmasterEnums.GasmasterRelayType Alarm2RelayType { get; set; } = GasmasterEnums.GasmasterRelayType.NonLatching;
        public GasmasterEnums.GasmasterRelayEnergisation Alarm2RelayEnergisation { get; set; } = GasmasterEnums.GasmasterRelayEnergisation.DeEnergised;
        /// <summary>
        /// No initialiser, so this holds the enum's zero value until a loader sets it.
        /// </summary>
        public GasmasterEnums.GasmasterChannelFaultInterpret InterpretLow { get; set; }
        public GasmasterEnums.GasmasterChannelZFS ApplyZFS { get; set; } = GasmasterEnums.GasmasterChannelZFS.NoZFS;
        public int ResetTime { get; set; } = 1;
        public int StabilisationTime { get; set; } = 60;
        public GasmasterEnums.GasmasterAlarmSilentType Alarm1Silent { get; set; } = GasmasterEnums.GasmasterAlarmSilentType.Annunciated;
        /// <summary>
        /// These four default to 0 and change only through FromBytes.
        /// </summary>
        public float InputZero { get; set; }
        public float InputScale { get; set; }
        public float OutputZero { get; set; }
        public float OutputScale { get; set; }
        /// <summary>
        /// Keeps 0.17 unless FromBytes reads a Gasmaster 3 block or FromRow supplies a value.
        /// </summary>
        public float InputScaleLimit { get; set; } = 0.17f;

        public GasmasterChannelData(int idx)
        {
            Index = idx;
        }

        /// <summary>
        /// Fields are packed with no padding: two 16-byte strings at 0 and 16, then two-byte enums
        /// and four-byte floats; for example, Range at 34 is followed by Unit at 38. The last float
        /// read starts at 86, or at 90 when bGasmaster3 is set, so the array must reach that far.
        /// </summary>
        public void FromBytes(byte[] bytes, bool bGasmaster3)
        {
            Location = AppGlobals.StringFromBytes(bytes, 0, 16, true);
            GasName = AppGlobals.StringFromBytes(bytes, 16, 16, true);
            Type = (GasmasterEnums.GasmasterChannelType)AppGlobals.Int16FromBytes(bytes, 32);
            Range = AppGlobals.FloatFromBytes(bytes, 34);
            Unit = (GasmasterEnums.GasmasterUnitType)AppGlobals.Int16FromBytes(bytes, 38);
            Alarm1On = AppGlobals.FloatFromBytes(bytes, 40);
            Alarm1Off = AppGlobals.FloatFromBytes(bytes, 44);
            Alarm1Direction = (GasmasterEnums.GasmasterChannelDirection)AppGlobals.Int16FromBytes(bytes, 48);
            Alarm1RelayType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(bytes, 50);
            Alarm1RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)AppGlobals.Int16FromBytes(bytes, 52);
            Alarm2On = AppGlobals.FloatFromBytes(bytes, 54);
            Alarm2Direction = (GasmasterEnums.GasmasterChannelDirection)AppGlobals.Int16FromBytes(bytes, 58);
            Alarm2RelayType = (GasmasterEnums.GasmasterRelayType)AppGlobals.Int16FromBytes(bytes, 60);
            Alarm2RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)AppGlobals.Int16FromBytes(bytes, 62);
            InterpretLow = (GasmasterEnums.GasmasterChannelFaultInterpret)AppGlobals.Int16FromBytes(bytes, 64);
            ApplyZFS = (GasmasterEnums.GasmasterChannelZFS)AppGlobals.Int16FromBytes(bytes, 66);
            // Read unsigned, so any value from 0 to 65535 lands in the int property without
            // turning negative.
            ResetTime = AppGlobals.UInt16FromBytes(bytes, 68);
            StabilisationTime = AppGlobals.UInt16FromBytes(bytes, 70);
            Alarm1Silent = (GasmasterEnums.GasmasterAlarmSilentType)AppGlobals.Int16FromBytes(bytes, 72);
            InputZero = AppGlobals.FloatFromBytes(bytes, 74);
            InputScale = AppGlobals.FloatFromBytes(bytes, 78);
            OutputZero = AppGlobals.FloatFromBytes(bytes, 82);
            OutputScale = AppGlobals.FloatFromBytes(bytes, 86);
            // Only Gasmaster 3 blocks carry the extra float at offset 90; for other models the
            // current InputScaleLimit is kept.
            if (bGasmaster3)
            {
                InputScaleLimit = AppGlobals.FloatFromBytes(bytes, 90);
            }
        }

        /// <summary>
        /// Column names match property names. Enum columns are unboxed by a direct cast, so each
        /// cell must hold the exact enum or its underlying int; a boxed short or long throws
        /// InvalidCastException. Numeric columns go through Convert, which accepts any convertible
        /// type.
        /// </summary>
        public void FromRow(System.Data.DataRow row)
        {
            Location = Convert.ToString(row["Location"]);
            GasName = Convert.ToString(row["GasName"]);
            Type = (GasmasterEnums.GasmasterChannelType)row["Type"];
            Range = Convert.ToSingle(row["Range"]);
            Unit = (GasmasterEnums.GasmasterUnitType)row["Unit"];
            Alarm1On = Convert.ToSingle(row["Alarm1On"]);
            Alarm1Off = Convert.ToSingle(row["Alarm1Off"]);
            Alarm1Direction = (GasmasterEnums.GasmasterChannelDirection)row["Alarm1Direction"];
            Alarm1RelayType = (GasmasterEnums.GasmasterRelayType)row["Alarm1RelayType"];
            Alarm1RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)row["Alarm1RelayEnergisation"];
            Alarm2On = Convert.ToSingle(row["Alarm2On"]);
            Alarm2Direction = (GasmasterEnums.GasmasterChannelDirection)row["Alarm2Direction"];
            Alarm2RelayType = (GasmasterEnums.GasmasterRelayType)row["Alarm2RelayType"];
            Alarm2RelayEnergisation = (GasmasterEnums.GasmasterRelayEnergisation)row["Alarm2RelayEnergisation"];
            InterpretLow = (GasmasterEnums.GasmasterChannelFaultInterpret)row["InterpretLow"];
            ApplyZFS = (GasmasterEnums.GasmasterChannelZFS)row["ApplyZFS"];
            ResetTime = Convert.ToInt32(row["ResetTime"]);
            StabilisationTime = Convert.ToInt32(row["StabilisationTime"]);
            Alarm1Silent = (GasmasterEnums.GasmasterAlarmSilentType)row["Alarm1Silent"];
            // InputScaleLimit is the only scaling value taken from the row.
            InputScaleLimit = Convert.ToSingle(row["InputScaleLimit"]);
        }

        /// <summary>
        /// Builds a 74-byte block for offsets 0 to 73, ending with Alarm1Silent at 72 and 73; the
        /// scaling floats from 74 upward are not included.
        /// </summary>
        public byte[] ToBytes()
        {
            var bytes = new byte[74];

            AppGlobals.AddStringToArray(ref bytes, 0, Location, false);
            AppGlobals.AddStringToArray(ref bytes, 16, GasName, false);
            // Enum values are narrowed to short, so only values that fit 16 bits come through
            // unchanged.
            AppGlobals.AddInt16ToArray(ref bytes, 32, (short)Type);
            AppGlobals.AddFloatToArray(ref bytes, 34, Range, false);
            AppGlobals.AddInt16ToArray(ref bytes, 38, (short)Unit);
            AppGlobals.AddFloatToArray(ref bytes, 40, Alarm1On, false);
            AppGlobals.AddFloatToArray(ref bytes, 44, Alarm1Off, false);
            AppGlobals.AddInt16ToArray(ref bytes, 48, (short)Alarm1Direction);
            AppGlobals.AddInt16ToArray(ref bytes, 50, (short)Alarm1RelayType);
            AppGlobals.AddInt16ToArray(ref bytes, 52, (short)Alarm1RelayEnergisation);
            AppGlobals.AddInt16ToArray(ref bytes, 52, (short)Alarm1RelayEnergisation);
            AppGlobals.AddFloatToArray(ref bytes, 54, Alarm2On, false);
            AppGlobals.AddInt16ToArray(ref bytes, 58, (short)Alarm2Direction);
            AppGlobals.AddInt16ToArray(ref bytes, 58, (short)Alarm2Direction);
            AppGlobals.AddInt16ToArray(ref bytes, 60, (short)Alarm2RelayType);
            AppGlobals.AddInt16ToArray(ref bytes, 62, (short)Alarm2RelayEnergisation);
            AppGlobals.AddInt16ToArray(ref bytes, 64, (short)InterpretLow);
            AppGlobals.AddInt16ToArray(ref bytes, 66, (short)ApplyZFS);
            // The ushort cast is unchecked by default, so out-of-range values wrap: a ResetTime of
            // 70000 is written as 4464 (70000 − 65536).
            AppGlobals.AddUInt16ToArray(ref bytes, 68, (ushort)ResetTime, false);
            AppGlobals.AddUInt16ToArray(ref bytes, 70, (ushort)StabilisationTime, false);
            AppGlobals.AddInt16ToArray(ref bytes, 72, (short)Alarm1Silent);
            return bytes;
        }
    }
}
