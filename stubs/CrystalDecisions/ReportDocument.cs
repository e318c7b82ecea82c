// Stand-in for Crystal Reports (not served by any registry): a plain renderer. ReportDocument records the .rpt path,
// the data source and the parameters; exporting writes the data source's tables as a simple PDF (through PDFsharp) or,
// for WordForWindows, as RTF. There is no printer: PrintToPrinter writes the PDF to the temporary folder.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Linq;
using CrystalDecisions.Shared;
using DevExpress.XtraPrinting.Native;

namespace CrystalDecisions.Shared
{
    public enum ExportDestinationType { NoDestination, DiskFile, ExchangeFolder, MicrosoftMail }
    public enum ExportFormatType { NoFormat, CrystalReport, RichText, WordForWindows, Excel, PortableDocFormat, HTML32, HTML40, ExcelRecord, Text, CharacterSeparatedValues, TabSeperatedText, EditableRTF, Xml, RPTR, ExcelWorkbook }

    public interface IExportFormatOptions { }
    public class ExportDestinationOptions { }
    public class DiskFileDestinationOptions : ExportDestinationOptions
    {
        public string DiskFileName { get; set; } = "";
    }
    public class PdfRtfWordFormatOptions : IExportFormatOptions
    {
        public int FirstPageNumber { get; set; }
        public int LastPageNumber { get; set; }
        public bool UsePageRange { get; set; }
    }

    public class ExportOptions
    {
        public ExportDestinationType ExportDestinationType { get; set; }
        public ExportFormatType ExportFormatType { get; set; }
        public ExportDestinationOptions ExportDestinationOptions { get; set; }
        public IExportFormatOptions ExportFormatOptions { get; set; }
        /// <summary>Same as ExportDestinationOptions (both names are in use).</summary>
        public ExportDestinationOptions DestinationOptions { get => ExportDestinationOptions; set => ExportDestinationOptions = value; }
        /// <summary>Same as ExportFormatOptions (both names are in use).</summary>
        public IExportFormatOptions FormatOptions { get => ExportFormatOptions; set => ExportFormatOptions = value; }
    }

    public class PrintOptions
    {
        public string PrinterName { get; set; } = "";
    }
}

namespace CrystalDecisions.CrystalReports.Engine
{
    public class ReportDocument : Component
    {
        object dataSource;
        readonly Dictionary<string, object> parameters = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);

        public ExportOptions ExportOptions { get; } = new ExportOptions();
        public PrintOptions PrintOptions { get; } = new PrintOptions();
        public string FileName { get; private set; } = "";
        public bool IsLoaded { get; private set; }
        public IDictionary<string, object> ParameterValues => parameters;

        /// <summary>Records the report file; like the engine, a file that does not exist cannot be loaded.</summary>
        public virtual void Load(string filename)
        {
            if (!File.Exists(filename)) throw new FileNotFoundException("Load report failed: " + filename, filename);
            FileName = filename; IsLoaded = true;
        }
        public void Load(string filename, object openMethod) => Load(filename);

        public void SetDataSource(DataSet dataSet) => dataSource = dataSet;
        public void SetDataSource(DataTable dataTable) => dataSource = dataTable;
        public void SetDataSource(IEnumerable enumerable) => dataSource = enumerable;
        public void SetDataSource(object dataSource) => this.dataSource = dataSource;

        /// <summary>
        /// Any name is accepted and stored here, and the values only appear as notes in the export,
        /// whereas Crystal Reports applies them to the parameters the report defines.
        /// </summary>
        public void SetParameterValue(string name, object value) => parameters[name] = value;
        public void SetParameterValue(int index, object value) => parameters["#" + index] = value;

        List<TextTable> Render()
        {
            var head = new TextTable { Title = Path.GetFileNameWithoutExtension(FileName) };
            foreach (var p in parameters.Where(p => !(p.Value is byte[]))) head.Notes.Add(p.Key + ": " + Convert.ToString(p.Value));
            var tables = new List<TextTable> { head };
            if (dataSource is DataSet ds) tables.AddRange(ds.Tables.Cast<DataTable>().Select(t => TextTable.FromDataTable(t)));
            else if (dataSource is DataTable dt) tables.Add(TextTable.FromDataTable(dt));
            else if (dataSource is IEnumerable list)
            {
                var t = new TextTable();
                var items = list.Cast<object>().ToList();
                var props = items.Count > 0 ? TypeDescriptor.GetProperties(items[0]).Cast<PropertyDescriptor>().ToList() : new List<PropertyDescriptor>();
                t.Headers.AddRange(props.Select(p => p.Name));
                foreach (var i in items) t.Rows.Add(props.Select(p => Convert.ToString(p.GetValue(i))).ToArray());
                tables.Add(t);
            }
            return tables;
        }

        public void ExportToDisk(ExportFormatType formatType, string fileName)
        {
            // Only RTF-type and PDF exports exist in this stub, and both write the parameters and
            // data source as plain tables with no .rpt layout. Any other format throws
            // NotSupportedException, unlike Crystal Reports, which lays out the report design and
            // also exports formats such as Excel and HTML.
            if (formatType == ExportFormatType.WordForWindows || formatType == ExportFormatType.RichText || formatType == ExportFormatType.EditableRTF)
                TableWriter.WriteRtf(fileName, Render());
            else if (formatType == ExportFormatType.PortableDocFormat)
                TableWriter.WritePdf(fileName, Render());
            else
                throw new NotSupportedException("Export format not supported: " + formatType);
        }

        /// <summary>Exports to the disk file named by ExportOptions.DestinationOptions, in ExportOptions.ExportFormatType.</summary>
        public void Export()
        {
            if (ExportOptions.ExportDestinationType != ExportDestinationType.DiskFile || !(ExportOptions.DestinationOptions is DiskFileDestinationOptions d) || string.IsNullOrEmpty(d.DiskFileName))
                throw new InvalidOperationException("Invalid export options.");
            ExportToDisk(ExportOptions.ExportFormatType, d.DiskFileName);
        }
        public void Export(ExportOptions options)
        {
            ExportOptions.ExportDestinationType = options.ExportDestinationType; ExportOptions.ExportFormatType = options.ExportFormatType;
            ExportOptions.DestinationOptions = options.DestinationOptions; ExportOptions.FormatOptions = options.FormatOptions;
            Export();
        }

        public Stream ExportToStream(ExportFormatType formatType)
        {
            string tmp = Path.GetTempFileName();
            try { ExportToDisk(formatType, tmp); return new MemoryStream(File.ReadAllBytes(tmp)); }
            finally { File.Delete(tmp); }
        }

        /// <summary>No printer exists here: each copy of the job is written as a PDF in the temporary folder.</summary>
        public void PrintToPrinter(int nCopies, bool collated, int startPageN, int endPageN)
        {
            string dir = Path.Combine(Path.GetTempPath(), "printed");
            Directory.CreateDirectory(dir);
            string name = string.Concat((PrintOptions.PrinterName + "_" + Path.GetFileNameWithoutExtension(FileName)).Split(Path.GetInvalidFileNameChars()));
            for (int i = 1; i <= Math.Max(1, nCopies); i++)
                TableWriter.WritePdf(Path.Combine(dir, $"{name}_{DateTime.Now:yyyyMMddHHmmssfff}_{i}.pdf"), Render());
        }

        public void Close() { dataSource = null; IsLoaded = false; }
    }

    /// <summary>Base of typed report classes.</summary>
    public class ReportClass : ReportDocument
    {
        public virtual string ResourceName { get; set; } = "";
    }
}
