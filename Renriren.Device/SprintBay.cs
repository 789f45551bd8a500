/*
 * Holds one bay's sensor settings and calibration values as plain properties on top of the Bay
 * base class, with no behaviour of its own.
 */
using System;

namespace Renriren.Device
{
    public class SprintBay : Bay
    {
        public short SensorType { get; set; }
        public string Name { get; set; }
        public string Unit { get; set; }
        public short Range { get; set; }
        public short DecimalPosition { get; set; }
        public UInt32 CalDueDate { get; set; }
        public UInt16 Zero { get; set; }
        public float Gain { get; set; }
        public float OriginalGain { get; set; }
        public string SensorSerialNumber { get; set; }
        public float BoardSerialNumber { get; set; }
        public UInt32 BuildDate { get; set; }
        public float SuppressLevel { get; set; }
        public float ScaleToLevel { get; set; }

        /// <summary>
        /// Chains to the parent-only constructor, then narrows idx to a short for Index.
        /// </summary>
        public SprintBay(Device par, int idx)
            : this(par)
        {
            Index = (short)idx;
        }


        public SprintBay(Device par) : base(par)
        {
        }
    }
}
