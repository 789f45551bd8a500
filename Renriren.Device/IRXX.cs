/*
 * Two IRxx variants that differ only in device type and fixed analogue output unit, millivolts for
 * IREX and milliamps for IRmax; both setters discard their values.
 */
using System;

namespace Renriren.Device
{
    public class IREX : IRxx
    {
        public override DeviceType Type { get { return DeviceType.IREX; } set { } }
        public override AOutUnit AOutUnit { get { return AOutUnit.MilliVolt; } set { } }
    }

    public class IRmax : IRxx
    {
        public override DeviceType Type { get { return DeviceType.IRmax; } set { } }
        public override AOutUnit AOutUnit { get { return AOutUnit.MilliAmp; } set { } }
    }
}
