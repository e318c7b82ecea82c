// Stand-in for DevExpress XtraPrinting (not served by any registry): the option types the suite sets, and a plain
// preview window that shows a table and saves it as PDF. Written from the suite's callers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraPrinting
{
    public enum TextAlignment { TopLeft, TopCenter, TopRight, MiddleLeft, MiddleCenter, MiddleRight, BottomLeft, BottomCenter, BottomRight, TopJustify, MiddleJustify, BottomJustify }
    public enum TextExportMode { Value, Text }

    public struct PaddingInfo
    {
        public PaddingInfo(int left, int right, int top, int bottom, float dpi) { Left = left; Right = right; Top = top; Bottom = bottom; Dpi = dpi; }
        public PaddingInfo(int left, int right, int top, int bottom) : this(left, right, top, bottom, 100f) { }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public float Dpi { get; set; }
    }

    public class ExportOptionsBase { }
    public class XlsExportOptions : ExportOptionsBase
    {
        public XlsExportOptions() { }
        public XlsExportOptions(TextExportMode mode) { TextExportMode = mode; }
        public TextExportMode TextExportMode { get; set; } = TextExportMode.Value;
        public string SheetName { get; set; } = "";
        public bool ShowGridLines { get; set; }
    }
    public class XlsxExportOptions : XlsExportOptions
    {
        public XlsxExportOptions() { }
        public XlsxExportOptions(TextExportMode mode) : base(mode) { }
    }
    public class PdfExportOptions : ExportOptionsBase { }
    public class CsvExportOptions : ExportOptionsBase
    {
        public string Separator { get; set; } = ",";
    }
    public class HtmlExportOptions : ExportOptionsBase { }

    /// <summary>Plain print preview: the rows in a read-only table, with a button that saves them as PDF.</summary>
    internal class PreviewForm : Form
    {
        readonly List<TextTable> tables;
        public PreviewForm(IList<TextTable> tables, bool landscape)
        {
            this.tables = new List<TextTable>(tables);
            Text = tables.Count > 0 && !string.IsNullOrEmpty(tables[0].Title) ? tables[0].Title : "Vista previa";
            Size = new Size(900, 600);
            StartPosition = FormStartPosition.CenterScreen;
            var grid = new DataGridView { Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, RowHeadersVisible = false };
            var bar = new ToolStrip { Dock = DockStyle.Top };
            var save = new ToolStripButton("Guardar PDF");
            save.Click += (s, e) =>
            {
                using (var dlg = new SaveFileDialog { Filter = "PDF (*.pdf)|*.pdf", FileName = "reporte.pdf" })
                    if (dlg.ShowDialog(this) == DialogResult.OK) TableWriter.WritePdf(dlg.FileName, this.tables, landscape);
            };
            var close = new ToolStripButton("Cerrar");
            close.Click += (s, e) => Close();
            bar.Items.Add(save); bar.Items.Add(close);
            if (tables.Count > 0)
            {
                // The grid shows only one table, the first one with headers, while Guardar PDF
                // writes every table. The DevExpress preview shows laid-out pages instead.
                var t = this.tables.Find(x => x.Headers.Count > 0) ?? tables[0]; // a report with no bands: its first data table
                foreach (var h in t.Headers) grid.Columns.Add("c" + grid.Columns.Count, h);
                if (grid.Columns.Count > 0) foreach (var r in t.Rows) grid.Rows.Add(r);
            }
            Controls.Add(grid);
            Controls.Add(bar);
        }
    }
}

namespace DevExpress.XtraPrinting.Drawing
{
    public enum DirectionMode { Horizontal, ForwardDiagonal, BackwardDiagonal, Vertical }
    public class PageWatermark
    {
        public string Text { get; set; } = "";
        public DirectionMode TextDirection { get; set; } = DirectionMode.ForwardDiagonal;
        public Font Font { get; set; }
        public Color ForeColor { get; set; } = Color.Red;
        public int TextTransparency { get; set; } = 50;
        public bool ShowBehind { get; set; }
    }
}
