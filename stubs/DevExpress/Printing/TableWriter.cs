// Stand-in for DevExpress printing (not served by any registry), shared with the Crystal Reports stand-in: writes a
// table of texts as PDF (through PDFsharp), RTF, CSV, HTML or spreadsheet files. A plain renderer, not the vendor's engine.
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Security;
using System.Text;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;

namespace DevExpress.XtraPrinting.Native
{
    /// <summary>A titled table of texts: what a report, grid or crystal document renders.</summary>
    internal class TextTable
    {
        public string Title = "";
        public List<string> Notes = new List<string>();
        public List<string> Headers = new List<string>();
        public List<string[]> Rows = new List<string[]>();

        public static TextTable FromDataTable(DataTable t, string title = null)
        {
            var tt = new TextTable { Title = title ?? t.TableName };
            foreach (DataColumn c in t.Columns) tt.Headers.Add(c.Caption);
            foreach (DataRow r in t.Rows)
                if (r.RowState != DataRowState.Deleted) tt.Rows.Add(r.ItemArray.Select(v => v is byte[] ? "" : Convert.ToString(v)).ToArray());
            return tt;
        }
    }

    /// <summary>Fonts for PDFsharp outside Windows: DejaVu Sans, else the first TrueType font found.</summary>
    internal class FontResolver : IFontResolver
    {
        static readonly object gate = new object();
        static string regular, bold;

        public static void Install()
        {
            lock (gate)
            {
                if (GlobalFontSettings.FontResolver != null) return;
                var dirs = new[] { "/usr/share/fonts/truetype/dejavu", "/usr/share/fonts", Environment.GetFolderPath(Environment.SpecialFolder.Fonts) };
                foreach (var d in dirs.Where(d => !string.IsNullOrEmpty(d) && Directory.Exists(d)))
                {
                    var files = Directory.GetFiles(d, "*.ttf", SearchOption.AllDirectories);
                    regular = regular ?? files.FirstOrDefault(f => Path.GetFileName(f).Equals("DejaVuSans.ttf", StringComparison.OrdinalIgnoreCase))
                        ?? files.FirstOrDefault(f => Path.GetFileName(f).Equals("arial.ttf", StringComparison.OrdinalIgnoreCase))
                        ?? files.FirstOrDefault(f => !f.ToLowerInvariant().Contains("bold") && !f.ToLowerInvariant().Contains("italic") && !f.ToLowerInvariant().Contains("oblique"));
                    bold = bold ?? files.FirstOrDefault(f => Path.GetFileName(f).Equals("DejaVuSans-Bold.ttf", StringComparison.OrdinalIgnoreCase))
                        ?? files.FirstOrDefault(f => Path.GetFileName(f).Equals("arialbd.ttf", StringComparison.OrdinalIgnoreCase));
                    if (regular != null) break;
                }
                if (regular == null) throw new InvalidOperationException("No TrueType font found to write PDF files (install fonts-dejavu-core).");
                GlobalFontSettings.FontResolver = new FontResolver();
            }
        }
        public FontResolverInfo ResolveTypeface(string familyName, bool isBold, bool isItalic) => new FontResolverInfo(isBold && bold != null ? "B" : "R");
        public byte[] GetFont(string faceName) => File.ReadAllBytes(faceName == "B" ? bold : regular);
    }

