/*
 * Two AOut units, with MilliAmp numbered 0 and MilliVolt 1.
 */
namespace Renriren.Device
{
    public enum AOutUnit
    {
        MilliAmp,
        MilliVolt,
    }
}
