namespace Renriren.Device
{
    /// <summary>
    /// Notification levels by kind, on the scale of the plain numbers other devices pass: 2 for a
    /// warning, 3 for an alarm or fault.
    /// </summary>
    public enum NotificationListType
    {
        WarningNotification = 2,
        AlarmNotification = 3
    }
}