    internal static class TableWriter
    {
        /// <summary>Writes the tables as a PDF: title, notes, then each table with its header row, page after page.</summary>
        public static void WritePdf(Stream output, IList<TextTable> tables, bool landscape = false)
        {
            FontResolver.Install();
            var doc = new PdfDocument();
            var font = new XFont("Sans", 8, XFontStyleEx.Regular);
            var bold = new XFont("Sans", 8, XFontStyleEx.Bold);
            var title = new XFont("Sans", 12, XFontStyleEx.Bold);
            const double margin = 36, lineH = 12;
            PdfPage page = null; XGraphics g = null; double y = 0, width = 0, height = 0;
            void NewPage()
            {
                g?.Dispose();
                page = doc.AddPage();
                page.Orientation = landscape ? PdfSharp.PageOrientation.Landscape : PdfSharp.PageOrientation.Portrait;
                g = XGraphics.FromPdfPage(page);
                width = page.Width.Point - 2 * margin; height = page.Height.Point - margin; y = margin;
            }
            string Fit(string s, XFont f, double w)
            {
                s = (s ?? "").Replace("\r", " ").Replace("\n", " ");
                if (g.MeasureString(s, f).Width <= w) return s;
                while (s.Length > 0 && g.MeasureString(s + "…", f).Width > w) s = s.Substring(0, s.Length - 1);
                return s + "…";
            }
            NewPage();
            foreach (var t in tables)
            {
                if (y + 4 * lineH > height) NewPage();
                if (!string.IsNullOrEmpty(t.Title)) { g.DrawString(Fit(t.Title, title, width), title, XBrushes.Black, margin, y + 12); y += 20; }
                foreach (var n in t.Notes) { if (y + lineH > height) NewPage(); g.DrawString(Fit(n, font, width), font, XBrushes.Black, margin, y + 9); y += lineH; }
                int cols = Math.Max(1, t.Headers.Count);
                // Column widths follow the longest text of each column, scaled to the page width.
                var want = new double[cols];
                for (int c = 0; c < cols; c++)
                {
                    double w = c < t.Headers.Count ? g.MeasureString(t.Headers[c] ?? "", bold).Width : 0;
                    foreach (var r in t.Rows.Take(200)) if (c < r.Length) w = Math.Max(w, g.MeasureString(r[c] ?? "", font).Width);
                    want[c] = Math.Min(w + 6, 200);
                }
                double scale = want.Sum() > width ? width / want.Sum() : 1;
                void Row(IList<string> cells, XFont f)
                {
                    if (y + lineH > height) NewPage();
                    double x = margin;
                    for (int c = 0; c < cols; c++)
                    {
                        double w = want[c] * scale;
                        g.DrawString(Fit(c < cells.Count ? cells[c] : "", f, w - 4), f, XBrushes.Black, x + 2, y + 9);
                        x += w;
                    }
                    y += lineH;
                    g.DrawLine(XPens.LightGray, margin, y - 1, margin + want.Sum() * scale, y - 1);
                }
                if (t.Headers.Count > 0) Row(t.Headers, bold);
                foreach (var r in t.Rows) Row(r, font);
                y += lineH;
            }
            g.Dispose();
            doc.Save(output, false);
        }

        public static void WritePdf(string path, IList<TextTable> tables, bool landscape = false)
        {
            using (var fs = File.Create(path)) WritePdf(fs, tables, landscape);
        }

        static string Rtf(string s)
        {
            var sb = new StringBuilder();
            foreach (char ch in s ?? "")
                if (ch == '\\' || ch == '{' || ch == '}') sb.Append('\\').Append(ch);
                else if (ch == '\n') sb.Append("\\line ");
                else if (ch == '\r') { }
                else if (ch > 127) sb.Append("\\u").Append((int)ch).Append('?');
                else sb.Append(ch);
            return sb.ToString();
        }

        /// <summary>Writes the tables as an RTF document (Word opens it), one RTF table per table.</summary>
        public static void WriteRtf(string path, IList<TextTable> tables)
        {
            var sb = new StringBuilder("{\\rtf1\\ansi\\deff0{\\fonttbl{\\f0 Arial;}}\\fs18\n");
            foreach (var t in tables)
            {
                if (!string.IsNullOrEmpty(t.Title)) sb.Append("{\\b\\fs24 ").Append(Rtf(t.Title)).Append("}\\par\n");
                foreach (var n in t.Notes) sb.Append(Rtf(n)).Append("\\par\n");
                int cols = Math.Max(1, t.Headers.Count);
                foreach (var r in new[] { t.Headers.ToArray() }.Concat(t.Rows))
                {
                    sb.Append("\\trowd");
                    for (int c = 1; c <= cols; c++) sb.Append("\\cellx").Append(c * 9000 / cols);
                    for (int c = 0; c < cols; c++) sb.Append(' ').Append(Rtf(c < r.Length ? r[c] : "")).Append("\\cell");
                    sb.Append("\\row\n");
                }
                sb.Append("\\par\n");
            }
            sb.Append('}');
            File.WriteAllText(path, sb.ToString(), Encoding.ASCII);
        }

        public static void WriteCsv(string path, TextTable t, string separator = ",")
        {
            string Q(string s) => s != null && (s.Contains(separator) || s.Contains("\"") || s.Contains("\n")) ? "\"" + s.Replace("\"", "\"\"") + "\"" : s;
            var lines = new[] { t.Headers.ToArray() }.Concat(t.Rows).Select(r => string.Join(separator, r.Select(Q)));
            File.WriteAllLines(path, lines, Encoding.UTF8);
        }

