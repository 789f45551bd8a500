/*
 * Holds the text of an ambient-air report as settable string properties: header labels paired with
 * values for CO and CO2 peak and average, start time, sample period and data point count, plus
 * GraphFile, TableFile and FileContents.
 */
namespace Renriren.Controls
{

    /// <summary>
    /// There are no constructors or defaults, so each property stays null until it is assigned.
    /// </summary>
    public class AmbientAirReportData
    {
        public string Title { get; set; }
        public string TimeStartHeader { get; set; }
        public string SamplePeriodHeader { get; set; }
        public string COPeakHeader { get; set; }
        public string COAvgHeader { get; set; }
        public string CO2PeakHeader { get; set; }
        public string CO2AvgHeader { get; set; }
        public string TimeTableHeader { get; set; }
        public string COPeakTableHeader { get; set; }
        public string COAvgTableHeader { get; set; }
        public string CO2PeakTableHeader { get; set; }
        public string CO2AvgTableHeader { get; set; }
        public string DataPointsCountHeader { get; set; }
        public string DataPointsCount { get; set; }
        public string COPeak { get; set; }
        public string COAvg { get; set; }
        public string CO2Peak { get; set; }
        public string CO2Avg { get; set; }
        public string TimeStart { get; set; }
        public string SamplePeriod { get; set; }
        public string GraphFile { get; set; }
        public string TableFile { get; set; }
        public string FileContents { get; set; }
    }

}
