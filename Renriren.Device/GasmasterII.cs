/*
 * Fixes the reported device type as GasmasterII; any assignment to Type is ignored.
 */
using System;

namespace Renriren.Device
{
    public class GasmasterII : Gasmaster
    {
        public override DeviceType Type { get => DeviceType.GasmasterII; set { } }

        public GasmasterII() : base()
        {
        }
    }
}
