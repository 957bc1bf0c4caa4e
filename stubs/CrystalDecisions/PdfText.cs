// Part of the stand-in for the Windows-only report engine: a minimal PDF writer (A4 pages of
// Helvetica text lines). Characters outside Latin-1 are written as \uXXXX.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace CrystalDecisions.CrystalReports.Engine
{
    internal static class PdfText
    {
        const int PerLine = 90, PerPage = 66;

        public static void Write(string path, IEnumerable<string> text)
        {
            var lines = new List<string>();
            foreach (var l in text.Select(Latin1))
                for (int i = 0; i == 0 || i < l.Length; i += PerLine)
                    lines.Add(l.Substring(i, System.Math.Min(PerLine, l.Length - i)));
            var pages = new List<List<string>>();
            for (int i = 0; i == 0 || i < lines.Count; i += PerPage)
                pages.Add(lines.Skip(i).Take(PerPage).ToList());

            var objs = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [" + string.Join(" ", pages.Select((p, i) => (4 + 2 * i) + " 0 R")) + "] /Count " + pages.Count + " >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>",
            };
            foreach (var page in pages)
            {
                var s = new StringBuilder("BT /F1 9 Tf 11 TL 40 800 Td\n");
                foreach (var l in page)
                    s.Append('(').Append(l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)")).Append(") Tj T*\n");
                s.Append("ET");
                objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " + (objs.Count + 2) + " 0 R >>");
                objs.Add("<< /Length " + s.Length + " >>\nstream\n" + s + "\nendstream");
            }

            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objs.Count; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objs[i]).Append("\nendobj\n");
            }
            int xref = pdf.Length;
            pdf.Append("xref\n0 ").Append(objs.Count + 1).Append("\n0000000000 65535 f \n");
            foreach (var o in offsets) pdf.Append(o.ToString("D10")).Append(" 00000 n \n");
            pdf.Append("trailer\n<< /Size ").Append(objs.Count + 1).Append(" /Root 1 0 R >>\nstartxref\n").Append(xref).Append("\n%%EOF\n");
            File.WriteAllBytes(path, Encoding.GetEncoding(28591).GetBytes(pdf.ToString()));
        }

        // One byte per character, so string lengths are byte offsets.
        static string Latin1(string s) =>
            string.Concat(s.Select(c => c == '\t' ? " " : c < ' ' ? "" : c > '\u00ff' ? "\\u" + ((int)c).ToString("X4") : c.ToString()));
    }
}
