// Stand-in for DevExpress XtraGrid (not served by any registry): GridView and BandedGridView, their option objects,
// event arguments and hit information, written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GridMultiSelectMode { RowSelect, CellSelect, CheckBoxRowSelect }
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }
    public enum NewItemRowPosition { None, Top, Bottom }

    public class GridOptionsView
    {
        internal Action Changed;
        bool showFooter, columnAutoWidth = true, showColumnHeaders = true, showIndicator = true;
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowFooter { get => showFooter; set { showFooter = value; Changed?.Invoke(); } }
        public bool ColumnAutoWidth { get => columnAutoWidth; set { columnAutoWidth = value; Changed?.Invoke(); } }
        public bool ShowColumnHeaders { get => showColumnHeaders; set { showColumnHeaders = value; Changed?.Invoke(); } }
        public bool ShowIndicator { get => showIndicator; set { showIndicator = value; Changed?.Invoke(); } }
        bool showViewCaption;
        public bool ShowViewCaption { get => showViewCaption; set { showViewCaption = value; Changed?.Invoke(); } }
        public bool ShowPreview { get; set; }
        public bool ShowGroupedColumns { get; set; }
        public bool ShowChildrenInGroupPanel { get; set; }
        public bool RowAutoHeight { get; set; }
        public bool AutoCalcPreviewLineCount { get; set; }
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowDetailButtons { get; set; } = true;
        public bool ShowHorizontalLines { get; set; } = true;
        public bool ShowVerticalLines { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public NewItemRowPosition NewItemRowPosition { get; set; }
    }
    public class GridOptionsBehavior
    {
        internal Action Changed;
        bool editable = true, readOnly; DefaultBoolean allowAddRows, allowDeleteRows;
        public bool Editable { get => editable; set { editable = value; Changed?.Invoke(); } }
        public bool ReadOnly { get => readOnly; set { readOnly = value; Changed?.Invoke(); } }
        public DefaultBoolean AllowAddRows { get => allowAddRows; set { allowAddRows = value; Changed?.Invoke(); } }
        public DefaultBoolean AllowDeleteRows { get => allowDeleteRows; set { allowDeleteRows = value; Changed?.Invoke(); } }
        public bool AutoPopulateColumns { get; set; } = true;
        public bool AllowIncrementalSearch { get; set; }
        public bool AutoSelectAllInEditor { get; set; } = true;
        public bool ImmediateUpdateRowPosition { get; set; } = true;
    }
    public class GridOptionsSelection
    {
        internal Action Changed;
        bool multiSelect; GridMultiSelectMode mode;
        public bool MultiSelect { get => multiSelect; set { multiSelect = value; Changed?.Invoke(); } }
        public GridMultiSelectMode MultiSelectMode { get => mode; set { mode = value; Changed?.Invoke(); } }
        public DefaultBoolean ShowCheckBoxSelectorInColumnHeader { get; set; }
        public DefaultBoolean ShowCheckBoxSelectorInGroupRow { get; set; }
        public int CheckBoxSelectorColumnWidth { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool EnableAppearanceHideSelection { get; set; } = true;
        public bool InvertSelection { get; set; }
    }
    public class GridOptionsPrint
    {
        public bool AutoWidth { get; set; } = true;
        public bool PrintPreview { get; set; }
        public bool PrintHeader { get; set; } = true;
        public bool PrintFooter { get; set; } = true;
        public bool PrintHorzLines { get; set; } = true;
        public bool PrintVertLines { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
    }
    public class GridOptionsFind { public bool AlwaysVisible { get; set; } public bool ShowCloseButton { get; set; } = true; public bool ShowFindButton { get; set; } = true; public bool ShowClearButton { get; set; } = true; public string FindNullPrompt { get; set; } = ""; }
    public class GridOptionsMenu { public bool EnableFooterMenu { get; set; } = true; public bool EnableColumnMenu { get; set; } = true; public bool EnableGroupPanelMenu { get; set; } = true; }
    public class GridOptionsCustomization { public bool AllowGroup { get; set; } = true; public bool AllowFilter { get; set; } = true; public bool AllowSort { get; set; } = true; public bool AllowColumnMoving { get; set; } = true; public bool AllowColumnResizing { get; set; } = true; public bool AllowQuickHideColumns { get; set; } = true; }
    public class GridOptionsNavigation { public bool EnterMoveNextColumn { get; set; } public bool AutoMoveRowFocus { get; set; } = true; public bool AutoFocusNewRow { get; set; } }
    public class GridOptionsEditForm { public int EditFormColumnCount { get; set; } = 3; public DefaultBoolean ShowOnDoubleClick { get; set; } }
    public class GridOptionsDetail { public bool EnableMasterViewMode { get; set; } = true; public bool ShowDetailTabs { get; set; } = true; }

    public class GridViewAppearances
    {
        public AppearanceObject Row { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedCell { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject FooterPanel { get; } = new AppearanceObject();
        public AppearanceObject GroupPanel { get; } = new AppearanceObject();
        public AppearanceObject ViewCaption { get; } = new AppearanceObject();
        public AppearanceObject Preview { get; } = new AppearanceObject();
        public AppearanceObject Empty { get; } = new AppearanceObject();
    }

    public class RowStyleEventArgs : EventArgs
    {
        public RowStyleEventArgs(int rowHandle, AppearanceObject appearance) { RowHandle = rowHandle; Appearance = appearance; }
        public int RowHandle { get; }
        public AppearanceObject Appearance { get; }
        public bool HighPriority { get; set; }
    }
    public delegate void RowStyleEventHandler(object sender, RowStyleEventArgs e);

    public class RowCellClickEventArgs : MouseEventArgs
    {
        public RowCellClickEventArgs(MouseEventArgs e, int rowHandle, GridColumn column) : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { RowHandle = rowHandle; Column = column; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public bool Handled { get; set; }
        public object CellValue { get; internal set; }
    }
    public delegate void RowCellClickEventHandler(object sender, RowCellClickEventArgs e);

    public class RowClickEventArgs : MouseEventArgs
    {
        public RowClickEventArgs(MouseEventArgs e, int rowHandle) : base(e.Button, e.Clicks, e.X, e.Y, e.Delta) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public bool Handled { get; set; }
    }
    public delegate void RowClickEventHandler(object sender, RowClickEventArgs e);

    /// <summary>The table view: columns over rows, with row styles, a footer of summaries and a find box.</summary>
    public class GridView : ColumnView
    {
        public GridView()
        {
            OptionsView.Changed = () => { ApplyOptions(); OnSummaryChanged(); };
            OptionsBehavior.Changed = () => { if (dgv != null && initCount == 0) Rebuild(); };
            OptionsSelection.Changed = () => { if (dgv != null && initCount == 0) Rebuild(); };
            GroupSummary.Changed += (s, e) => OnSummaryChanged();
        }
        public GridView(GridControl ownerGrid) : this() { GridControl = ownerGrid; }
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsFind OptionsFind { get; } = new GridOptionsFind();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsNavigation OptionsNavigation { get; } = new GridOptionsNavigation();
        public GridOptionsEditForm OptionsEditForm { get; } = new GridOptionsEditForm();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public string GroupPanelText { get; set; } = "";
        public string NewItemRowText { get; set; } = "";
        public string PreviewFieldName { get; set; } = "";
        public int GroupRowHeight { get; set; } = -1;
        public int RowHeight { get; set; } = -1;
        public int DetailHeight { get; set; } = 350;
        public Rectangle CustomizationFormBounds { get; set; }
        public DrawFocusRectStyle FocusRectStyle { get; set; } = DrawFocusRectStyle.CellFocus;
        public ScrollVisibility HorzScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public ScrollVisibility VertScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        /// <summary>
        /// PressedColumn is always null here, whereas DevExpress gives the column whose header is
        /// being pressed.
        /// </summary>
        public GridColumn PressedColumn => null;

        public event RowStyleEventHandler RowStyle;
        public event RowCellClickEventHandler RowCellClick;
        public event RowClickEventHandler RowClick;

        internal override bool IsEditable => OptionsBehavior.Editable && !OptionsBehavior.ReadOnly;
        internal override bool NewItemRowShown => IsEditable && OptionsView.NewItemRowPosition != NewItemRowPosition.None;
        internal override bool MultiSelectEnabled => OptionsSelection.MultiSelect;
        internal override bool CheckBoxSelector => OptionsSelection.MultiSelect && OptionsSelection.MultiSelectMode == GridMultiSelectMode.CheckBoxRowSelect;

        internal override void ApplyOptions()
        {
            if (dgv == null) return;
            dgv.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
            dgv.RowHeadersVisible = OptionsView.ShowIndicator;
            dgv.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            // Selection here is always by whole rows, even when MultiSelectMode is CellSelect,
            // which in DevExpress selects single cells.
            dgv.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            dgv.MultiSelect = OptionsSelection.MultiSelect;
            dgv.AllowUserToAddRows = false;
            dgv.AllowUserToDeleteRows = IsEditable && OptionsBehavior.AllowDeleteRows == DefaultBoolean.True;
            dgv.ReadOnly = false;
            dgv.EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2;
            OnCaptionChanged();
            if (OptionsSelection.CheckBoxSelectorColumnWidth > 0 && dgv.Columns.Contains("__select")) dgv.Columns["__select"].Width = OptionsSelection.CheckBoxSelectorColumnWidth;
        }

        internal override void OnCaptionChanged()
        {
            if (GridControl != null && GridControl.MainView == this) GridControl.SetCaption(OptionsView.ShowViewCaption ? ViewCaption : null);
        }

        internal override void StyleRow(int rowHandle, DataGridViewCellStyle style, GridColumn column, object value)
        {
            if (RowStyle == null) return;
            var a = new AppearanceObject();
            RowStyle(this, new RowStyleEventArgs(rowHandle, a));
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) style.BackColor = a.BackColor;
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) style.ForeColor = a.ForeColor;
            if (a.Font != null || a.FontStyleDelta != FontStyle.Regular) style.Font = a.GetFont(style.Font ?? dgv.Font);
        }

        internal override void OnRowCellClick(DataGridViewCellMouseEventArgs e, GridColumn column)
        {
            var m = new MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
            RowClick?.Invoke(this, new RowClickEventArgs(m, e.RowIndex));
            if (column != null) RowCellClick?.Invoke(this, new RowCellClickEventArgs(m, e.RowIndex, column) { CellValue = GetRowCellValue(e.RowIndex, column) });
        }

        /// <summary>Footer text: each column summary as "caption: value".</summary>
        internal override void OnSummaryChanged()
        {
            if (GridControl == null || GridControl.MainView != this) return;
            string text = "";
            if (OptionsView.ShowFooter)
            {
                var parts = new List<string>();
                foreach (var c in OrderedVisibleColumns())
                    foreach (GridSummaryItem s in c.Summary)
                    {
                        if (s.SummaryType == DevExpress.Data.SummaryItemType.None || s.SummaryType == DevExpress.Data.SummaryItemType.Custom) continue;
                        var field = string.IsNullOrEmpty(s.FieldName) ? c.FieldName : s.FieldName;
                        var col = Columns.ColumnByFieldName(field) ?? c;
                        s.SummaryValue = s.Compute(Enumerable.Range(0, RowCount).Select(h => GetRowCellValue(h, col)));
                        parts.Add(c.GetCaption() + ": " + s.GetDisplayText(s.SummaryValue));
                    }
                text = string.Join("    ", parts);
            }
            GridControl.SetFooter(text);
        }

        public void ShowFindPanel() => GridControl?.ShowFind(true);
        public void HideFindPanel() => GridControl?.ShowFind(false);
        public bool IsFindPanelVisible => GridControl?.FindVisible ?? false;
        /// <summary>
        /// The customization form is never shown in this stub, while DevExpress opens a form for
        /// hiding and restoring columns.
        /// </summary>
        public void ShowCustomization() { }
        public void HideCustomization() { }
        /// <summary>
        /// Master rows have no effect here: expanding or collapsing one changes nothing and
        /// GetDetailView always gives null, while DevExpress opens detail views under master rows.
        /// </summary>
        public void ExpandMasterRow(int rowHandle) { }
        public void CollapseMasterRow(int rowHandle) { }
        public BaseView GetDetailView(int rowHandle, int relationIndex) => null;
        /// <summary>
        /// This opens the in-place cell editor rather than the separate edit form that DevExpress
        /// shows for the focused row.
        /// </summary>
        public void ShowEditForm() => ShowEditor();

        internal override void Bind()
        {
            base.Bind();
            if (OptionsFind.AlwaysVisible) ShowFindPanel();
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public enum GridHitTest { None, Row, RowCell, RowIndicator, Column, ColumnPanel, ColumnButton, EmptyRow, GroupPanel, Footer, RowCheckBox, ColumnHeaderCheckBox }

    public class GridHitInfo
    {
        public GridHitTest HitTest { get; internal set; }
        public int RowHandle { get; internal set; } = GridControl.InvalidRowHandle;
        public GridColumn Column { get; internal set; }
        public Point HitPoint { get; internal set; }
        public bool InRow => RowHandle >= 0;
        public bool InRowCell => HitTest == GridHitTest.RowCell && Column != null;
        public bool InColumn => HitTest == GridHitTest.Column;
        public bool InColumnPanel => HitTest == GridHitTest.Column || HitTest == GridHitTest.ColumnPanel || HitTest == GridHitTest.ColumnHeaderCheckBox;
        /// <summary>
        /// A hit test here never reports a group row or the group panel, unlike DevExpress.
        /// </summary>
        public bool InGroupRow => false;
        public bool InGroupPanel => false;
        public bool InFooter => HitTest == GridHitTest.Footer;
        public bool IsValid => HitTest != GridHitTest.None;
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridColumn : GridColumn
    {
        public GridBand OwnerBand { get; internal set; }
        public int RowIndex { get; set; }
        public int ColVIndex { get; set; }
        public bool AutoFillDown { get; set; }
    }

    public class BandedGridColumnCollection : CollectionBase
    {
        readonly GridBand band;
        internal BandedGridColumnCollection(GridBand band) { this.band = band; }
        public BandedGridColumn this[int index] => (BandedGridColumn)List[index];
        public int Add(BandedGridColumn column) { column.OwnerBand = band; return List.Add(column); }
        public void AddRange(BandedGridColumn[] columns) { foreach (var c in columns) Add(c); }
        public void Remove(BandedGridColumn column) => List.Remove(column);
    }

    public class GridBand : Component
    {
        public GridBand() { Columns = new BandedGridColumnCollection(this); }
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; } = 75;
        public int VisibleIndex { get; set; }
        public bool Visible { get; set; } = true;
        public BandedGridColumnCollection Columns { get; }
        public GridBandCollection Children { get; } = new GridBandCollection();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public GridBandOptions OptionsBand { get; } = new GridBandOptions();
    }
    public class GridBandOptions { public bool AllowMove { get; set; } = true; public bool AllowSize { get; set; } = true; public bool ShowCaption { get; set; } = true; public bool FixedWidth { get; set; } }

    public class GridBandCollection : CollectionBase
    {
        public GridBand this[int index] => (GridBand)List[index];
        public GridBand this[string name] => List.Cast<GridBand>().FirstOrDefault(b => b.Name == name);
        public int Add(GridBand band) => List.Add(band);
        public GridBand AddBand(string caption) { var b = new GridBand { Caption = caption }; Add(b); return b; }
        public void AddRange(GridBand[] bands) { foreach (var b in bands) Add(b); }
    }

    /// <summary>Grid view with bands: shown as a flat grid, band by band, each column headed by its caption.</summary>
    public class BandedGridView : GridView
    {
        public BandedGridView() { }
        public BandedGridView(GridControl ownerGrid) : base(ownerGrid) { }
        public GridBandCollection Bands { get; } = new GridBandCollection();
        /// <summary>
        /// Each read gives a new OptionsBandView, so settings made through it are not kept;
        /// DevExpress keeps one options object per view.
        /// </summary>
        public OptionsBandView OptionsBandView => new OptionsBandView();
        internal override IEnumerable<GridColumn> OrderedVisibleColumns()
        {
            var inBands = new List<GridColumn>();
            IEnumerable<GridBand> Walk(GridBandCollection bands) => bands.Cast<GridBand>().Where(b => b.Visible).OrderBy(b => b.VisibleIndex).SelectMany(b => new[] { b }.Concat(Walk(b.Children)));
            foreach (var b in Walk(Bands))
                foreach (BandedGridColumn c in b.Columns) if (visibleOrder.Contains(c) && !inBands.Contains(c)) inBands.Add(c);
            return inBands.Concat(visibleOrder.Where(c => !inBands.Contains(c)));
        }
        public override void EndInit() { base.EndInit(); if (initCount == 0 && dgv != null) Rebuild(); }
    }
    public class OptionsBandView { public bool ShowBands { get; set; } = true; public bool ShowColumnHeaders { get; set; } = true; }
}
