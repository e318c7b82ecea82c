// Stand-in for DevExpress XtraGrid views (not served by any registry): GridView and BandedGridView over the
// DataGridView that their GridControl hosts. Row handles are the indexes of the rows in the view's list (the DataView
// of a DataTable, or the list bound), in the order shown; the events the suite handles are raised when they happen.
// Written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraPrinting;
using DevExpress.XtraPrinting.Native;

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedRow, ShowForFocusedCell, ShowOnlyInEditor }
    public enum ScrollVisibility { Never, Always, Auto }

    public class CellValueChangedEventArgs : EventArgs
    {
        public CellValueChangedEventArgs(int rowHandle, GridColumn column, object value) { RowHandle = rowHandle; Column = column; Value = value; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public object Value { get; }
    }
    public delegate void CellValueChangedEventHandler(object sender, CellValueChangedEventArgs e);

    public class CustomColumnDisplayTextEventArgs : EventArgs
    {
        public CustomColumnDisplayTextEventArgs(int rowHandle, GridColumn column, object value, string displayText) { RowHandle = rowHandle; Column = column; Value = value; DisplayText = displayText; }
        public int RowHandle { get; }
        /// <summary>
        /// ListSourceRowIndex just repeats the row handle in this stub. In DevExpress it is the
        /// record's index in the data source, which differs from the row handle once the view is
        /// sorted or grouped.
        /// </summary>
        public int ListSourceRowIndex => RowHandle;
        public GridColumn Column { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomColumnDisplayTextEventHandler(object sender, CustomColumnDisplayTextEventArgs e);

    public class ValidateRowEventArgs : EventArgs
    {
        public ValidateRowEventArgs(int rowHandle, object row) { RowHandle = rowHandle; Row = row; }
        public int RowHandle { get; }
        public object Row { get; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; } = "";
    }
    public delegate void ValidateRowEventHandler(object sender, ValidateRowEventArgs e);

    public class FocusedRowChangedEventArgs : EventArgs
    {
        public FocusedRowChangedEventArgs(int prevFocusedRowHandle, int focusedRowHandle) { PrevFocusedRowHandle = prevFocusedRowHandle; FocusedRowHandle = focusedRowHandle; }
        public int PrevFocusedRowHandle { get; }
        public int FocusedRowHandle { get; }
    }
    public delegate void FocusedRowChangedEventHandler(object sender, FocusedRowChangedEventArgs e);

    public class FocusedColumnChangedEventArgs : EventArgs
    {
        public FocusedColumnChangedEventArgs(GridColumn prevFocusedColumn, GridColumn focusedColumn) { PrevFocusedColumn = prevFocusedColumn; FocusedColumn = focusedColumn; }
        public GridColumn PrevFocusedColumn { get; }
        public GridColumn FocusedColumn { get; }
    }
    public delegate void FocusedColumnChangedEventHandler(object sender, FocusedColumnChangedEventArgs e);

    public class CustomColumnDataEventArgs : EventArgs
    {
        internal CustomColumnDataEventArgs(GridColumn column, int listSourceRowIndex, object row, object value, bool isGetData) { Column = column; ListSourceRowIndex = listSourceRowIndex; Row = row; Value = value; IsGetData = isGetData; }
        public GridColumn Column { get; }
        public int ListSourceRowIndex { get; }
        public object Row { get; }
        public object Value { get; set; }
        public bool IsGetData { get; }
        public bool IsSetData => !IsGetData;
    }
    public delegate void CustomColumnDataEventHandler(object sender, CustomColumnDataEventArgs e);

    public class InitNewRowEventArgs : EventArgs
    {
        public InitNewRowEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
    }
    public delegate void InitNewRowEventHandler(object sender, InitNewRowEventArgs e);

    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl gridControl;
        internal int initCount;
        public string Name { get; set; } = "";
        string viewCaption = "";
        public string ViewCaption { get => viewCaption; set { viewCaption = value ?? ""; OnCaptionChanged(); } }
        internal virtual void OnCaptionChanged() { }
        public object Tag { get; set; }
        public GridControl GridControl { get => gridControl; set { gridControl = value; value?.ViewCollection.AddRange(new[] { this }); } }
        public virtual object DataSource => null;
        /// <summary>
        /// This stub always gives false. In DevExpress it is true for the view clones that show
        /// detail rows in a master-detail grid.
        /// </summary>
        public bool IsDetailView => false;
        public event EventHandler DataSourceChanged;
        public event EventHandler Click;
        public event EventHandler DoubleClick;
        public event KeyEventHandler KeyDown;
        public event KeyEventHandler KeyUp;
        public event KeyPressEventHandler KeyPress;
        public event MouseEventHandler MouseDown;
        public event MouseEventHandler MouseUp;
        public event MouseEventHandler MouseMove;
        public event EventHandler GotFocus;
        public event EventHandler LostFocus;
        protected internal void RaiseDataSourceChanged() => DataSourceChanged?.Invoke(this, EventArgs.Empty);
        protected internal void RaiseClick(EventArgs e) => Click?.Invoke(this, e is MouseEventArgs m ? DXMouseEventArgs.GetMouseArgs(m) : e);
        protected internal void RaiseDoubleClick(EventArgs e) => DoubleClick?.Invoke(this, e is MouseEventArgs m ? DXMouseEventArgs.GetMouseArgs(m) : e);
        protected internal void RaiseKeyDown(KeyEventArgs e) => KeyDown?.Invoke(this, e);
        protected internal void RaiseKeyUp(KeyEventArgs e) => KeyUp?.Invoke(this, e);
        protected internal void RaiseKeyPress(KeyPressEventArgs e) => KeyPress?.Invoke(this, e);
        protected internal void RaiseMouseDown(MouseEventArgs e) => MouseDown?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e));
        protected internal void RaiseMouseUp(MouseEventArgs e) => MouseUp?.Invoke(this, DXMouseEventArgs.GetMouseArgs(e));
        protected internal void RaiseMouseMove(MouseEventArgs e) => MouseMove?.Invoke(this, e);
        protected internal void RaiseGotFocus() => GotFocus?.Invoke(this, EventArgs.Empty);
        protected internal void RaiseLostFocus() => LostFocus?.Invoke(this, EventArgs.Empty);
        public virtual void BeginInit() { initCount++; }
        public virtual void EndInit() { if (initCount > 0) initCount--; }
        public virtual void BeginUpdate() { initCount++; }
        public virtual void EndUpdate() { if (initCount > 0) initCount--; }
        public void BeginDataUpdate() => BeginUpdate();
        public void EndDataUpdate() => EndUpdate();
        public virtual void RefreshData() { }
        public virtual void LayoutChanged() { }
        public bool IsFocusedView => gridControl?.MainView == this && gridControl.ContainsFocus;
        public void Focus() => gridControl?.Focus();
        internal abstract void Attach(DataGridView dgv);
        internal abstract void Detach();
        internal abstract void Bind();
        internal abstract TextTable ToTable();
        public void ShowPrintPreview() => new PreviewForm(new[] { ToTable() }, false).Show();
        /// <summary>
        /// This stub opens the same plain preview as ShowPrintPreview. DevExpress opens a preview
        /// window with a ribbon toolbar here.
        /// </summary>
        public void ShowRibbonPrintPreview() => ShowPrintPreview();
        /// <summary>There is no printer: printing writes the rows as a PDF in the temporary folder.</summary>
        public void Print() => ExportToPdf(Path.Combine(Path.GetTempPath(), (string.IsNullOrEmpty(Name) ? "grid" : Name) + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + ".pdf"));
        public void ExportToXls(string path) => TableWriter.WriteXmlSpreadsheet(path, ToTable());
        /// <summary>
        /// The options argument is ignored in this stub. DevExpress applies these export options to
        /// the file it writes.
        /// </summary>
        public void ExportToXls(string path, XlsExportOptions options) => ExportToXls(path);
        public void ExportToXlsx(string path) => TableWriter.WriteXlsx(path, ToTable());
        /// <summary>
        /// The options argument is ignored in this stub. DevExpress applies these export options to
        /// the file it writes.
        /// </summary>
        public void ExportToXlsx(string path, XlsxExportOptions options) => ExportToXlsx(path);
        public void ExportToPdf(string path) => TableWriter.WritePdf(path, new[] { ToTable() });
        public void ExportToPdf(Stream stream) => TableWriter.WritePdf(stream, new[] { ToTable() });
        public void ExportToCsv(string path) => TableWriter.WriteCsv(path, ToTable());
        /// <summary>
        /// Only the options' Separator is used in this stub, with a comma when the options are
        /// null. DevExpress also honours the other CSV settings in the options, such as quoting and
        /// encoding.
        /// </summary>
        public void ExportToCsv(string path, CsvExportOptions options) => TableWriter.WriteCsv(path, ToTable(), options?.Separator ?? ",");
        public void ExportToText(string path) => TableWriter.WriteCsv(path, ToTable(), "\t");
        public void ExportToHtml(string path) => TableWriter.WriteHtml(path, ToTable());
    }

    /// <summary>A view of rows and columns: the data source's list, its columns, focus, selection and cell values.</summary>
    public abstract class ColumnView : BaseView
    {
        internal readonly List<GridColumn> visibleOrder = new List<GridColumn>();
        internal DataGridView dgv;
        internal IList list;
        internal object pendingNew;
        internal readonly HashSet<object> selected = new HashSet<object>();
        readonly Dictionary<GridColumn, Dictionary<object, object>> unbound = new Dictionary<GridColumn, Dictionary<object, object>>();
        int focused = GridControl.InvalidRowHandle, lastRowCount = -1;
        bool rebuildPending, syncing;
        GridColumn focusedColumn;

        protected ColumnView() { Columns = new GridColumnCollection(this); SortInfo.Changed += (s, e) => ApplySort(); }
        public GridColumnCollection Columns { get; }
        public GridColumnSortInfoCollection SortInfo { get; } = new GridColumnSortInfoCollection();
        public GridFormatRuleCollection FormatRules { get; } = new GridFormatRuleCollection();
        public override object DataSource => list;

        public event CellValueChangedEventHandler CellValueChanged;
        public event CellValueChangedEventHandler CellValueChanging;
        public event CustomColumnDisplayTextEventHandler CustomColumnDisplayText;
        public event BaseContainerValidateEditorEventHandler ValidatingEditor;
        public event ValidateRowEventHandler ValidateRow;
        public event FocusedRowChangedEventHandler FocusedRowChanged;
        public event FocusedColumnChangedEventHandler FocusedColumnChanged;
        public event SelectionChangedEventHandler SelectionChanged;
        public event CancelEventHandler ShowingEditor;
        public event EventHandler ShownEditor;
        public event EventHandler HiddenEditor;
        public event EventHandler RowCountChanged;
        public event CustomColumnDataEventHandler CustomUnboundColumnData;
        public event InitNewRowEventHandler InitNewRow;

        // ---- columns ----
        internal void OnColumnAdded(GridColumn c)
        {
            c.view = this;
            if (c.visible) SetVisible(c, c.pendingIndex < 0 ? int.MaxValue : c.pendingIndex, true);
            else Rebuild();
        }
        internal void OnColumnRemoved(GridColumn c) { visibleOrder.Remove(c); c.visible = false; c.view = null; Rebuild(); }
        internal void OnColumnsCleared() { visibleOrder.Clear(); Rebuild(); }
        internal void SetVisible(GridColumn c, int index, bool visible)
        {
            c.visible = visible;
            visibleOrder.Remove(c);
            if (visible) visibleOrder.Insert(Math.Max(0, Math.Min(index, visibleOrder.Count)), c);
            if (dgv == null || initCount > 0 || c.dgvColumn == null || rebuildPending) { OnColumnChanged(c, true); return; }
            // Showing or hiding keeps the grid's columns when the order shown stays right; else they are laid out again.
            c.dgvColumn.Visible = visible;
            var shown = dgv.Columns.Cast<DataGridViewColumn>().Where(x => x.Visible && x.Tag is GridColumn).OrderBy(x => x.Index).Select(x => (GridColumn)x.Tag);
            if (!shown.SequenceEqual(OrderedVisibleColumns().Where(x => x.dgvColumn != null))) Rebuild();
        }
        internal virtual IEnumerable<GridColumn> OrderedVisibleColumns() => visibleOrder;
        internal void OnColumnChanged(GridColumn c, bool structural)
        {
            if (dgv == null || initCount > 0) { rebuildPending = true; return; }
            if (structural || c.dgvColumn == null || rebuildPending) { Rebuild(); return; }
            ApplyColumn(c);
        }
        internal virtual void OnSummaryChanged() { }
        internal int MaxVisibleIndex() => visibleOrder.Count - 1;

        internal Type FieldType(string field)
        {
            var p = Properties()?.Find(field, true);
            return p?.PropertyType;
        }

        PropertyDescriptorCollection Properties()
        {
            if (list is ITypedList t) return t.GetItemProperties(null);
            if (list != null && list.Count > 0) return TypeDescriptor.GetProperties(list[0]);
            var itemType = list?.GetType().GetInterfaces().Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)).Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
            return itemType != null ? TypeDescriptor.GetProperties(itemType) : null;
        }

        /// <summary>Adds a visible column for each field of the data source.</summary>
        public void PopulateColumns()
        {
            var props = Properties();
            if (props == null) return;
            BeginUpdate();
            try
            {
                Columns.Clear();
                foreach (PropertyDescriptor p in props)
                    if (!typeof(IList).IsAssignableFrom(p.PropertyType) || p.PropertyType == typeof(byte[]))
                        Columns.AddVisible(p.Name, p.DisplayName);
            }
            finally { EndUpdate(); }
        }
        /// <summary>
        /// The dataSource argument is ignored in this stub, so columns come from the view's own
        /// bound list. DevExpress creates columns for the fields of the data source that is passed
        /// in.
        /// </summary>
        public void PopulateColumns(object dataSource) { PopulateColumns(); }

        public override void BeginInit() { base.BeginInit(); }
        public override void EndInit() { base.EndInit(); if (initCount == 0 && rebuildPending) Rebuild(); }
        public override void BeginUpdate() { base.BeginUpdate(); }
        public override void EndUpdate() { base.EndUpdate(); if (initCount == 0 && rebuildPending) Rebuild(); }

        // ---- binding to the hosted DataGridView ----
        internal override void Attach(DataGridView grid)
        {
            dgv = grid;
            dgv.CellFormatting += OnCellFormatting;
            dgv.CellParsing += OnCellParsing;
            dgv.CellValidating += OnCellValidating;
            dgv.CellValueChanged += OnDgvCellValueChanged;
            dgv.CellValueNeeded += OnCellValueNeeded;
            dgv.CellValuePushed += OnCellValuePushed;
            dgv.CurrentCellChanged += OnCurrentCellChanged;
            dgv.CurrentCellDirtyStateChanged += OnDirtyStateChanged;
            dgv.SelectionChanged += OnDgvSelectionChanged;
            dgv.CellBeginEdit += OnCellBeginEdit;
            dgv.CellEndEdit += (s, e) => HiddenEditor?.Invoke(this, EventArgs.Empty);
            dgv.EditingControlShowing += (s, e) => ShownEditor?.Invoke(this, EventArgs.Empty);
            dgv.RowValidating += OnRowValidating;
            dgv.CellMouseClick += OnCellMouseClick;
            dgv.CellMouseDown += OnCellMouseDown;
            dgv.CellContentClick += OnCellContentClick;
            dgv.DataError += (s, e) => e.ThrowException = false;
            dgv.RowsAdded += (s, e) => CheckRowCount();
            dgv.RowsRemoved += (s, e) => CheckRowCount();
            dgv.DataBindingComplete += (s, e) => { SyncSelectionToGrid(); SyncFocusToGrid(); CheckRowCount(); };
            dgv.Click += (s, e) => RaiseClick(e);
            dgv.DoubleClick += (s, e) => RaiseDoubleClick(e);
            dgv.KeyDown += (s, e) => RaiseKeyDown(e);
            dgv.KeyUp += (s, e) => RaiseKeyUp(e);
            dgv.KeyPress += (s, e) => RaiseKeyPress(e);
            dgv.MouseDown += (s, e) => RaiseMouseDown(e);
            dgv.MouseUp += (s, e) => RaiseMouseUp(e);
            dgv.MouseMove += (s, e) => RaiseMouseMove(e);
            dgv.GotFocus += (s, e) => RaiseGotFocus();
            dgv.LostFocus += (s, e) => RaiseLostFocus();
            Bind();
        }

        internal override void Detach()
        {
            if (dgv == null) return;
            var old = dgv; dgv = null;
            old.DataSource = null; old.Columns.Clear();
            foreach (var c in Columns.Cast<GridColumn>()) c.dgvColumn = null;
        }

        static IList ResolveList(object source, string member)
        {
            switch (source)
            {
                case null: return null;
                case DataTable t: return t.DefaultView;
                case DataSet ds:
                    var table = !string.IsNullOrEmpty(member) && ds.Tables.Contains(member) ? ds.Tables[member] : ds.Tables.Count > 0 ? ds.Tables[0] : null;
                    return table?.DefaultView;
                case IList l: return l;
                case IListSource ls: return ls.GetList();
                case IEnumerable e: return e.Cast<object>().ToList();
                default: return new[] { source };
            }
        }

        internal override void Bind()
        {
            var grid = GridControl;
            var newList = grid != null && grid.MainView == this ? ResolveList(grid.DataSource, grid.DataMember) : list;
            bool changed = !ReferenceEquals(newList, list);
            // The rows that the binding left in edit are posted when the grid lets go of their list, as the grid posts its focused row.
            if (changed && list != null) foreach (var v in list.OfType<DataRowView>().Where(r => r.IsEdit).ToList()) v.EndEdit();
            if (list is IBindingList oldBl) oldBl.ListChanged -= OnListChanged;
            list = newList;
            if (list is IBindingList bl) bl.ListChanged += OnListChanged;
            if (changed) { selected.Clear(); pendingNew = null; foreach (var d in unbound.Values) d.Clear(); }
            if (Columns.Count == 0 && list != null && (grid?.MainView == this)) PopulateColumns();
            Rebuild();
            focused = RowCount > 0 ? 0 : GridControl.InvalidRowHandle;
            if (changed) RaiseDataSourceChanged();
            CheckRowCount();
        }

        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (e.ListChangedType == ListChangedType.ItemAdded || e.ListChangedType == ListChangedType.ItemDeleted || e.ListChangedType == ListChangedType.Reset)
            {
                if (focused >= RowCount) focused = RowCount - 1;
                if (focused < 0 && RowCount > 0) focused = 0;
                if (RowCount == 0) focused = GridControl.InvalidRowHandle;
                CheckRowCount();
                OnSummaryChanged();
            }
        }

        void CheckRowCount()
        {
            int n = RowCount;
            if (n == lastRowCount) return;
            lastRowCount = n;
            RowCountChanged?.Invoke(this, EventArgs.Empty);
            OnSummaryChanged();
        }

        internal virtual bool CheckBoxSelector => false;
        internal virtual bool IsEditable => true;
        /// <summary>A new item row (NewItemRowPosition) is shown: a row of the list not yet added, posted once a value is typed in it and the row is left.</summary>
        internal virtual bool NewItemRowShown => false;
        bool PendingIsBlank => NewItemRowShown && pendingNew is DataRowView v && v.Row.ItemArray.All(x => x == null || x is DBNull);
        void EnsureNewItemRow()
        {
            if (!NewItemRowShown || pendingNew != null || !(list is IBindingList bl) || !bl.AllowNew) return;
            pendingNew = bl.AddNew();
        }
        internal virtual bool MultiSelectEnabled => false;

        /// <summary>Recreates the DataGridView columns from the view's columns and binds the list.</summary>
        internal void Rebuild()
        {
            if (dgv == null || initCount > 0) { rebuildPending = true; return; }
            rebuildPending = false;
            syncing = true;
            try
            {
                var props = Properties();
                dgv.AutoGenerateColumns = false;
                dgv.VirtualMode = true;
                if (!ReferenceEquals(dgv.DataSource, list)) dgv.DataSource = null;
                dgv.Columns.Clear();
                if (CheckBoxSelector)
                {
                    var sel = new DataGridViewCheckBoxColumn { Name = "__select", HeaderText = "", Width = 30, Frozen = false, SortMode = DataGridViewColumnSortMode.NotSortable };
                    dgv.Columns.Add(sel);
                }
                // Columns are added in the order shown (DisplayIndex is not relied on), hidden ones last.
                var ordered = OrderedVisibleColumns().Where(c => Columns.Contains(c)).ToList();
                ordered.AddRange(Columns.Cast<GridColumn>().Where(c => !ordered.Contains(c)));
                foreach (GridColumn c in ordered)
                {
                    var bound = !c.IsUnbound && props?.Find(c.FieldName, true) != null;
                    var type = bound ? props.Find(c.FieldName, true).PropertyType : null;
                    var col = CreateDgvColumn(c, type);
                    col.Tag = c;
                    col.Name = string.IsNullOrEmpty(c.Name) ? "col" + dgv.Columns.Count : c.Name;
                    if (bound) col.DataPropertyName = props.Find(c.FieldName, true).Name;
                    col.SortMode = bound && list is IBindingList b && b.SupportsSorting && c.OptionsColumn.AllowSort ? DataGridViewColumnSortMode.Automatic : DataGridViewColumnSortMode.NotSortable;
                    c.dgvColumn = col;
                    dgv.Columns.Add(col);
                    ApplyColumn(c);
                }
                ApplyOptions();
                if (!ReferenceEquals(dgv.DataSource, list)) dgv.DataSource = list;
            }
            finally { syncing = false; }
            ApplySort();
            SyncSelectionToGrid();
            SyncFocusToGrid();
            OnSummaryChanged();
            EnsureNewItemRow();
        }

        DataGridViewColumn CreateDgvColumn(GridColumn c, Type fieldType)
        {
            var ri = c.ColumnEdit;
            if (ri is RepositoryItemCheckEdit ce)
            {
                var col = new DataGridViewCheckBoxColumn();
                if (fieldType != typeof(bool) && fieldType != null) { col.TrueValue = ce.ValueChecked; col.FalseValue = ce.ValueUnchecked; }
                return col;
            }
            if (ri == null && (fieldType == typeof(bool) || (c.IsUnbound && c.UnboundType == UnboundColumnType.Boolean))) return new DataGridViewCheckBoxColumn();
            if (ri is RepositoryItemLookUpEdit lu && lu.DataSource != null && !string.IsNullOrEmpty(lu.ValueMember))
                return new DataGridViewComboBoxColumn { DataSource = lu.DataSource, DisplayMember = string.IsNullOrEmpty(lu.DisplayMember) ? lu.ValueMember : lu.DisplayMember, ValueMember = lu.ValueMember, DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
            if (ri is RepositoryItemComboBox cb && fieldType == typeof(string))
            {
                var col = new DataGridViewComboBoxColumn { DisplayStyle = DataGridViewComboBoxDisplayStyle.Nothing };
                foreach (var item in cb.Items) col.Items.Add(Convert.ToString(item));
                return col;
            }
            if (ri != null && ri.GetType() == typeof(RepositoryItemButtonEdit)) return new DataGridViewButtonColumn();
            if (ri is RepositoryItemPictureEdit) return new DataGridViewImageColumn { ImageLayout = DataGridViewImageCellLayout.Zoom };
            return new DataGridViewTextBoxColumn();
        }

        void ApplyColumn(GridColumn c)
        {
            var col = c.dgvColumn;
            if (col == null) return;
            col.HeaderText = c.GetCaption();
            if (c.Width > 0) { col.Width = Math.Max(c.Width, 5); col.FillWeight = Math.Min(Math.Max(c.Width, 1), 400); }
            if (c.MinWidth > 0 && c.MinWidth < 65536) col.MinimumWidth = Math.Max(2, Math.Min(c.MinWidth, col.Width));
            col.Visible = Columns.Contains(c) && visibleOrder.Contains(c);
            col.ReadOnly = !IsEditable || c.OptionsColumn.ReadOnly || !c.OptionsColumn.AllowEdit || (c.ColumnEdit?.ReadOnly ?? false);
            col.Resizable = c.OptionsColumn.FixedWidth ? DataGridViewTriState.False : DataGridViewTriState.NotSet;
        }

        internal virtual void ApplyOptions() { }

        void ApplySort()
        {
            if (!(list is IBindingList bl) || !bl.SupportsSorting || SortInfo.Count == 0) return;
            var infos = SortInfo.Cast<GridColumnSortInfo>().Where(s => s.Column != null && s.SortOrder != ColumnSortOrder.None).ToList();
            if (infos.Count == 0) return;
            if (list is DataView dv)
                dv.Sort = string.Join(", ", infos.Where(s => dv.Table.Columns.Contains(s.Column.FieldName)).Select(s => "[" + s.Column.FieldName + "]" + (s.SortOrder == ColumnSortOrder.Descending ? " DESC" : " ASC")));
            else
            {
                // Lists that are not a DataView are sorted by the first sort column only, and any
                // other columns in SortInfo are ignored. DevExpress sorts by every column in
                // SortInfo, in order.
                var p = Properties()?.Find(infos[0].Column.FieldName, true);
                if (p != null) bl.ApplySort(p, infos[0].SortOrder == ColumnSortOrder.Descending ? ListSortDirection.Descending : ListSortDirection.Ascending);
            }
        }

        // ---- rows and values ----
        public int RowCount => list?.Count ?? 0;
        public int DataRowCount => RowCount;
        public bool IsValidRowHandle(int rowHandle) => (rowHandle >= 0 && rowHandle < RowCount) || (rowHandle == GridControl.NewItemRowHandle && pendingNew != null);
        public bool IsDataRow(int rowHandle) => rowHandle >= 0 && rowHandle < RowCount;
        public bool IsNewItemRow(int rowHandle) => rowHandle == GridControl.NewItemRowHandle;
        /// <summary>
        /// This stub always gives false because it never creates group rows. In DevExpress, group
        /// rows have negative row handles, and this returns true for them.
        /// </summary>
        public bool IsGroupRow(int rowHandle) => false;
        /// <summary>
        /// This stub treats visible indexes and row handles as the same number. In DevExpress, when
        /// the view is grouped, visible indexes also count group rows, and rows inside collapsed
        /// groups have no visible index.
        /// </summary>
        public int GetVisibleRowHandle(int visibleIndex) => visibleIndex;
        public int GetVisibleIndex(int rowHandle) => rowHandle;
        /// <summary>
        /// This stub returns its argument unchanged. DevExpress returns the handle of the first
        /// data row within the given group row.
        /// </summary>
        public int GetDataRowHandleByGroupRowHandle(int groupRowHandle) => groupRowHandle;
        /// <summary>Number of grouping columns the designer sets; the stand-in sorts by them and shows no group rows.</summary>
        public int GroupCount { get; set; }
        /// <summary>
        /// This is an empty body in this stub. DevExpress expands every group row of a grouped
        /// view.
        /// </summary>
        public void ExpandAllGroups() { }
        /// <summary>
        /// This is an empty body in this stub. DevExpress collapses every group row of a grouped
        /// view.
        /// </summary>
        public void CollapseAllGroups() { }

        internal object RowObject(int rowHandle)
        {
            if (rowHandle == GridControl.NewItemRowHandle) return pendingNew;
            return list != null && rowHandle >= 0 && rowHandle < list.Count ? list[rowHandle] : null;
        }
        int HandleOf(object row)
        {
            if (row == null || list == null) return GridControl.InvalidRowHandle;
            int i = list.IndexOf(row);
            return i >= 0 ? i : GridControl.InvalidRowHandle;
        }

        public object GetRow(int rowHandle) => RowObject(rowHandle);
        public DataRow GetDataRow(int rowHandle) => (RowObject(rowHandle) as DataRowView)?.Row;
        public object GetFocusedRow() => RowObject(FocusedRowHandle);
        public DataRow GetFocusedDataRow() => GetDataRow(FocusedRowHandle);
        public int GetDataSourceRowIndex(int rowHandle)
        {
            var o = RowObject(rowHandle);
            if (o is DataRowView v) return v.Row.RowState == DataRowState.Detached ? -1 : v.Row.Table.Rows.IndexOf(v.Row);
            return o == null ? GridControl.InvalidRowHandle : rowHandle;
        }
        public int GetFocusedDataSourceRowIndex() => GetDataSourceRowIndex(FocusedRowHandle);
        public int GetRowHandle(int dataSourceIndex)
        {
            if (list is DataView dv)
            {
                if (dataSourceIndex < 0 || dataSourceIndex >= dv.Table.Rows.Count) return GridControl.InvalidRowHandle;
                var row = dv.Table.Rows[dataSourceIndex];
                for (int i = 0; i < dv.Count; i++) if (dv[i].Row == row) return i;
                return GridControl.InvalidRowHandle;
            }
            return dataSourceIndex >= 0 && dataSourceIndex < RowCount ? dataSourceIndex : GridControl.InvalidRowHandle;
        }

        GridColumn ColumnOf(string fieldName) => Columns.ColumnByFieldName(fieldName);

        internal object ValueOf(object row, GridColumn column, string fieldName, int handle = -1)
        {
            if (row == null) return null;
            if (column != null && column.IsUnbound) return UnboundValue(column, row, handle);
            string field = column?.FieldName ?? fieldName;
            if (string.IsNullOrEmpty(field)) return column != null ? UnboundValue(column, row, handle) : null;
            if (row is DataRowView v)
                return v.Row.Table.Columns.Contains(field) ? (v.Row.RowState == DataRowState.Deleted ? null : v[field]) : column != null ? UnboundValue(column, row, handle) : null;
            var p = TypeDescriptor.GetProperties(row).Find(field, true);
            return p != null ? p.GetValue(row) : column != null ? UnboundValue(column, row, handle) : null;
        }

        object UnboundValue(GridColumn column, object row, int handle = -1)
        {
            if (CustomUnboundColumnData != null)
            {
                var e = new CustomColumnDataEventArgs(column, GetDataSourceRowIndex(handle >= 0 ? handle : HandleOf(row)), row, null, true);
                CustomUnboundColumnData(this, e);
                if (e.Value != null) return e.Value;
            }
            return unbound.TryGetValue(column, out var d) && d.TryGetValue(row, out var v) ? v : null;
        }

        void SetUnboundValue(GridColumn column, object row, object value)
        {
            if (!unbound.TryGetValue(column, out var d)) unbound[column] = d = new Dictionary<object, object>();
            d[row] = value;
            CustomUnboundColumnData?.Invoke(this, new CustomColumnDataEventArgs(column, GetDataSourceRowIndex(HandleOf(row)), row, value, false));
        }

        public object GetRowCellValue(int rowHandle, string fieldName) => ValueOf(RowObject(rowHandle), ColumnOf(fieldName), fieldName, rowHandle);
        public object GetRowCellValue(int rowHandle, GridColumn column) => column == null ? null : ValueOf(RowObject(rowHandle), column, null, rowHandle);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(FocusedRowHandle, fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(FocusedRowHandle, column);
        public object GetListSourceRowCellValue(int listSourceRowIndex, string fieldName) => GetRowCellValue(GetRowHandle(listSourceRowIndex), fieldName);

        public string GetRowCellDisplayText(int rowHandle, GridColumn column) => column == null ? "" : DisplayText(rowHandle, column, GetRowCellValue(rowHandle, column));
        public string GetRowCellDisplayText(int rowHandle, string fieldName) => GetRowCellDisplayText(rowHandle, ColumnOf(fieldName));
        public string GetFocusedRowCellDisplayText(GridColumn column) => GetRowCellDisplayText(FocusedRowHandle, column);
        public string GetFocusedRowCellDisplayText(string fieldName) => GetRowCellDisplayText(FocusedRowHandle, fieldName);
        public string GetFocusedDisplayText() => GetRowCellDisplayText(FocusedRowHandle, FocusedColumn);

        /// <summary>Text shown for a cell: the column editor's display text, else the column's display format, then CustomColumnDisplayText.</summary>
        internal string DisplayText(int rowHandle, GridColumn column, object value)
        {
            string text;
            if (column.ColumnEdit is RepositoryItemCheckEdit ce) text = Convert.ToString(value);
            else if (column.ColumnEdit != null) text = column.ColumnEdit.GetDisplayText(column.DisplayFormat.IsEmpty ? null : column.DisplayFormat, value);
            else text = column.DisplayFormat.GetDisplayText(value);
            if (CustomColumnDisplayText != null)
            {
                var e = new CustomColumnDisplayTextEventArgs(rowHandle, column, value, text);
                CustomColumnDisplayText(this, e);
                text = e.DisplayText;
            }
            return text ?? "";
        }

        /// <summary>Writes the value into the row's field (or the unbound store) and raises CellValueChanged.</summary>
        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            if (column == null) return;
            SetValue(rowHandle, column, column.FieldName, value);
        }
        public void SetRowCellValue(int rowHandle, string fieldName, object value) => SetValue(rowHandle, ColumnOf(fieldName), fieldName, value);
        public void SetFocusedRowCellValue(GridColumn column, object value) => SetRowCellValue(FocusedRowHandle, column, value);
        public void SetFocusedRowCellValue(string fieldName, object value) => SetRowCellValue(FocusedRowHandle, fieldName, value);
        public void SetFocusedValue(object value) => SetRowCellValue(FocusedRowHandle, FocusedColumn, value);

        void SetValue(int rowHandle, GridColumn column, string fieldName, object value)
        {
            var row = RowObject(rowHandle);
            if (row == null || !Write(row, column, fieldName, value)) return;
            if (dgv != null && rowHandle >= 0 && rowHandle < dgv.RowCount) dgv.InvalidateRow(rowHandle);
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
            OnSummaryChanged();
        }

        bool Write(object row, GridColumn column, string fieldName, object value)
        {
            string field = column?.FieldName ?? fieldName;
            if (column != null && column.IsUnbound) { SetUnboundValue(column, row, value); return true; }
            if (row is DataRowView v)
            {
                if (!v.Row.Table.Columns.Contains(field)) { if (column == null) return false; SetUnboundValue(column, row, value); return true; }
                var dc = v.Row.Table.Columns[field];
                v.Row[dc] = Coerce(value, dc.DataType) ?? DBNull.Value;
                return true;
            }
            var p = TypeDescriptor.GetProperties(row).Find(field, true);
            if (p != null && !p.IsReadOnly) { p.SetValue(row, Coerce(value, p.PropertyType)); return true; }
            if (column == null) return false;
            SetUnboundValue(column, row, value);
            return true;
        }

        static object Coerce(object value, Type type)
        {
            if (value == null || value is DBNull) return null;
            type = Nullable.GetUnderlyingType(type) ?? type;
            if (type.IsInstanceOfType(value)) return value;
            if (value is string s)
            {
                if (s.Trim().Length == 0 && type != typeof(string)) return null;
                if (type == typeof(DateTime)) return DateTime.Parse(s, CultureInfo.CurrentCulture);
                if (type == typeof(bool)) return bool.TryParse(s, out var b) ? b : decimal.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture) != 0;
                if (type.IsPrimitive || type == typeof(decimal)) return Convert.ChangeType(decimal.Parse(s, NumberStyles.Any, CultureInfo.CurrentCulture), type, CultureInfo.CurrentCulture);
            }
            try { return Convert.ChangeType(value, type, CultureInfo.CurrentCulture); } catch (Exception) { return value; }
        }

        // ---- focus ----
        public int FocusedRowHandle
        {
            get
            {
                if (pendingNew != null && focused == HandleOf(pendingNew)) return GridControl.NewItemRowHandle;
                return focused >= 0 && focused < RowCount ? focused : RowCount > 0 && focused >= 0 ? RowCount - 1 : GridControl.InvalidRowHandle;
            }
            set
            {
                int h = value == GridControl.NewItemRowHandle ? HandleOf(pendingNew) : value;
                if (h < 0 || h >= RowCount) return;
                int prev = FocusedRowHandle;
                focused = h;
                if (!syncing) SyncFocusToGrid();
                if (prev != FocusedRowHandle) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, FocusedRowHandle));
            }
        }
        void SyncFocusToGrid()
        {
            int h = focused;
            if (dgv == null || h < 0 || h >= dgv.RowCount) return;
            var col = dgv.CurrentCell?.ColumnIndex ?? -1;
            var target = col >= 0 && dgv.Columns[col].Visible ? col : dgv.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).Select(c => c.Index).DefaultIfEmpty(-1).First();
            if (target < 0) return;
            syncing = true;
            try { dgv.CurrentCell = dgv.Rows[h].Cells[target]; } catch (Exception) { } finally { syncing = false; }
        }
        public GridColumn FocusedColumn
        {
            get => focusedColumn ?? OrderedVisibleColumns().FirstOrDefault();
            set
            {
                var prev = focusedColumn; focusedColumn = value;
                if (dgv != null && value?.dgvColumn != null && focused >= 0 && focused < dgv.RowCount && value.dgvColumn.Visible)
                    try { dgv.CurrentCell = dgv.Rows[focused].Cells[value.dgvColumn.Index]; } catch (Exception) { }
                if (prev != value) FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prev, value));
            }
        }
        public object FocusedValue => GetRowCellValue(FocusedRowHandle, FocusedColumn);
        public object EditingValue
        {
            get => dgv?.EditingControl != null ? ParseText(FocusedColumn, dgv.EditingControl.Text) : FocusedValue;
            set { if (dgv?.EditingControl != null) dgv.EditingControl.Text = Convert.ToString(value); }
        }
        public bool IsFirstRow => FocusedRowHandle == 0;
        public bool IsLastRow => FocusedRowHandle == RowCount - 1;
        public bool IsLastVisibleRow => RowCount > 0 && FocusedRowHandle == RowCount - 1;
        public int TopRowIndex { get => dgv?.FirstDisplayedScrollingRowIndex ?? 0; set { if (dgv != null && value >= 0 && value < dgv.RowCount) dgv.FirstDisplayedScrollingRowIndex = value; } }
        public void MoveFirst() => FocusedRowHandle = 0;
        public void MoveLast() => FocusedRowHandle = RowCount - 1;
        public void MoveNext() => FocusedRowHandle = FocusedRowHandle + 1;
        public void MovePrev() => FocusedRowHandle = FocusedRowHandle - 1;
        public void MoveBy(int delta) => FocusedRowHandle = FocusedRowHandle + delta;
        public void MakeRowVisible(int rowHandle) { if (dgv != null && rowHandle >= 0 && rowHandle < dgv.RowCount) dgv.FirstDisplayedScrollingRowIndex = rowHandle; }

        void OnCurrentCellChanged(object sender, EventArgs e)
        {
            if (syncing || dgv.CurrentCell == null) return;
            int prev = FocusedRowHandle;
            var prevCol = focusedColumn;
            focused = dgv.CurrentCell.RowIndex;
            focusedColumn = dgv.Columns[dgv.CurrentCell.ColumnIndex].Tag as GridColumn ?? focusedColumn;
            if (pendingNew != null && focused != HandleOf(pendingNew)) dgv.BeginInvoke((Action)LeaveNewItemRow);
            if (prev != FocusedRowHandle) FocusedRowChanged?.Invoke(this, new FocusedRowChangedEventArgs(prev, FocusedRowHandle));
            if (prevCol != focusedColumn) FocusedColumnChanged?.Invoke(this, new FocusedColumnChangedEventArgs(prevCol, focusedColumn));
        }

        /// <summary>
        /// The new item row left for another row is posted, or dropped when nothing was typed in it (its binding ended its edit), once the grid
        /// has moved to that row: rows added or removed while it moves leave it with a row of no cells.
        /// </summary>
        void LeaveNewItemRow()
        {
            if (pendingNew == null || focused == HandleOf(pendingNew)) return;
            var column = focusedColumn;
            if (PendingIsBlank) CancelUpdateCurrentRow(); else UpdateCurrentRow();
            FocusedColumn = column;
        }

        // ---- selection ----
        public int SelectedRowsCount => GetSelectedRows().Length;
        /// <summary>The selected rows; without multiple selection, the focused row.</summary>
        public int[] GetSelectedRows()
        {
            if (!MultiSelectEnabled) return FocusedRowHandle >= 0 ? new[] { FocusedRowHandle } : new int[0];
            var result = new List<int>();
            for (int i = 0; i < RowCount; i++) if (selected.Contains(list[i])) result.Add(i);
            return result.ToArray();
        }
        public bool IsRowSelected(int rowHandle) => MultiSelectEnabled ? RowObject(rowHandle) is object o && selected.Contains(o) : rowHandle == FocusedRowHandle;
        public void SelectRow(int rowHandle) { var o = RowObject(rowHandle); if (o != null && selected.Add(o)) SelectionDone(); }
        public void UnselectRow(int rowHandle) { var o = RowObject(rowHandle); if (o != null && selected.Remove(o)) SelectionDone(); }
        public void SelectRows(int startRowHandle, int endRowHandle)
        {
            for (int i = Math.Min(startRowHandle, endRowHandle); i <= Math.Max(startRowHandle, endRowHandle); i++) { var o = RowObject(i); if (o != null) selected.Add(o); }
            SelectionDone();
        }
        public void SelectAll() { if (list != null) foreach (var o in list) selected.Add(o); SelectionDone(); }
        public void ClearSelection() { selected.Clear(); SelectionDone(); }
        public void InvertRowSelection(int rowHandle) { var o = RowObject(rowHandle); if (o == null) return; if (!selected.Remove(o)) selected.Add(o); SelectionDone(); }

        void SelectionDone()
        {
            SyncSelectionToGrid();
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs());
        }

        void SyncSelectionToGrid()
        {
            if (dgv == null || !MultiSelectEnabled || list == null) return;
            syncing = true;
            try
            {
                for (int i = 0; i < dgv.RowCount && i < list.Count; i++)
                {
                    bool s = selected.Contains(list[i]);
                    if (dgv.Rows[i].Selected != s) dgv.Rows[i].Selected = s;
                }
                if (dgv.Columns.Contains("__select")) dgv.InvalidateColumn(dgv.Columns["__select"].Index);
            }
            finally { syncing = false; }
        }

        void OnDgvSelectionChanged(object sender, EventArgs e)
        {
            if (syncing || list == null) return;
            if (MultiSelectEnabled)
            {
                if (CheckBoxSelector) { SyncSelectionToGrid(); return; }
                selected.Clear();
                foreach (DataGridViewRow r in dgv.SelectedRows) if (r.Index < list.Count) selected.Add(list[r.Index]);
            }
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs());
        }

        // ---- editing ----
        public void DeleteRow(int rowHandle)
        {
            var o = RowObject(rowHandle);
            if (o == null) return;
            if (o == pendingNew) { (o as IEditableObject)?.CancelEdit(); pendingNew = null; return; }
            selected.Remove(o);
            if (o is DataRowView v) v.Delete();
            else if (list != null && !list.IsFixedSize && !list.IsReadOnly) list.RemoveAt(rowHandle);
            if (!(list is IBindingList)) RefreshData();
            EnsureGridRows();
        }

        /// <summary>Rebinds the DataGridView when its rows no longer match the list (a row added through AddNew and then posted).</summary>
        void EnsureGridRows()
        {
            if (dgv == null || list == null || dgv.DataSource == null || dgv.RowCount == list.Count) return;
            syncing = true;
            try { dgv.DataSource = null; dgv.DataSource = list; } finally { syncing = false; }
            SyncSelectionToGrid();
            SyncFocusToGrid();
        }
        public void DeleteSelectedRows() { foreach (var h in GetSelectedRows().OrderByDescending(h => h)) DeleteRow(h); }

        /// <summary>Adds a row to the list and focuses it; it is the new-item row until UpdateCurrentRow posts it.</summary>
        public void AddNewRow()
        {
            if (list == null) return;
            UpdateCurrentRow();
            object row;
            if (list is IBindingList bl && bl.AllowNew) row = bl.AddNew();
            else
            {
                var type = list.GetType().GetInterfaces().Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IList<>)).Select(i => i.GetGenericArguments()[0]).FirstOrDefault();
                if (type == null || list.IsFixedSize) return;
                row = Activator.CreateInstance(type);
                list.Add(row);
                RefreshData();
            }
            pendingNew = row;
            focused = HandleOf(row);
            FocusedRowHandle = focused;
            InitNewRow?.Invoke(this, new InitNewRowEventArgs(GridControl.NewItemRowHandle));
        }
        public void AddNewRow(object row) => AddNewRow();

        /// <summary>Closes the editor and posts the focused row (a new row is added to its table).</summary>
        public bool UpdateCurrentRow()
        {
            CloseEditor();
            if (pendingNew != null && !PendingIsBlank) { var o = pendingNew; pendingNew = null; (o as IEditableObject)?.EndEdit(); }
            else if (RowObject(focused) is DataRowView v && v != pendingNew && (v.IsEdit || v.IsNew)) v.EndEdit();
            EnsureGridRows();
            EnsureNewItemRow();
            // This stub always returns true, even when a ValidateRow handler rejects the row.
            // DevExpress returns false when the row could not be posted because validation failed.
            return true;
        }
        /// <summary>
        /// A key on the new item row, as the grid takes it there: Enter moves to the next cell; Down, and Enter or Tab on its
        /// last cell, post the row once a value is typed in it and focus the new item row that follows; Esc with no editor open
        /// drops the values typed in it.
        /// </summary>
        internal bool ProcessNewItemRowKey(Keys key)
        {
            if (dgv?.CurrentCell == null || pendingNew == null || focused != HandleOf(pendingNew)) return false;
            var cells = dgv.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex).ToList();
            int at = cells.IndexOf(dgv.Columns[dgv.CurrentCell.ColumnIndex]);
            bool lastCell = at == cells.Count - 1;
            if (key == Keys.Escape && !IsEditing) { var column = FocusedColumn; CancelUpdateCurrentRow(); FocusedRowHandle = GridControl.NewItemRowHandle; FocusedColumn = column; return true; }
            if (key == Keys.Enter && !lastCell) { PostEditor(); FocusedColumn = cells[at + 1].Tag as GridColumn; return true; }
            if (key != Keys.Down && !(lastCell && (key == Keys.Enter || key == Keys.Tab))) return false;
            PostEditor();
            if (PendingIsBlank) return true;
            UpdateCurrentRow();
            FocusedRowHandle = GridControl.NewItemRowHandle;
            if (key != Keys.Down) FocusedColumn = cells[0].Tag as GridColumn;
            return true;
        }
        /// <summary>Drops the new item row's values, and the row itself where the binding already added it to its table, leaving an empty new item row.</summary>
        public void CancelUpdateCurrentRow()
        {
            if (pendingNew is DataRowView v && !v.IsNew) v.Row.Delete();
            else (pendingNew as IEditableObject)?.CancelEdit();
            pendingNew = null;
            dgv?.CancelEdit();
            EnsureGridRows();
            EnsureNewItemRow();
        }
        public bool PostEditor() { if (dgv != null && dgv.IsCurrentCellInEditMode) return dgv.EndEdit(); return true; }
        public void CloseEditor() => PostEditor();
        public void HideEditor() { dgv?.CancelEdit(); dgv?.EndEdit(); }
        public void ShowEditor() { if (dgv?.CurrentCell != null) dgv.BeginEdit(true); }
        public bool IsEditing => dgv?.IsCurrentCellInEditMode ?? false;
        /// <summary>
        /// This stub always gives null. DevExpress returns the in-place editor of the focused cell
        /// while a cell is being edited.
        /// </summary>
        public BaseEdit ActiveEditor => null;
        public bool ValidateEditor() => PostEditor();

        public override void RefreshData()
        {
            if (dgv == null) { CheckRowCount(); return; }
            if (!(list is IBindingList))
            {
                syncing = true;
                try { dgv.DataSource = null; dgv.DataSource = list; } finally { syncing = false; }
            }
            dgv.Refresh();
            CheckRowCount();
            OnSummaryChanged();
        }
        public void RefreshRow(int rowHandle) { if (dgv != null && rowHandle >= 0 && rowHandle < dgv.RowCount) dgv.InvalidateRow(rowHandle); }
        public void InvalidateRow(int rowHandle) => RefreshRow(rowHandle);
        public void RefreshRowCell(int rowHandle, GridColumn column) => RefreshRow(rowHandle);
        public void InvalidateRows() => dgv?.Invalidate();
        public override void LayoutChanged() { if (rebuildPending) Rebuild(); dgv?.Invalidate(); }
        public void BestFitColumns() { dgv?.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells); foreach (GridColumn c in Columns) if (c.dgvColumn != null) c.Width = c.dgvColumn.Width; }
        public void ClearSorting() { SortInfo.Clear(); if (list is IBindingList bl && bl.SupportsSorting) bl.RemoveSort(); }
        /// <summary>
        /// This is an empty body in this stub. DevExpress removes the filter conditions set on the
        /// view's columns.
        /// </summary>
        public void ClearColumnsFilter() { }
        /// <summary>
        /// In this stub the filter string is only stored, and no rows are ever filtered by it. In
        /// DevExpress, setting ActiveFilterString filters the rows that the view shows.
        /// </summary>
        public string ActiveFilterString { get; set; } = "";

        // ---- DataGridView events ----
        internal GridColumn ColumnAt(int index) => index >= 0 && dgv != null && index < dgv.Columns.Count ? dgv.Columns[index].Tag as GridColumn : null;

        internal virtual void StyleRow(int rowHandle, DataGridViewCellStyle style, GridColumn column, object value) { }

        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= RowCount) return;
            var c = ColumnAt(e.ColumnIndex);
            object value = c != null ? ValueOf(list[e.RowIndex], c, null, e.RowIndex) : null;
            bool editing = dgv.IsCurrentCellInEditMode && dgv.CurrentCell != null && dgv.CurrentCell.RowIndex == e.RowIndex && dgv.CurrentCell.ColumnIndex == e.ColumnIndex;
            if (c != null && editing && dgv.Columns[e.ColumnIndex] is DataGridViewTextBoxColumn) { e.Value = EditText(value); e.FormattingApplied = true; }
            else if (c != null && !(dgv.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn) && !(dgv.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn) && !(dgv.Columns[e.ColumnIndex] is DataGridViewImageColumn))
            {
                e.Value = DisplayText(e.RowIndex, c, value);
                e.FormattingApplied = true;
            }
            if (c != null)
            {
                if (c.AppearanceCell.Options.UseBackColor && !c.AppearanceCell.BackColor.IsEmpty) e.CellStyle.BackColor = c.AppearanceCell.BackColor;
                if (c.AppearanceCell.Options.UseForeColor && !c.AppearanceCell.ForeColor.IsEmpty) e.CellStyle.ForeColor = c.AppearanceCell.ForeColor;
                var h = c.AppearanceCell.TextOptions.HAlignment;
                if (h == HorzAlignment.Far) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                else if (h == HorzAlignment.Center) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter;
            }
            foreach (GridFormatRule r in FormatRules)
            {
                if (!r.ApplyToRow && r.Column != c && r.ColumnApplyTo != c) continue;
                var row = list[e.RowIndex];
                if (r.Matches(f => ValueOf(row, Columns.ColumnByFieldName(f), f))) r.Apply(e.CellStyle);
            }
            StyleRow(e.RowIndex, e.CellStyle, c, value);
        }

        object ParseText(GridColumn c, string text)
        {
            if (c == null) return text;
            var type = c.IsUnbound ? UnboundClrType(c.UnboundType) : FieldType(c.FieldName) ?? typeof(string);
            if (text == null || (text.Trim().Length == 0 && type != typeof(string))) return DBNull.Value;
            if (c.ColumnEdit is RepositoryItemLookUpEditBase lu) { var key = lu.GetKeyValueByDisplayText(text); if (key != null) return key; }
            try { return Coerce(text, type) ?? DBNull.Value; } catch (Exception) { return text; }
        }

        static Type UnboundClrType(UnboundColumnType t)
        {
            switch (t)
            {
                case UnboundColumnType.Integer: return typeof(int);
                case UnboundColumnType.Decimal: return typeof(decimal);
                case UnboundColumnType.DateTime: return typeof(DateTime);
                case UnboundColumnType.Boolean: return typeof(bool);
                case UnboundColumnType.String: return typeof(string);
                default: return typeof(object);
            }
        }

        object validated; bool hasValidated; int dirtyRow = -1;

        void OnCellValidating(object sender, DataGridViewCellValidatingEventArgs e)
        {
            hasValidated = false;
            if (!dgv.IsCurrentCellInEditMode || dgv.EditingControl == null) return;
            var c = ColumnAt(e.ColumnIndex);
            if (c == null || dgv.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn || dgv.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn) return;
            string text = Convert.ToString(e.FormattedValue);
            if (text == EditText(ValueOf(list[e.RowIndex], c, null))) return;
            object value = ParseText(c, text);
            if (!ValidateValue(e.RowIndex, e.ColumnIndex, ref value)) { e.Cancel = true; return; }
            validated = value; hasValidated = true;
            // The grid commits the editor's text: it is the value as validated, in plain form.
            dgv.EditingControl.Text = EditText(value);
        }

        static string EditText(object value) => value == null || value is DBNull ? "" : value is IFormattable f ? f.ToString(null, CultureInfo.CurrentCulture) : Convert.ToString(value);

        /// <summary>Raises ValidatingEditor for an edited value; Nothing when the handler rejects it (its error text is shown on the cell).</summary>
        bool ValidateValue(int row, int column, ref object value)
        {
            if (value is DBNull) value = null;
            var args = new BaseContainerValidateEditorEventArgs(value);
            ValidatingEditor?.Invoke(this, args);
            var cell = dgv.Rows[row].Cells[column];
            if (!args.Valid) { cell.ErrorText = string.IsNullOrEmpty(args.ErrorText) ? "Valor no válido" : args.ErrorText; return false; }
            cell.ErrorText = "";
            value = args.Value;
            return true;
        }

        void OnCellParsing(object sender, DataGridViewCellParsingEventArgs e)
        {
            var c = ColumnAt(e.ColumnIndex);
            if (c == null || dgv.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn || dgv.Columns[e.ColumnIndex] is DataGridViewComboBoxColumn) return;
            object value;
            if (hasValidated) value = validated;
            else
            {
                // The editor is committed without a CellValidating (EndEdit): validate here; a rejected value leaves the cell as it was.
                value = ParseText(c, Convert.ToString(e.Value));
                if (!ValidateValue(e.RowIndex, e.ColumnIndex, ref value)) { e.Value = dgv.Rows[e.RowIndex].Cells[e.ColumnIndex].Value; e.ParsingApplied = true; return; }
            }
            hasValidated = false;
            var target = e.DesiredType;
            if (value is DBNull || value == null) { e.Value = target == typeof(string) ? (object)"" : DBNull.Value; e.ParsingApplied = true; return; }
            try { e.Value = target == typeof(object) || target.IsInstanceOfType(value) ? value : Convert.ChangeType(value, Nullable.GetUnderlyingType(target) ?? target, CultureInfo.CurrentCulture); e.ParsingApplied = true; }
            catch (Exception) { }
        }

        void OnDgvCellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            if (syncing || e.RowIndex < 0 || e.RowIndex >= RowCount) return;
            var c = ColumnAt(e.ColumnIndex);
            if (c == null) return;
            dirtyRow = e.RowIndex;
            if (hasValidated)
            {
                // The value as ValidatingEditor left it, where the grid committed the editor's text instead.
                hasValidated = false;
                if (!Equals(ValueOf(list[e.RowIndex], c, null), validated ?? DBNull.Value)) { syncing = true; try { Write(list[e.RowIndex], c, null, validated); } finally { syncing = false; } }
            }
            CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(e.RowIndex, c, ValueOf(list[e.RowIndex], c, null)));
            OnSummaryChanged();
        }

        void OnDirtyStateChanged(object sender, EventArgs e)
        {
            var cell = dgv.CurrentCell;
            if (cell == null || !dgv.IsCurrentCellDirty) return;
            var c = ColumnAt(cell.ColumnIndex);
            if (c != null) CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(cell.RowIndex, c, dgv.EditingControl?.Text));
            if (dgv.Columns[cell.ColumnIndex] is DataGridViewCheckBoxColumn || dgv.Columns[cell.ColumnIndex] is DataGridViewComboBoxColumn)
                dgv.CommitEdit(DataGridViewDataErrorContexts.Commit);
        }

        void OnCellValueNeeded(object sender, DataGridViewCellValueEventArgs e)
        {
            if (list == null || e.RowIndex < 0 || e.RowIndex >= list.Count) return;
            if (dgv.Columns[e.ColumnIndex].Name == "__select") { e.Value = selected.Contains(list[e.RowIndex]); return; }
            var c = ColumnAt(e.ColumnIndex);
            if (c != null) e.Value = UnboundValue(c, list[e.RowIndex], e.RowIndex);
        }

        void OnCellValuePushed(object sender, DataGridViewCellValueEventArgs e)
        {
            if (list == null || e.RowIndex < 0 || e.RowIndex >= list.Count) return;
            var c = ColumnAt(e.ColumnIndex);
            if (c != null) SetUnboundValue(c, list[e.RowIndex], e.Value);
        }

        void OnCellBeginEdit(object sender, DataGridViewCellCancelEventArgs e)
        {
            if (ShowingEditor == null) return;
            var args = new CancelEventArgs();
            ShowingEditor(this, args);
            e.Cancel = args.Cancel;
        }

        void OnRowValidating(object sender, DataGridViewCellCancelEventArgs e)
        {
            if (ValidateRow == null || dirtyRow != e.RowIndex || e.RowIndex >= RowCount) return;
            var args = new ValidateRowEventArgs(e.RowIndex, list[e.RowIndex]);
            ValidateRow(this, args);
            if (args.Valid) { dgv.Rows[e.RowIndex].ErrorText = ""; dirtyRow = -1; return; }
            e.Cancel = true;
            dgv.Rows[e.RowIndex].ErrorText = args.ErrorText;
            if (!string.IsNullOrEmpty(args.ErrorText)) MessageBox.Show(args.ErrorText, GridControl?.FindForm()?.Text ?? "", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        List<object> selectionBeforeClick;
        void OnCellMouseDown(object sender, DataGridViewCellMouseEventArgs e)
        {
            selectionBeforeClick = e.ColumnIndex >= 0 && dgv.Columns[e.ColumnIndex].Name == "__select" ? selected.ToList() : null;
        }

        internal virtual void OnRowCellClick(DataGridViewCellMouseEventArgs e, GridColumn column) { }

        void OnCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || list == null || e.RowIndex >= list.Count) return;
            if (dgv.Columns[e.ColumnIndex].Name == "__select" && selectionBeforeClick != null)
            {
                selected.Clear();
                foreach (var o in selectionBeforeClick) selected.Add(o);
                InvertRowSelection(e.RowIndex);
                selectionBeforeClick = null;
                return;
            }
            OnRowCellClick(e, ColumnAt(e.ColumnIndex));
        }

        void OnCellContentClick(object sender, DataGridViewCellEventArgs e)
        {
            // A click on a check box is its tick at once: Mono's grid toggles the box after this event and leaves it
            // uncommitted (not even marked dirty) until the cell is left, so a ribbon button would not see it.
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0 && dgv.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn)
                dgv.BeginInvoke((Action)(() => { if (dgv.IsCurrentCellInEditMode) { dgv.NotifyCurrentCellDirty(true); dgv.EndEdit(); } }));
            var c = ColumnAt(e.ColumnIndex);
            if (e.RowIndex < 0 || !(c?.ColumnEdit is RepositoryItemButtonEdit be) || !(dgv.Columns[e.ColumnIndex] is DataGridViewButtonColumn)) return;
            FocusedRowHandle = e.RowIndex;
            var editor = be.CreateEditorFor();
            editor.EditValue = GetRowCellValue(e.RowIndex, c);
            be.RaiseButtonClick(editor, be.Buttons.Count > 0 ? (EditorButton)be.Buttons[0] : new EditorButton());
            be.RaiseClick(editor);   // a click on the editor's button is a click on the editor too
        }

        // ---- hit test, layout, output ----
        public GridHitInfo CalcHitInfo(Point pt) => CalcHitInfo(pt.X, pt.Y);
        public GridHitInfo CalcHitInfo(int x, int y)
        {
            var info = new GridHitInfo();
            if (dgv == null || GridControl == null) return info;
            var p = dgv.PointToClient(GridControl.PointToScreen(new Point(x, y)));
            var ht = dgv.HitTest(p.X, p.Y);
            info.RowHandle = ht.RowIndex >= 0 ? ht.RowIndex : GridControl.InvalidRowHandle;
            info.Column = ht.ColumnIndex >= 0 ? ColumnAt(ht.ColumnIndex) : null;
            info.HitPoint = new Point(x, y);
            switch (ht.Type)
            {
                case DataGridViewHitTestType.Cell: info.HitTest = info.Column == null && ht.ColumnIndex >= 0 ? GridHitTest.RowCell : GridHitTest.RowCell; break;
                case DataGridViewHitTestType.ColumnHeader: info.HitTest = GridHitTest.Column; break;
                case DataGridViewHitTestType.RowHeader: info.HitTest = GridHitTest.RowIndicator; break;
                case DataGridViewHitTestType.TopLeftHeader: info.HitTest = GridHitTest.ColumnPanel; break;
                default: info.HitTest = GridHitTest.EmptyRow; break;
            }
            if (ht.ColumnIndex >= 0 && dgv.Columns[ht.ColumnIndex].Name == "__select") info.HitTest = ht.Type == DataGridViewHitTestType.ColumnHeader ? GridHitTest.ColumnHeaderCheckBox : GridHitTest.RowCheckBox;
            return info;
        }

        public void SaveLayoutToXml(string path) { using (var fs = File.Create(path)) SaveLayoutToStream(fs); }
        /// <summary>
        /// This stub writes its own small XML format holding only the view name and each column's
        /// name, field, visibility, visible index, width and sort order. DevExpress writes its full
        /// layout serialization, so files saved by one cannot be restored by the other.
        /// </summary>
        public void SaveLayoutToStream(Stream stream)
        {
            var x = new XElement("GridLayout", new XAttribute("View", Name ?? ""),
                Columns.Cast<GridColumn>().Select(c => new XElement("Column", new XAttribute("Name", c.Name ?? ""), new XAttribute("FieldName", c.FieldName ?? ""),
                    new XAttribute("Visible", c.Visible), new XAttribute("VisibleIndex", c.VisibleIndex), new XAttribute("Width", c.Width), new XAttribute("SortOrder", c.SortOrder))));
            x.Save(stream);
        }
        public void RestoreLayoutFromXml(string path) { using (var fs = File.OpenRead(path)) RestoreLayoutFromStream(fs); }
        /// <summary>Applies a saved column layout: widths, sort orders and visible columns in their saved order.</summary>
        public void RestoreLayoutFromStream(Stream stream)
        {
            var x = XElement.Load(stream);
            BeginUpdate();
            try
            {
                var saved = new List<(GridColumn col, int index)>();
                foreach (var e in x.Elements("Column"))
                {
                    string name = (string)e.Attribute("Name"), field = (string)e.Attribute("FieldName");
                    var c = (!string.IsNullOrEmpty(name) ? Columns.ColumnByName(name) : null) ?? Columns.ColumnByFieldName(field);
                    if (c == null) continue;
                    c.Width = (int?)e.Attribute("Width") ?? c.Width;
                    if (Enum.TryParse((string)e.Attribute("SortOrder"), out ColumnSortOrder so)) c.SortOrder = so;
                    saved.Add((c, (bool?)e.Attribute("Visible") == true ? (int?)e.Attribute("VisibleIndex") ?? int.MaxValue : -1));
                }
                foreach (var s in saved) c_Hide(s.col);
                foreach (var s in saved.Where(s => s.index >= 0).OrderBy(s => s.index)) SetVisible(s.col, int.MaxValue, true);
            }
            finally { EndUpdate(); }
            Rebuild();
        }
        void c_Hide(GridColumn c) => SetVisible(c, -1, false);

        internal override TextTable ToTable()
        {
            var cols = OrderedVisibleColumns().ToList();
            var t = new TextTable { Title = ViewCaption };
            t.Headers.AddRange(cols.Select(c => c.GetCaption()));
            for (int h = 0; h < RowCount; h++) t.Rows.Add(cols.Select(c => GetRowCellDisplayText(h, c)).ToArray());
            return t;
        }
    }
}
