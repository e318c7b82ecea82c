// Stand-in for DevExpress XtraReports (not served by any registry): a plain renderer. A report keeps its bands, controls
// and bindings, and previews or exports its bound rows as a simple table (PDF through PDFsharp). Layout text loaded with
// FromStream is kept, not interpreted, unless it is the stand-in's own layout XML. Written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Drawing;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraReports.UI
{
    public class XRBinding
    {
        public XRBinding(string propertyName, object dataSource, string dataMember) : this(propertyName, dataSource, dataMember, "") { }
        public XRBinding(string propertyName, object dataSource, string dataMember, string formatString)
        { PropertyName = propertyName; DataSource = dataSource; DataMember = dataMember; FormatString = formatString ?? ""; }
        public string PropertyName { get; set; }
        public object DataSource { get; set; }
        public string DataMember { get; set; }
        public string FormatString { get; set; }
    }

    public class XRBindingCollection : CollectionBase
    {
        public XRBinding this[int index] => (XRBinding)List[index];
        public XRBinding this[string propertyName] => List.Cast<XRBinding>().FirstOrDefault(b => b.PropertyName == propertyName);
        public int Add(XRBinding binding) => List.Add(binding);
        public void AddRange(XRBinding[] bindings) { foreach (var b in bindings) Add(b); }
    }

    public class StylePriority
    {
        public bool UseFont { get; set; } = true;
        public bool UseForeColor { get; set; } = true;
        public bool UseBackColor { get; set; } = true;
        public bool UseTextAlignment { get; set; } = true;
        public bool UsePadding { get; set; } = true;
        public bool UseBorders { get; set; } = true;
    }

    public class XRControlCollection : CollectionBase
    {
        public XRControl this[int index] => (XRControl)List[index];
        public int Add(XRControl control) => List.Add(control);
        public void AddRange(XRControl[] controls) { foreach (var c in controls) Add(c); }
    }

    public class XRControl : Component
    {
        public string Name { get; set; } = "";
        public virtual string Text { get; set; } = "";
        public Font Font { get; set; }
        public Color ForeColor { get; set; }
        public Color BackColor { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public int Height { get => Size.Height; set => Size = new Size(Size.Width, value); }
        public int Width { get => Size.Width; set => Size = new Size(value, Size.Height); }
        public PaddingInfo Padding { get; set; }
        public TextAlignment TextAlignment { get; set; }
        public bool Visible { get; set; } = true;
        public StylePriority StylePriority { get; } = new StylePriority();
        public XRBindingCollection DataBindings { get; } = new XRBindingCollection();
        public XRControlCollection Controls { get; } = new XRControlCollection();
        public object Tag { get; set; }
        internal virtual string Kind => "Control";
        /// <summary>Text of the control for a data row: its bound member (with the binding's format), else its own text.</summary>
        internal virtual string Render(Func<string, object> value)
        {
            var b = DataBindings["Text"] ?? (DataBindings.Count > 0 ? DataBindings[0] : null);
            if (b == null) return Text;
            var v = value(b.DataMember);
            if (v == null || v is DBNull) return "";
            if (string.IsNullOrEmpty(b.FormatString)) return Convert.ToString(v);
            try { return b.FormatString.Contains("{") ? string.Format(b.FormatString, v) : string.Format("{0:" + b.FormatString + "}", v); }
            catch (FormatException) { return Convert.ToString(v); }
        }
    }

    public class XRLabel : XRControl
    {
        public bool CanGrow { get; set; } = true;
        public bool Multiline { get; set; }
        public bool WordWrap { get; set; } = true;
        internal override string Kind => "Label";
    }

    public class XRCheckBox : XRControl
    {
        public bool Checked { get; set; }
        public CheckState CheckState { get; set; }
        internal override string Kind => "CheckBox";
        internal override string Render(Func<string, object> value)
        {
            var b = DataBindings["Checked"] ?? DataBindings["CheckState"];
            bool on = Checked;
            if (b != null)
            {
                var v = value(b.DataMember);
                on = v != null && !(v is DBNull) && (v is bool x ? x : bool.TryParse(Convert.ToString(v), out var p) ? p : decimal.TryParse(Convert.ToString(v), out var d) && d != 0);
            }
            return (on ? "[X] " : "[ ] ") + Text;
        }
    }

    public enum BandKind { Detail, PageHeader, PageFooter, ReportHeader, ReportFooter, TopMargin, BottomMargin, GroupHeader, GroupFooter }

    public abstract class Band : XRControl
    {
        public abstract BandKind BandKind { get; }
        internal override string Kind => BandKind.ToString();
    }
    public class DetailBand : Band { public override BandKind BandKind => BandKind.Detail; }
    public class PageHeaderBand : Band { public override BandKind BandKind => BandKind.PageHeader; }
    public class PageFooterBand : Band { public override BandKind BandKind => BandKind.PageFooter; }
    public class ReportHeaderBand : Band { public override BandKind BandKind => BandKind.ReportHeader; }
    public class ReportFooterBand : Band { public override BandKind BandKind => BandKind.ReportFooter; }
    public class TopMarginBand : Band { public override BandKind BandKind => BandKind.TopMargin; }
    public class BottomMarginBand : Band { public override BandKind BandKind => BandKind.BottomMargin; }
    public class GroupHeaderBand : Band { public override BandKind BandKind => BandKind.GroupHeader; }
    public class GroupFooterBand : Band { public override BandKind BandKind => BandKind.GroupFooter; }

    public class BandCollection : CollectionBase
    {
        public Band this[int index] => (Band)List[index];
        public Band this[BandKind kind] => List.Cast<Band>().FirstOrDefault(b => b.BandKind == kind);
        public int Add(Band band) => List.Add(band);
        public void AddRange(Band[] bands) { foreach (var b in bands) Add(b); }
    }

    public class XRWatermark : PageWatermark { }

    public class XtraReport : Component, ISupportInitialize
    {
        public BandCollection Bands { get; } = new BandCollection();
        public object DataSource { get; set; }
        public string DataMember { get; set; } = "";
        public string XmlDataPath { get; set; } = "";
        public string Name { get; set; } = "";
        public string DisplayName { get; set; } = "";
        public bool Landscape { get; set; }
        public int PageWidth { get; set; } = 850;
        public int PageHeight { get; set; } = 1100;
        public Margins Margins { get; set; } = new Margins(100, 100, 100, 100);
        public System.Drawing.Printing.PaperKind PaperKind { get; set; } = System.Drawing.Printing.PaperKind.Letter;
        public string Version { get; set; } = "";
        public XRWatermark Watermark { get; } = new XRWatermark();
        /// <summary>Layout text read by FromStream that the stand-in does not interpret.</summary>
        public string LayoutText { get; private set; } = "";
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>
        /// CreateDocument does nothing here. Preview and every export build their tables from the
        /// data again through Render. In DevExpress, CreateDocument builds the report's pages, and
        /// preview, print and export then use those pages.
        /// </summary>
        public void CreateDocument() { }

        public static XtraReport FromStream(Stream stream, bool loadState)
        {
            if (stream.CanSeek) stream.Position = 0;
            string text = new StreamReader(stream, Encoding.UTF8, true, 4096, true).ReadToEnd();
            var report = new XtraReport();
            report.LoadLayoutText(text);
            return report;
        }
        public static XtraReport FromFile(string path, bool loadState) { using (var fs = File.OpenRead(path)) return FromStream(fs, loadState); }
        public void LoadLayout(Stream stream) { if (stream.CanSeek) stream.Position = 0; LoadLayoutText(new StreamReader(stream, Encoding.UTF8, true, 4096, true).ReadToEnd()); }
        public void LoadLayout(string path) => LoadLayoutText(File.ReadAllText(path));

        void LoadLayoutText(string text)
        {
            LayoutText = text ?? "";
            XElement root;
            try { root = XElement.Parse(LayoutText); } catch (Exception) { return; }
            if (root.Name != "XtraReport") return;
            Name = (string)root.Attribute("Name") ?? ""; DataMember = (string)root.Attribute("DataMember") ?? "";
            Landscape = (bool?)root.Attribute("Landscape") ?? false;
            PageWidth = (int?)root.Attribute("PageWidth") ?? PageWidth; PageHeight = (int?)root.Attribute("PageHeight") ?? PageHeight;
            Watermark.Text = (string)root.Attribute("Watermark") ?? "";
            foreach (var be in root.Elements("Band"))
            {
                if (!Enum.TryParse((string)be.Attribute("Kind"), out BandKind kind)) continue;
                var band = NewBand(kind);
                band.Name = (string)be.Attribute("Name") ?? ""; band.Height = (int?)be.Attribute("Height") ?? 0;
                foreach (var ce in be.Elements("Control"))
                {
                    XRControl c = (string)ce.Attribute("Kind") == "CheckBox" ? new XRCheckBox() : (XRControl)new XRLabel();
                    c.Name = (string)ce.Attribute("Name") ?? ""; c.Text = (string)ce.Attribute("Text") ?? "";
                    c.Location = new Point((int?)ce.Attribute("X") ?? 0, (int?)ce.Attribute("Y") ?? 0);
                    c.Size = new Size((int?)ce.Attribute("Width") ?? 0, (int?)ce.Attribute("Height") ?? 0);
                    foreach (var b in ce.Elements("Binding"))
                        c.DataBindings.Add(new XRBinding((string)b.Attribute("Property"), null, (string)b.Attribute("Member"), (string)b.Attribute("Format")));
                    band.Controls.Add(c);
                }
                Bands.Add(band);
            }
        }

        static Band NewBand(BandKind kind)
        {
            switch (kind)
            {
                case BandKind.Detail: return new DetailBand();
                case BandKind.PageHeader: return new PageHeaderBand();
                case BandKind.PageFooter: return new PageFooterBand();
                case BandKind.ReportHeader: return new ReportHeaderBand();
                case BandKind.ReportFooter: return new ReportFooterBand();
                case BandKind.TopMargin: return new TopMarginBand();
                case BandKind.BottomMargin: return new BottomMarginBand();
                case BandKind.GroupHeader: return new GroupHeaderBand();
                default: return new GroupFooterBand();
            }
        }

        /// <summary>Writes the layout: the stand-in's layout XML of the bands, or the text it was loaded from when it has no bands.</summary>
        public void SaveLayout(Stream stream)
        {
            string text = Bands.Count == 0 && LayoutText.Length > 0 ? LayoutText : LayoutXml().ToString();
            var bytes = new UTF8Encoding(false).GetBytes(text);
            stream.Write(bytes, 0, bytes.Length);
        }
        public void SaveLayout(string path) { using (var fs = File.Create(path)) SaveLayout(fs); }
        public void SaveLayoutToXml(string path) => SaveLayout(path);

        XElement LayoutXml() => new XElement("XtraReport",
            new XAttribute("Name", Name ?? ""), new XAttribute("DataMember", DataMember ?? ""), new XAttribute("Landscape", Landscape),
            new XAttribute("PageWidth", PageWidth), new XAttribute("PageHeight", PageHeight), new XAttribute("Watermark", Watermark.Text ?? ""),
            Bands.Cast<Band>().Select(b => new XElement("Band", new XAttribute("Kind", b.BandKind), new XAttribute("Name", b.Name ?? ""), new XAttribute("Height", b.Height),
                b.Controls.Cast<XRControl>().Select(c => new XElement("Control", new XAttribute("Kind", c.Kind), new XAttribute("Name", c.Name ?? ""), new XAttribute("Text", c.Text ?? ""),
                    new XAttribute("X", c.Location.X), new XAttribute("Y", c.Location.Y), new XAttribute("Width", c.Size.Width), new XAttribute("Height", c.Size.Height),
                    c.DataBindings.Cast<XRBinding>().Select(x => new XElement("Binding", new XAttribute("Property", x.PropertyName ?? ""), new XAttribute("Member", x.DataMember ?? ""), new XAttribute("Format", x.FormatString ?? ""))))))));

        /// <summary>The report's data: XmlDataPath read into a DataSet, else DataSource (DataSet, DataTable, DataView, BindingSource, list).</summary>
        internal object ResolveData()
        {
            if (!string.IsNullOrEmpty(XmlDataPath) && File.Exists(XmlDataPath))
            {
                var ds = new DataSet();
                ds.ReadXml(XmlDataPath);
                return ds;
            }
            object src = DataSource;
            while (src is BindingSource bs) src = bs.DataSource is Type ? null : bs.DataSource;
            return src;
        }

        static DataTable TableOf(object data, string member)
        {
            if (data is DataSet ds)
            {
                if (!string.IsNullOrEmpty(member) && ds.Tables.Contains(member)) return ds.Tables[member];
                return ds.Tables.Count > 0 ? ds.Tables[0] : null;
            }
            if (data is DataTable t) return t;
            if (data is DataView v) return v.ToTable();
            return null;
        }

        /// <summary>The tables the report shows: one row per data row with the detail band's controls as columns, after the header texts.</summary>
        internal List<TextTable> Render()
        {
            var data = ResolveData();
            var result = new List<TextTable>();
            var header = new TextTable { Title = string.IsNullOrEmpty(DisplayName) ? Name : DisplayName };
            if (!string.IsNullOrEmpty(Watermark.Text)) header.Notes.Add("*** " + Watermark.Text + " ***");
            // Only report and page header bands feed the header notes, and only the detail band
            // feeds the rows. Group header, group footer and margin bands are never rendered. In
            // DevExpress, group bands print around each group and page and margin bands repeat on
            // every page.
            foreach (var band in Bands.Cast<Band>().Where(b => b.BandKind == BandKind.ReportHeader || b.BandKind == BandKind.PageHeader))
                foreach (var c in band.Controls.Cast<XRControl>().Where(c => c.Visible && c.DataBindings.Count == 0).OrderBy(c => c.Location.Y).ThenBy(c => c.Location.X))
                    if (!string.IsNullOrWhiteSpace(c.Text)) header.Notes.Add(c.Text);
            var detail = Bands[BandKind.Detail];
            var cells = detail?.Controls.Cast<XRControl>().Where(c => c.Visible).OrderBy(c => c.Location.X).ToList() ?? new List<XRControl>();
            if (cells.Any(c => c.DataBindings.Count > 0))
            {
                var first = cells.SelectMany(c => c.DataBindings.Cast<XRBinding>()).First().DataMember ?? "";
                string tableName = !string.IsNullOrEmpty(DataMember) ? DataMember : first.Contains(".") ? first.Substring(0, first.IndexOf('.')) : "";
                var table = TableOf(data, tableName);
                foreach (var c in cells)
                {
                    var b = c.DataBindings.Count > 0 ? c.DataBindings[0].DataMember ?? "" : "";
                    header.Headers.Add(b.Contains(".") ? b.Substring(b.LastIndexOf('.') + 1) : b.Length > 0 ? b : c.Name);
                }
                IEnumerable rows = table != null ? (IEnumerable)table.Rows : data as IList ?? new object[0];
                foreach (var row in rows)
                {
                    if (row is DataRow dr && dr.RowState == DataRowState.Deleted) continue;
                    object Value(string member)
                    {
                        member = member ?? "";
                        var col = member.Contains(".") ? member.Substring(member.LastIndexOf('.') + 1) : member;
                        if (row is DataRow r) return r.Table.Columns.Contains(col) ? r[col] : null;
                        var p = TypeDescriptor.GetProperties(row)[col];
                        return p?.GetValue(row);
                    }
                    header.Rows.Add(cells.Select(c => c.Render(Value)).ToArray());
                }
                result.Add(header);
            }
            else
            {
                result.Add(header);
                if (data is DataSet ds) foreach (DataTable t in ds.Tables) result.Add(TextTable.FromDataTable(t));
                else if (TableOf(data, null) is DataTable t1) result.Add(TextTable.FromDataTable(t1));
            }
            foreach (var band in Bands.Cast<Band>().Where(b => b.BandKind == BandKind.PageFooter || b.BandKind == BandKind.ReportFooter))
                foreach (var c in band.Controls.Cast<XRControl>().Where(c => c.Visible && !string.IsNullOrWhiteSpace(c.Text) && c.DataBindings.Count == 0))
                    result[result.Count - 1].Notes.Add(c.Text);
            return result;
        }

        public void ExportToPdf(string path) => TableWriter.WritePdf(path, Render(), Landscape);
        public void ExportToPdf(Stream stream) => TableWriter.WritePdf(stream, Render(), Landscape);
        /// <summary>
        /// The export options are ignored and the plain table PDF is written. DevExpress applies
        /// the PdfExportOptions to the exported document.
        /// </summary>
        public void ExportToPdf(string path, PdfExportOptions options) => ExportToPdf(path);
        public void ExportToPdf(Stream stream, PdfExportOptions options) => ExportToPdf(stream);
        public void ExportToRtf(string path) => TableWriter.WriteRtf(path, Render());
        /// <summary>
        /// Only the last table that Render returns is written, as an XML spreadsheet. DevExpress
        /// ExportToXls writes the whole report as a binary XLS workbook.
        /// </summary>
        public void ExportToXls(string path) { var t = Render(); TableWriter.WriteXmlSpreadsheet(path, t[t.Count - 1]); }
        /// <summary>
        /// Only the last table that Render returns goes into the HTML. DevExpress exports every
        /// page of the report.
        /// </summary>
        public void ExportToHtml(string path) { var t = Render(); TableWriter.WriteHtml(path, t[t.Count - 1]); }
    }

    public static class XtraReportPreviewExtensions
    {
        public static void ShowPreview(this XtraReport report) => new PreviewForm(report.Render(), report.Landscape).Show();
        public static void ShowPreviewDialog(this XtraReport report) { using (var f = new PreviewForm(report.Render(), report.Landscape)) f.ShowDialog(); }
        /// <summary>
        /// This shows the same plain preview window as ShowPreview. DevExpress opens a preview with
        /// a ribbon toolbar.
        /// </summary>
        public static void ShowRibbonPreview(this XtraReport report) => ShowPreview(report);
        public static void ShowRibbonPreviewDialog(this XtraReport report) => ShowPreviewDialog(report);
        /// <summary>There is no printer: printing writes the report as a PDF in the temporary folder.</summary>
        public static void Print(this XtraReport report) => report.ExportToPdf(Path.Combine(Path.GetTempPath(), (string.IsNullOrEmpty(report.Name) ? "report" : report.Name) + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".pdf"));
    }
}

namespace DevExpress.XtraReports.UserDesigner
{
    using DevExpress.XtraReports.UI;

    /// <summary>Report designer panel: holds the report that is opened, and shows its layout text (no visual designer).</summary>
    public class XRDesignPanel : Panel
    {
        readonly TextBox view = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, WordWrap = false };
        public XRDesignPanel() { Controls.Add(view); }
        public XtraReport Report { get; private set; }
        public string FileName { get; set; } = "";
        public void OpenReport(XtraReport report)
        {
            Report = report;
            using (var ms = new MemoryStream()) { report.SaveLayout(ms); view.Text = Encoding.UTF8.GetString(ms.ToArray()); }
        }
        public void OpenReport(string fileName) { FileName = fileName; OpenReport(XtraReport.FromFile(fileName, true)); }
        public void SaveReport(string fileName) { Report?.SaveLayout(fileName); FileName = fileName; }
        public void CloseReport() { Report = null; view.Text = ""; }
    }
}
