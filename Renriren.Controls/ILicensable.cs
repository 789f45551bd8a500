/*
 * Contract exposing a settable license type and action, both types nested in LicenseManager.
 */
using Renriren.Device;

namespace Renriren.Controls
{
    public interface ILicensable
    {
        LicenseManager.LicenseType  LicenseType { get; set; }
        LicenseManager.LicenseAction LicenseAction { get; set; }
    }
}
