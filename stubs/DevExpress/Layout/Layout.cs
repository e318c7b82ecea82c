// Stand-in for DevExpress (not served by any registry): DevExpress.XtraLayout. Designers persist every control's bounds, so the
// LayoutControl keeps them, stretches what touches the right or bottom edge of the root group when it grows, shows each
// item's caption as a label beside its control, hides items whose Visibility is Never and frames the bordered groups.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraLayout.Utils;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always, Never, OnlyInCustomization, OnlyInRuntime }
    public enum LayoutType { Horizontal, Vertical }

    public struct Padding
    {
        public Padding(int all) : this(all, all, all, all) { }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
        public int All { get => Left == Right && Left == Top && Left == Bottom ? Left : -1; set { Left = Right = Top = Bottom = value; } }
        public int Width => Left + Right;
        public int Height => Top + Bottom;
        public static readonly Padding Empty = new Padding(0);
    }
}

namespace DevExpress.XtraLayout
{
    public enum TextAlignModeItem { UseParentOptions, AutoSize, CustomSize, UseParentOptionsAndCustomSize }
    public enum TextAlignModeGroup { UseParentOptions, AlignLocal, AlignWithChildren, AutoSize, CustomSize }
    public enum SizeConstraintsType { Default, SupportHorzAlignment, Custom }

    public class OptionsToolTip
    {
        public string ToolTip { get; set; } = "";
        public string ToolTipTitle { get; set; } = "";
        public ToolTipIconType ToolTipIconType { get; set; }
        public string IconToolTipTitle { get; set; } = "";
    }

    public class OptionsItemText
    {
        public int TextToControlDistance { get; set; } = -1;
        public TextAlignModeGroup TextAlignMode { get; set; }
    }

    public class BaseLayoutItem : Component, ISupportInitialize
    {
        string text = ""; LayoutVisibility visibility; bool textVisible = true; Point location; Size size;
        public BaseLayoutItem() { AppearanceItemCaption.Changed += (s, e) => Changed(); }
        public string Name { get; set; } = "";
        public string Text { get => text; set { text = value ?? ""; Changed(); } }
        public string CustomizationFormText { get; set; } = "";
        public Point Location { get => location; set { location = value; Changed(); } }
        public Size Size { get => size; set { size = value; Changed(); } }
        public int Width { get => size.Width; set => Size = new Size(value, size.Height); }
        public int Height { get => size.Height; set => Size = new Size(size.Width, value); }
        public Rectangle Bounds => new Rectangle(location, size);
        public Size TextSize { get; set; }
        public bool TextVisible { get => textVisible; set { textVisible = value; Changed(); } }
        public Locations TextLocation { get; set; }
        public int TextToControlDistance { get; set; } = -1;
        public TextAlignModeItem TextAlignMode { get; set; }
        public LayoutVisibility Visibility { get => visibility; set { visibility = value; Changed(); } }
        /// <summary>
        /// MinSize, MaxSize and SizeConstraintsType are kept and never read by the arrangement in
        /// this stub, where DevExpress applies them to the item's size.
        /// </summary>
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public Utils.Padding Padding { get; set; } = new Utils.Padding(2);
        public Utils.Padding Spacing { get; set; }
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        public OptionsToolTip OptionsToolTip { get; } = new OptionsToolTip();
        public bool AllowHotTrack { get; set; } = true;
        public object Tag { get; set; }
        public Image Image { get; set; }
        public LayoutControlGroup Parent { get; internal set; }
        public virtual LayoutControl Owner => Parent?.Owner;
        public bool IsHidden => visibility == LayoutVisibility.Never || visibility == LayoutVisibility.OnlyInCustomization;
        public bool Visible { get => !IsHidden && (Parent == null || Parent.Visible); set => Visibility = value ? LayoutVisibility.Always : LayoutVisibility.Never; }
        protected void Changed() => Owner?.RequestArrange();
        public virtual void BeginInit() { }
        public virtual void EndInit() { Changed(); }
    }

