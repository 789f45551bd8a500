/*
 * A plain data holder for one channel row of a calibration report, pairing Header* captions with
 * value strings of the same stem. Three stored flags feed read-only properties that place the
 * channel in a category.
 */
using System;

namespace Renriren.Controls
{
    public class ReportCalChannel
    {
        public bool bResult { get; set; }
        public bool bCrossCal { get; set; }
        public bool bPortable { get; set; }
        /// <summary>
        /// IsPortable and IsFixed both mirror bPortable, so exactly one of them is true.
        /// </summary>
        public bool IsPortable
        {
            get { return bPortable; }
        }
        public bool IsFixed
        {
            get { return !bPortable; }
        }
        public bool IsCrossCal
        {
            // bCrossCal is read according to bPortable: bCrossCal=true with bPortable=false gives
            // IsCrossCal, while with bPortable=true it gives IsHighRange. The two are never true
            // at once.
            get { return bCrossCal & !bPortable; }
        }
        public bool IsHighRange
        {
            get { return bPortable & bCrossCal; }
        }
        public string HeaderTargetGas { get; set; }
        public string HeaderSensorRange { get; set; }
        public string HeaderAlarms { get; set; }
        public string HeaderCalLevel { get; set; }
        public string HeaderCalGas { get; set; }
        public string HeaderCalTemperature { get; set; }
        public string HeaderPreCalReading { get; set; }
        public string HeaderPostCalReading { get; set; }
        public string HeaderResult { get; set; }
        public string HeaderCalDue { get; set; }
        public string TargetGas { get; set; }
        public string SensorRange { get; set; }
        public string Alarms { get; set; }
        public string CalLevel { get; set; }
        public string CalGas { get; set; }
        public string CalTemperature { get; set; }
        public string PreCalReading { get; set; }
        public string PostCalReading { get; set; }
        public string Result { get; set; }
        public System.DateTime CalDue { get; set; }
    }
}
