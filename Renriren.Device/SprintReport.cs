/*
 * Decodes one raw log record from a Sprint device and turns it into database field lists for a
 * report header and its data. Every field is read on demand from Raw: log type at byte 0, report
 * number at 2, job number at 4, a 32-bit time at 6, and 32-bit data values from byte 10.
 * GetReportHeader also looks up a fuel name through the device's gas database for some log types.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime;

namespace Renriren.Device
{
    public class SprintReport
    {
        public Sprint Device;

        public byte[] Raw;
        public SprintEnums.SprintLogType Type
        {
            get
            {
                return (SprintEnums.SprintLogType)AppGlobals.Int16FromBytes(Raw, 0);
            }
        }

        public int ReportType
        {
            get
            {
                // Offsets the log type by 3, so a log type whose value is 2 gives report type 5.
                return (int)Type + 3;
            }
        }

        public short Number
        {
            get
            {
                return AppGlobals.Int16FromBytes(Raw, 2);
            }
        }

        public short JobNumber
        {
            get
            {
                return AppGlobals.Int16FromBytes(Raw, 4);
            }
        }

        public int TimeInt
        {
            get
            {
                return AppGlobals.Int32FromBytes(Raw, 6, true);
            }
        }

        public DateTime Time
        {
            get
            {
                return AppGlobals.CalcDate(TimeInt);
            }
        }

        /// <summary>
        /// Data value idx sits at byte 10 + 4 × idx. Index 34, the last one GetReportData reads,
        /// starts at byte 146, so Raw needs at least 150 bytes.
        /// </summary>
        private int get_Data(int idx)
        {
            return AppGlobals.Int32FromBytes(Raw, 10 + (idx * 4), true);
        }

        public SprintReport(Sprint dev, byte[] bytes)
        {
            Device = dev;
            Raw = bytes;
        }

        public List<DatabaseComms.ReadWriteObject> GetReportHeader()
        {
            List<DatabaseComms.ReadWriteObject> params1 = new List<DatabaseComms.ReadWriteObject>();

            string extra = "";

            // For flue, user and worksafe logs, data value 0 is a fuel ID whose name is looked up
            // in the fuel list for the device's region code. GasDBComms must be a
            // SprintVDatabaseComms. An ID missing from the list throws KeyNotFoundException, and
            // duplicate IDs in the list make ToDictionary throw ArgumentException.
            switch (Type)
            {
                case SprintEnums.SprintLogType.FLUE:
                case SprintEnums.SprintLogType.USER:
                case SprintEnums.SprintLogType.WORKSAFE:
                    int fuel = get_Data(0);
                    SprintVDatabaseComms c = (SprintVDatabaseComms)(Device.GasDBComms);
                    List<FuelData> fuels = c.GetFuelList(Device.RegionCode);
                    Dictionary<short, FuelData> fd = fuels.ToDictionary(x => x.ID);
                    extra = fd[(short)fuel].Name;
                    break;
                default:
                    break;
            }

            // Several columns hold other values than their names suggest: DeviceType2 holds
            // CalibrationDue, DeviceSerial2 the fuel name, and DeviceFirmware2 the report number
            // as text. Created holds the raw TimeInt rather than Time.
            params1.Add(new DatabaseComms.ReadWriteObject("ReportType", ReportType, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(Device.Type), DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("Created", TimeInt, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", Device.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware", Device.Version, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceType2", Device.CalibrationDue, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceSerial2", extra, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware2", Number.ToString(), DatabaseComms.ReadWriteObject.FieldType.StringType));

            return params1;
        }

        public List<DatabaseComms.ReadWriteObject> GetReportData(int rptKey)
        {
            List<DatabaseComms.ReadWriteObject> params1 = new List<DatabaseComms.ReadWriteObject>();

            params1.Add(new DatabaseComms.ReadWriteObject("ReportKey", rptKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));

            // Adds Data0 to Data34, 35 values in all, after the ReportKey field.
            for (int i = 0; i <= 34; i++)
            {
                params1.Add(new DatabaseComms.ReadWriteObject("Data" + i.ToString(), get_Data(i), DatabaseComms.ReadWriteObject.FieldType.NumberType));
            }

            return params1;
        }
    }
}
