using System;
using System.Collections.Generic;
using System.Globalization;

namespace Renriren.Device
{
    /// <summary>
    /// The body of one SprintPro log record, as "log read" returns it: "calibrationDue fuelName
    /// value value ...", space or comma separated, the calibration due date in Unix seconds, '^'
    /// standing for spaces in the fuel name, and the measured values after it.
    /// </summary>
    public class SprintProLogData
    {
        public UInt32 CalibrationDate { get; set; }
        public string FuelName { get; set; } = "";
        public List<float> Results { get; set; } = new List<float>();

        /// <summary>
        /// The log type is not needed to read the record: every kind shares the layout. A value
        /// that is not a number is kept as 0.
        /// </summary>
        public SprintProLogData(string data, LogType type)
        {
            string[] fields = data.Trim().Split(new char[] { ' ', ',' }, StringSplitOptions.RemoveEmptyEntries);

            uint cal;
            if (fields.Length > 0 && uint.TryParse(fields[0], out cal))
                CalibrationDate = cal;
            if (fields.Length > 1)
                FuelName = fields[1].Replace('^', ' ');
            for (int i = 2; i < fields.Length; i++)
            {
                float val;
                float.TryParse(fields[i], NumberStyles.Float, CultureInfo.InvariantCulture, out val);
                Results.Add(val);
            }
        }
    }
}
