// Stands in for Microsoft.Reporting.WinForms (the ReportViewer control), which no registry
// serves. This report has no layout engine: its content is plain text lines, the parameters
// first and then the rows of each subreport's data, split into pages.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Xml.Linq;

namespace Microsoft.Reporting.WinForms
{
    public sealed class LocalReport
    {
        /// <summary>
        /// Lines on one page, the same on screen, on paper and in the PDF.
        /// </summary>
        internal const int LinesPerPage = 60;

        /// <summary>
        /// Longer lines are wrapped so they stay inside the page width.
        /// </summary>
        internal const int CharsPerLine = 90;

        private readonly List<ReportParameter> parameters = new List<ReportParameter>();
        private string reportEmbeddedResource;
        private Assembly resourceAssembly;

        internal LocalReport()
        {
        }

        public event SubreportProcessingEventHandler SubreportProcessing;

        /// <summary>
        /// The manifest resource name of the report definition (.rdlc), looked up in the assembly
        /// that sets this property.
        /// </summary>
        public string ReportEmbeddedResource
        {
            get { return reportEmbeddedResource; }
            [MethodImpl(MethodImplOptions.NoInlining)]
            set
            {
                reportEmbeddedResource = value;
                resourceAssembly = Assembly.GetCallingAssembly();
            }
        }

        /// <summary>
        /// Stored only: this report draws no images.
        /// </summary>
        public bool EnableExternalImages { get; set; }

        public string DisplayName { get; set; }

        /// <summary>
        /// Sets the given parameters by name; parameters not given keep their values.
        /// </summary>
        public void SetParameters(IEnumerable<ReportParameter> parameters)
        {
            foreach (ReportParameter p in parameters)
            {
                int i = this.parameters.FindIndex(x => x.Name == p.Name);
                if (i < 0)
                    this.parameters.Add(p);
                else
                    this.parameters[i] = p;
            }
        }

        /// <summary>
        /// Nothing is cached between renders (each render asks for the subreport data again), so
        /// there is nothing to drop.
        /// </summary>
        public void Refresh()
        {
        }

        /// <summary>
        /// No sandbox domain is made, so there is none to release.
        /// </summary>
        public void ReleaseSandboxAppDomain()
        {
        }

        public RenderingExtension[] ListRenderingExtensions()
        {
            return new RenderingExtension[] { new RenderingExtension("PDF") };
        }

        /// <summary>
        /// Renders the report in the given format; "PDF" is the one format there is.
        /// </summary>
        public byte[] Render(string format)
        {
            if (format != "PDF")
                throw new NotSupportedException("Rendering format '" + format + "' is not supported.");
            return PlainPdf.Write(GetPages());
        }

        /// <summary>
        /// Processes the report and splits its lines into pages of LinesPerPage lines. There is
        /// always at least one page.
        /// </summary>
        internal List<List<string>> GetPages()
        {
            List<string> lines = new List<string>();
            foreach (string line in GetLines())
            {
                string rest = line;
                while (rest.Length > CharsPerLine)
                {
                    lines.Add(rest.Substring(0, CharsPerLine));
                    rest = "    " + rest.Substring(CharsPerLine);
                }
                lines.Add(rest);
            }
            List<List<string>> pages = new List<List<string>>();
            for (int i = 0; i < lines.Count; i += LinesPerPage)
                pages.Add(lines.GetRange(i, Math.Min(LinesPerPage, lines.Count - i)));
            if (pages.Count == 0)
                pages.Add(new List<string>());
            return pages;
        }

        /// <summary>
        /// Each parameter as "name: value", then for each subreport of the definition the data
        /// its SubreportProcessing handler supplies: the data source's name, then each row as
        /// "column=value" lines with a blank line after the row.
        /// </summary>
        private List<string> GetLines()
        {
            List<string> lines = new List<string>();
            foreach (ReportParameter p in parameters)
            {
                string value = string.Join(Environment.NewLine, p.Values.Cast<string>());
                string[] valueLines = value.Split(new[] { "\r\n", "\n" }, StringSplitOptions.None);
                lines.Add(p.Name + ": " + valueLines[0]);
                for (int i = 1; i < valueLines.Length; i++)
                    lines.Add("    " + valueLines[i]);
            }
            foreach (string subreport in GetSubreportNames())
            {
                SubreportProcessingEventArgs e = new SubreportProcessingEventArgs(subreport);
                SubreportProcessing?.Invoke(this, e);
                foreach (ReportDataSource ds in e.DataSources)
                {
                    lines.Add("");
                    lines.Add(ds.Name);
                    foreach (object row in ds.Value)
                    {
                        foreach (PropertyInfo column in row.GetType().GetProperties(BindingFlags.Public | BindingFlags.Instance))
                            lines.Add("    " + column.Name + "=" + Convert.ToString(column.GetValue(row, null)));
                        lines.Add("");
                    }
                }
            }
            return lines;
        }

        /// <summary>
        /// The ReportName of every Subreport in the embedded definition, in document order. A
        /// definition that is not embedded has no subreports.
        /// </summary>
        private List<string> GetSubreportNames()
        {
            List<string> names = new List<string>();
            if (string.IsNullOrEmpty(reportEmbeddedResource))
                return names;
            using (Stream s = resourceAssembly.GetManifestResourceStream(reportEmbeddedResource))
            {
                if (s == null)
                    return names;
                XDocument definition = XDocument.Load(s);
                foreach (XElement subreport in definition.Descendants().Where(x => x.Name.LocalName == "Subreport"))
                {
                    XElement name = subreport.Elements().FirstOrDefault(x => x.Name.LocalName == "ReportName");
                    if (name != null)
                        names.Add(name.Value.Trim());
                }
            }
            return names;
        }
    }
}
