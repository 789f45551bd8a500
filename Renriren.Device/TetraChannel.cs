/*
 * Loads one sensor channel's settings and live values from the device through a fixed sequence of
 * block reads, each at an address derived from the channel's 1-based Index. The returned bytes are
 * decoded into this class's properties and those inherited from Channel. Every Read is checked
 * before MBComms.ResultBytes is decoded, and the first failed read makes ReadFromDevice return
 * false with the properties only partly updated. SensorType is decoded early: a value of 0 ends
 * the read after the header, and the values 1 and 2 each add their own extra blocks.
 */
using System;

namespace Renriren.Device
{
    public class TetraChannel : Channel
    {
        public Int16 Index { get; set; }             // 1-based
        public Int16 SensorType { get; set; }        // 0 = no sensor
        public string SerialNumber { get; set; }
        public Int16 IModuleVersion { get; set; }
        public Int16 IModuleSubType { get; set; }
        public Int32 RunTimeStatus { get; set; }
        public string Units { get; set; }
        public float BumpLevelLow { get; set; }
        public float BumpLevelHigh { get; set; }
        public float LoggingThreshold { get; set; }
        public Int16 Alarm2Latching { get; set; }
        public bool BumpEnable { get; set; }
        public float AutoZeroSpan { get; set; }

        /// <summary>
        /// The constructor only stores the index, and no device traffic happens until
        /// ReadFromDevice is called.
        /// </summary>
        public TetraChannel(Device parent, Int16 idx) : base(parent)
        {
            Index = idx;
        }

        public override bool ReadFromDevice()
        {
            byte[] b = null;

            // Each channel owns an address block 1000 wide that starts at Index*1000, so for Index
            // 2 the header is at 2000, the status block at 2100 and the alarm block at 2300.
            int offs = Index * 1000;

            // Logging thresholds sit in a shared table with two units per channel, so Index 2
            // reads at 260 + (2 - 1) * 2 = 262.
            if (!Read(260 + (Index - 1) * 2, 2))
            {
                return false;
            }
            // b is reassigned after every read because the decoding takes ResultBytes as holding
            // only the most recent read's data.
            b = MBComms.ResultBytes;
            LoggingThreshold = AppGlobals.FloatFromBytes(b, 0);

            if (!Read(offs, 13))
            {
                return false;
            }

            b = MBComms.ResultBytes;

            SensorType = AppGlobals.Int8FromBytes(b, 1);
            SerialNumber = AppGlobals.StringFromBytes(b, 2, 16, true);
            // The 32-bit value is cast to short, so only its low 16 bits are kept.
            SensorID = (short)AppGlobals.Int32FromBytes(b, 18, true);
            IModuleVersion = AppGlobals.Int8FromBytes(b, 23);
            IModuleSubType = AppGlobals.Int8FromBytes(b, 25);

            // With no sensor fitted, only the header fields and the logging threshold are
            // refreshed, and every later property keeps its previous value.
            if (SensorType == 0)
            {
                // no sensor
                return true;
            }

            if (!Read(offs + 100, 6))
            {
                return false;
            }
            b = MBComms.ResultBytes;

            RunTimeStatus = AppGlobals.Int32FromBytes(b, 0, true);
            float sl = AppGlobals.FloatFromBytes(b, 4);
            float sh = AppGlobals.FloatFromBytes(b, 8);

            // Sensor types 2 and 1 each read an extra block that the other type skips.
            if (SensorType == 2)
            {
                if (!Read(offs + 103, 4))
                {
                    return false;
                }
                b = MBComms.ResultBytes;
                float pSt0 = AppGlobals.FloatFromBytes(b, 0);
                float pSt1 = AppGlobals.FloatFromBytes(b, 4);
            }

            if (SensorType == 1)
            {
                if (!Read(offs + 105, 1))
                {
                    return false;
                }
                b = MBComms.ResultBytes;
                ushort pCf = AppGlobals.UInt16FromBytes(b, 0);
            }

            if (!Read(offs + 106, 1))
            {
                return false;
            }
            b = MBComms.ResultBytes;
            ushort pAut = AppGlobals.UInt16FromBytes(b, 0);

            if (!Read(offs + 200, 9))
            {
                return false;
            }
            b = MBComms.ResultBytes;

            Int16 arm0 = AppGlobals.Int16FromBytes(b, 0);
            Int16 sArm0 = AppGlobals.Int16FromBytes(b, 2);
            float da1 = AppGlobals.FloatFromBytes(b, 4);
            // The calibration due value is decoded as a signed 32-bit integer and then
            // reinterpreted as unsigned.
            CalDueDate = (uint)AppGlobals.Int32FromBytes(b, 8, true);
            BumpEnable = AppGlobals.BoolFromBytes(b, 12);
            float pThr = AppGlobals.FloatFromBytes(b, 14);

            // The byte offsets decoded from this block run to 57, which matches two bytes per unit
            // across the 29 units requested.
            if (!Read(offs + 300, 29))
            {
                return false;
            }

            b = MBComms.ResultBytes;
            Range = AppGlobals.FloatFromBytes(b, 0);
            Name = AppGlobals.StringFromBytes(b, 4, 16, true);
            Units = AppGlobals.StringFromBytes(b, 20, 16, true);
            Alarm1Level = AppGlobals.FloatFromBytes(b, 36);
            Alarm1Type = AppGlobals.Int16FromBytes(b, 40);
            Alarm1Latching = AppGlobals.Int16FromBytes(b, 42);
            Int16 pAo1 = AppGlobals.Int16FromBytes(b, 44);
            Int16 lAz = AppGlobals.Int16FromBytes(b, 46);

            Alarm2Level = AppGlobals.FloatFromBytes(b, 48);
            Alarm2Type = AppGlobals.Int16FromBytes(b, 52);
            Alarm2Latching = AppGlobals.Int16FromBytes(b, 54);
            Int16 lAo1 = AppGlobals.Int16FromBytes(b, 56);

            // Only type 2 sensors read the averages block, and for other types STWA and LTWA keep
            // their earlier values.
            if (SensorType == 2)
            {
                // read STWA and LTWA
                if (!Read(offs + 312, 4))
                {
                    return false;
                }
                b = MBComms.ResultBytes;

                STWA = AppGlobals.FloatFromBytes(b, 0);
                LTWA = AppGlobals.FloatFromBytes(b, 4);
            }

            if (!Read(offs + 314, 6))
            {
                return false;
            }

            b = MBComms.ResultBytes;
            Int16 dmode = AppGlobals.Int16FromBytes(b, 0);
            Int16 dr2 = AppGlobals.Int16FromBytes(b, 2);

            BumpLevelLow = AppGlobals.FloatFromBytes(b, 4);
            BumpLevelHigh = AppGlobals.FloatFromBytes(b, 8);

            if (SensorType == 1)
            {
                if (!Read(offs + 318, 2))
                {
                    return false;
                }
                b = MBComms.ResultBytes;

                float cat_x1 = AppGlobals.FloatFromBytes(b, 0);
            }

            if (!Read(offs + 319, 5))
            {
                return false;
            }
            b = MBComms.ResultBytes;

            float f2 = AppGlobals.FloatFromBytes(b, 0);
            bool b1 = AppGlobals.BoolFromBytes(b, 4);
            AutoZeroSpan = AppGlobals.FloatFromBytes(b, 6);

            // Execution reaches this point only when every read in the sequence has succeeded.
            return true;
        }


    }
}
