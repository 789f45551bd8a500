/*
 * Sprint variant whose Type is always SprintEVO, and setting Type has no effect.
 */
using System;

namespace Renriren.Device
{
    public class SprintEVO : Sprint
    {
        private ILogging logging = null;

        #region Overridden Methods

        public override DeviceType Type { get { return DeviceType.SprintEVO; } set { } }

        #endregion
    }
}
