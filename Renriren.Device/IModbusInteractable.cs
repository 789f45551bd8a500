using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    /// <summary>
    /// Modbus comms interface. Includes universal write and read parameters.
    /// </summary>
    public interface IModbusInteractable
    {
        /// <summary>
        /// Must be set before any read or write to the device.
        /// </summary>
        ModbusComms MBComms { get; set; }

        /// <summary>
        /// A null sections list is a valid default. The worker, when given, can report progress or
        /// be checked for cancellation.
        /// </summary>
        bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null);

        /// <summary>
        /// Read all parameters of given device in accessible formats
        /// </summary>
        /// <returns>'true' if the operation completed successfully, 'false' otherwise</returns>
        bool ReadFromDevice();
    }
}
