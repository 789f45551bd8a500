/*
 * A plain data holder for one channel row of a bump test report. Each Header* string is a caption
 * paired with the value property of the same stem. bResult holds the outcome as a boolean next to
 * the Result text, and BumpDue is kept as a DateTime rather than text.
 */
using System;

namespace Renriren.Controls
{
    public class ReportBumpChannel
    {
        public bool bResult { get; set; }
        public string HeaderTargetGas { get; set; }
        public string HeaderSensorRange { get; set; }
        public string HeaderAlarms { get; set; }
        public string HeaderTestType { get; set; }
        public string HeaderTestCriteria { get; set; }
        public string HeaderTemperature { get; set; }
        public string HeaderResult { get; set; }
        public string HeaderBumpDue { get; set; }
        public string TargetGas { get; set; }
        public string SensorRange { get; set; }
        public string Alarms { get; set; }
        public string TestType { get; set; }
        public string TestCriteria { get; set; }
        public string Temperature { get; set; }
        public string Result { get; set; }
        public DateTime BumpDue { get; set; }
    }
}
