/*
 * Event data holding one Device reference set by the constructor.
 */
using System;

namespace Renriren.Device
{
    public class DeviceEventArgs : EventArgs
    {
        public Device Device;

        public DeviceEventArgs(Device dev)
        {
            this.Device = dev;
        }
    }
}
