// Stand-in for DevExpress (not served by any registry): DevExpress.XtraBars.Ribbon. The ribbon is a control docked at the top
// with a strip of page buttons and a strip of the selected page's groups (caption, links, separator); a click raises ItemClick.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars.Ribbon
{
    /// <summary>
    /// Mimics the DevExpress ribbon with WinForms ToolStrips. Changes to pages, groups and links
    /// call RequestBuild, which marks the ribbon dirty and, once a handle exists and no BeginInit
    /// or BeginUpdate is open, queues a single Build through BeginInvoke. Build redraws the page
    /// buttons and the selected page's groups, and picks the first visible page when the selection
    /// is gone.
    /// </summary>
    [Flags] public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }
    public enum RibbonControlStyle { Default, Office2007, Office2010, Office2013, Office2019, MacOffice, OfficeUniversal, TabletOffice }

    public class RibbonPageCategory : Component
    {
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public Color Color { get; set; }
        public bool Visible { get; set; } = true;
        public RibbonPageCollection Pages { get; } = new RibbonPageCollection(null);
    }

    public class RibbonPageCategoryCollection : CollectionBase
    {
        public RibbonPageCategory this[int index] => (RibbonPageCategory)List[index];
        public int Add(RibbonPageCategory c) => List.Add(c);
        public void AddRange(RibbonPageCategory[] cs) { foreach (var c in cs) List.Add(c); }
    }

    public class RibbonPageGroup : Component
    {
        string text = ""; bool visible = true;
        public RibbonPageGroup() { ItemLinks = new BarItemLinkCollection(() => Page?.Ribbon?.RequestBuild()); }
        public RibbonPageGroup(string text) : this() { Text = text; }
        public RibbonPage Page { get; internal set; }
        public BarItemLinkCollection ItemLinks { get; }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; Page?.Ribbon?.RequestBuild(); } }
        public bool Visible { get => visible; set { visible = value; Page?.Ribbon?.RequestBuild(); } }
        public bool ShowCaptionButton { get; set; } = true;
        public object Tag { get; set; }
        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);
    }

    public class RibbonPageGroupCollection : CollectionBase
    {
        readonly RibbonPage owner;
        internal RibbonPageGroupCollection(RibbonPage owner) { this.owner = owner; }
        public RibbonPageGroup this[int index] => (RibbonPageGroup)List[index];
        public RibbonPageGroup this[string text] { get { foreach (RibbonPageGroup g in List) if (g.Text == text || g.Name == text) return g; return null; } }
        public int Add(RibbonPageGroup g) { g.Page = owner; int i = List.Add(g); owner.Ribbon?.RequestBuild(); return i; }
        public void AddRange(RibbonPageGroup[] gs) { foreach (var g in gs) Add(g); }
        public void Remove(RibbonPageGroup g) { List.Remove(g); owner.Ribbon?.RequestBuild(); }
        public bool Contains(RibbonPageGroup g) => List.Contains(g);
    }

    public class RibbonPage : Component
    {
        string text = ""; bool visible = true;
        public RibbonPage() { Groups = new RibbonPageGroupCollection(this); }
        public RibbonPage(string text) : this() { Text = text; }
        public RibbonControl Ribbon { get; internal set; }
        public RibbonPageGroupCollection Groups { get; }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; Ribbon?.RequestBuild(); } }
        public bool Visible { get => visible; set { visible = value; Ribbon?.RequestBuild(); } }
        /// <summary>
        /// Ignored by this stub, whereas DevExpress uses it to order pages when ribbons are merged.
        /// </summary>
        public int MergeOrder { get; set; }
        public RibbonPageCategory Category { get; set; } = new RibbonPageCategory();
        public object Tag { get; set; }
        public int ImageIndex { get; set; } = -1;
    }

    public class RibbonPageCollection : CollectionBase
    {
        readonly RibbonControl owner;
        internal RibbonPageCollection(RibbonControl owner) { this.owner = owner; }
        public RibbonPage this[int index] => (RibbonPage)List[index];
        public RibbonPage this[string text] { get { foreach (RibbonPage p in List) if (p.Text == text || p.Name == text) return p; return null; } }
        public int Add(RibbonPage p) { if (owner != null) p.Ribbon = owner; int i = List.Add(p); owner?.RequestBuild(); return i; }
        public void AddRange(RibbonPage[] ps) { foreach (var p in ps) Add(p); }
        public void Insert(int index, RibbonPage p) { if (owner != null) p.Ribbon = owner; List.Insert(index, p); owner?.RequestBuild(); }
        public void Remove(RibbonPage p) { List.Remove(p); owner?.RequestBuild(); }
        public bool Contains(RibbonPage p) => List.Contains(p);
    }

    public class RibbonQuickAccessToolbar
    {
        public RibbonQuickAccessToolbar(RibbonControl owner) { ItemLinks = new BarItemLinkCollection(() => owner.RequestBuild()); }
        public bool ShowCustomizeItem { get; set; } = true;
        public BarItemLinkCollection ItemLinks { get; }
    }

    public class RibbonSearchEditItem : BarEditItem
    {
        public RibbonSearchEditItem() { Visibility = BarItemVisibility.Never; }
    }

    public class ApplicationButtonImageOptions
    {
        public Image Image { get; set; }
        public int ImageIndex { get; set; } = -1;
        public object SvgImage { get; set; }
    }

    /// <summary>Ribbon: page headers as buttons, the selected page's groups as one ToolStrip of links.</summary>
    public class RibbonControl : Control, ISupportInitialize, IDXMenuManager
    {
        readonly ToolStrip pageStrip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Top, RenderMode = ToolStripRenderMode.System };
        readonly ToolStrip groupStrip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Fill, ImageScalingSize = new Size(32, 32), AutoSize = false };
        readonly ToolStrip headerStrip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.None, RenderMode = ToolStripRenderMode.System };
        int initCount; bool dirty, pending; RibbonPage selectedPage; RibbonStatusBar statusBar;

        public RibbonControl()
        {
            Dock = DockStyle.Top; Height = 120; TabStop = false;
            Items = new BarItems(i => i.Ribbon = this);
            Pages = new RibbonPageCollection(this);
            Toolbar = new RibbonQuickAccessToolbar(this);
            PageHeaderItemLinks = new BarItemLinkCollection(() => RequestBuild());
            SearchEditItem = new RibbonSearchEditItem { Ribbon = this };
            ExpandCollapseItem = new BarButtonItem { Ribbon = this, Visibility = BarItemVisibility.Never };
            Controls.Add(groupStrip); Controls.Add(pageStrip);
        }
        public BarItems Items { get; }
        public RibbonPageCollection Pages { get; }
        /// <summary>
        /// Build reads only Pages, so pages added to these categories are never shown in this stub,
        /// unlike DevExpress, which shows them as contextual pages.
        /// </summary>
        public RibbonPageCategoryCollection PageCategories { get; } = new RibbonPageCategoryCollection();
        public BarManagerCategoryCollection Categories { get; } = new BarManagerCategoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public RibbonQuickAccessToolbar Toolbar { get; }
        public BarItemLinkCollection PageHeaderItemLinks { get; }
        public RibbonSearchEditItem SearchEditItem { get; }
        public BarButtonItem ExpandCollapseItem { get; }
        public ApplicationButtonImageOptions ApplicationButtonImageOptions { get; } = new ApplicationButtonImageOptions();
        public object ApplicationButtonDropDownControl { get; set; }
        public Image ApplicationIcon { get; set; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public int MaxItemId { get; set; }
        /// <summary>
        /// Stored only: Build draws every style alike, while in DevExpress this changes the
        /// ribbon's look.
        /// </summary>
        public RibbonControlStyle RibbonStyle { get; set; }
        /// <summary>
        /// Stored only: Build never hides the group strip, unlike DevExpress, where a minimized
        /// ribbon shows just its page headers.
        /// </summary>
        public bool Minimized { get; set; }
        public RibbonStatusBar StatusBar { get => statusBar; set { statusBar = value; if (value != null && value.Ribbon != this) value.Ribbon = this; } }
        /// <summary>
        /// Always null in this stub, whereas the DevExpress ribbon returns its own internal bar
        /// manager.
        /// </summary>
        public BarManager Manager => null;
        public event ItemClickEventHandler ItemClick;
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);

        public RibbonPage SelectedPage
        {
            get => selectedPage;
            set
            {
                if (value == selectedPage) return;
                selectedPage = value; RequestBuild();
            }
        }
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; if (initCount == 0) Build(); }
        public void BeginUpdate() => BeginInit();
        public void EndUpdate() => EndInit();
        internal void RequestBuild()
        {
            dirty = true;
            if (initCount > 0 || pending) return;
            if (!IsHandleCreated) return;
            pending = true; BeginInvoke((Action)(() => { pending = false; if (dirty) Build(); }));
        }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (dirty) Build(); }
        /// <summary>Makes the ToolStrips again from the pages, groups and links.</summary>
        public void Build()
        {
            dirty = false;
            if (selectedPage == null || !Pages.Contains(selectedPage) || !selectedPage.Visible) { selectedPage = null; foreach (RibbonPage p in Pages) if (p.Visible) { selectedPage = p; break; } }
            pageStrip.SuspendLayout(); groupStrip.SuspendLayout();
            Clear(pageStrip); Clear(groupStrip);
            if (ApplicationButtonDropDownControl is PopupMenu menu)
            {
                var app = new ToolStripButton("☰") { Image = ApplicationButtonImageOptions.Image ?? ApplicationIcon, ToolTipText = Text };
                app.Click += (s, e) => menu.ShowPopup(pageStrip.PointToScreen(new Point(app.Bounds.Left, app.Bounds.Bottom)));
                pageStrip.Items.Add(app);
            }
            BarItemLinkCollection.Fill(pageStrip.Items, Toolbar.ItemLinks, LinkHost.Toolbar);
            if (pageStrip.Items.Count > 0) pageStrip.Items.Add(new ToolStripSeparator());
            foreach (RibbonPage p in Pages)
            {
                if (!p.Visible) continue;
                var page = p;
                var b = new ToolStripButton(p.Text) { Checked = p == selectedPage, CheckOnClick = false };
                b.Click += (s, e) => SelectedPage = page;
                pageStrip.Items.Add(b);
            }
            foreach (BarItemLink l in PageHeaderItemLinks) { var t = l.Item.Show(l, LinkHost.Toolbar); t.Alignment = ToolStripItemAlignment.Right; pageStrip.Items.Add(t); }
            if (selectedPage != null)
                foreach (RibbonPageGroup g in selectedPage.Groups)
                {
                    if (!g.Visible) continue;
                    if (groupStrip.Items.Count > 0) groupStrip.Items.Add(new ToolStripSeparator());
                    if (!string.IsNullOrEmpty(g.Text)) groupStrip.Items.Add(new ToolStripLabel(g.Text) { ForeColor = SystemColors.GrayText, Font = new Font(Font.FontFamily, Font.Size * 0.9f, FontStyle.Italic) });
                    BarItemLinkCollection.Fill(groupStrip.Items, g.ItemLinks, LinkHost.Ribbon);
                }
            pageStrip.ResumeLayout(); groupStrip.ResumeLayout();
        }
        static void Clear(ToolStrip s) { var old = new ToolStripItem[s.Items.Count]; s.Items.CopyTo(old, 0); s.Items.Clear(); foreach (var i in old) if (!(i is ToolStripControlHost)) i.Dispose(); }
    }


    /// <summary>Status bar of a ribbon form: a StatusStrip made from ItemLinks.</summary>
    public class RibbonStatusBar : StatusStrip
    {
        bool pending;
        public RibbonStatusBar() { Dock = DockStyle.Bottom; ItemLinks = new BarItemLinkCollection(RequestBuild); }
        public BarItemLinkCollection ItemLinks { get; }
        public RibbonControl Ribbon { get; set; }
        void RequestBuild()
        {
            if (!IsHandleCreated) { Build(); return; }
            if (pending) return;
            pending = true; BeginInvoke((Action)(() => { pending = false; Build(); }));
        }
        void Build()
        {
            SuspendLayout();
            var old = new ToolStripItem[Items.Count]; Items.CopyTo(old, 0); Items.Clear();
            foreach (var i in old) i.Dispose();
            BarItemLinkCollection.Fill(Items, ItemLinks, LinkHost.Status);
            ResumeLayout();
        }
    }

    public class RibbonForm : XtraForm
    {
        RibbonControl ribbon;
        public RibbonControl Ribbon { get => ribbon; set => ribbon = value; }
        public RibbonStatusBar StatusBar { get; set; }
    }
}
