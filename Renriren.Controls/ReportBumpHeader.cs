/*
 * A plain data holder for a bump report's summary: captions paired with result and conformity
 * text, plus the calibrator.
 */
namespace Renriren.Controls
{
    public class ReportBumpHeader
    {
        public string HeaderConformity { get; set; }
        public string HeaderResult { get; set; }
        public string Result { get; set; }
        public string Conformity { get; set; }
        public string FlamAdditional { get; set; }
        public string CalibratedBy { get; set; }
    }
}
