using System;

namespace Renriren.Device
{
    /// <summary>
    /// A SprintPro found by the port scan, built from the scanned SprintProDevice so it shares that
    /// device's open message system and identification.
    /// </summary>
    public class SprintPro : SprintProDevice
    {
        public SprintPro(SprintProDevice dev) : base(dev)
        {
        }
    }
}
