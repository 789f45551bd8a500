/*
 * Defines a Fixed device that reports field calibration as its only feature and reads its main
 * output as a float value plus a temperature over Modbus. InitData creates configuration,
 * identification and operational objects. GetIDData and GetMainOutput use base or database
 * behaviour for virtual devices and a device read for real ones.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    public class XgardBright : Fixed
    {
        public override DeviceType Type { get { return DeviceType.XgardBright; } set { } }

        public override bool SupportsFeature(FeatureType feature)
        {
            switch (feature)
            {
                case FeatureType.FieldCal: return true;
                default: return false;
            }
        }

        /// <summary>
        /// Only these three objects are created; Language, Logging and Characterisation are not
        /// assigned here.
        /// </summary>
        protected override void InitData(Device dev)
        {
            Configuration = new ConfigurationData(dev);
            Identification = new IdentificationData(dev);
            Operational = new OperationalData(dev);
        }

        public override bool GetIDData()
        {
            bool result = false;
            if(IsVirtual)
            {
                result = base.GetIDData();
            }
            else
            {
                result = this.Identification.ReadFromDevice();
            }
            return result;
        }

        public override bool GetMainOutput()
        {
            bool result = false;
            // For a virtual device this calls the nested OperationalData.ReadFromDatabase, which
            // returns false, so GetMainOutput returns false there.
            if (IsVirtual)
            {
                result = Operational.ReadFromDatabase();
            }
            else
            {
                result = Operational.ReadFromDevice();
            }
            return result;
        }

        public class OperationalData : Fixed.OperationalData
        {
            public OperationalData(Device par) : base(par) { }

            /// <summary>
            /// Database access and device writes are not supported for this data: all three methods
            /// return false.
            /// </summary>
            public override bool WriteToDatabase(bool insert = false)
            {
                return false;
            }

            public override bool ReadFromDatabase()
            {
                return false;
            }

            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                return false;
            }

            /// <summary>
            /// A failed Read returns false before any ResultBytes are decoded, so stale bytes are
            /// never taken as the value.
            /// </summary>
            public override bool ReadFromDevice()
            {
                // Two registers from 999 give a 4-byte float value; one register at 1002 gives a
                // signed 16-bit temperature, and register 1001 is skipped.
                if (!Read(999, 2)) return false;
                this.Value = Renriren.Device.AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

                if (!Read(1002, 1)) return false;
                this.Temperature = Renriren.Device.AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);

                return true;
            }
            
        }
    }
}