    public class LayoutControlItem : BaseLayoutItem
    {
        Control control;
        public LayoutControlItem() { }
        public LayoutControlItem(LayoutControl layout, Control control) { Control = control; layout?.Root.Items.Add(this); }
        public Control Control { get => control; set { control = value; Changed(); } }
        /// <summary>
        /// ControlAlignment is stored here and never read when controls are placed, so each control
        /// keeps its own bounds inside its item, where DevExpress uses this value to align the
        /// control within the item.
        /// </summary>
        public ContentAlignment ControlAlignment { get; set; } = ContentAlignment.MiddleLeft;
    }

    public class EmptySpaceItem : BaseLayoutItem { public EmptySpaceItem() { TextVisible = false; } }
    public class SimpleSeparator : BaseLayoutItem { public SimpleSeparator() { TextVisible = false; } }
    public class SimpleLabelItem : BaseLayoutItem
    {
        public AppearanceObject Appearance => AppearanceItemCaption;
        public int TabIndex { get; set; }
    }

    /// <summary>
    /// Walk skips splitter items, so nothing is drawn for them and they cannot be dragged, unlike
    /// DevExpress, where a splitter item is a bar the user drags to resize the items beside it.
    /// </summary>
    public class SplitterItem : BaseLayoutItem
    {
        public SplitterItem() { TextVisible = false; }
        public bool IsCollapsed { get; set; }
        public DefaultBoolean IsCollapsible { get; set; }
        public bool Inverted { get; set; }
        public int SplitterWidth { get; set; } = 5;
        public event EventHandler Click;
        public void PerformClick() => Click?.Invoke(this, EventArgs.Empty);
    }

    public class LayoutGroupItemCollection : CollectionBase
    {
        readonly LayoutControlGroup owner;
        internal LayoutGroupItemCollection(LayoutControlGroup owner) { this.owner = owner; }
        public BaseLayoutItem this[int index] => (BaseLayoutItem)List[index];
        public BaseLayoutItem this[string name] { get { foreach (BaseLayoutItem i in List) if (i.Name == name) return i; return null; } }
        public int Add(BaseLayoutItem item) { item.Parent = owner; int i = List.Contains(item) ? List.IndexOf(item) : List.Add(item); owner.Owner?.RequestArrange(); return i; }
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(BaseLayoutItem item) { List.Remove(item); owner.Owner?.RequestArrange(); }
        public bool Contains(BaseLayoutItem item) => List.Contains(item);
    }

    public class LayoutGroup : BaseLayoutItem
    {
        public LayoutGroup() { Items = new LayoutGroupItemCollection(this as LayoutControlGroup); }
        public LayoutGroupItemCollection Items { get; }
    }

    public class LayoutControlGroup : LayoutGroup
    {
        internal LayoutControl ownerControl;
        public override LayoutControl Owner => ownerControl ?? base.Owner;
        public bool GroupBordersVisible { get; set; } = true;
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
        public AppearanceObject AppearanceGroup { get; } = new AppearanceObject();
        /// <summary>
        /// Expanded is only stored here: Walk places a collapsed group's items as if it were open,
        /// where DevExpress hides the content of a collapsed group.
        /// </summary>
        public bool Expanded { get; set; } = true;
        public LayoutControlItem AddItem(string text, Control control) { var i = new LayoutControlItem { Text = text, Control = control }; Items.Add(i); return i; }
        public LayoutControlItem AddItem() { var i = new LayoutControlItem(); Items.Add(i); return i; }
        /// <summary>
        /// BeginUpdate does nothing in this stub, so each change made between it and EndUpdate
        /// still asks for an arrangement at once, where DevExpress holds layout updates back until
        /// EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() => Owner?.RequestArrange();
        /// <summary>Offset of the items inside the group from its top-left corner.</summary>
        internal Point ContentOffset(bool isRoot)
        {
            if (GroupBordersVisible) return new Point(10, TextVisible ? 29 : 10);
            bool indent = isRoot ? EnableIndentsWithoutBorders != DefaultBoolean.False : EnableIndentsWithoutBorders == DefaultBoolean.True;
            return indent ? new Point(10, 10) : Point.Empty;
        }
        internal int ItemTextDistance() => OptionsItemText.TextToControlDistance >= 0 ? OptionsItemText.TextToControlDistance : Parent?.ItemTextDistance() ?? 5;
    }

