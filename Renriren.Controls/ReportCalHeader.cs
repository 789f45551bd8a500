/*
 * A plain data holder for a calibration report's summary: captions, result, conformity, calibrator
 * and a SignaturePath string.
 */
namespace Renriren.Controls
{
    public class ReportCalHeader
    {
        public string HeaderConformity { get; set; }
        public string HeaderResult { get; set; }
        public string Result { get; set; }
        public string Conformity { get; set; }
        public string FlamAdditional { get; set; }
        public string CalibratedBy { get; set; }
        public string SignaturePath { get; set; }
    }
}
