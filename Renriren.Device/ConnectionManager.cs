using System.Collections.Generic;
using System.IO.Ports;

namespace Renriren.Device
{
    /// <summary>
    /// A change in the connection stste has liked happened.
    /// </summary>
    public delegate void ChangedConnectionHandler();

    /// <summary>
    /// Creates the serial and Modbus objects, so callers can be given a substitute implementation
    /// instead of real ports.
    /// </summary>
    public interface IConnectionFactory
    {
        /// <summary>
        /// Generate a new modbus interface connection for a given serial port.
        /// </summary>
        /// <param name="port">The serial port to connect to. Will open if is not.</param>
        /// <returns>A modbus comm object</returns>
        object GetMaster(SerialPort port);

        /// <summary>
        /// List of COM ports on the local machine
        /// </summary>
        /// <returns>list of valid COM port names</returns>
        List<string> GetCOMPortList();

        /// <summary>
        /// Get the named port
        /// </summary>
        /// <param name="name">The port to use</param>
        /// <returns>A named com port object</returns>
        SerialPort GetCOMPort(string name);
    }
}
