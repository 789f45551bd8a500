/*
 * Holds three calibration timestamps, converted to unsigned seconds counts by AppGlobals.CalcSecs,
 * together with a user string.
 */
using System;

namespace Renriren.Device
{
    public class IQSensorCalProcessInfo
    {
        public IQSensorCalProcessInfo(DateTime lastDT, DateTime dueDT, DateTime nagDT, string u)
        {
            // Convert.ToUInt32 throws OverflowException if a computed seconds value is negative or
            // too large.
            this.LastTime = Convert.ToUInt32(AppGlobals.CalcSecs(lastDT));
            this.DueTime = Convert.ToUInt32(AppGlobals.CalcSecs(dueDT));
            this.NagTime = Convert.ToUInt32(AppGlobals.CalcSecs(nagDT));
            this.User = u;
        }

        public UInt32 LastTime { get; set; }
        public UInt32 DueTime { get; set; }
        public UInt32 NagTime { get; set; }
        public string User { get; set; }
    }
}
