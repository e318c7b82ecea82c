// Stand-in for DevExpress (not served by any registry): DevExpress.XtraTab over the WinForms TabControl.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public class PageAppearance
    {
        public AppearanceObject PageClient { get; } = new AppearanceObject();
        public AppearanceObject Header { get; } = new AppearanceObject();
    }

    public class XtraTabPage : TabPage
    {
        bool pageVisible = true;
        internal XtraTabControl owner; internal int order;
        public XtraTabPage() { Appearance.PageClient.Changed += (s, e) => Appearance.PageClient.ApplyTo(this); }
        public XtraTabPage(string text) : this() { Text = text; }
        public PageAppearance Appearance { get; } = new PageAppearance();
        public string Tooltip { get => ToolTipText; set => ToolTipText = value; }
        public bool PageEnabled { get => Enabled; set => Enabled = value; }
        /// <summary>A hidden page leaves the tab strip and comes back at its place.</summary>
        public bool PageVisible { get => pageVisible; set { pageVisible = value; owner?.SyncVisibility(); } }
        /// <summary>
        /// ImageOptions is a plain object that no code here reads, so an image set through it never
        /// shows on the tab. In DevExpress it is a TabPageImageOptions that puts the image on the
        /// page header.
        /// </summary>
        public object ImageOptions { get; set; }
    }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        readonly List<XtraTabPage> all = new List<XtraTabPage>();
        bool showTabHeader = true;
        public XtraTabControl() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set { if (value != null && TabPages.Contains(value)) SelectedTab = value; } }
        /// <summary>Without headers the tab strip is shrunk away and only the pages' area shows.</summary>
        public DefaultBoolean ShowTabHeader
        {
            get => showTabHeader ? DefaultBoolean.True : DefaultBoolean.False;
            set { showTabHeader = value != DefaultBoolean.False; if (showTabHeader) { SizeMode = TabSizeMode.Normal; ItemSize = new System.Drawing.Size(0, 18); } else { Appearance2(); } }
        }
        void Appearance2() { SizeMode = TabSizeMode.Fixed; ItemSize = new System.Drawing.Size(0, 1); }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is XtraTabPage p && p.owner == null) { p.owner = this; p.order = all.Count; all.Add(p); }
        }
        internal void SyncVisibility()
        {
            foreach (var p in all)
            {
                bool shown = TabPages.Contains(p);
                if (p.PageVisible && !shown) { int at = 0; foreach (TabPage t in TabPages) if (t is XtraTabPage x && x.order < p.order) at++; TabPages.Insert(at, p); }
                else if (!p.PageVisible && shown) TabPages.Remove(p);
            }
        }
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (e.TabPage is XtraTabPage next && !next.PageEnabled) e.Cancel = true;
        }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
