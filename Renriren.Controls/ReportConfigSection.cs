/*
 * One row of a configuration report: the section header, item caption and value, an index, and an
 * Odd flag.
 */
using System;

namespace Renriren.Controls
{
    public class ReportConfigSection
    {
        public int Index { get; set; }
        public string Header { get; set; }
        public string ItemHeader { get; set; }
        public string ItemValue { get; set; }
        public bool Odd { get; set; }
    }
}
