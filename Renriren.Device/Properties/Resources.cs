using System.Drawing;

namespace Renriren.Device.Properties
{
    /// <summary>
    /// Images bundled with the device library.
    /// </summary>
    internal static class Resources
    {
        private static Bitmap _renriren_gaspro;

        /// <summary>
        /// The splash image a virtual GasPro shows: a blank 64x64 placeholder, one cached instance
        /// so callers can compare it by reference.
        /// </summary>
        internal static Bitmap renriren_gaspro
        {
            get
            {
                if (_renriren_gaspro == null)
                {
                    _renriren_gaspro = new Bitmap(64, 64);
                }
                return _renriren_gaspro;
            }
        }
    }
}
