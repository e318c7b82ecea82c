// Stand-in for DevExpress XtraGrid (not served by any registry): GridControl hosts a DataGridView that shows its
// DataSource through its MainView, with a find box above and a footer of summaries below. Written from the suite's callers.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid
{
    public class ControlNavigator { public Padding Margin { get; set; } public bool Visible { get; set; } }

    /// <summary>The hosted DataGridView: the main view takes first the keys that move between cells and rows.</summary>
    sealed class ViewGrid : DataGridView
    {
        protected override bool ProcessDataGridViewKey(KeyEventArgs e) => (Parent is GridControl g && g.MainView is ColumnView v && v.ProcessNewItemRowKey(e.KeyData)) || base.ProcessDataGridViewKey(e);
        /// <summary>Mono's grid takes Esc as a dialog key: with an editor open it closes the editor, dropping its text, and the grid keeps the focus (Mono's leaves it nowhere).</summary>
        protected override bool ProcessDialogKey(Keys keyData)
        {
            if (keyData != Keys.Escape) return base.ProcessDialogKey(keyData);
            if (!IsCurrentCellInEditMode) return (Parent is GridControl g && g.MainView is ColumnView v && v.ProcessNewItemRowKey(keyData)) || base.ProcessDialogKey(keyData);
            bool done = base.ProcessDialogKey(keyData);
            Focus();
            return done;
        }
    }

    public class GridControl : UserControl, ISupportInitialize
    {
        public const int InvalidRowHandle = int.MinValue;
        public const int NewItemRowHandle = int.MinValue + 1;
        public const int AutoFilterRowHandle = int.MinValue + 2;

        internal readonly DataGridView Grid = new ViewGrid { Dock = DockStyle.Fill, BorderStyle = BorderStyle.None, BackgroundColor = SystemColors.Window, AllowUserToAddRows = false, AllowUserToResizeRows = false };
        readonly ToolStrip findBar = new ToolStrip { Dock = DockStyle.Top, GripStyle = ToolStripGripStyle.Hidden, Visible = false };
        readonly ToolStripTextBox findBox = new ToolStripTextBox { Width = 250 };
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 20, Visible = false, TextAlign = ContentAlignment.MiddleCenter, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) };
        readonly Label footer = new Label { Dock = DockStyle.Bottom, Height = 20, Visible = false, TextAlign = ContentAlignment.MiddleRight, AutoEllipsis = true };
        object dataSource; string dataMember = ""; BaseView mainView; int initCount;

        public GridControl()
        {
            Controls.Add(Grid);
            Controls.Add(findBar);
            Controls.Add(caption);
            Controls.Add(footer);
            findBar.Items.Add(new ToolStripLabel("Buscar:"));
            findBar.Items.Add(findBox);
            var next = new ToolStripButton("Buscar");
            next.Click += (s, e) => FindNext();
            findBar.Items.Add(next);
            var close = new ToolStripButton("×");
            close.Click += (s, e) => ShowFind(false);
            findBar.Items.Add(close);
            findBox.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) { FindNext(); e.SuppressKeyPress = true; } };
            findBox.TextChanged += (s, e) => FindNext(true);
        }

        protected override Size DefaultSize => new Size(400, 200);

        /// <summary>The view that shows the data; a GridView is made when none is set.</summary>
        public BaseView MainView
        {
            get => mainView;
            set
            {
                if (mainView == value) return;
                mainView?.Detach();
                mainView = value;
                if (value != null) { ViewCollection.AddRange(new[] { value }); if (value.GridControl != this) value.GridControl = this; }
                if (value != null && initCount == 0) value.Attach(Grid);
            }
        }
        public BaseView DefaultView => MainView;
        /// <summary>
        /// Setting FocusedView is ignored in this stub, so it always reads back as MainView; in
        /// DevExpress, setting it moves the focus to the given view, such as a detail view.
        /// </summary>
        public BaseView FocusedView { get => MainView; set { } }
        public ViewRepositoryCollection ViewCollection { get; } = new ViewRepositoryCollection();
        public ViewRepositoryCollection Views => ViewCollection;
        public GridLevelTree LevelTree { get; } = new GridLevelTree();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public IDXMenuManager MenuManager { get; set; }
        public ControlNavigator EmbeddedNavigator { get; } = new ControlNavigator();
        public bool UseEmbeddedNavigator { get; set; }
        public bool ShowOnlyPredefinedDetails { get; set; }

        public object DataSource
        {
            get => dataSource;
            set { dataSource = value; Rebind(); }
        }
        public string DataMember { get => dataMember; set { dataMember = value ?? ""; Rebind(); } }

        void Rebind()
        {
            if (initCount > 0) return;
            if (mainView == null) MainView = new GridView(this);
            else if (mainView is ColumnView cv && cv.dgv == null) mainView.Attach(Grid);
            else mainView.Bind();
        }

        public void BeginInit() { initCount++; }
        public void EndInit()
        {
            if (initCount > 0) initCount--;
            if (initCount > 0) return;
            if (mainView is ColumnView cv && cv.dgv == null) mainView.Attach(Grid);
            else if (dataSource != null) Rebind();
        }

        public void RefreshDataSource() => MainView?.RefreshData();
        /// <summary>
        /// ForceInitialize has an empty body here, unlike DevExpress, where it makes the control
        /// finish its initialization at once.
        /// </summary>
        public void ForceInitialize() { }
        public new bool Focus() => Grid.Focus();
        public bool IsFocused => Grid.Focused;

        internal bool FindVisible => findBar.Visible;
        internal void ShowFind(bool show) { findBar.Visible = show; if (show) findBox.Focus(); }

        /// <summary>Focuses the next row (or, while typing, the first row from the focused one) whose shown text contains the find text.</summary>
        void FindNext(bool fromCurrent = false)
        {
            if (!(mainView is ColumnView v) || v.RowCount == 0 || string.IsNullOrEmpty(findBox.Text)) return;
            string needle = findBox.Text;
            int start = Math.Max(0, v.FocusedRowHandle) + (fromCurrent ? 0 : 1);
            var cols = v.Columns.Cast<DevExpress.XtraGrid.Columns.GridColumn>().Where(c => c.Visible).ToList();
            for (int k = 0; k < v.RowCount; k++)
            {
                int h = (start + k) % v.RowCount;
                if (cols.Any(c => v.GetRowCellDisplayText(h, c).IndexOf(needle, StringComparison.CurrentCultureIgnoreCase) >= 0)) { v.FocusedRowHandle = h; return; }
            }
        }

        internal void SetCaption(string text)
        {
            caption.Text = text ?? "";
            caption.Visible = text != null;
        }

        internal void SetFooter(string text)
        {
            footer.Text = text;
            footer.Visible = !string.IsNullOrEmpty(text);
        }

        public void ShowPrintPreview() => MainView?.ShowPrintPreview();
        /// <summary>
        /// This opens the same preview as ShowPrintPreview, whereas DevExpress shows a preview
        /// window with a ribbon.
        /// </summary>
        public void ShowRibbonPrintPreview() => MainView?.ShowPrintPreview();
        public void Print() => MainView?.Print();
        public void ExportToXls(string path) => MainView?.ExportToXls(path);
        /// <summary>
        /// The export options are ignored in this stub, while DevExpress applies them to the file
        /// it writes.
        /// </summary>
        public void ExportToXls(string path, XlsExportOptions options) => MainView?.ExportToXls(path);
        public void ExportToXlsx(string path) => MainView?.ExportToXlsx(path);
        /// <summary>
        /// These xlsx options are ignored in the same way.
        /// </summary>
        public void ExportToXlsx(string path, XlsxExportOptions options) => MainView?.ExportToXlsx(path);
        public void ExportToPdf(string path) => MainView?.ExportToPdf(path);
        public void ExportToPdf(Stream stream) => MainView?.ExportToPdf(stream);
        public void ExportToCsv(string path) => MainView?.ExportToCsv(path);
        public void ExportToText(string path) => MainView?.ExportToText(path);
        public void ExportToHtml(string path) => MainView?.ExportToHtml(path);
        public void ExportToHtml(Stream stream) { var tmp = Path.GetTempFileName(); try { ExportToHtml(tmp); var b = File.ReadAllBytes(tmp); stream.Write(b, 0, b.Length); } finally { File.Delete(tmp); } }
    }
}
