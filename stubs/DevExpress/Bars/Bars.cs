// Stand-in for DevExpress (not served by any registry): DevExpress.XtraBars. Bars become ToolStrip/MenuStrip/StatusStrip
// rows in their BarDockControl; each link of an item becomes a ToolStripItem whose click raises the item's ItemClick.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    [Flags] public enum BarCanDockStyle { None = 0, Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, PaintStyle = 2, Width = 4, KeyTip = 8, Glyph = 16 }
    public enum BarItemLinkAlignment { Default, Left, Right, Far }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarStaticItemSize { None, Content, Spring }
    /// <summary>Where a link is shown; decides the kind of ToolStripItem.</summary>
    public enum LinkHost { Toolbar, Menu, Status, Ribbon }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class BarItemImageOptions
    {
        readonly BarItem owner; Image image, largeImage; int imageIndex = -1, largeImageIndex = -1;
        internal BarItemImageOptions(BarItem owner) { this.owner = owner; }
        public Image Image { get => image; set { image = value; owner.Update(); } }
        public Image LargeImage { get => largeImage; set { largeImage = value; owner.Update(); } }
        public int ImageIndex { get => imageIndex; set { imageIndex = value; owner.Update(); } }
        public int LargeImageIndex { get => largeImageIndex; set { largeImageIndex = value; owner.Update(); } }
        /// <summary>
        /// The disabled image indexes are stored but never read in this stub, so a disabled item
        /// keeps its normal image, whereas DevExpress shows the disabled image from the image
        /// collection.
        /// </summary>
        public int DisabledImageIndex { get; set; } = -1;
        public int DisabledLargeImageIndex { get; set; } = -1;
        public DefaultBoolean AllowGlyphSkinning { get; set; }
        /// <summary>
        /// SvgImage is stored but never drawn here, whereas DevExpress renders an assigned SVG
        /// image as the item's glyph.
        /// </summary>
        public object SvgImage { get; set; }
    }

    public class BarItemAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
    }

    public class BarManagerCategory
    {
        public BarManagerCategory() { }
        public BarManagerCategory(string name, Guid guid) { Name = name; Guid = guid; }
        public BarManagerCategory(string name, Guid guid, bool visible) : this(name, guid) { Visible = visible; }
        public string Name { get; set; } = "";
        public string Caption { get => Name; set => Name = value; }
        public Guid Guid { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class BarManagerCategoryCollection : CollectionBase
    {
        public BarManagerCategory this[int index] => (BarManagerCategory)List[index];
        public BarManagerCategory this[string name] { get { foreach (BarManagerCategory c in List) if (c.Name == name) return c; return null; } }
        public int Add(BarManagerCategory c) => List.Add(c);
        public void AddRange(BarManagerCategory[] cs) { foreach (var c in cs) List.Add(c); }
    }

    /// <summary>A command of a bar, menu or ribbon. Every link creates a ToolStripItem that follows Caption, Enabled and Visibility.</summary>
    public class BarItem : Component
    {
        string caption = "", description = ""; bool enabled = true; BarItemVisibility visibility; SuperToolTip superTip;
        readonly List<ToolStripItem> shown = new List<ToolStripItem>();
        public BarItem() { ImageOptions = new BarItemImageOptions(this); }
        public BarItemImageOptions ImageOptions { get; }
        public BarItemAppearance ItemAppearance { get; } = new BarItemAppearance();
        public string Name { get; set; } = "";
        public int Id { get; set; }
        public object Tag { get; set; }
        public Guid CategoryGuid { get; set; }
        public BarManagerCategory Category { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public global::DevExpress.XtraBars.Ribbon.RibbonItemStyles RibbonStyle { get; set; }
        public BarManager Manager { get; set; }
        public global::DevExpress.XtraBars.Ribbon.RibbonControl Ribbon { get; set; }
        public virtual string Caption { get => caption; set { caption = value ?? ""; Update(); } }
        public string Description { get => description; set { description = value ?? ""; Update(); } }
        public bool Enabled { get => enabled; set { enabled = value; Update(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Update(); } }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; Update(); } }
        public int ImageIndex { get => ImageOptions.ImageIndex; set => ImageOptions.ImageIndex = value; }
        public int LargeImageIndex { get => ImageOptions.LargeImageIndex; set => ImageOptions.LargeImageIndex = value; }
        public int ImageIndexDisabled { get => ImageOptions.DisabledImageIndex; set => ImageOptions.DisabledImageIndex = value; }
        public int LargeImageIndexDisabled { get => ImageOptions.DisabledLargeImageIndex; set => ImageOptions.DisabledLargeImageIndex = value; }
        public Image Glyph { get => ImageOptions.Image; set => ImageOptions.Image = value; }
        public Image LargeGlyph { get => ImageOptions.LargeImage; set => ImageOptions.LargeImage = value; }
        public bool IsVisible => visibility == BarItemVisibility.Always || visibility == BarItemVisibility.OnlyInRuntime;

        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemDoubleClick;
        /// <summary>Fires the ItemClick events, as DevExpress documents it, whether or not the item is enabled; a user's click on a disabled item fires nothing.</summary>
        public virtual void PerformClick() => RaiseItemClick(null);
        public virtual void PerformClick(BarItemLink link) => RaiseItemClick(link);
        protected internal virtual void OnClick(BarItemLink link)
        {
            if (enabled) RaiseItemClick(link);
        }
        void RaiseItemClick(BarItemLink link)
        {
            var e = new ItemClickEventArgs(this, link);
            ItemClick?.Invoke(this, e);
            Manager?.RaiseItemClick(e);
            Ribbon?.RaiseItemClick(e);
        }
        protected internal void OnDoubleClick(BarItemLink link) => ItemDoubleClick?.Invoke(this, new ItemClickEventArgs(this, link));

        internal object Images(bool large) => large ? (Manager?.LargeImages ?? Ribbon?.LargeImages) : (Manager?.Images ?? Ribbon?.Images);
        internal Image GetImage(bool large)
        {
            if (large) return ImageOptions.LargeImage ?? ImageCollection.GetImageListImage(Images(true), ImageOptions.LargeImageIndex) ?? GetImage(false);
            return ImageOptions.Image ?? ImageCollection.GetImageListImage(Images(false), ImageOptions.ImageIndex);
        }

        /// <summary>The ToolStripItem that shows a link of this item.</summary>
        protected internal virtual ToolStripItem CreateToolStripItem(BarItemLink link, LinkHost host)
        {
            ToolStripItem t = host == LinkHost.Menu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            // A link under the bar's overflow arrow closes its drop-down first, so that a dialog it opens is not covered.
            t.Click += (s, e) => { if (t.IsOnOverflow) t.Owner.OverflowButton.HideDropDown(); OnClick(link); };
            t.DoubleClickEnabled = true; t.DoubleClick += (s, e) => OnDoubleClick(link);
            return t;
        }
        internal ToolStripItem Show(BarItemLink link, LinkHost host)
        {
            var t = CreateToolStripItem(link, host);
            t.Tag = link;
            if (host == LinkHost.Ribbon && (this is BarLargeButtonItem || (RibbonStyle & XtraBars.Ribbon.RibbonItemStyles.Large) != 0)) { t.TextImageRelation = TextImageRelation.ImageAboveText; t.ImageScaling = ToolStripItemImageScaling.None; }
            if (Alignment == BarItemLinkAlignment.Right && host != LinkHost.Menu) t.Alignment = ToolStripItemAlignment.Right;
            shown.Add(t);
            t.Disposed += (s, e) => shown.Remove((ToolStripItem)s);
            UpdateToolStripItem(t);
            return t;
        }
        internal void Update() { foreach (var t in shown.ToArray()) UpdateToolStripItem(t); }
        protected virtual void UpdateToolStripItem(ToolStripItem t)
        {
            var link = t.Tag as BarItemLink;
            t.Text = !string.IsNullOrEmpty(link?.UserCaption) ? link.UserCaption : Caption;
            t.Enabled = enabled;
            t.Visible = IsVisible && (link == null || link.Visible);
            bool large = t.TextImageRelation == TextImageRelation.ImageAboveText;
            var img = GetImage(large);
            if (img != null) t.Image = img;
            var paint = link != null && link.UserPaintStyle != BarItemPaintStyle.Standard ? link.UserPaintStyle : PaintStyle;
            if (!(t is ToolStripControlHost))
                t.DisplayStyle = paint == BarItemPaintStyle.Caption || img == null ? ToolStripItemDisplayStyle.Text : paint == BarItemPaintStyle.Standard && t.Owner is ToolStrip && !(t.Owner is MenuStrip) && !(t is ToolStripMenuItem) && string.IsNullOrEmpty(t.Text) ? ToolStripItemDisplayStyle.Image : ToolStripItemDisplayStyle.ImageAndText;
            var tip = superTip != null ? superTip.ToString() : description;
            t.ToolTipText = string.IsNullOrEmpty(tip) ? t.Text : tip;
            var a = ItemAppearance.Normal;
            if (a.Font != null) t.Font = a.Font;
            if (!a.ForeColor.IsEmpty) t.ForeColor = a.ForeColor;
        }
    }

    public class BarButtonItem : BarItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Manager = manager; Caption = caption; manager?.Items.Add(this); }
    }

    public class BarLargeButtonItem : BarButtonItem
    {
    }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; } = StringAlignment.Near;
        public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;
        public int Width { get; set; }
        public Size Size { get; set; }
        public override string Caption { get => base.Caption; set => base.Caption = value; }
        protected internal override ToolStripItem CreateToolStripItem(BarItemLink link, LinkHost host)
        {
            ToolStripItem t = host == LinkHost.Status ? new ToolStripStatusLabel { Spring = AutoSize == BarStaticItemSize.Spring } : new ToolStripLabel();
            t.TextAlign = TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : TextAlignment == StringAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            if (AutoSize == BarStaticItemSize.None && Width > 0) { t.AutoSize = false; t.Width = Width; }
            t.Click += (s, e) => OnClick(link);
            return t;
        }
    }

    /// <summary>Sub-menu: a drop-down button (or menu item) holding the links of LinksPersistInfo/ItemLinks.</summary>
    public class BarSubItem : BarItem
    {
        public BarSubItem() { LinksPersistInfo = new LinksInfo(ItemLinks = new BarItemLinkCollection(null)); }
        public BarSubItem(BarManager manager, string caption) : this() { Manager = manager; Caption = caption; manager?.Items.Add(this); }
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo { get; }
        public event EventHandler Popup;
        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        protected internal override ToolStripItem CreateToolStripItem(BarItemLink link, LinkHost host)
        {
            ToolStripDropDownItem t = host == LinkHost.Menu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            t.DropDownOpening += (s, e) =>
            {
                Popup?.Invoke(this, EventArgs.Empty);
                t.DropDownItems.Clear();
                BarItemLinkCollection.Fill(t.DropDownItems, ItemLinks, LinkHost.Menu);
            };
            t.DropDownItems.Add(new ToolStripMenuItem());
            return t;
        }
    }

    /// <summary>Bar item that hosts an editor made from its repository item (Edit); EditValue is shared by its links.</summary>
    public class BarEditItem : BarItem
    {
        object editValue; RepositoryItem edit;
        readonly List<BaseEdit> editors = new List<BaseEdit>();
        public RepositoryItem Edit { get => edit; set { edit = value; Update(); } }
        public int Width { get; set; }
        public int EditWidth { get; set; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var ed in editors.ToArray()) if (!Equals(ed.EditValue, value)) ed.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        protected internal override ToolStripItem CreateToolStripItem(BarItemLink link, LinkHost host)
        {
            if (edit == null) return base.CreateToolStripItem(link, host); // no editor: the item shows as its caption
            var ed = edit.CreateEditorFor();
            int w = EditWidth > 0 ? EditWidth : Width > 0 ? Width : 100;
            ed.Width = w; ed.Height = 20; ed.EditValue = editValue;
            ed.EditValueChanged += (s, e) => EditValue = ((BaseEdit)s).EditValue;
            editors.Add(ed); ed.Disposed += (s, e) => editors.Remove((BaseEdit)s);
            return new ToolStripControlHost(ed) { AutoSize = false, Width = w };
        }
        protected override void UpdateToolStripItem(ToolStripItem t)
        {
            if (!(t is ToolStripControlHost)) { base.UpdateToolStripItem(t); return; }
            var link = t.Tag as BarItemLink;
            t.Enabled = Enabled; t.Visible = IsVisible && (link == null || link.Visible);
            t.ToolTipText = !string.IsNullOrEmpty(Caption) ? Caption : Description;
        }
    }

    public class BarItemLink
    {
        internal BarItemLink(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
        public bool Visible { get; set; } = true;
        public string UserCaption { get; set; } = "";
        public BarItemPaintStyle UserPaintStyle { get; set; }
        public int Width { get; set; }
        public string Caption => !string.IsNullOrEmpty(UserCaption) ? UserCaption : Item.Caption;
    }

    /// <summary>Links of a bar, sub-menu, popup menu, ribbon group or status bar; a change asks the owner to rebuild.</summary>
    public class BarItemLinkCollection : CollectionBase
    {
        readonly Action changed;
        public BarItemLinkCollection(Action changed) { this.changed = changed; }
        public BarItemLink this[int index] => (BarItemLink)List[index];
        public BarItemLink Add(BarItem item) => Add(item, false);
        public BarItemLink Add(BarItem item, bool beginGroup) { var l = new BarItemLink(item, beginGroup); List.Add(l); return l; }
        /// <summary>
        /// The keyTip argument is ignored in this stub, whereas DevExpress assigns it as the new
        /// link's KeyTip.
        /// </summary>
        public BarItemLink Add(BarItem item, string keyTip) => Add(item, false);
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        public BarItemLink Insert(int index, BarItem item) { var l = new BarItemLink(item, false); List.Insert(index, l); return l; }
        public void Remove(BarItemLink link) => List.Remove(link);
        public void Remove(BarItem item) { for (int i = Count - 1; i >= 0; i--) if (this[i].Item == item) RemoveAt(i); }
        protected override void OnInsertComplete(int index, object value) => changed?.Invoke();
        protected override void OnRemoveComplete(int index, object value) => changed?.Invoke();
        protected override void OnClearComplete() => changed?.Invoke();
        /// <summary>Adds one ToolStripItem per link (a separator before a group) to a ToolStrip's items.</summary>
        public static void Fill(ToolStripItemCollection target, BarItemLinkCollection links, LinkHost host)
        {
            foreach (BarItemLink l in links)
            {
                if (l.Item == null) continue;
                if (l.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                target.Add(l.Item.Show(l, host));
            }
        }
    }

    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) : this(item) { BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) : this(item) { UserDefine = userDefine; PaintStyle = paintStyle; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption) : this(item) { UserDefine = userDefine; Caption = caption; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, bool beginGroup) : this(item, beginGroup) { UserDefine = userDefine; }
        /// <summary>
        /// The visible argument is ignored here, so the link stays visible whatever is passed.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, bool visible, BarItem item, bool beginGroup) : this(item, beginGroup) { UserDefine = userDefine; }
        /// <summary>
        /// mostRecentlyUsed and keyTip are dropped in this stub; the other arguments reach the link
        /// when LinksInfo.Add applies them.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, object keyTip, BarItemPaintStyle paintStyle)
            : this(item, beginGroup) { UserDefine = userDefine; Caption = caption; Visible = visible; Width = width; PaintStyle = paintStyle; }
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarLinkUserDefines UserDefine { get; set; }
        public string Caption { get; set; } = "";
        public BarItemPaintStyle PaintStyle { get; set; }
        public bool Visible { get; set; } = true;
        public int Width { get; set; }
    }

    /// <summary>The designer's LinksPersistInfo: adding entries adds the matching links.</summary>
    public class LinksInfo : CollectionBase
    {
        readonly BarItemLinkCollection links;
        public LinksInfo(BarItemLinkCollection links) { this.links = links; }
        public LinkPersistInfo this[int index] => (LinkPersistInfo)List[index];
        public int Add(LinkPersistInfo info)
        {
            if (info.Item != null) { var l = links.Add(info.Item, info.BeginGroup); l.UserCaption = info.Caption ?? ""; l.UserPaintStyle = info.PaintStyle; l.Visible = info.Visible; l.Width = info.Width; }
            return List.Add(info);
        }
        public void AddRange(LinkPersistInfo[] infos) { foreach (var i in infos) Add(i); }
    }

    public class BarOptions
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DrawDragBorder { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool UseWholeRow { get; set; }
    }

    public class Bar : Component
    {
        string text = "";
        public Bar() { LinksPersistInfo = new LinksInfo(ItemLinks = new BarItemLinkCollection(() => Manager?.RequestBuild())); }
        public Bar(BarManager manager) : this() { manager?.Bars.Add(this); }
        public Bar(BarManager manager, string name) : this(manager) { BarName = name; Text = name; }
        public BarManager Manager { get; internal set; }
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo { get; }
        public BarOptions OptionsBar { get; } = new BarOptions();
        public string BarName { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; } }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        /// <summary>
        /// CanDockStyle is never read here; no bar can be dragged to another side, as DevExpress
        /// allows.
        /// </summary>
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public bool Visible { get; set; } = true;
        public bool IsMainMenu => Manager != null && Manager.MainMenu == this;
        public bool IsStatusBar => Manager != null && Manager.StatusBar == this;
        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        internal ToolStrip Build()
        {
            ToolStrip s = IsMainMenu ? new MenuStrip() : IsStatusBar ? new StatusStrip() : new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
            // None, which floats a bar in DevExpress, and Standalone are both docked at the top
            // here.
            s.Dock = DockStyle == BarDockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : DockStyle == BarDockStyle.Left ? System.Windows.Forms.DockStyle.Left : DockStyle == BarDockStyle.Right ? System.Windows.Forms.DockStyle.Right : System.Windows.Forms.DockStyle.Top;
            s.Text = text; s.Name = BarName; s.Visible = Visible; s.CanOverflow = !OptionsBar.MultiLine;
            if (OptionsBar.MultiLine && !IsStatusBar) s.LayoutStyle = ToolStripLayoutStyle.Flow;
            BarItemLinkCollection.Fill(s.Items, ItemLinks, IsMainMenu ? LinkHost.Menu : IsStatusBar ? LinkHost.Status : LinkHost.Toolbar);
            return s;
        }
    }

    public class Bars : CollectionBase
    {
        readonly BarManager owner;
        internal Bars(BarManager owner) { this.owner = owner; }
        public Bar this[int index] => (Bar)List[index];
        public Bar this[string name] { get { foreach (Bar b in List) if (b.BarName == name) return b; return null; } }
        public int Add(Bar bar) { bar.Manager = owner; int i = List.Add(bar); owner.RequestBuild(); return i; }
        public void AddRange(Bar[] bars) { foreach (var b in bars) Add(b); }
        public void Remove(Bar bar) { List.Remove(bar); owner.RequestBuild(); }
    }

    public class BarItems : CollectionBase
    {
        readonly Action<BarItem> attach;
        internal BarItems(Action<BarItem> attach) { this.attach = attach; }
        public BarItem this[int index] => (BarItem)List[index];
        public BarItem this[string name] { get { foreach (BarItem i in List) if (i.Name == name) return i; return null; } }
        public int Add(BarItem item) { attach(item); return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(BarItem item) => List.Remove(item);
        public bool Contains(BarItem item) => List.Contains(item);
    }

    public class BarDockControls : CollectionBase
    {
        readonly BarManager owner;
        internal BarDockControls(BarManager owner) { this.owner = owner; }
        public BarDockControl this[int index] => (BarDockControl)List[index];
        public int Add(BarDockControl c) { c.Manager = owner; return List.Add(c); }
        public void AddRange(BarDockControl[] cs) { foreach (var c in cs) Add(c); }
    }

    /// <summary>Holds the bars of one side of the form; its height follows the ToolStrips placed in it.</summary>
    public class BarDockControl : Panel
    {
        public BarDockControl() { TabStop = false; }
        public BarManager Manager { get; set; }
        internal void Place(List<ToolStrip> strips)
        {
            SuspendLayout();
            foreach (Control c in Controls.Cast()) { Controls.Remove(c); c.Dispose(); }
            for (int i = strips.Count - 1; i >= 0; i--) Controls.Add(strips[i]);
            ResumeLayout(true);
            int extent = 0;
            foreach (var s in strips) extent += Dock == DockStyle.Left || Dock == DockStyle.Right ? s.PreferredSize.Width : s.PreferredSize.Height;
            if (Dock == DockStyle.Left || Dock == DockStyle.Right) Width = extent; else Height = extent;
        }
    }

    internal static class ControlListExtensions
    {
        public static List<Control> Cast(this Control.ControlCollection cs) { var l = new List<Control>(); foreach (Control c in cs) l.Add(c); return l; }
    }

    /// <summary>Owner of bars and items of a form: builds each Bar into a ToolStrip in the BarDockControl of its side.</summary>
    public class BarManager : Component, ISupportInitialize, IDXMenuManager
    {
        int initCount; bool pending; Control form;
        public BarManager() { Bars = new Bars(this); Items = new BarItems(i => i.Manager = this); DockControls = new BarDockControls(this); }
        public BarManager(IContainer container) : this() { container?.Add(this); }
        public Bars Bars { get; }
        public BarItems Items { get; }
        public BarDockControls DockControls { get; }
        public BarManagerCategoryCollection Categories { get; } = new BarManagerCategoryCollection();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public Control Form { get => form; set { form = value; RequestBuild(); } }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }
        /// <summary>
        /// Stored only: this stub shows no quick customization menu.
        /// </summary>
        public bool AllowQuickCustomization { get; set; } = true;
        public event ItemClickEventHandler ItemClick;
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; if (initCount == 0) Build(); }
        public void BeginUpdate() => BeginInit();
        public void EndUpdate() => EndInit();
        internal void RequestBuild()
        {
            if (initCount > 0 || form == null || pending) return;
            if (!form.IsHandleCreated) { Build(); return; }
            pending = true; form.BeginInvoke((Action)(() => { pending = false; Build(); }));
        }
        BarDockControl DockFor(BarDockStyle style)
        {
            var want = style == BarDockStyle.Bottom ? DockStyle.Bottom : style == BarDockStyle.Left ? DockStyle.Left : style == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
            foreach (BarDockControl d in DockControls) if (d.Dock == want) return d;
            if (form == null) return null;
            var dc = new BarDockControl { Dock = want };
            DockControls.Add(dc); form.Controls.Add(dc);
            return dc;
        }
        void Build()
        {
            if (form == null) return;
            var bySide = new Dictionary<BarDockControl, List<Bar>>();
            foreach (BarDockControl d in DockControls) bySide[d] = new List<Bar>();
            foreach (Bar b in Bars) { var d = DockFor(b.DockStyle); if (d == null) continue; if (!bySide.ContainsKey(d)) bySide[d] = new List<Bar>(); bySide[d].Add(b); }
            foreach (var kv in bySide)
            {
                kv.Value.Sort((a, b) => a.DockRow != b.DockRow ? a.DockRow.CompareTo(b.DockRow) : a.DockCol.CompareTo(b.DockCol));
                var strips = new List<ToolStrip>();
                foreach (var b in kv.Value) strips.Add(b.Build());
                kv.Key.Place(strips);
            }
        }
    }

    /// <summary>Context menu: a ContextMenuStrip made of the links when shown.</summary>
    public class PopupMenu : Component, ISupportInitialize
    {
        readonly ContextMenuStrip strip = new ContextMenuStrip();
        public PopupMenu() { ItemLinks = new BarItemLinkCollection(null); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public PopupMenu(BarManager manager) : this() { Manager = manager; }
        public BarItemLinkCollection ItemLinks { get; }
        /// <summary>
        /// Each read gives a new, empty LinksInfo, so its entries are not kept, although adding
        /// through it still adds links to ItemLinks; DevExpress keeps one collection.
        /// </summary>
        public LinksInfo LinksPersistInfo => new LinksInfo(ItemLinks);
        public BarManager Manager { get; set; }
        public global::DevExpress.XtraBars.Ribbon.RibbonControl Ribbon { get; set; }
        public string Name { get; set; } = "";
        public event EventHandler Popup;
        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) ItemLinks.Add(i); }
        public void ShowPopup(Point screenPoint)
        {
            strip.Items.Clear();
            BarItemLinkCollection.Fill(strip.Items, ItemLinks, LinkHost.Menu);
            Popup?.Invoke(this, EventArgs.Empty);
            strip.Show(screenPoint);
        }
        public void ShowPopup(BarManager manager, Point screenPoint) { Manager = manager; ShowPopup(screenPoint); }
        public void BeginInit() { }
        public void EndInit() { }
        protected override void Dispose(bool disposing) { if (disposing) strip.Dispose(); base.Dispose(disposing); }
    }
}
