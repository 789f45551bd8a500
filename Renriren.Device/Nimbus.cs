/*
 * A Fixed device whose only change is its read-only Nimbus device type.
 */
using System;

namespace Renriren.Device
{
    public class Nimbus : Fixed
    {
        public override DeviceType Type { get { return DeviceType.Nimbus; } set { } }
    }
}
