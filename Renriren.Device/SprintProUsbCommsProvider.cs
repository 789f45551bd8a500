/*
 * Finds the device's serial port through WMI's Win32_SerialPort class by matching each port's
 * PNPDeviceID against two USB vendor/product prefixes. ProvideUsbPortName gives the port name of a
 * single match, ProvideDeviceName gives the PNP ID of the first match, and ProvideUsbPortNames
 * gives every matching port name. All three share one searcher and return null while Running is
 * false. CloseProgram disposes the searcher.
 */
namespace Renriren.Device
{
    using System;
    using System.Collections.Generic;
    using System.Management;

    using Microsoft.Win32;

    public class SprintProUsbCommsProvider : ISprintProUsbCommsProvider
    {
        private const string usbPrefix = @"USB\";

        /// <summary>
        /// Two ID prefixes are accepted; a port matches when its PNPDeviceID starts with "USB\"
        /// followed by either one.
        /// </summary>
        private const string SiliconId = "VID_10C4&PID_8BCD";
        private const string GigaId = "VID_28E9&PID_8BCD";


        /// <summary>
        /// One searcher is reused by every lookup, and each Get runs the query afresh.
        /// </summary>
        private ManagementObjectSearcher SerialPortSearcher = new ManagementObjectSearcher("Select * From Win32_SerialPort");

        /// <summary>
        /// Cleared by the message processor's CloseProgram; the lookups then return null without
        /// querying.
        /// </summary>
        private bool running = true;

        #region Constructors

        public SprintProUsbCommsProvider()
        {
        }
        #endregion

        public bool Running
        {
            get
            {
                return running;
            }
            set
            {
                running = value;
            }
        }

        /// <summary>
        /// Locates the USB port by searching the installed serial ports for a matching USB device ID
        /// </summary>
        public string ProvideUsbPortName()
        {

            if (running)
            {
                try
                {
                    bool found = false;
                    string deviceID = null;
                    using (ManagementObjectCollection instances = SerialPortSearcher.Get())
                    {
                        foreach (var serialPort in instances)
                        {
                            string pnpDeviceId = (string)serialPort.GetPropertyValue("PNPDeviceID");
                            if (pnpDeviceId.StartsWith(usbPrefix + SiliconId) || pnpDeviceId.StartsWith(usbPrefix + GigaId))
                            {
                                // On a second match the result is cleared while found stays true,
                                // so two or more devices give null.
                                if (!found)
                                {
                                    // DeviceID is the port name Win32_SerialPort reports, such as
                                    // "COM3".
                                    deviceID = (string)serialPort.GetPropertyValue("DeviceID");
                                    found = true;
                                }
                                else
                                {

                                    Console.WriteLine("Only one device may be connected at one time");
                                    deviceID = null;
                                }
                            }
                        }
                        if (found)
                        {
                            return deviceID;
                        }
                    }
                }
                catch (ManagementException e)
                {
                    // WMI errors are logged and give null.
                    Console.WriteLine("WMI data error: " + e.Message);
                }
                return null;
            }
            else
                return null;
        }

        public string ProvideDeviceName()
        {

            if (running)
            {
                try
                {
                    bool found = false;
                    string deviceID = null;
                    using (ManagementObjectCollection instances = SerialPortSearcher.Get())
                    {
                        foreach (var serialPort in instances)
                        {
                            string pnpDeviceId = (string)serialPort.GetPropertyValue("PNPDeviceID");
                            if (pnpDeviceId.StartsWith(usbPrefix + SiliconId) || pnpDeviceId.StartsWith(usbPrefix + GigaId))
                            {
                                if (!found)
                                {
                                    // The PNP ID of the first match is kept even when more matches
                                    // follow; those are only logged.
                                    deviceID = pnpDeviceId.ToString();
                                    found = true;
                                }
                                else
                                {

                                    Console.WriteLine("Only one device may be connected at one time");
                                    string deviceName = null;
                                }
                            }
                        }
                        if (found)
                        {
                            return deviceID;
                        }
                    }
                }
                catch (ManagementException e)
                {
                    Console.WriteLine("WMI data error: " + e.Message);
                }
                return null;
            }
            else
                return null;
        }

        public List<string> ProvideUsbPortNames()
        {
            List<string> SprintProPorts = new List<string>();
            string deviceID = null;

            if (running)
            {
                try
                {
                    using (ManagementObjectCollection instances = SerialPortSearcher.Get())
                    {
                        foreach (var serialPort in instances)
                        {
                            string pnpDeviceId = (string)serialPort.GetPropertyValue("PNPDeviceID");
                            // Every match is collected, so several devices give several names.
                            if (pnpDeviceId.StartsWith(usbPrefix + SiliconId) || pnpDeviceId.StartsWith(usbPrefix + GigaId))
                            {
                                deviceID = (string)serialPort.GetPropertyValue("DeviceID");
                                SprintProPorts.Add(deviceID);
                            }
                        }
                    }
                }
                // WMI is not implemented under Mono: no USB port is then found.
                catch (Exception e) when (e is ManagementException || e is NotImplementedException)
                {
                    Console.WriteLine("WMI data error: " + e.Message);
                }
                // An empty list means no match or a failed query; null means Running was false.
                return SprintProPorts;
            }
            else
                return null;
        }

        public void CloseProgram()
        {
            if (SerialPortSearcher != null)
            {
                // Only the searcher is disposed here; Running is not changed.
                SerialPortSearcher.Dispose();
            }
        }
    }
}
