using System;
using System.Collections.Generic;

namespace Renriren.Device
{
    /// <summary>
    /// One entry of a SprintPro's log catalogue, as the device lists it on "log init" / "log next":
    /// "catalogueIndex logNumber logType time", space or comma separated, the time in Unix seconds
    /// and the type a LogType value. The record body is added later from SprintProLogData.
    /// </summary>
    public class SprintProLog
    {
        public SprintProDevice Device;

        public int CatalogIndex { get; set; }
        public int LogNumber { get; set; }
        public LogType Type { get; set; } = LogType.NotSet;
        public int TimeInt { get; set; }

        public UInt32 CalibrationDue { get; set; }
        public string Fuel { get; set; } = "";
        public List<float> LogData { get; set; } = new List<float>();

        /// <summary>
        /// Maps the log type onto the database report type with an offset of 3, as SprintReport
        /// does.
        /// </summary>
        public int ReportType
        {
            get
            {
                return (int)GetSprintType() + 3;
            }
        }

        /// <summary>
        /// A catalogue line too short to hold all four fields leaves the missing ones unset.
        /// </summary>
        public SprintProLog(string catalogEntry, SprintProDevice dev)
        {
            Device = dev;

            string[] fields = catalogEntry.Trim().Split(new char[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);
            int val;
            if (fields.Length > 0 && int.TryParse(fields[0], out val))
                CatalogIndex = val;
            if (fields.Length > 1 && int.TryParse(fields[1], out val))
                LogNumber = val;
            if (fields.Length > 2 && int.TryParse(fields[2], out val))
                Type = (LogType)val;
            if (fields.Length > 3 && int.TryParse(fields[3], out val))
                TimeInt = val;
        }

        /// <summary>
        /// Kinds without a report give BLANK.
        /// </summary>
        public SprintEnums.SprintLogType GetSprintType()
        {
            switch (Type)
            {
                case LogType.FlueGas:
                    return SprintEnums.SprintLogType.FLUE;
                case LogType.Temperature:
                    return SprintEnums.SprintLogType.TEMPERATURE;
                case LogType.CO2RoomSafety:
                    return SprintEnums.SprintLogType.ROOMSAFETY;
                case LogType.LetByTightness:
                    return SprintEnums.SprintLogType.PRESSURE;
                case LogType.WorkingPressure:
                    return SprintEnums.SprintLogType.PRESSURE_WORKING;
                case LogType.OperatingPressure:
                    return SprintEnums.SprintLogType.PRESSURE_OPERATING;
                case LogType.CO2ApplianceSweepTest:
                    return SprintEnums.SprintLogType.APPLIANCE_SWEEP;
                case LogType.AmbientAirMonitor:
                    return SprintEnums.SprintLogType.AMBIENTAIRMONITOR;
                case LogType.GasEscapeDetection:
                    return SprintEnums.SprintLogType.GASEAIRDETECTION;
                default:
                    return SprintEnums.SprintLogType.BLANK;
            }
        }

        /// <summary>
        /// The Reports row, laid out as SprintReport lays it out: the "2" columns hold the
        /// calibration due value, the fuel name and the log number.
        /// </summary>
        public List<DatabaseComms.ReadWriteObject> GetReportHeader()
        {
            List<DatabaseComms.ReadWriteObject> params1 = new List<DatabaseComms.ReadWriteObject>();

            params1.Add(new DatabaseComms.ReadWriteObject("ReportType", ReportType, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(Device.Type), DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("Created", TimeInt, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", Device.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware", Device.Version, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceType2", CalibrationDue, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceSerial2", Fuel, DatabaseComms.ReadWriteObject.FieldType.StringType));
            params1.Add(new DatabaseComms.ReadWriteObject("DeviceFirmware2", LogNumber.ToString(), DatabaseComms.ReadWriteObject.FieldType.StringType));

            return params1;
        }

        /// <summary>
        /// The report key, then one DataN column per logged value from Data0.
        /// </summary>
        public List<DatabaseComms.ReadWriteObject> GetReportData(int rptKey)
        {
            List<DatabaseComms.ReadWriteObject> params1 = new List<DatabaseComms.ReadWriteObject>();

            params1.Add(new DatabaseComms.ReadWriteObject("ReportKey", rptKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));
            for (int i = 0; i < LogData.Count; i++)
            {
                params1.Add(new DatabaseComms.ReadWriteObject("Data" + i.ToString(), LogData[i], DatabaseComms.ReadWriteObject.FieldType.NumberType));
            }

            return params1;
        }
    }
}
