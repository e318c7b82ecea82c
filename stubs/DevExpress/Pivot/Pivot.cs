// Stand-in for DevExpress XtraPivotGrid (not served by any registry): PivotGridControl over DataGridView showing its
// DataSource grouped by the row-area fields with the data-area fields summed; the focused cell drills down to its
// source rows. Written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraPivotGrid
{
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }

    public class PivotGridField : Component
    {
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public string FieldName { get; set; } = "";
        public PivotArea Area { get; set; } = PivotArea.FilterArea;
        public int AreaIndex { get; set; }
        public bool Visible { get; set; } = true;
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public FormatInfo ValueFormat { get; } = new FormatInfo();
    }

    public class PivotGridFieldCollection : CollectionBase
    {
        public PivotGridField this[int index] => (PivotGridField)List[index];
        public PivotGridField this[string fieldName] => List.Cast<PivotGridField>().FirstOrDefault(f => f.FieldName == fieldName);
        public int Add(PivotGridField f) => List.Add(f);
        public void AddRange(PivotGridField[] fields) { foreach (var f in fields) Add(f); }
    }

    /// <summary>Source rows behind a pivot cell, as a typed list of the source columns.</summary>
    public class PivotDrillDownDataSource : IList, ITypedList
    {
        readonly List<DataRow> rows; readonly DataTable table;
        internal PivotDrillDownDataSource(DataTable table, List<DataRow> rows) { this.table = table; this.rows = rows; }
        public int RowCount => rows.Count;
        public object GetValue(int rowIndex, string fieldName) => table.Columns.Contains(fieldName) ? rows[rowIndex][fieldName] : null;
        public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] listAccessors) => ((ITypedList)table.DefaultView).GetItemProperties(listAccessors);
        public string GetListName(PropertyDescriptor[] listAccessors) => table.TableName;
        public object this[int index] { get => rows[index]; set => throw new NotSupportedException(); }
        public bool IsReadOnly => true;
        public bool IsFixedSize => true;
        public int Count => rows.Count;
        public object SyncRoot => this;
        public bool IsSynchronized => false;
        public int Add(object value) => throw new NotSupportedException();
        public void Clear() => throw new NotSupportedException();
        public bool Contains(object value) => rows.Contains(value as DataRow);
        public int IndexOf(object value) => rows.IndexOf(value as DataRow);
        public void Insert(int index, object value) => throw new NotSupportedException();
        public void Remove(object value) => throw new NotSupportedException();
        public void RemoveAt(int index) => throw new NotSupportedException();
        public void CopyTo(Array array, int index) => ((ICollection)rows).CopyTo(array, index);
        public IEnumerator GetEnumerator() => rows.GetEnumerator();
    }

    public class PivotCellEventArgs : EventArgs
    {
        readonly PivotDrillDownDataSource source;
        internal PivotCellEventArgs(PivotGridField dataField, object value, PivotDrillDownDataSource source) { DataField = dataField; Value = value; this.source = source; }
        public PivotGridField DataField { get; }
        public object Value { get; }
        public PivotDrillDownDataSource CreateDrillDownDataSource() => source;
    }
    public class PivotCellDisplayTextEventArgs : PivotCellEventArgs
    {
        internal PivotCellDisplayTextEventArgs(PivotGridField f, object v, PivotDrillDownDataSource s, string text) : base(f, v, s) { DisplayText = text; }
        public string DisplayText { get; set; }
    }
    public class PivotCustomDrawCellEventArgs : PivotCellEventArgs
    {
        internal PivotCustomDrawCellEventArgs(PivotGridField f, object v, PivotDrillDownDataSource s) : base(f, v, s) { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool Handled { get; set; }
    }
    public delegate void PivotCellDisplayTextEventHandler(object sender, PivotCellDisplayTextEventArgs e);
    public delegate void PivotCustomDrawCellEventHandler(object sender, PivotCustomDrawCellEventArgs e);

    public class PivotGridOptionsPrint { public DefaultBoolean PrintColumnHeaders { get; set; } public DefaultBoolean PrintDataHeaders { get; set; } public DefaultBoolean PrintFilterHeaders { get; set; } public DefaultBoolean PrintHorzLines { get; set; } public DefaultBoolean PrintRowHeaders { get; set; } }
    public class PivotGridOptionsCustomization { public bool AllowCustomizationForm { get; set; } = true; public bool AllowEdit { get; set; } = true; public bool AllowDrag { get; set; } = true; public bool AllowDragInCustomizationForm { get; set; } = true; public bool AllowFilter { get; set; } = true; }
    public class PivotGridOptionsChartDataSource { public bool SelectionOnly { get; set; } = true; public bool ProvideDataByColumns { get; set; } }
    public class PivotGridOptionsSelection { public bool MultiSelect { get; set; } = true; public int MaxHeight { get; set; } = -1; public int MaxWidth { get; set; } = -1; }

    public class PivotGridCells
    {
        readonly PivotGridControl owner;
        internal PivotGridCells(PivotGridControl owner) { this.owner = owner; }
        public PivotCellEventArgs GetFocusedCellInfo() => owner.CellInfo(owner.CurrentCell?.RowIndex ?? 0, owner.CurrentCell?.ColumnIndex ?? 0);
    }

    public class PivotGridControl : DataGridView, ISupportInitialize
    {
        object dataSource;
        readonly List<List<DataRow>> groups = new List<List<DataRow>>();
        List<PivotGridField> rowFields = new List<PivotGridField>(), dataFields = new List<PivotGridField>();
        DataTable table;

        public PivotGridControl()
        {
            AllowUserToAddRows = false; AllowUserToDeleteRows = false; ReadOnly = true; RowHeadersVisible = false;
            Cells = new PivotGridCells(this);
            CurrentCellChanged += (s, e) => FocusedCellChanged?.Invoke(this, EventArgs.Empty);
        }
        public PivotGridFieldCollection Fields { get; } = new PivotGridFieldCollection();
        public PivotGridOptionsPrint OptionsPrint { get; } = new PivotGridOptionsPrint();
        public PivotGridOptionsCustomization OptionsCustomization { get; } = new PivotGridOptionsCustomization();
        public PivotGridOptionsChartDataSource OptionsChartDataSource { get; } = new PivotGridOptionsChartDataSource();
        public PivotGridOptionsSelection OptionsSelection { get; } = new PivotGridOptionsSelection();
        public PivotGridCells Cells { get; }
        public event PivotCellDisplayTextEventHandler CustomCellDisplayText;
        public event PivotCustomDrawCellEventHandler CustomDrawCell;
        public event EventHandler FocusedCellChanged;
        public new object DataSource { get => dataSource; set { dataSource = value; RefreshData(); } }
        public void BeginInit() { }
        public void EndInit() => RefreshData();
        /// <summary>
        /// ExpandAll and CollapseAll do nothing here, because the grid never nests rows. In
        /// DevExpress they expand or collapse every field value.
        /// </summary>
        public void ExpandAll() { }
        public void CollapseAll() { }

        public void RefreshData()
        {
            // This stub reads only a DataTable, a DataView (copied with ToTable) or the first
            // table of a DataSet. Any other source leaves the grid empty, whereas DevExpress also
            // binds to lists.
            table = dataSource as DataTable ?? (dataSource as DataView)?.ToTable() ?? (dataSource is DataSet ds && ds.Tables.Count > 0 ? ds.Tables[0] : null);
            Rows.Clear(); Columns.Clear(); groups.Clear();
            if (table == null) return;
            // Column-area fields are placed as extra grouping columns after the row-area fields,
            // so no cross-tab columns appear. In DevExpress, their values become the column
            // headers. Filter-area fields are left out here.
            rowFields = Fields.Cast<PivotGridField>().Where(f => f.Visible && (f.Area == PivotArea.RowArea || f.Area == PivotArea.ColumnArea) && table.Columns.Contains(f.FieldName)).OrderBy(f => f.Area).ThenBy(f => f.AreaIndex).ToList();
            dataFields = Fields.Cast<PivotGridField>().Where(f => f.Visible && f.Area == PivotArea.DataArea && table.Columns.Contains(f.FieldName)).OrderBy(f => f.AreaIndex).ToList();
            foreach (var f in rowFields.Concat(dataFields)) Columns.Add(f.FieldName, f.Caption);
            foreach (var g in table.Rows.Cast<DataRow>().GroupBy(r => string.Join("\u0001", rowFields.Select(f => Convert.ToString(r[f.FieldName])))))
            {
                var rows = g.ToList();
                groups.Add(rows);
                var cells = rowFields.Select(f => (object)Convert.ToString(rows[0][f.FieldName])).ToList();
                foreach (var f in dataFields)
                {
                    object sum = Sum(rows, f.FieldName);
                    var info = new PivotCellDisplayTextEventArgs(f, sum, new PivotDrillDownDataSource(table, rows), f.CellFormat.GetDisplayText(sum));
                    CustomCellDisplayText?.Invoke(this, info);
                    cells.Add(info.DisplayText);
                }
                Rows.Add(cells.ToArray());
            }
        }

        /// <summary>
        /// Each data field is always summed as a decimal, whatever its summary type in DevExpress.
        /// If any non-null value fails to convert, the cell shows the group's row count instead.
        /// </summary>
        static object Sum(List<DataRow> rows, string field)
        {
            decimal total = 0; bool numeric = true;
            foreach (var r in rows)
            {
                var v = r[field];
                if (v is DBNull) continue;
                try { total += Convert.ToDecimal(v); } catch (Exception) { numeric = false; break; }
            }
            return numeric ? (object)total : rows.Count;
        }

        internal PivotCellEventArgs CellInfo(int row, int col)
        {
            if (table == null || row < 0 || row >= groups.Count) return new PivotCellEventArgs(null, null, new PivotDrillDownDataSource(table ?? new DataTable(), new List<DataRow>()));
            int d = col - rowFields.Count;
            var field = d >= 0 && d < dataFields.Count ? dataFields[d] : null;
            return new PivotCellEventArgs(field, field != null ? Sum(groups[row], field.FieldName) : null, new PivotDrillDownDataSource(table, groups[row]));
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            int d = e.ColumnIndex - rowFields.Count;
            if (CustomDrawCell == null || e.RowIndex < 0 || d < 0 || d >= dataFields.Count || e.RowIndex >= groups.Count) return;
            // This stub raises CustomDrawCell from cell formatting, with no graphics, and applies
            // only the fore and back colors of the appearance. Handled is ignored here, while in
            // DevExpress it stops the default painting.
            var args = new PivotCustomDrawCellEventArgs(dataFields[d], Sum(groups[e.RowIndex], dataFields[d].FieldName), new PivotDrillDownDataSource(table, groups[e.RowIndex]));
            CustomDrawCell(this, args);
            if (args.Appearance.Options.UseForeColor) e.CellStyle.ForeColor = args.Appearance.ForeColor;
            if (args.Appearance.Options.UseBackColor) e.CellStyle.BackColor = args.Appearance.BackColor;
        }
    }
}
