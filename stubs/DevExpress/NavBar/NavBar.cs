// Stand-in for DevExpress (not served by any registry): DevExpress.XtraNavBar. Groups are stacked header buttons, each followed
// (when expanded) by its control container or by its item links as link labels; a link click raises LinkClicked.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraNavBar
{
    public enum NavBarGroupStyle { Default, LargeIconsText, SmallIconsText, LargeIconsList, SmallIconsList, ControlContainer }

    public class NavBarLinkEventArgs : EventArgs
    {
        public NavBarLinkEventArgs(NavBarItemLink link) { Link = link; }
        public NavBarItemLink Link { get; }
    }
    public delegate void NavBarLinkEventHandler(object sender, NavBarLinkEventArgs e);

    public class NavBarItem : Component
    {
        public NavBarItem() { }
        public NavBarItem(string caption) { Caption = caption; }
        public string Caption { get; set; } = "";
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
        public int LargeImageIndex { get; set; } = -1;
        public NavBarControl NavBar { get; internal set; }
        public event NavBarLinkEventHandler LinkClicked;
        internal void Raise(NavBarItemLink link) => LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link));
    }

    public class NavBarItemLink
    {
        public NavBarItemLink(NavBarItem item) { Item = item; }
        public NavBarItem Item { get; }
        public NavBarGroup Group { get; internal set; }
        public string Caption => Item.Caption;
        public bool Visible { get; set; } = true;
        public NavBarControl NavBar => Group?.NavBar;
    }

    public class NavLinkCollection : CollectionBase
    {
        readonly NavBarGroup owner;
        internal NavLinkCollection(NavBarGroup owner) { this.owner = owner; }
        public NavBarItemLink this[int index] => (NavBarItemLink)List[index];
        public NavBarItemLink Add(NavBarItem item) { var l = new NavBarItemLink(item); Add(l); return l; }
        public int Add(NavBarItemLink link) { link.Group = owner; int i = List.Add(link); owner.NavBar?.Rebuild(); return i; }
        public void AddRange(NavBarItemLink[] links) { foreach (var l in links) Add(l); }
        public void Remove(NavBarItemLink link) { List.Remove(link); owner.NavBar?.Rebuild(); }
    }

    public class NavBarGroupControlContainer : Panel
    {
        public NavBarGroup OwnerGroup { get; internal set; }
    }

    public class NavBarGroup : Component
    {
        bool expanded; string caption = "";
        public NavBarGroup() { ItemLinks = new NavLinkCollection(this); }
        public NavBarGroup(string caption) : this() { Caption = caption; }
        public NavLinkCollection ItemLinks { get; }
        public string Caption { get => caption; set { caption = value ?? ""; NavBar?.Rebuild(); } }
        public string Name { get; set; } = "";
        public bool Expanded { get => expanded; set { if (expanded == value) return; expanded = value; NavBar?.OnGroupExpanded(this); } }
        public int GroupClientHeight { get; set; } = 100;
        public NavBarGroupStyle GroupStyle { get; set; }
        public NavBarGroupControlContainer ControlContainer { get; set; }
        public bool NavigationPaneVisible { get; set; } = true;
        public bool Visible { get; set; } = true;
        public object Tag { get; set; }
        public NavBarControl NavBar { get; internal set; }
        public NavBarItemLink AddItem() { var i = new NavBarItem(); NavBar?.Items.Add(i); return ItemLinks.Add(i); }
    }

    public class NavGroupCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavGroupCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarGroup this[int index] => (NavBarGroup)List[index];
        public NavBarGroup this[string caption] { get { foreach (NavBarGroup g in List) if (g.Caption == caption || g.Name == caption) return g; return null; } }
        public int Add(NavBarGroup g) { g.NavBar = owner; int i = List.Add(g); owner.Rebuild(); return i; }
        public NavBarGroup Add() { var g = new NavBarGroup(); Add(g); return g; }
        public void AddRange(NavBarGroup[] gs) { foreach (var g in gs) Add(g); }
        public void Remove(NavBarGroup g) { List.Remove(g); owner.Rebuild(); }
    }

    public class NavItemCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavItemCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarItem this[int index] => (NavBarItem)List[index];
        public int Add(NavBarItem i) { i.NavBar = owner; return List.Add(i); }
        public NavBarItem Add() { var i = new NavBarItem(); Add(i); return i; }
        public void AddRange(NavBarItem[] items) { foreach (var i in items) Add(i); }
    }

    public class OptionsNavPane
    {
        public int ExpandedWidth { get; set; }
    }

    public class NavBarControl : Panel, ISupportInitialize
    {
        readonly Dictionary<NavBarGroup, Button> headers = new Dictionary<NavBarGroup, Button>();
        readonly Dictionary<NavBarGroup, FlowLayoutPanel> linkPanels = new Dictionary<NavBarGroup, FlowLayoutPanel>();
        int initCount; NavBarGroup active;
        public NavBarControl() { Groups = new NavGroupCollection(this); Items = new NavItemCollection(this); AutoScroll = true; }
        public NavGroupCollection Groups { get; }
        public NavItemCollection Items { get; }
        public OptionsNavPane OptionsNavPane { get; } = new OptionsNavPane();
        public DevExpress.Utils.AppearanceObject Appearance { get; } = new DevExpress.Utils.AppearanceObject();
        public string ContentButtonHint { get; set; } = "";
        /// <summary>
        /// SmallImages and LargeImages are kept and never drawn, and the same holds for each item's
        /// LargeImageIndex, so groups and links show text only.
        /// </summary>
        public object SmallImages { get; set; }
        public object LargeImages { get; set; }
        public event NavBarLinkEventHandler LinkClicked;
        public NavBarGroup ActiveGroup
        {
            get => active ?? (Groups.Count > 0 ? Groups[0] : null);
            set { active = value; if (value != null) value.Expanded = true; Rebuild(); }
        }
        internal void OnGroupExpanded(NavBarGroup g) => Rebuild();
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; Rebuild(); }
        public void BeginUpdate() => BeginInit();
        public void EndUpdate() => EndInit();
        internal void Rebuild() { if (initCount == 0) PerformLayout(); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (initCount > 0) return;
            int y = AutoScrollPosition.Y, w = ClientSize.Width;
            foreach (NavBarGroup g in Groups)
            {
                if (!headers.TryGetValue(g, out var h))
                {
                    var grp = g;
                    h = new Button { FlatStyle = FlatStyle.Flat, TextAlign = ContentAlignment.MiddleLeft, TabStop = false };
                    h.Click += (s, a) => { grp.Expanded = !grp.Expanded; if (grp.Expanded) active = grp; };
                    headers[g] = h; Controls.Add(h);
                }
                h.Visible = g.Visible; h.Text = (g.Expanded ? "▾ " : "▸ ") + g.Caption;
                if (!g.Visible) { Content(g, false); continue; }
                h.SetBounds(0, y, w, 24); y += 24;
                var content = Content(g, g.Expanded);
                if (content != null && g.Expanded) { int ch = g.GroupStyle == NavBarGroupStyle.ControlContainer ? g.GroupClientHeight : content.PreferredSize.Height; content.SetBounds(0, y, w, ch); y += ch; }
            }
        }
        /// <summary>
        /// Every group style other than ControlContainer is shown as a column of plain link labels,
        /// without the large or small icons DevExpress draws for its icon styles.
        /// </summary>
        Control Content(NavBarGroup g, bool visible)
        {
            Control c;
            if (g.GroupStyle == NavBarGroupStyle.ControlContainer && g.ControlContainer != null)
            {
                c = g.ControlContainer; g.ControlContainer.OwnerGroup = g;
                if (c.Parent != this) Controls.Add(c);
            }
            else
            {
                if (!linkPanels.TryGetValue(g, out var p)) { p = new FlowLayoutPanel { FlowDirection = FlowDirection.TopDown, AutoSize = true, WrapContents = false }; linkPanels[g] = p; Controls.Add(p); }
                if (p.Controls.Count != g.ItemLinks.Count)
                {
                    p.Controls.Clear();
                    foreach (NavBarItemLink l in g.ItemLinks)
                    {
                        var link = l; var ll = new LinkLabel { Text = l.Caption, AutoSize = true, Visible = l.Visible && l.Item.Visible, Enabled = l.Item.Enabled };
                        ll.LinkClicked += (s, a) => { link.Item.Raise(link); LinkClicked?.Invoke(this, new NavBarLinkEventArgs(link)); };
                        p.Controls.Add(ll);
                    }
                }
                c = p;
            }
            c.Visible = visible;
            return c;
        }
    }
}
