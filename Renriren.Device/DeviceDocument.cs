/*
 * XML-serialisable snapshot of a device: its type, its configuration, and for Portable devices its
 * channels and bays. Read loads the file at FilePath and copies those values into this instance,
 * and Write serialises this instance to FilePath as ASCII. Device and FilePath are marked
 * XmlIgnore, so they are neither written nor restored.
 */
using System;
using System.Collections.Generic;
using System.Xml;
using System.Xml.Serialization;
using System.Management;
using System.Text;
using System.IO.Ports;

namespace Renriren.Device
{
    public class DeviceDocument<T> where T : Device
    {
        [XmlIgnore]
        public T Device { get; set; }

        [XmlIgnore]
        public string FilePath { get; set; }

        public DeviceType DeviceType { get; set; }

        public Device.ConfigurationData Config { get; set; }

        public List<Channel> Channels { get; set; }

        public List<Bay> Bays { get; set; }

        [XmlIgnore]
        private XmlSerializer Serialiser;

        /// <summary>
        /// XmlSerializer also needs this parameterless constructor to create instances while
        /// deserialising. If the serializer can't be built, the exception is swallowed and
        /// Serialiser stays null.
        /// </summary>
        public DeviceDocument()
        {
            try
            {
                Serialiser = new XmlSerializer(typeof(DeviceDocument<T>));
            }
            catch (Exception) { }
        }

        public DeviceDocument(T dev, string path) : this()
        {
            FilePath = path;
            Device = dev;
            DeviceType = dev.Type;
            Config = dev.Configuration;
            // For a device that is not Portable, Channels and Bays stay null.
            Portable port = dev as Portable;
            if (port != null)
            {
                Channels = port.Channels;
                Bays = port.Bays;
            }
            
        }

        public void Read()
        {
            using (XmlTextReader reader = new XmlTextReader(FilePath))
            {
                // A null resolver stops the reader from fetching external resources that the file
                // refers to.
                reader.XmlResolver = null;
                // Deserialises a separate object and copies only the persisted values, so Device
                // and FilePath on this instance are left as they were.
                DeviceDocument<T> doc = (DeviceDocument<T>)Serialiser.Deserialize(reader);
                DeviceType = doc.DeviceType;
                Config = doc.Config;
                Channels = doc.Channels;
                Bays = doc.Bays;
            }
        }

        public void Write()
        {
            using (XmlTextWriter writer = new XmlTextWriter(FilePath, System.Text.Encoding.ASCII))
            {
                Serialiser.Serialize(writer, this);
            }
        }

    }
}
