/*
 * Defines the common base for fixed devices: it adds identification, logging and characterisation
 * data objects and three due-date or issue numbers to Device, and nests the data classes that
 * subclasses extend. The gas characterisation overloads and the section open/close hooks only do
 * something when a subclass overrides them. Called on Fixed itself, the overloads throw
 * UnoverriddenException and the hooks return false.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    public class Fixed : Device
    {
        public virtual IdentificationData Identification { get; set; }
        public virtual LoggingData Logging { get; set; }
        public virtual CharacterisationData Characterisation { get; set; }
        public int CalDueDate { get; set; } = 0;
        public ushort CharacterisationIssue { get; set; } = 0;
        public int BumpDueDate { get; set; } = 0;
        public class CharacterisationData : DeviceDataObject
        {
            public int DBKey { get; set; }
            public CharacterisationData(Device par) : base(par) { }
        }

        /// <summary>
        /// All four SetGasCharacterisation overloads throw, so they may only be called on a
        /// subclass that overrides the one used; IQDisplay, Nimbus and XgardBright in this code
        /// override none.
        /// </summary>
        public virtual bool SetGasCharacterisation(List<int> sections = null, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }

        public virtual bool SetGasCharacterisation(Boolean DbCRC, List<int> sections = null, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }

        public virtual bool SetGasCharacterisation(int id, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }

        public virtual bool SetGasCharacterisation(CharacterisationData fixedCharData, BackgroundWorker thread = null)
        {
            throw new UnoverriddenException();
        }

        public class IdentificationData : DeviceDataObject
        {
            public DateTime DateOfManufacture { get; set; } = DateTime.Now;
            public string SensorIdent { get; set; } = "";
            public string SensorVersion { get; set; } = "";
            public string SensorSerial { get; set; } = "---";
            public ushort SensorType { get; set; } = 0;
            public ushort SensorConfigVersion { get; set; } = 0;
            public float SensorRange { get; set; } = 100.0f;
            public uint SensorUID { get; set; } = 0;
            public IdentificationData(Device par) : base(par) { }
        }

        public class LoggingData : DeviceDataObject
        {
            public LoggingData(Device dev) : base(dev) { }
        }

        public class OperationalData : Device.OperationalData
        {
            public OperationalData(Device par) : base(par) { }
        }

        public class ConfigurationData : Device.ConfigurationData
        {
            public ConfigurationData(Device par) : base(par) { }

            /// <summary>
            /// Returning false makes any section write that relies on these hooks fail at its first
            /// step unless a subclass overrides them, as IQDisplay.ConfigurationData does.
            /// </summary>
            protected virtual bool OpenSection(int register)
            {
                return false;
            }

            protected virtual bool CloseSection(int register, List<int> sections)
            {
                return false;
            }
        }
    }
}