    public class OptionsView
    {
        public bool UseDefaultDragAndDropRendering { get; set; } = true;
        public bool AllowHotTrack { get; set; }
    }

    public class OptionsCustomizationForm
    {
        public Rectangle? DesignTimeCustomizationFormPositionAndSize { get; set; }
    }

    public class LayoutControl : Panel, ISupportInitialize, IStyleController
    {
        LayoutControlGroup root; int initCount; bool arranging;
        readonly Dictionary<Control, Rectangle> designBounds = new Dictionary<Control, Rectangle>();
        readonly Dictionary<BaseLayoutItem, Label> captions = new Dictionary<BaseLayoutItem, Label>();
        readonly HashSet<Control> hidden = new HashSet<Control>();
        readonly List<KeyValuePair<Rectangle, LayoutControlGroup>> frames = new List<KeyValuePair<Rectangle, LayoutControlGroup>>();
        public LayoutControl() { AutoScroll = true; SetStyle(ControlStyles.ResizeRedraw, true); Root = new LayoutControlGroup { Name = "Root", GroupBordersVisible = false, TextVisible = false }; }
        public LayoutControlGroup Root { get => root; set { if (root != null) root.ownerControl = null; root = value; if (root != null) root.ownerControl = this; RequestArrange(); } }
        public OptionsView OptionsView { get; } = new OptionsView();
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        public void BeginInit() { initCount++; }
        public void EndInit() { if (initCount > 0) initCount--; RequestArrange(); }
        public void BeginUpdate() => BeginInit();
        public void EndUpdate() => EndInit();
        /// <summary>
        /// BestFit only reruns the arrangement from the kept design bounds and sizes no item to its
        /// content, unlike DevExpress.
        /// </summary>
        public void BestFit() => RequestArrange();
        internal void RequestArrange() { if (initCount == 0 && !arranging) PerformLayout(); }
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); if (initCount == 0) Arrange(); }

        void Arrange()
        {
            if (root == null || arranging) return;
            arranging = true;
            try
            {
                var client = DisplayRectangle.Size;
                int dx = root.Size.Width > 0 ? Math.Max(0, client.Width - root.Size.Width) : 0;
                int dy = root.Size.Height > 0 ? Math.Max(0, client.Height - root.Size.Height) : 0;
                frames.Clear();
                Walk(root, root.Location, true, true, true, dx, dy, true);
                Invalidate();
            }
            finally { arranging = false; }
        }

        void Walk(LayoutControlGroup g, Point abs, bool isRoot, bool right, bool bottom, int dx, int dy, bool visible)
        {
            var off = g.ContentOffset(isRoot);
            var origin = new Point(abs.X + off.X, abs.Y + off.Y);
            int contentW = g.Size.Width - off.X * 2, contentH = g.Size.Height - off.Y - (g.GroupBordersVisible ? 10 : off.Y);
            if (!isRoot && g.GroupBordersVisible && visible && !g.IsHidden)
                frames.Add(new KeyValuePair<Rectangle, LayoutControlGroup>(new Rectangle(abs, new Size(g.Size.Width + (right ? dx : 0), g.Size.Height + (bottom ? dy : 0))), g));
            foreach (BaseLayoutItem item in g.Items)
            {
                bool r = right && item.Location.X + item.Size.Width >= contentW - 2;
                bool b = bottom && item.Location.Y + item.Size.Height >= contentH - 2;
                bool v = visible && !item.IsHidden;
                var itemAbs = new Point(origin.X + item.Location.X, origin.Y + item.Location.Y);
                if (item is LayoutControlGroup sg) Walk(sg, itemAbs, false, r, b, dx, dy, v);
                else if (item is LayoutControlItem li && li.Control != null) Place(li, r ? dx : 0, b ? dy : 0, v, g);
                else if (item is SimpleLabelItem sl) Caption(sl, new Rectangle(itemAbs + (Size)AutoScrollPosition, item.Size), v);
            }
        }

        void Place(LayoutControlItem item, int dx, int dy, bool visible, LayoutControlGroup g)
        {
            var c = item.Control;
            if (c.Parent != this && c.Parent != null && !(c.Parent is LayoutControl)) return;
            // Design bounds are kept unscrolled; the control goes where the panel's scroll puts them, as the frames are drawn.
            if (!designBounds.TryGetValue(c, out var rect)) { rect = c.Bounds; rect.Offset(-AutoScrollPosition.X, -AutoScrollPosition.Y); designBounds[c] = rect; }
            bool fixedSize = c is Button || c is CheckEdit || c is SimpleButton || c is LabelControl;
            var bounds = rect;
            if (dx > 0) { if (fixedSize) bounds.X += dx; else bounds.Width += dx; }
            if (dy > 0 && rect.Height > 30 && !fixedSize) bounds.Height += dy;
            bounds.Offset(AutoScrollPosition);
            if (c.Bounds != bounds) c.Bounds = bounds;
            if (!visible) { if (c.Visible) { c.Visible = false; hidden.Add(c); } }
            else if (hidden.Remove(c)) c.Visible = true;
            bool show = visible && item.TextVisible && !string.IsNullOrEmpty(item.Text) && item.TextSize.Width > 0;
            if (!show) { if (captions.TryGetValue(item, out var old)) old.Visible = false; return; }
            int dist = item.TextToControlDistance >= 0 ? item.TextToControlDistance : g.ItemTextDistance();
            Rectangle lr = item.TextLocation == Locations.Top
                ? new Rectangle(bounds.Left, bounds.Top - item.TextSize.Height - dist, bounds.Width, item.TextSize.Height)
                : new Rectangle(bounds.Left - dist - item.TextSize.Width, bounds.Top, item.TextSize.Width, Math.Max(item.TextSize.Height, Math.Min(bounds.Height, 22)));
            Caption(item, lr, true);
        }

        void Caption(BaseLayoutItem item, Rectangle r, bool visible)
        {
            if (!captions.TryGetValue(item, out var l))
            {
                l = new Label { AutoSize = false, BackColor = Color.Transparent, TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true };
                captions[item] = l; Controls.Add(l);
            }
            l.Text = item.Text; l.Bounds = r; l.Visible = visible && !string.IsNullOrEmpty(item.Text);
            var a = item.AppearanceItemCaption;
            l.Font = a.GetFont(Font); l.ForeColor = a.ForeColor.IsEmpty ? ForeColor : a.ForeColor;
            if (a.TextOptions.HAlignment != HorzAlignment.Default) l.TextAlign = a.TextOptions.ToContentAlignment();
            if (!string.IsNullOrEmpty(item.OptionsToolTip.ToolTip)) ToolTipHelper.Set(l, item.OptionsToolTip.ToolTipTitle, item.OptionsToolTip.ToolTip);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var f in frames)
            {
                var r = f.Key; r.Offset(AutoScrollPosition); r.Width -= 1; r.Height -= 1;
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
                if (!f.Value.TextVisible) continue;
                var cap = new Rectangle(r.X + 1, r.Y + 1, r.Width - 1, 20);
                var a = f.Value.AppearanceGroup;
                using (var b = new SolidBrush(a.BackColor.IsEmpty ? SystemColors.ControlLight : a.BackColor)) e.Graphics.FillRectangle(b, cap);
                TextRenderer.DrawText(e.Graphics, f.Value.Text, a.GetFont(Font), new Rectangle(cap.X + 4, cap.Y, cap.Width - 8, cap.Height), a.ForeColor.IsEmpty ? ForeColor : a.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            }
        }
    }
}
