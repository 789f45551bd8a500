namespace Renriren.Device
{
    /// <summary>
    /// A source of logged data that is exposed as a DeviceDataObject, whatever the device type.
    /// </summary>
    public interface ILogging
    {
        /// <summary>
        /// A method for giving a unique ID to this logging object.
        /// </summary>
        string ID { get; }

        /// <summary>
        /// The common type of bject we deal wiith across all device types.
        /// </summary>
        DeviceDataObject LoggingObject { get; }
    }
}
