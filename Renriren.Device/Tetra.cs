/*
 * Tetra adds nothing to TetraBase except reporting DeviceType.Tetra, and its setter ignores any
 * value.
 */
using System;
using Modbus;
using Modbus.Client;

namespace Renriren.Device
{
    public class Tetra : TetraBase
    {
        public override DeviceType Type { get => DeviceType.Tetra; set { } }

    }
}