        public static void WriteHtml(string path, TextTable t)
        {
            var sb = new StringBuilder("<html><head><meta charset=\"utf-8\"><title>").Append(WebUtility.HtmlEncode(t.Title)).Append("</title></head><body><table border=\"1\">\n<tr>");
            foreach (var h in t.Headers) sb.Append("<th>").Append(WebUtility.HtmlEncode(h)).Append("</th>");
            sb.Append("</tr>\n");
            foreach (var r in t.Rows) { sb.Append("<tr>"); foreach (var c in r) sb.Append("<td>").Append(WebUtility.HtmlEncode(c)).Append("</td>"); sb.Append("</tr>\n"); }
            File.WriteAllText(path, sb.Append("</table></body></html>").ToString(), Encoding.UTF8);
        }

        /// <summary>Excel 2003 XML spreadsheet (what .xls exports write; Excel and LibreOffice open it).</summary>
        public static void WriteXmlSpreadsheet(string path, TextTable t)
        {
            // Every cell is written as a String in an XML spreadsheet. DevExpress .xls export
            // writes a binary Excel 97-2003 workbook and, with TextExportMode.Value, keeps numbers
            // as numbers.
            var sb = new StringBuilder("<?xml version=\"1.0\"?>\n<Workbook xmlns=\"urn:schemas-microsoft-com:office:spreadsheet\" xmlns:ss=\"urn:schemas-microsoft-com:office:spreadsheet\"><Worksheet ss:Name=\"Sheet1\"><Table>\n");
            foreach (var r in new[] { t.Headers.ToArray() }.Concat(t.Rows))
            {
                sb.Append("<Row>");
                foreach (var c in r) sb.Append("<Cell><Data ss:Type=\"String\">").Append(SecurityElement.Escape(c ?? "")).Append("</Data></Cell>");
                sb.Append("</Row>\n");
            }
            File.WriteAllText(path, sb.Append("</Table></Worksheet></Workbook>").ToString(), Encoding.UTF8);
        }

        /// <summary>Minimal Office Open XML workbook with one sheet of inline strings.</summary>
        public static void WriteXlsx(string path, TextTable t)
        {
            if (File.Exists(path)) File.Delete(path);
            using (var zip = ZipFile.Open(path, ZipArchiveMode.Create))
            {
                void Put(string name, string text) { using (var w = new StreamWriter(zip.CreateEntry(name).Open(), new UTF8Encoding(false))) w.Write(text); }
                Put("[Content_Types].xml", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Types xmlns=\"http://schemas.openxmlformats.org/package/2006/content-types\"><Default Extension=\"rels\" ContentType=\"application/vnd.openxmlformats-package.relationships+xml\"/><Default Extension=\"xml\" ContentType=\"application/xml\"/><Override PartName=\"/xl/workbook.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml\"/><Override PartName=\"/xl/worksheets/sheet1.xml\" ContentType=\"application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml\"/></Types>");
                Put("_rels/.rels", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument\" Target=\"xl/workbook.xml\"/></Relationships>");
                Put("xl/workbook.xml", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><workbook xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\" xmlns:r=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships\"><sheets><sheet name=\"Sheet1\" sheetId=\"1\" r:id=\"rId1\"/></sheets></workbook>");
                Put("xl/_rels/workbook.xml.rels", "<?xml version=\"1.0\" encoding=\"UTF-8\"?><Relationships xmlns=\"http://schemas.openxmlformats.org/package/2006/relationships\"><Relationship Id=\"rId1\" Type=\"http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet\" Target=\"worksheets/sheet1.xml\"/></Relationships>");
                var sb = new StringBuilder("<?xml version=\"1.0\" encoding=\"UTF-8\"?><worksheet xmlns=\"http://schemas.openxmlformats.org/spreadsheetml/2006/main\"><sheetData>");
                foreach (var r in new[] { t.Headers.ToArray() }.Concat(t.Rows))
                {
                    sb.Append("<row>");
                    // Cells are written only as inline strings, so numbers and dates arrive as
                    // text, unlike DevExpress XLSX export, which writes typed values in Value
                    // mode.
                    foreach (var c in r) sb.Append("<c t=\"inlineStr\"><is><t>").Append(SecurityElement.Escape(c ?? "")).Append("</t></is></c>");
                    sb.Append("</row>");
                }
                Put("xl/worksheets/sheet1.xml", sb.Append("</sheetData></worksheet>").ToString());
            }
        }
    }
}
