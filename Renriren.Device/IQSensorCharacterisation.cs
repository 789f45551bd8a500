/*
 * Carries an IQ sensor's gas characterisation, from identification text and operating limits
 * through alarm defaults to ten-entry linearisation and temperature-compensation tables, and moves
 * it between a database row and the device registers. ReadFromDevice and WriteToDeviceCRC walk the
 * same register blocks with the same byte offsets, so a layout change must be made in both. A
 * write opens with a header at 2200, sends every block, settles the CRC from the device or from
 * the held value, writes it to 2202, writes 2 to 2201 and reads the outcome from 2203 into
 * SaveResult. WriteToDevice and WriteToDeviceDbCRC only choose the CRC source.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;

namespace Renriren.Device
{
    public partial class IQSensor
    {
        public class CharacterisationData : Fixed.CharacterisationData
        {
            #region Public Properties

            #region Ordered First To Last
            #region Identification Block
            /// <summary>
            /// Most identification values travel in the 78-byte block at 1600.
            /// NumberOfCrossCalOptions, IsCO2 and the two temperature limits are in the 64-byte
            /// block at 1609, and CRC comes from 2204.
            /// </summary>
            public ushort NumberOfCrossCalOptions { get; set; }

            public ushort IsCO2 { get; set; }

            public ushort CRC { get; set; }

            public string Description { get; set; } = "";

            public string Manufacturer { get; set; } = "";

            public string Identification { get; set; } = "";

            public ushort ConfigVersion { get; set; }

            public ushort Issue { get; set; }

            public ushort SensorTech { get; set; }

            public ushort NominalLifeInMonths { get; set; }

            public ushort InputGainSetting { get; set; }

            public UInt32 UID { get; set; }

            public short TempLoLimit { get; set; }

            public short TempHiLimit { get; set; }
            #endregion
            #region Operational Block

            /// <summary>
            /// Everything from ColdStartTime through CrossCalFactor2 is in the 64-byte block at
            /// 1609, though not in declaration order. The cross-calibration names, units, levels
            /// and LEL volume factors form the 80-byte block at 1631.
            /// </summary>
            public ushort ColdStartTime { get; set; }

            public ushort WarmStartTime { get; set; }

            public ushort FilterLevel { get; set; }

            public float ObscurationFaultLevel { get; set; }

            public float ObscurationWarningLevel { get; set; }

            public float ZeroFaultLevel { get; set; }

            public float SpanFaultLevel { get; set; }

            public ushort PellistorSupplyV { get; set; }

            public ushort PellistorOnTime { get; set; }

            public ushort PellistorOffTime { get; set; }

            public float MOSSensorIdealHeaterR { get; set; }

            public ushort CalibrationAvgTime { get; set; }

            public ushort CalibrationAvgDisc { get; set; }

            public float ProdCalLimit { get; set; }

            public float FieldCalLoLimit { get; set; }

            public float FieldCalHiLimit { get; set; }

            public float CrossCalFactor1 { get; set; }

            public float CrossCalFactor2 { get; set; }

            public string CrossCalGasName1 { get; set; } = "";

            public string CrossCalGasName2 { get; set; } = "";

            public string CrossCalGasUnit1 { get; set; } = "";

            public string CrossCalGasUnit2 { get; set; } = "";

            public float CrossCalLevel1 { get; set; }

            public float CrossCalLevel2 { get; set; }

            public float CrossCalLELVolFactor1 { get; set; }

            public float CrossCalLELVolFactor2 { get; set; }
            #endregion
            #region Default Block and Intermediate Setting

            /// <summary>
            /// These defaults are the 70-byte block at 1700, except PellistorSaverLevel. That value
            /// starts the 26-byte block at 1721, along with the bump timing, the three intervals
            /// and OutputRange declared below.
            /// </summary>
            public float BumpTestLevel { get; set; }

            public float Alarm1Level { get; set; }

            public ushort Alarm1Direction { get; set; }

            public float Alarm2Level { get; set; }

            public ushort Alarm2Direction { get; set; }

            public ushort ZeroSuppression { get; set; }

            public string DisplayName { get; set; } = "";

            public string DisplayUnit { get; set; } = "";

            public float BumpTestLoLimit { get; set; }

            public float BumpTestHiLimit { get; set; }

            public float DefaultCalLevel { get; set; }

            public float PellistorSaverLevel { get; set; }
            #endregion

            public ushort BumpTestResponseTimeout { get; set; }

            public ushort BumpTestTime { get; set; }

            public uint CalDueInterval { get; set; }

            public uint CalNagInterval { get; set; }

            public uint BumpDueInterval { get; set; }

            public float OutputRange { get; set; }

            /// <summary>
            /// Range, IdealGain, VolGasTo100PercLEL and NoLinearisationPoints form the 14-byte
            /// header of the block at 2000. A write also sends Range to 2000 on its own, right
            /// after the 2200 header.
            /// </summary>
            public float Range { get; set; }

            public float IdealGain { get; set; }

            public float VolGasTo100PercLEL { get; set; }

            /// <summary>
            /// All ten entries of each table are always read and written, whatever
            /// NoLinearisationPoints holds. Entries 0 to 4 live in the 2000 block and entries 5 to
            /// 9 in the 2014 block.
            /// </summary>
            public ushort NoLinearisationPoints { get; set; }

            /// <summary>
            /// Public fields with a fixed length of ten. Database columns numbered 1 to 10 fill
            /// indices 0 to 9, so ApparentGas3 lands in ApparentGas[2].
            /// </summary>
            public float[] ApparentGas = new float[10];

            public float[] ActualGas = new float[10];

            /// <summary>
            /// Ten temperature records of point, zero offset and gain, split five and five across
            /// the blocks at 2100 and 2116. As with linearisation, all ten are transferred
            /// regardless of NoTemperaturePoints.
            /// </summary>
            public ushort NoTemperaturePoints { get; set; }

            public short[] TemperaturePoint = new short[10];

            public float[] ZeroOffset = new float[10];

            public float[] Gain = new float[10];
            #endregion

            #endregion

            #region Public Methods

            #region Init Methods
            public CharacterisationData() : base(null)
            { }
            public CharacterisationData(Device dev)
                : base(dev)
            {
            }

            /// <summary>
            /// Loads record key at construction. The flag ReadFromDatabase returns is discarded, so
            /// an absent record leaves every property at its default.
            /// </summary>
            public CharacterisationData(Device dev, int key)
                : base(dev)
            {
                DBKey = key;
                ReadFromDatabase();
            }
            #endregion

            #region Database Writing/Reading Methods
            /// <summary>
            /// Only the first row returned for DBKey is used; with no row the method returns false
            /// and changes nothing. A column named by an array prefix plus a number fills that
            /// array at the number minus one, so 0 or any number above 10 throws
            /// IndexOutOfRangeException. Columns ending in Key are skipped, and all others are
            /// passed by name to AppGlobals.SetValue.
            /// </summary>
            public override bool ReadFromDatabase()
            {
                IQDatabaseComms IQComms = new IQDatabaseComms(null, null);
                DataTable iqTable = IQComms.GetCharacterisation(DBKey);

                if (iqTable.Rows.Count == 0)
                {
                    return false;
                }

                for (int i = 0; i < iqTable.Columns.Count; i++)
                {
                    string currName = iqTable.Columns[i].ColumnName;
                    object obj = iqTable.Rows[0][currName];

                    if (currName.StartsWith("ApparentGas", StringComparison.OrdinalIgnoreCase))
                    {
                        int index = int.Parse(currName.Replace("ApparentGas", ""));
                        ApparentGas[index - 1] = Convert.ToSingle(obj);
                    }
                    else if (currName.StartsWith("ActualGas", StringComparison.OrdinalIgnoreCase))
                    {
                        int index = int.Parse(currName.Replace("ActualGas", ""));
                        ActualGas[index - 1] = Convert.ToSingle(obj);
                    }
                    else if (currName.StartsWith("TemperaturePoint", StringComparison.OrdinalIgnoreCase))
                    {
                        int index = int.Parse(currName.Replace("TemperaturePoint", ""));
                        TemperaturePoint[index - 1] = Convert.ToInt16(obj);
                    }
                    else if (currName.StartsWith("ZeroOffset", StringComparison.OrdinalIgnoreCase))
                    {
                        int index = int.Parse(currName.Replace("ZeroOffset", ""));
                        ZeroOffset[index - 1] = Convert.ToSingle(obj);
                    }
                    else if (currName.StartsWith("Gain", StringComparison.OrdinalIgnoreCase))
                    {
                        // Any column starting with Gain that no earlier prefix matched is treated
                        // as a numbered gain entry, so the rest of its name must parse as an
                        // integer.
                        int index = int.Parse(currName.Replace("Gain", ""));
                        Gain[index - 1] = Convert.ToSingle(obj);
                    }
                    else if (!currName.EndsWith("Key", StringComparison.OrdinalIgnoreCase))
                    {
                        // The column name is passed unchanged, so database column names must line
                        // up with what AppGlobals.SetValue looks for on this object.
                        AppGlobals.SetValue(this, currName, obj);
                    }
                }
                return true;
            }

            /// <summary>
            /// Writes the word 1 to 2200 first, then reads ten blocks in a fixed order and returns
            /// false at the first failure, keeping whatever the earlier blocks already set. Each
            /// Read count is in 16-bit registers and yields twice that many bytes in
            /// MBComms.ResultBytes; for example, 39 registers give the 78 bytes decoded from 1600.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] bytes = null;
                int pos = 0;

                bytes = new byte[2];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, 1, false);
                if (Write(2200, bytes) == false)
                {
                    return false;
                }

                if (Read(1600, 39) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                ConfigVersion = AppGlobals.UInt16FromBytes(bytes, 0);
                Issue = AppGlobals.UInt16FromBytes(bytes, 2);
                SensorTech = AppGlobals.UInt16FromBytes(bytes, 4);
                // Text fields are fixed width: a 32-byte description at byte 6, then 16-byte
                // manufacturer and identification fields at 38 and 54. The 32-bit UID fills bytes
                // 74 to 77, the end of the block.
                Description = AppGlobals.StringFromBytes(bytes, 6, 32, true);
                Manufacturer = AppGlobals.StringFromBytes(bytes, 38, 16, true);
                Identification = AppGlobals.StringFromBytes(bytes, 54, 16, true);
                NominalLifeInMonths = AppGlobals.UInt16FromBytes(bytes, 70);
                InputGainSetting = AppGlobals.UInt16FromBytes(bytes, 72);
                UID = AppGlobals.UInt32FromBytes(bytes, 74);
                if (Read(1609, 32) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                ColdStartTime = AppGlobals.UInt16FromBytes(bytes, 0);
                WarmStartTime = AppGlobals.UInt16FromBytes(bytes, 2);
                FilterLevel = AppGlobals.UInt16FromBytes(bytes, 4);
                // The temperature limits are decoded as signed values, unlike the unsigned words
                // around them, so values below zero come through as negative numbers.
                TempLoLimit = AppGlobals.Int16FromBytes(bytes, 6);
                TempHiLimit = AppGlobals.Int16FromBytes(bytes, 8);
                ObscurationFaultLevel = AppGlobals.FloatFromBytes(bytes, 10);
                ObscurationWarningLevel = AppGlobals.FloatFromBytes(bytes, 14);
                ZeroFaultLevel = AppGlobals.FloatFromBytes(bytes, 18);
                SpanFaultLevel = AppGlobals.FloatFromBytes(bytes, 22);
                PellistorSupplyV = AppGlobals.UInt16FromBytes(bytes, 26);
                MOSSensorIdealHeaterR = AppGlobals.FloatFromBytes(bytes, 28);
                CalibrationAvgTime = AppGlobals.UInt16FromBytes(bytes, 32);
                CalibrationAvgDisc = AppGlobals.UInt16FromBytes(bytes, 34);
                ProdCalLimit = AppGlobals.FloatFromBytes(bytes, 36);
                FieldCalLoLimit = AppGlobals.FloatFromBytes(bytes, 40);
                FieldCalHiLimit = AppGlobals.FloatFromBytes(bytes, 44);
                PellistorOnTime = AppGlobals.UInt16FromBytes(bytes, 48);
                PellistorOffTime = AppGlobals.UInt16FromBytes(bytes, 50);
                IsCO2 = AppGlobals.UInt16FromBytes(bytes, 52);
                NumberOfCrossCalOptions = AppGlobals.UInt16FromBytes(bytes, 54);
                CrossCalFactor1 = AppGlobals.FloatFromBytes(bytes, 56);
                CrossCalFactor2 = AppGlobals.FloatFromBytes(bytes, 60);

                if (Read(1631, 40) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                CrossCalGasName1 = AppGlobals.StringFromBytes(bytes, 0, 16, true);
                CrossCalGasName2 = AppGlobals.StringFromBytes(bytes, 16, 16, true);
                CrossCalGasUnit1 = AppGlobals.StringFromBytes(bytes, 32, 16, true);
                CrossCalGasUnit2 = AppGlobals.StringFromBytes(bytes, 48, 16, true);
                CrossCalLevel1 = AppGlobals.FloatFromBytes(bytes, 64);
                CrossCalLevel2 = AppGlobals.FloatFromBytes(bytes, 68);
                CrossCalLELVolFactor1 = AppGlobals.FloatFromBytes(bytes, 72);
                CrossCalLELVolFactor2 = AppGlobals.FloatFromBytes(bytes, 76);

                if (Read(1700, 35) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                BumpTestLevel = AppGlobals.FloatFromBytes(bytes, 0);
                Alarm1Level = AppGlobals.FloatFromBytes(bytes, 4);
                Alarm1Direction = AppGlobals.UInt16FromBytes(bytes, 8);
                Alarm2Level = AppGlobals.FloatFromBytes(bytes, 10);
                Alarm2Direction = AppGlobals.UInt16FromBytes(bytes, 14);
                // Bytes 16 to 23 of this block are not decoded.
                ZeroSuppression = AppGlobals.UInt16FromBytes(bytes, 24);
                DisplayName = AppGlobals.StringFromBytes(bytes, 26, 16, true);
                DisplayUnit = AppGlobals.StringFromBytes(bytes, 42, 16, true);
                BumpTestLoLimit = AppGlobals.FloatFromBytes(bytes, 58);
                BumpTestHiLimit = AppGlobals.FloatFromBytes(bytes, 62);
                DefaultCalLevel = AppGlobals.FloatFromBytes(bytes, 66);

                if (Read(1721, 13) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // Bytes 4 and 5 are skipped, and the three intervals are 32-bit values at bytes
                // 10, 14 and 18.
                PellistorSaverLevel = AppGlobals.FloatFromBytes(bytes, 0);
                BumpTestResponseTimeout = AppGlobals.UInt16FromBytes(bytes, 6);
                BumpTestTime = AppGlobals.UInt16FromBytes(bytes, 8);
                CalDueInterval = AppGlobals.UInt32FromBytes(bytes, 10);
                CalNagInterval = AppGlobals.UInt32FromBytes(bytes, 14);
                BumpDueInterval = AppGlobals.UInt32FromBytes(bytes, 18);
                OutputRange = AppGlobals.FloatFromBytes(bytes, 22);

                if (Read(2000, 27) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                Range = AppGlobals.FloatFromBytes(bytes, 0);
                IdealGain = AppGlobals.FloatFromBytes(bytes, 4);
                VolGasTo100PercLEL = AppGlobals.FloatFromBytes(bytes, 8);
                NoLinearisationPoints = AppGlobals.UInt16FromBytes(bytes, 12);

                // After the 14-byte header, pairs are interleaved eight bytes apart. For pos 2 the
                // apparent value is at byte 30 and the actual value at 34, and pos 4 ends at byte
                // 54, covering all 27 registers.
                for (pos = 0; pos <= 4; pos++)
                {
                    ApparentGas[pos] = AppGlobals.FloatFromBytes(bytes, 14 + (pos * 8));
                    ActualGas[pos] = AppGlobals.FloatFromBytes(bytes, 18 + (pos * 8));
                }
                if (Read(2014, 20) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // The second block has no header, so pair 5 starts at byte 0 and pair 9 ends at
                // byte 40, the 20 registers read.
                for (pos = 0; pos <= 4; pos++)
                {
                    ApparentGas[pos + 5] = AppGlobals.FloatFromBytes(bytes, (pos * 8));
                    ActualGas[pos + 5] = AppGlobals.FloatFromBytes(bytes, 4 + (pos * 8));
                }
                if (Read(2100, 26) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                NoTemperaturePoints = AppGlobals.UInt16FromBytes(bytes, 0);

                // After the 2-byte count, each record is ten bytes: a signed 16-bit point, a float
                // zero offset and a float gain. Pos 4 spans bytes 42 to 51 of the 52.
                for (pos = 0; pos <= 4; pos++)
                {
                    TemperaturePoint[pos] = AppGlobals.Int16FromBytes(bytes, 2 + (pos * 10));
                    ZeroOffset[pos] = AppGlobals.FloatFromBytes(bytes, 4 + (pos * 10));
                    Gain[pos] = AppGlobals.FloatFromBytes(bytes, 8 + (pos * 10));
                }
                if (Read(2116, 25) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // Records 5 to 9 have no count before them, so every field sits two bytes earlier
                // than in the first block.
                for (pos = 0; pos <= 4; pos++)
                {
                    TemperaturePoint[pos + 5] = AppGlobals.Int16FromBytes(bytes, pos * 10);
                    ZeroOffset[pos + 5] = AppGlobals.FloatFromBytes(bytes, 2 + (pos * 10));
                    Gain[pos + 5] = AppGlobals.FloatFromBytes(bytes, 6 + (pos * 10));
                }

                if (Read(2204, 1) == false)
                {
                    return false;
                }
                // This is the same register WriteToDeviceCRC reads when told to take the CRC from
                // the device.
                CRC = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);

                return true;
            }

            /// <summary>
            /// Returns false at the first failed read or write, leaving any blocks already sent on
            /// the device. With getCRCfromDevice true, the CRC is read from 2204 after all blocks
            /// are written and stored in CRC; with false, the CRC property is used as it stands.
            /// True is returned only when the 2201 write succeeded and SaveResult equals
            /// IQ.LAST_ERROR.OK.
            /// </summary>
            public bool WriteToDeviceCRC(bool getCRCfromDevice, List<int> sections = null, BackgroundWorker thread = null)
            {
                byte[] bytes = null;

                // Progress reports always pass 0 as the percentage and change only the message.
                // They are skipped when no worker is given.
                if (thread != null)
                {
                    thread.ReportProgress(0, "Writing Characterisation Data");
                }

                // The header here is two words, both 1. ReadFromDevice sends a single 1, and the
                // configuration write sends 0 then 1.
                bytes = new byte[4];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, 1, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, 1, false);

                if (Write(2200, bytes) == false)
                {
                    return false;
                }
                // Range goes to 2000 alone here, and again later as the first float of the full
                // 54-byte block at 2000.
                bytes = new byte[4];
                AppGlobals.AddFloatToArray(ref bytes, 0, Range, false);
                if (Write(2000, bytes) == false)
                {
                    return false;
                }

                // Each buffer matches the layout ReadFromDevice decodes; this one is the 78 bytes
                // of the 39 registers read from 1600.
                bytes = new byte[78];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, ConfigVersion, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, Issue, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 4, SensorTech, false);
                AppGlobals.AddStringToArray(ref bytes, 6, Description, false);
                AppGlobals.AddStringToArray(ref bytes, 38, Manufacturer, false);
                AppGlobals.AddStringToArray(ref bytes, 54, Identification, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 70, NominalLifeInMonths, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 72, InputGainSetting, false);
                AppGlobals.AddUInt32ToArray(ref bytes, 74, UID, false);

                if (Write(1600, bytes) == false)
                {
                    return false;
                }
                bytes = new byte[64];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, ColdStartTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 2, WarmStartTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 4, FilterLevel, false);
                AppGlobals.AddInt16ToArray(ref bytes, 6, TempLoLimit);
                AppGlobals.AddInt16ToArray(ref bytes, 8, TempHiLimit);
                AppGlobals.AddFloatToArray(ref bytes, 10, ObscurationFaultLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 14, ObscurationWarningLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 18, ZeroFaultLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 22, SpanFaultLevel, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 26, PellistorSupplyV, false);
                AppGlobals.AddFloatToArray(ref bytes, 28, MOSSensorIdealHeaterR, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 32, CalibrationAvgTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 34, CalibrationAvgDisc, false);
                AppGlobals.AddFloatToArray(ref bytes, 36, ProdCalLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 40, FieldCalLoLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 44, FieldCalHiLimit, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 48, PellistorOnTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 50, PellistorOffTime, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 52, IsCO2, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 54, NumberOfCrossCalOptions, false);
                AppGlobals.AddFloatToArray(ref bytes, 56, CrossCalFactor1, false);
                AppGlobals.AddFloatToArray(ref bytes, 60, CrossCalFactor2, false);

                if (Write(1609, bytes) == false)
                {
                    return false;
                }
                // Four 16-byte text fields at 0, 16, 32 and 48, then four floats filling bytes 64
                // to 79.
                bytes = new byte[80];
                AppGlobals.AddStringToArray(ref bytes, 0, CrossCalGasName1, false);
                AppGlobals.AddStringToArray(ref bytes, 16, CrossCalGasName2, false);
                AppGlobals.AddStringToArray(ref bytes, 32, CrossCalGasUnit1, false);
                AppGlobals.AddStringToArray(ref bytes, 48, CrossCalGasUnit2, false);
                AppGlobals.AddFloatToArray(ref bytes, 64, CrossCalLevel1, false);
                AppGlobals.AddFloatToArray(ref bytes, 68, CrossCalLevel2, false);
                AppGlobals.AddFloatToArray(ref bytes, 72, CrossCalLELVolFactor1, false);
                AppGlobals.AddFloatToArray(ref bytes, 76, CrossCalLELVolFactor2, false);

                if (Write(1631, bytes) == false)
                {
                    return false;
                }
                if (thread != null)
                {
                    thread.ReportProgress(0, "Writing Default Settings Data");
                }
                // Bytes 16 to 23 stay zero, since the buffer is new and nothing is placed there.
                bytes = new byte[70];
                AppGlobals.AddFloatToArray(ref bytes, 0, BumpTestLevel, false);
                AppGlobals.AddFloatToArray(ref bytes, 4, Alarm1Level, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 8, Alarm1Direction, false);
                AppGlobals.AddFloatToArray(ref bytes, 10, Alarm2Level, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 14, Alarm2Direction, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 24, ZeroSuppression, false);
                AppGlobals.AddStringToArray(ref bytes, 26, DisplayName, false);
                AppGlobals.AddStringToArray(ref bytes, 42, DisplayUnit, false);
                AppGlobals.AddFloatToArray(ref bytes, 58, BumpTestLoLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 62, BumpTestHiLimit, false);
                AppGlobals.AddFloatToArray(ref bytes, 66, DefaultCalLevel, false);

                if (Write(1700, bytes) == false)
                {
                    return false;
                }
                // Bytes 4 and 5 likewise stay zero.
                bytes = new byte[26];
                AppGlobals.AddFloatToArray(ref bytes, 0, PellistorSaverLevel, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 6, BumpTestResponseTimeout, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 8, BumpTestTime, false);
                AppGlobals.AddUInt32ToArray(ref bytes, 10, CalDueInterval, false);
                AppGlobals.AddUInt32ToArray(ref bytes, 14, CalNagInterval, false);
                AppGlobals.AddUInt32ToArray(ref bytes, 18, BumpDueInterval, false);
                AppGlobals.AddFloatToArray(ref bytes, 22, OutputRange, false);

                if (Write(1721, bytes) == false)
                {
                    return false;
                }
                if (thread != null)
                {
                    thread.ReportProgress(0, "Writing Gas Linearisation Data");
                }
                bytes = new byte[54];
                AppGlobals.AddFloatToArray(ref bytes, 0, Range, false);
                AppGlobals.AddFloatToArray(ref bytes, 4, IdealGain, false);
                AppGlobals.AddFloatToArray(ref bytes, 8, VolGasTo100PercLEL, false);
                AppGlobals.AddUInt16ToArray(ref bytes, 12, NoLinearisationPoints, false);

                // Same interleaving as the read: apparent at 14 + 8 × pos and actual at 18 + 8 ×
                // pos.
                for (int pos = 0; pos <= 4; pos++)
                {
                    AppGlobals.AddFloatToArray(ref bytes, 14 + (pos * 8), ApparentGas[pos], false);
                    AppGlobals.AddFloatToArray(ref bytes, 18 + (pos * 8), ActualGas[pos], false);
                }

                if (Write(2000, bytes) == false)
                {
                    return false;
                }
                bytes = new byte[40];

                for (int pos = 0; pos <= 4; pos++)
                {
                    AppGlobals.AddFloatToArray(ref bytes, pos * 8, ApparentGas[pos + 5], false);
                    AppGlobals.AddFloatToArray(ref bytes, 4 + (pos * 8), ActualGas[pos + 5], false);
                }

                if (Write(2014, bytes) == false)
                {
                    return false;
                }
                if (thread != null)
                {
                    thread.ReportProgress(0, "Writing Temperature Compensation Data");
                }
                // 52 bytes, the 26 registers ReadFromDevice takes from 2100, with records starting
                // at 2 + 10 × pos.
                bytes = new byte[52];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, NoTemperaturePoints, false);

                for (int pos = 0; pos <= 4; pos++)
                {
                    AppGlobals.AddInt16ToArray(ref bytes, 2 + (pos * 10), TemperaturePoint[pos]);
                    AppGlobals.AddFloatToArray(ref bytes, 4 + (pos * 10), ZeroOffset[pos], false);
                    AppGlobals.AddFloatToArray(ref bytes, 8 + (pos * 10), Gain[pos], false);
                }

                if (Write(2100, bytes) == false)
                {
                    return false;
                }
                bytes = new byte[50];

                for (int pos = 0; pos <= 4; pos++)
                {
                    AppGlobals.AddInt16ToArray(ref bytes, pos * 10, TemperaturePoint[pos + 5]);
                    AppGlobals.AddFloatToArray(ref bytes, 2 + (pos * 10), ZeroOffset[pos + 5], false);
                    AppGlobals.AddFloatToArray(ref bytes, 6 + (pos * 10), Gain[pos + 5], false);
                }

                if (Write(2116, bytes) == false)
                {
                    return false;
                }
                if (thread != null)
                {
                    thread.ReportProgress(0, "Verifying Written Data");
                }

                // The device route reads the CRC from 2204 into the CRC property. The other route
                // polls 2201 until it reads 0, then uses the held CRC. A failed poll read returns
                // false, but running out of polls does not stop the commit.
                if (getCRCfromDevice == true)
                {
                    if (Read(2204, 1) == false)
                    {
                        return false;
                    }
                    CRC = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                }
                else
                {
                    int targetCRC = 0;
                    int retryCount = 0;
                    // Trace: retryCount rises after each read, and the loop repeats while the
                    // value is non-zero and retryCount is at most 20, so at most 21 reads are
                    // made.
                    do
                    {
                        if(Read(2201, 1) == false)
                        {
                            return false;
                        }

                        targetCRC = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                        retryCount++;

                    } while (targetCRC > 0 && retryCount <= 20);
                }


                // The chosen CRC goes to 2202, then the same 2-byte buffer is overwritten with 2
                // and sent to 2201.
                bytes = new byte[2];
                AppGlobals.AddUInt16ToArray(ref bytes, 0, CRC, false);
                if (Write(2202, bytes) == false)
                {
                    return false;
                }

                AppGlobals.AddUInt16ToArray(ref bytes, 0, 2, false);
                // This write's result is held back rather than returned, so 2203 is still read
                // into SaveResult when the write fails.
                bool write = Write(2201, bytes);
                if (Read(2203, 1) == false)
                {
                    return false;
                }

                SaveResult = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                return (SaveResult == Convert.ToInt32(IQ.LAST_ERROR.OK) && write);
            }

            /// <summary>
            /// Takes the CRC from the device.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                return WriteToDeviceCRC(true, sections, thread);
            }

            /// <summary>
            /// DbCRC true means the held CRC is used, so the flag is passed inverted as
            /// getCRCfromDevice.
            /// </summary>
            public bool WriteToDeviceDbCRC(bool DbCRC, List<int> sections=null, BackgroundWorker thread = null)
            {
                return WriteToDeviceCRC(!DbCRC, sections, thread);
            }

            #endregion
            #endregion
        }
    }
}
