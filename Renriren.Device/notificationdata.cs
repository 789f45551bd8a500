/*
 * Holds a device, a notification type and an integer level together; the constructor sets all
 * three public fields.
 */
namespace Renriren.Device
{
    public class NotificationData
    {
        public Renriren.Device.Device Device;
        public NotificationType Type;
        public int Level;

        public NotificationData(Device dev, NotificationType t, int l)
        {
            Device = dev;
            Type = t;
            Level = l;
        }
    }
}
