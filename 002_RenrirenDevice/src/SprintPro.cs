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

        /// <summary>
        /// The configuration data reads its fuel names from this database.
        /// </summary>
        protected override GasDatabaseComms InitGasDB()
        {
            return new SprintProDatabaseComms(DBComms.DBFactory, null);
        }
    }
}
