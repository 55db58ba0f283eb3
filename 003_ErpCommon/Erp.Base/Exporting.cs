// Plain stand-in for the ERP's HTML-to-document renderer (no served package renders HTML to PDF on net48/Mono):
// PDF is a one-font text page set of the HTML's text, HTML is the HTML itself, TXT the text alone.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;

namespace Erp.Base.Exporting
{
    public class ExportDocument
    {
        public enum ExportFormat { PDF, HTML, TXT }

        public string PdfSettings { get; private set; }

        public void SetPdfSettings(string settings) { PdfSettings = settings; }

        /// <summary>
        /// HTML gives the input as UTF-8, TXT the tag-stripped text as UTF-8, and every other
        /// value, PDF included, a one-page PDF of those text lines.
        /// </summary>
        public byte[] ExportToBytes(ExportFormat format, string html)
        {
            switch (format)
            {
                case ExportFormat.HTML: return Encoding.UTF8.GetBytes(html ?? "");
                case ExportFormat.TXT: return Encoding.UTF8.GetBytes(Text(html));
                default: return Pdf(Text(html).Split('\n'));
            }
        }

        public static string Text(string html)
        {
            // Closing block tags and br become line breaks before the remaining tags are dropped
            // and entities decoded, e.g. <p>A &amp; B</p><p>C</p> gives A & B, a newline, then C
            // after trimming.
            string s = Regex.Replace(html ?? "", @"<\s*(br|/p|/div|/tr|/h\d|/li)[^>]*>", "\n", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, "<[^>]+>", "");
            return WebUtility.HtmlDecode(s).Replace("\r", "").Trim();
        }

        static byte[] Pdf(string[] lines)
        {
            // Text starts at 50,790 in 11-point Helvetica, and each T* moves down by the 14-point
            // leading.
            var content = new StringBuilder("BT /F1 11 Tf 50 790 Td 14 TL\n");
            foreach (var l in lines)
                content.Append("(" + l.Trim().Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ") Tj T*\n");
            content.Append("ET");
            // Object numbers are list positions plus one, so the 2 0 R, 3 0 R, 4 0 R and 5 0 R
            // references depend on this order; the page is 595 by 842 points.
            var objs = new List<string>
            {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Contents 4 0 R /Resources << /Font << /F1 5 0 R >> >> >>",
                "<< /Length " + Encoding.GetEncoding(28591).GetByteCount(content.ToString()) + " >>\nstream\n" + content + "\nendstream",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"
            };
            var enc = Encoding.GetEncoding(28591);
            var ms = new MemoryStream();
            var offsets = new List<long>();
            Action<string> w = s => { var b = enc.GetBytes(s); ms.Write(b, 0, b.Length); };
            w("%PDF-1.4\n");
            // Each object's byte offset is taken before it is written, for the cross-reference
            // table.
            for (int i = 0; i < objs.Count; i++) { offsets.Add(ms.Position); w((i + 1) + " 0 obj\n" + objs[i] + "\nendobj\n"); }
            long xref = ms.Position;
            w("xref\n0 " + (objs.Count + 1) + "\n0000000000 65535 f \n");
            // Entries are ten-digit zero-padded offsets that follow the fixed free entry for
            // object 0; startxref then points at the xref keyword.
            foreach (var o in offsets) w(o.ToString("D10", CultureInfo.InvariantCulture) + " 00000 n \n");
            w("trailer\n<< /Size " + (objs.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return ms.ToArray();
        }
    }
}
