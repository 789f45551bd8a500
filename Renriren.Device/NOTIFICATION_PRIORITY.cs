namespace Renriren.Device
{
    /// <summary>
    /// Notification levels on the same scale as the plain numbers other devices pass: 2 for
    /// warnings, 3 for alarms and faults, 4 above those.
    /// </summary>
    public enum NOTIFICATION_PRIORITY
    {
        INTERMEDIATE = 2,
        HIGH = 3,
        VERYHIGH = 4
    }
}
