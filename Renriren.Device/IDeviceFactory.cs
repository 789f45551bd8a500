using System;
using System.IO;
using System.Linq;

namespace Renriren.Device
{
    /// <summary>
    /// Builds Device objects from an XML parameter file, a live serial connection, or a parent
    /// device that passes Modbus traffic on. The generic overloads need a parameterless constructor
    /// on T, because T is created with new().
    /// </summary>
    public interface IDeviceFactory
    {
        /// <summary>
        /// This will create a device object depending on the name
        /// </summary>
        /// <param name="xmlPath">the name of the xml parameter file - if no path will assume local directory</param>
        /// <returns>A device object of correct or generic type </returns>
        Device GetDevice(FileInfo xmlPath);

        /// <summary>
        /// Gets the specific device type from an XML file
        /// </summary>
        /// <typeparam name="T">The type of device we surely are </typeparam>
        /// <param name="xmlPath">The path to the xml file to open</param>
        /// <returns>An object of specified type</returns>
        T GetDevice<T>(FileInfo xmlPath) where T : Device, new();

        /// <summary>
        /// Gets a device object for the device found on the given port and address
        /// </summary>
        /// <param name="port">Com port to look at</param>
        /// <param name="address">Modbus addess</param>
        /// <param name="rate">Comms rate, in baud</param>
        /// <returns>A device object</returns>
        Device GetDevice(string port, int address, int rate);

        //
        // Summary:
        //     Device class with a derived object, and make the right message list
        //
        // Parameters:
        //   port:
        //     Com port to look at
        //
        //   address:
        //     Modbus addess
        //
        //   rate:
        //     Comms rate, in baud
        //
        // Type parameters:
        //   T:
        //     Returned object
        T GetDevice<T>(string port, int address, int rate) where T : Device, new();

        //
        // Summary:
        //     Device class with a derived object, and make the right message list
        //
        // Parameters:
        //   filename:
        //     Filename
        //
        // Type parameters:
        //   T:
        //     What type
        T GetDevice<T>(string filename) where T : Device, new();

        //
        // Summary:
        //     Get a device object and clone configuration from given device to new device.
        //
        // Parameters:
        //   filename:
        //     filename
        //
        // Type parameters:
        //   T:
        //     What type
        T GetDevice<T>(string filename, Device clone) where T : Device, new();

        //
        // Summary:
        //     Gets an upstream modbus enabled device - connected using a pass through master
        //     address
        //
        // Parameters:
        //   parent:
        //     parent device
        //
        // Type parameters:
        //   T:
        //     desired device type
        //
        // Returns:
        //     The derived device object
        T GetDevice<T>(Device parent) where T : Device, new();

        //
        // Summary:
        //     Gets an upstream modbus enabled device
        //
        // Parameters:
        //   parent:
        //     The device that controls the network
        //
        //   modbusAddress:
        //     The modbus address of this physical node
        //
        //   passthroughAddress:
        //     The requested modbus address of the next node
        //
        //   passthroughMaxSize:
        //     How big a data area to maximally map this new address to.
        //
        // Type parameters:
        //   T:
        //     The device in question
        //
        // Returns:
        //     An object of the requested type
        T GetDevice<T>(Device parent, int modbusAddress, int passthroughAddress, int passthroughMaxSize) where T : Device, new();
    }
}
