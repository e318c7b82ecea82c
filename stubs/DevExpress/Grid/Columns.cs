// Stand-in for DevExpress XtraGrid (not served by any registry): columns, summaries, sort infos, format rules and the
// other settings objects of a grid view, written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;

namespace DevExpress.XtraGrid
{
    public enum ColumnFilterMode { Value, DisplayText }
    public enum ColumnSortMode { Default, Value, DisplayText, Custom }
    public enum ColumnGroupInterval { Default, Value, Date, DateMonth, DateYear, DateRange, Alphabetical, DisplayText }

    /// <summary>A summary (sum, count, average, min, max) of a field over the view's rows, shown in the footer.</summary>
    public class GridSummaryItem
    {
        public GridSummaryItem() { }
        public GridSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat) { SummaryType = summaryType; FieldName = fieldName ?? ""; DisplayFormat = displayFormat ?? ""; }
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
        public object Tag { get; set; }
        public object SummaryValue { get; internal set; }
        public virtual string GetDisplayText(object value)
        {
            if (value == null) return "";
            var fmt = string.IsNullOrEmpty(DisplayFormat) ? "{0}" : DisplayFormat;
            try { return fmt.Contains("{") ? string.Format(fmt, value) : string.Format("{0:" + fmt + "}", value); }
            catch (FormatException) { return Convert.ToString(value); }
        }
        internal object Compute(IEnumerable<object> values)
        {
            var list = values.Where(v => v != null && !(v is DBNull)).ToList();
            if (SummaryType == SummaryItemType.Count) return list.Count;
            if (SummaryType == SummaryItemType.None || SummaryType == SummaryItemType.Custom) return null;
            var nums = new List<decimal>();
            foreach (var v in list) try { nums.Add(Convert.ToDecimal(v)); } catch (Exception) { }
            if (nums.Count == 0) return SummaryType == SummaryItemType.Sum ? (object)0m : null;
            switch (SummaryType)
            {
                case SummaryItemType.Sum: return nums.Sum();
                case SummaryItemType.Average: return nums.Average();
                case SummaryItemType.Min: return nums.Min();
                default: return nums.Max();
            }
        }
    }

    public class GridColumnSummaryItem : GridSummaryItem
    {
        public GridColumnSummaryItem() { }
        public GridColumnSummaryItem(SummaryItemType summaryType) { SummaryType = summaryType; }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat) : base(summaryType, fieldName, displayFormat) { }
        public GridColumnSummaryItem(SummaryItemType summaryType, string fieldName, string displayFormat, object tag) : base(summaryType, fieldName, displayFormat) { Tag = tag; }
    }

    public class GridGroupSummaryItem : GridSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat) : base(summaryType, fieldName, displayFormat) { ShowInGroupColumnFooter = showInGroupColumnFooter; }
        public GridColumn ShowInGroupColumnFooter { get; set; }
    }

    public class GridSummaryItemCollection : CollectionBase
    {
        internal event EventHandler Changed;
        public GridSummaryItem this[int index] => (GridSummaryItem)List[index];
        public int Add(GridSummaryItem item) => List.Add(item);
        public GridSummaryItem Add(SummaryItemType type, string fieldName, string format = "") { var i = new GridColumnSummaryItem(type, fieldName, format); Add(i); return i; }
        public void AddRange(GridSummaryItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(GridSummaryItem item) => List.Remove(item);
        protected override void OnInsertComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty);
        protected override void OnRemoveComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty);
        protected override void OnClearComplete() => Changed?.Invoke(this, EventArgs.Empty);
    }
    public class GridColumnSummaryItemCollection : GridSummaryItemCollection { }
    public class GridGroupSummaryItemCollection : GridSummaryItemCollection { }

    public class GridFormatRule
    {
        public string Name { get; set; } = "";
        public GridColumn Column { get; set; }
        public GridColumn ColumnApplyTo { get; set; }
        public bool ApplyToRow { get; set; }
        public bool Enabled { get; set; } = true;
        public FormatConditionRuleBase Rule { get; set; }
        /// <summary>Whether the rule's expression ("[Field] op value") holds for a row; fieldValue reads a field of the row.</summary>
        internal bool Matches(Func<string, object> fieldValue)
        {
            // This stub evaluates only FormatConditionRuleValue rules, reading nothing but their
            // Expression text, and only when it is a single "[Field] op literal" comparison.
            // DevExpress evaluates the full criteria language and also supports other rule kinds
            // such as data bars, colour scales and icon sets, which never match here.
            if (!(Rule is FormatConditionRuleValue r) || !Enabled) return false;
            var m = System.Text.RegularExpressions.Regex.Match(r.Expression ?? "", @"^\s*\[([^\]]+)\]\s*(=|<>|!=|>=|<=|>|<)\s*(.+?)\s*$");
            if (!m.Success) return false;
            object value = fieldValue(m.Groups[1].Value), other;
            string lit = m.Groups[3].Value;
            if (lit.StartsWith("'") && lit.EndsWith("'") && lit.Length >= 2) other = lit.Substring(1, lit.Length - 2);
            else if (bool.TryParse(lit, out var b)) other = b;
            else if (decimal.TryParse(lit, System.Globalization.NumberStyles.Any, System.Globalization.CultureInfo.InvariantCulture, out var d)) other = d;
            else other = lit;
            if (value == null || value is DBNull) return m.Groups[2].Value == "<>" || m.Groups[2].Value == "!=";
            int cmp;
            if (other is bool ob) cmp = Convert.ToBoolean(value) == ob ? 0 : 1;
            else if (other is decimal od) { try { cmp = Convert.ToDecimal(value).CompareTo(od); } catch (Exception) { return false; } }
            else cmp = string.Compare(Convert.ToString(value), (string)other, StringComparison.CurrentCulture);
            switch (m.Groups[2].Value)
            {
                case "=": return cmp == 0;
                case "<>": case "!=": return cmp != 0;
                case ">": return cmp > 0;
                case ">=": return cmp >= 0;
                case "<": return cmp < 0;
                default: return cmp <= 0;
            }
        }

        /// <summary>The appearance of the rule, or the colours its predefined name gives ("Red Fill, Red Text").</summary>
        internal void Apply(System.Windows.Forms.DataGridViewCellStyle style)
        {
            if (!(Rule is FormatConditionRuleValue r)) return;
            var a = r.Appearance;
            string name = r.PredefinedName ?? "";
            System.Drawing.Color Named(string kind) { var m = System.Text.RegularExpressions.Regex.Match(name, @"(\w+)\s+" + kind); return m.Success ? System.Drawing.Color.FromName(m.Groups[1].Value) : System.Drawing.Color.Empty; }
            var back = !a.BackColor.IsEmpty ? a.BackColor : Named("Fill");
            var fore = !a.ForeColor.IsEmpty ? a.ForeColor : Named("Text");
            // The back colour is blended three quarters toward white, so Red (255,0,0) becomes
            // (254,191,191), and a colour that is not a known named colour is dropped. DevExpress
            // paints the rule's appearance BackColor as set.
            if (!back.IsEmpty && back.IsKnownColor) style.BackColor = System.Drawing.Color.FromArgb(255, Math.Min(255, back.R / 4 + 191), Math.Min(255, back.G / 4 + 191), Math.Min(255, back.B / 4 + 191));
            if (!fore.IsEmpty) style.ForeColor = fore;
            if (a.Font != null) style.Font = a.Font;
        }
    }

    public class GridFormatRuleCollection : CollectionBase
    {
        public GridFormatRule this[int index] => (GridFormatRule)List[index];
        public int Add(GridFormatRule rule) => List.Add(rule);
        public void AddRange(GridFormatRule[] rules) { foreach (var r in rules) Add(r); }
    }

    public class GridLevelNode
    {
        public string RelationName { get; set; } = "";
        public BaseView LevelTemplate { get; set; }
        public GridLevelNodeCollection Nodes { get; } = new GridLevelNodeCollection();
    }
    public class GridLevelNodeCollection : CollectionBase
    {
        public GridLevelNode this[int index] => (GridLevelNode)List[index];
        public int Add(GridLevelNode node) => List.Add(node);
        public void AddRange(GridLevelNode[] nodes) { foreach (var n in nodes) Add(n); }
    }
    /// <summary>Master-detail levels: kept, and the grid shows its main view only.</summary>
    public class GridLevelTree : GridLevelNode { }

    public class ViewRepositoryCollection : CollectionBase
    {
        public BaseView this[int index] => (BaseView)List[index];
        public int Add(BaseView view) => List.Add(view);
        public void AddRange(BaseView[] views) { foreach (var v in views) if (!List.Contains(v)) Add(v); }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public enum AutoFilterCondition { Default, Like, Equals, Contains, BeginsWith, EndsWith, DoesNotContain, DoesNotEqual, Greater, GreaterOrEqual, Less, LessOrEqual }
    public enum FixedStyle { None, Left, Right }

    public class OptionsColumn
    {
        internal Action Changed;
        bool allowEdit = true, readOnly, allowFocus = true;
        public bool AllowEdit { get => allowEdit; set { allowEdit = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        public bool AllowFocus { get => allowFocus; set { allowFocus = value; Changed?.Invoke(); } }
        public bool FixedWidth { get; set; }
        public bool TabStop { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool ShowCaption { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
    }
    public class OptionsColumnFilter
    {
        public bool AllowFilter { get; set; } = true;
        public bool AllowAutoFilter { get; set; } = true;
        public AutoFilterCondition AutoFilterCondition { get; set; }
    }
    public class OptionsColumnEditForm
    {
        public DefaultBoolean Visible { get; set; } = DefaultBoolean.Default;
        public int ColumnSpan { get; set; }
        public int RowSpan { get; set; }
    }

    /// <summary>A column of a grid view: a data field (or unbound values) with its caption, position, width and editor.</summary>
    public class GridColumn : Component
    {
        string caption = "", fieldName = "", name = "";
        int width = 75; RepositoryItem columnEdit; UnboundColumnType unboundType;
        internal bool visible; internal int pendingIndex = -1;
        internal ColumnView view;
        internal System.Windows.Forms.DataGridViewColumn dgvColumn;

        public GridColumn()
        {
            OptionsColumn.Changed = () => view?.OnColumnChanged(this, false);
            Summary.Changed += (s, e) => view?.OnSummaryChanged();
        }
        public ColumnView View => view;
        public string Name { get => name; set => name = value ?? ""; }
        public string FieldName { get => fieldName; set { fieldName = value ?? ""; view?.OnColumnChanged(this, true); } }
        public string Caption { get => caption; set { caption = value ?? ""; view?.OnColumnChanged(this, false); } }
        public string GetCaption() => string.IsNullOrEmpty(caption) ? fieldName : caption;
        public string CustomizationCaption { get; set; } = "";
        /// <summary>Visible columns are shown in VisibleIndex order; a column made visible goes last.</summary>
        public bool Visible
        {
            get => view != null ? view.visibleOrder.Contains(this) : visible;
            set { if (value == Visible) return; if (view != null) view.SetVisible(this, value ? int.MaxValue : -1, value); else { visible = value; pendingIndex = value ? int.MaxValue : -1; } }
        }
        public int VisibleIndex
        {
            get => view != null ? view.visibleOrder.IndexOf(this) : visible ? pendingIndex : -1;
            set { if (view != null) view.SetVisible(this, value, value >= 0); else { visible = value >= 0; pendingIndex = value; } }
        }
        public int Width { get => width; set { width = value; view?.OnColumnChanged(this, false); } }
        public int MinWidth { get; set; } = 20;
        public int MaxWidth { get; set; }
        public int AbsoluteIndex => view?.Columns.IndexOf(this) ?? -1;
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public OptionsColumnFilter OptionsFilter { get; } = new OptionsColumnFilter();
        public OptionsColumnEditForm OptionsEditForm { get; } = new OptionsColumnEditForm();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo GroupFormat { get; } = new FormatInfo();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public RepositoryItem ColumnEdit
        {
            get => columnEdit;
            set
            {
                if (columnEdit != null) columnEdit.PropertiesChanged -= OnEditChanged;
                columnEdit = value;
                if (columnEdit != null) columnEdit.PropertiesChanged += OnEditChanged;
                view?.OnColumnChanged(this, true);
            }
        }
        void OnEditChanged(object sender, EventArgs e) => view?.OnColumnChanged(this, true);
        /// <summary>
        /// Returns ColumnEdit as is, so it is null when none is assigned. DevExpress returns the
        /// default editor for the column's data type in that case.
        /// </summary>
        public RepositoryItem RealColumnEdit => columnEdit;
        public GridColumnSummaryItemCollection Summary { get; } = new GridColumnSummaryItemCollection();
        /// <summary>The first summary of the column (created on first use, as the designers set its format).</summary>
        public GridColumnSummaryItem SummaryItem
        {
            get
            {
                if (Summary.Count == 0) Summary.Add(new GridColumnSummaryItem(SummaryItemType.None, fieldName, ""));
                return (GridColumnSummaryItem)Summary[0];
            }
        }
        public UnboundColumnType UnboundType { get => unboundType; set { unboundType = value; view?.OnColumnChanged(this, true); } }
        public string UnboundExpression { get; set; } = "";
        public bool ShowUnboundExpressionMenu { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public ColumnFilterMode FilterMode { get; set; }
        public ColumnSortMode SortMode { get; set; }
        /// <summary>
        /// SortOrder, SortIndex, GroupIndex and Fixed only store their values here and tell the
        /// view nothing. In DevExpress, setting them sorts or groups the data, or anchors the
        /// column, at once.
        /// </summary>
        public ColumnSortOrder SortOrder { get; set; }
        public int SortIndex { get; set; } = -1;
        public int GroupIndex { get; set; } = -1;
        public ColumnGroupInterval GroupInterval { get; set; }
        public FixedStyle Fixed { get; set; }
        public string ToolTip { get; set; } = "";
        public object Tag { get; set; }
        public Type ColumnType => view?.FieldType(fieldName) ?? typeof(object);
        public bool IsUnbound => unboundType != UnboundColumnType.Bound;
        /// <summary>
        /// Resizes every column of the view, and does nothing without a view. DevExpress's
        /// GridColumn.BestFit resizes only this column.
        /// </summary>
        public void BestFit() => view?.BestFitColumns();
        public override string ToString() => GetCaption();
    }

    public class GridColumnCollection : CollectionBase, IEnumerable<GridColumn>
    {
        readonly ColumnView view;
        public GridColumnCollection(ColumnView view) { this.view = view; }
        public GridColumn this[int index] => (GridColumn)List[index];
        /// <summary>The column bound to the field (else the column of that name), or Nothing.</summary>
        public GridColumn this[string fieldName] => ColumnByFieldName(fieldName) ?? ColumnByName(fieldName);
        public GridColumn ColumnByFieldName(string fieldName) => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public GridColumn ColumnByName(string name) => this.FirstOrDefault(c => c.Name == name);
        public int Add(GridColumn column) => List.Add(column);
        public void AddRange(GridColumn[] columns) { view.BeginUpdate(); try { foreach (var c in columns) Add(c); } finally { view.EndUpdate(); } }
        public GridColumn AddField(string fieldName) { var c = new GridColumn { FieldName = fieldName, Name = "col" + fieldName }; Add(c); return c; }
        public GridColumn AddVisible(string fieldName) => AddVisible(fieldName, fieldName);
        public GridColumn AddVisible(string fieldName, string caption) { var c = AddField(fieldName); c.Caption = caption; c.Visible = true; return c; }
        public void Remove(GridColumn column) => List.Remove(column);
        public bool Contains(GridColumn column) => List.Contains(column);
        public int IndexOf(GridColumn column) => List.IndexOf(column);
        public void Insert(int index, GridColumn column) => List.Insert(index, column);
        protected override void OnInsertComplete(int index, object value) => view.OnColumnAdded((GridColumn)value);
        protected override void OnRemoveComplete(int index, object value) => view.OnColumnRemoved((GridColumn)value);
        protected override void OnClear() { foreach (GridColumn c in List) c.view = null; }
        protected override void OnClearComplete() => view.OnColumnsCleared();
        IEnumerator<GridColumn> IEnumerable<GridColumn>.GetEnumerator() => InnerList.Cast<GridColumn>().GetEnumerator();
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo() { }
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; set; }
        public ColumnSortOrder SortOrder { get; set; }
    }
    public class GridColumnSortInfoCollection : CollectionBase
    {
        internal event EventHandler Changed;
        public GridColumnSortInfo this[int index] => (GridColumnSortInfo)List[index];
        public int Add(GridColumnSortInfo info) => List.Add(info);
        public GridColumnSortInfo Add(GridColumn column, ColumnSortOrder order) { var i = new GridColumnSortInfo(column, order); Add(i); return i; }
        public void AddRange(GridColumnSortInfo[] infos) { foreach (var i in infos) List.Add(i); Changed?.Invoke(this, EventArgs.Empty); }
        public void ClearAndAddRange(GridColumnSortInfo[] infos) { InnerList.Clear(); AddRange(infos); }
        protected override void OnInsertComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty);
        protected override void OnClearComplete() => Changed?.Invoke(this, EventArgs.Empty);
    }
}
