using System;

namespace Renriren.Device
{
    public class SprintV : Sprint
    {
        private ILogging logging = null;

        #region Overridden Methods

        /// <summary>
        /// The setter ignores its value; the type is always SprintV.
        /// </summary>
        public override DeviceType Type { get { return DeviceType.SprintV; } set { } }

        #endregion
    }
}
