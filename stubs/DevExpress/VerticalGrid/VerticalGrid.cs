// Stand-in for DevExpress XtraVerticalGrid (not served by any registry): VGridControl over DataGridView, one row per
// EditorRow (caption, then one column per record of the DataSource). Written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;
using DevExpress.XtraVerticalGrid.Rows;

namespace DevExpress.XtraVerticalGrid.Rows
{
    public class RowProperties
    {
        public string Caption { get; set; } = "";
        public string FieldName { get; set; } = "";
        public bool ReadOnly { get; set; }
        public RepositoryItem RowEdit { get; set; }
        public FormatInfo Format { get; } = new FormatInfo();
        public object Value { get; set; }
    }

    public class BaseRow : Component
    {
        public string Name { get; set; } = "";
        public int Height { get; set; } = 16;
        public bool Visible { get; set; } = true;
        public RowProperties Properties { get; } = new RowProperties();
    }
    public class EditorRow : BaseRow { }
    public class CategoryRow : BaseRow { }

    public class VGridRows : CollectionBase
    {
        public BaseRow this[int index] => (BaseRow)List[index];
        public int Add(BaseRow row) => List.Add(row);
        public void AddRange(BaseRow[] rows) { foreach (var r in rows) Add(r); }
    }
}

namespace DevExpress.XtraVerticalGrid
{
    public class VGridControl : DataGridView, ISupportInitialize
    {
        object dataSource;
        public VGridControl()
        {
            // The grid is always read-only here, whereas DevExpress's VGridControl lets users edit
            // row values by default.
            AllowUserToAddRows = false; AllowUserToDeleteRows = false; RowHeadersVisible = false; ReadOnly = true;
            Rows2.Changed += (s, e) => Fill();
        }
        /// <summary>
        /// Only additions refill the grid here; removing a row or changing a row's properties later
        /// leaves the display stale, whereas DevExpress's grid refreshes on such changes.
        /// </summary>
        internal class RowList : VGridRows { public event EventHandler Changed; protected override void OnInsertComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty); }
        RowList Rows2 { get; } = new RowList();
        public new VGridRows Rows => Rows2;
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public int RecordWidth { get; set; } = 100;
        public new object DataSource { get => dataSource; set { dataSource = value; Fill(); } }
        /// <summary>
        /// BeginInit does nothing here, so changes made before EndInit refill the grid at once;
        /// DevExpress defers them to EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() => Fill();

        IList Records()
        {
            if (dataSource is DataTable t) return t.DefaultView;
            if (dataSource is DataSet ds && ds.Tables.Count > 0) return ds.Tables[0].DefaultView;
            if (dataSource is IListSource ls) return ls.GetList();
            return dataSource as IList ?? new object[0];
        }

        static object ValueOf(object record, string field)
        {
            if (string.IsNullOrEmpty(field)) return null;
            if (record is DataRowView v) return v.Row.Table.Columns.Contains(field) ? v[field] : null;
            return TypeDescriptor.GetProperties(record)[field]?.GetValue(record);
        }

        TextTable Table()
        {
            var recs = Records();
            var t = new TextTable { Title = Name };
            t.Headers.Add("");
            for (int i = 0; i < recs.Count; i++) t.Headers.Add((i + 1).ToString());
            foreach (BaseRow r in Rows2)
            {
                if (!r.Visible) continue;
                var cells = new List<string> { r.Properties.Caption };
                foreach (var rec in recs)
                {
                    var v = ValueOf(rec, r.Properties.FieldName);
                    cells.Add(r.Properties.RowEdit != null ? r.Properties.RowEdit.GetDisplayText(r.Properties.Format.IsEmpty ? null : r.Properties.Format, v) : r.Properties.Format.GetDisplayText(v));
                }
                t.Rows.Add(cells.ToArray());
            }
            return t;
        }

        void Fill()
        {
            var t = Table();
            base.Rows.Clear(); Columns.Clear();
            for (int c = 0; c < t.Headers.Count; c++) Columns[Columns.Add("c" + c, t.Headers[c])].Width = c == 0 ? 150 : RecordWidth;
            foreach (var r in t.Rows) base.Rows.Add(r);
        }

        public void ShowPrintPreview() => new PreviewForm(new[] { Table() }, false).Show();
    }
}
