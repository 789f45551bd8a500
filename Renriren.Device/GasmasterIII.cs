/*
 * Fixes the reported device type as GasmasterIII; any assignment to Type is ignored.
 */
using System;

namespace Renriren.Device
{
    public class GasmasterIII : Gasmaster
    {
        public override DeviceType Type { get => DeviceType.GasmasterIII; set { } }

        public GasmasterIII() : base()
        {
            
        }
    }
}
