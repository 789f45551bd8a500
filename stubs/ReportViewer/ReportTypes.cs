// Stands in for Microsoft.Reporting.WinForms (the ReportViewer control), which no registry
// serves: the parameter, data source, event and enum types the callers use.
using System;
using System.Collections;
using System.Collections.ObjectModel;
using System.Collections.Specialized;

namespace Microsoft.Reporting.WinForms
{
    /// <summary>
    /// How the viewer lays out the report. PrintLayout shows it page by page.
    /// </summary>
    public enum DisplayMode
    {
        Normal,
        PrintLayout
    }

    /// <summary>
    /// Percent uses ZoomPercent; FullPage fits one page in the viewer's height; PageWidth fits a
    /// line's width.
    /// </summary>
    public enum ZoomMode
    {
        Percent,
        FullPage,
        PageWidth
    }

    /// <summary>
    /// One named report parameter with its value.
    /// </summary>
    public class ReportParameter
    {
        public ReportParameter(string name, string value)
        {
            Name = name;
            Values = new StringCollection();
            Values.Add(value);
        }

        public string Name { get; private set; }

        public StringCollection Values { get; private set; }
    }

    public class ReportParameterCollection : Collection<ReportParameter>
    {
    }

    /// <summary>
    /// Named data for a report: an enumeration of objects whose public properties are the columns.
    /// </summary>
    public class ReportDataSource
    {
        public ReportDataSource(string name, IEnumerable dataSourceValue)
        {
            Name = name;
            Value = dataSourceValue;
        }

        public string Name { get; private set; }

        public IEnumerable Value { get; private set; }
    }

    public class ReportDataSourceCollection : Collection<ReportDataSource>
    {
    }

    /// <summary>
    /// Raised once per subreport of the report definition, so the handler can add its data.
    /// ReportPath is the subreport's ReportName in the definition.
    /// </summary>
    public class SubreportProcessingEventArgs : EventArgs
    {
        internal SubreportProcessingEventArgs(string reportPath)
        {
            ReportPath = reportPath;
            DataSources = new ReportDataSourceCollection();
        }

        public string ReportPath { get; private set; }

        public ReportDataSourceCollection DataSources { get; private set; }
    }

    public delegate void SubreportProcessingEventHandler(object sender, SubreportProcessingEventArgs e);

    public class RenderingCompleteEventArgs : EventArgs
    {
    }

    public delegate void RenderingCompleteEventHandler(object sender, RenderingCompleteEventArgs e);

    /// <summary>
    /// A format LocalReport.Render accepts, named as Render takes it.
    /// </summary>
    public class RenderingExtension
    {
        internal RenderingExtension(string name)
        {
            Name = name;
        }

        public string Name { get; private set; }
    }
}
