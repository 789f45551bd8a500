/*
 * Builds devices in several ways: a base device on a port, typed devices on top of a parent either
 * directly or through passthrough, virtual devices named by a file, and devices from an XML file.
 * Each typed path creates the device with new T(), runs one Init method, then reads identification
 * through GetIDData. The direct and passthrough paths return null when identification fails, while
 * the virtual and XML paths ignore the result. Virtual devices that allow database configurations
 * are looked up by file name and type: a new one is added and its configuration written, and an
 * existing one takes the stored key and reads its configuration.
 */
using System;
using System.IO;

using Renriren.Device;

namespace Renriren.Device
{
    public class DeviceFactory : IDeviceFactory
    {
        public class FailedIdentException : Exception
        {
            public FailedIdentException()
            {
            }
        }

        /// <summary>
        /// Base device on the given port, address and rate, with null for the last two arguments.
        /// </summary>
        public virtual Device GetDevice(string port, int address, int rate)
        {
            return new Device(port, address, rate, null, null);
        }

        public T GetDevice<T>(string port, int address, int rate)
            where T : Device, new()
        {
            // Two steps: a base device is built on the port, then the typed device is layered on
            // it.
            return GetDevice<T>(GetDevice(port, address, rate));
        }

        public virtual T GetDevice<T>(Device parent)
            where T : Device, new()
        {
            T device = new T();

            device.InitPhysical(parent, null);

            if (!InitIdentifier(device))
            {
                device = null;
            }

            return device;
        }

        public virtual T GetDevice<T>(Device parent, int modbusAddress, int passthroughAddress, int passthroughMaxSize)
            where T : Device, new()
        {

            T device = new T();

            device.InitPassthrough(parent, modbusAddress, passthroughAddress, passthroughMaxSize);

            if (!InitIdentifier(device))
            {
                device = null;
            }

            return device;
        }

        public virtual T GetDevice<T>(string filename)
            where T : Device, new()
        {
            T device = new T();

            device.InitVirtual(filename, null);

            // Result ignored, so a virtual device is returned even if identification fails.
            InitIdentifier(device);

            if (device.AllowDBConfigurations)
            {
                int key = device.DeviceKey;
                // The key goes by ref so that, when a match exists, the lookup can return the
                // stored key.
                if (!device.DBComms.ExistsInDatabase(filename, device.Type, ref key))
                {
                    // DeviceKey is set from the new entry before the configuration is written.
                    device.DeviceKey = device.DBComms.AddDevice(device, "");
                    device.Configuration.WriteToDatabase(true);
                }
                else
                {
                    device.DeviceKey = key;
                    device.Configuration.ReadFromDatabase();
                }
            }

            return device;
        }
        /// <summary>
        /// Same as the overload above, except that a new database entry is added from clone with
        /// the file name, instead of from the new device with an empty string.
        /// </summary>
        public T GetDevice<T>(string filename, Device clone)
            where T : Device, new()
        {
            T device = new T();

            device.InitVirtual(filename, null);

            InitIdentifier(device);

            if (device.AllowDBConfigurations)
            {
                int key = device.DeviceKey;
                if (!device.DBComms.ExistsInDatabase(filename, device.Type, ref key))
                {
                    device.DeviceKey = device.DBComms.AddDevice(clone, filename);
                    device.Configuration.WriteToDatabase(true);
                }
                else
                {
                    device.DeviceKey = key;
                    device.Configuration.ReadFromDatabase();
                }
            }

            return device;
        }

        /// <summary>
        /// Wraps GetIDData; true means identification succeeded.
        /// </summary>
        private bool InitIdentifier(Device dev)
        {
            return dev.GetIDData();
        }

        public virtual Device GetDevice(FileInfo xmlPath)
        {
            // Always null here; subclasses may override.
            return null;
        }

        public virtual T GetDevice<T>(FileInfo xmlPath)
            where T : Device, new()
        {
            T device = new T();

            device.InitXML(xmlPath.FullName);

            InitIdentifier(device);

            // Configuration is read from the same XML file after identification.
            device.Configuration.ReadFromXML(xmlPath.FullName);

            return device;
        }

    }
}
