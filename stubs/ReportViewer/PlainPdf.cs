// Stands in for Microsoft.Reporting.WinForms (the ReportViewer control), which no registry
// serves: its PDF renderer, reduced to lines of text in Helvetica on A4 pages.
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace Microsoft.Reporting.WinForms
{
    /// <summary>
    /// Writes a PDF 1.4 file: a catalog, a page tree, the Helvetica font, then a page and its
    /// content stream for each page of lines.
    /// </summary>
    internal static class PlainPdf
    {
        private const int PageWidth = 595;
        private const int PageHeight = 842;
        private const int Margin = 40;
        private const int FontSize = 10;
        private const int Leading = 12;

        public static byte[] Write(List<List<string>> pages)
        {
            MemoryStream pdf = new MemoryStream();
            List<long> offsets = new List<long>();
            Put(pdf, "%PDF-1.4\n");
            // A comment of high bytes marks the file as binary.
            pdf.Write(new byte[] { (byte)'%', 0xE2, 0xE3, 0xCF, 0xD3, (byte)'\n' }, 0, 6);

            // Objects 1 to 3, then each page as object 4 + 2n with its content as 5 + 2n.
            StringBuilder kids = new StringBuilder();
            for (int n = 0; n < pages.Count; n++)
                kids.Append(4 + 2 * n).Append(" 0 R ");
            PutObject(pdf, offsets, "<< /Type /Catalog /Pages 2 0 R >>");
            PutObject(pdf, offsets, "<< /Type /Pages /Kids [ " + kids + "] /Count " + pages.Count + " >>");
            PutObject(pdf, offsets, "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>");
            for (int n = 0; n < pages.Count; n++)
            {
                PutObject(pdf, offsets, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + PageWidth + " " + PageHeight + "] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (5 + 2 * n) + " 0 R >>");
                byte[] content = Content(pages[n]);
                offsets.Add(pdf.Position);
                Put(pdf, offsets.Count + " 0 obj\n<< /Length " + content.Length + " >>\nstream\n");
                pdf.Write(content, 0, content.Length);
                Put(pdf, "\nendstream\nendobj\n");
            }

            long xref = pdf.Position;
            Put(pdf, "xref\n0 " + (offsets.Count + 1) + "\n0000000000 65535 f \n");
            foreach (long offset in offsets)
                Put(pdf, offset.ToString("D10") + " 00000 n \n");
            Put(pdf, "trailer\n<< /Size " + (offsets.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return pdf.ToArray();
        }

        /// <summary>
        /// Text from the top left margin down, one line per Leading.
        /// </summary>
        private static byte[] Content(List<string> lines)
        {
            MemoryStream content = new MemoryStream();
            Put(content, "BT\n/F1 " + FontSize + " Tf\n" + Leading + " TL\n" + Margin + " " + (PageHeight - Margin - FontSize) + " Td\n");
            foreach (string line in lines)
            {
                byte[] text = Escape(line);
                Put(content, "(");
                content.Write(text, 0, text.Length);
                Put(content, ") Tj T*\n");
            }
            Put(content, "ET");
            return content.ToArray();
        }

        /// <summary>
        /// The line as a PDF string in WinAnsi bytes: \ ( ) escaped, and characters outside
        /// printable Latin-1 as '?'.
        /// </summary>
        private static byte[] Escape(string line)
        {
            List<byte> bytes = new List<byte>();
            foreach (char c in line)
            {
                if (c == '\\' || c == '(' || c == ')')
                {
                    bytes.Add((byte)'\\');
                    bytes.Add((byte)c);
                }
                else if ((c >= 0x20 && c < 0x7F) || (c >= 0xA0 && c <= 0xFF))
                    bytes.Add((byte)c);
                else
                    bytes.Add((byte)'?');
            }
            return bytes.ToArray();
        }

        private static void PutObject(MemoryStream pdf, List<long> offsets, string body)
        {
            offsets.Add(pdf.Position);
            Put(pdf, offsets.Count + " 0 obj\n" + body + "\nendobj\n");
        }

        private static void Put(MemoryStream s, string text)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(text);
            s.Write(bytes, 0, bytes.Length);
        }
    }
}
