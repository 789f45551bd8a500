/*
 * Event data holding a list of devices; the constructor stores the given list reference rather
 * than a copy.
 */
using System;
using System.Collections.Generic;

namespace Renriren.Device
{
    public class DeviceListEventArgs : EventArgs
    {
        public List<Device> Devices;

        public DeviceListEventArgs(List<Device> devs)
        {
            Devices = devs;
        }
    }
}
