// Stand-in for DevExpress (not served by any registry): DevExpress.XtraEditors containers, labels, buttons, forms, lists and
// message/input boxes, over the matching System.Windows.Forms controls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    public enum LabelAutoSizeMode { Default, None, Horizontal, Vertical }
    public enum LineLocation { Default, Left, Center, Right, Top, Bottom }
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum ImageAlignToText { None, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight }
    public enum SplitCollapsePanel { None, Panel1, Panel2 }
    public enum FormatCondition { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }

    internal static class Tips
    {
        /// <summary>
        /// A SuperToolTip is reduced to the text its ToString gives and shown as a plain tooltip.
        /// DevExpress shows a rich tooltip with its own title and body items.
        /// </summary>
        public static void Apply(Control c, SuperToolTip super, string title, string text) => ToolTipHelper.Set(c, title, super != null ? super.ToString() : text);
    }

    public class LabelControl : Label
    {
        string rawText = ""; LabelAutoSizeMode autoSizeMode; SuperToolTip superTip; string toolTip = "";
        public LabelControl() { AutoSize = true; Appearance.Changed += (s, e) => ApplyAppearance(); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LabelAutoSizeMode AutoSizeMode { get => autoSizeMode; set { autoSizeMode = value; AutoSize = value == LabelAutoSizeMode.Default || value == LabelAutoSizeMode.Horizontal; } }
        /// <summary>
        /// Stored only; no border is drawn, unlike DevExpress's LabelControl, which draws the
        /// chosen border.
        /// </summary>
        public new BorderStyles BorderStyle { get; set; }
        public bool AllowHtmlString { get; set; }
        public bool LineVisible { get; set; }
        public LineLocation LineLocation { get; set; }
        public DashStyle LineStyle { get; set; }
        /// <summary>
        /// Stored only: nothing reads it, so unlike DevExpress no shared appearance from a style
        /// controller reaches the label.
        /// </summary>
        public IStyleController StyleController { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public ToolTipIconType ToolTipIconType { get; set; }
        public string ToolTipTitle { get; set; } = "";
        public string ToolTip { get => toolTip; set { toolTip = value ?? ""; Tips.Apply(this, superTip, ToolTipTitle, toolTip); } }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; Tips.Apply(this, superTip, ToolTipTitle, toolTip); } }
        public event HyperlinkClickEventHandler HyperlinkClick;
        /// <summary>With AllowHtmlString the tags are not shown (a br breaks the line); an href link is raised through HyperlinkClick.</summary>
        public override string Text { get => base.Text; set { rawText = value ?? ""; base.Text = AllowHtmlString ? Regex.Replace(Regex.Replace(rawText, "<br\\s*/?>", "\n", RegexOptions.IgnoreCase), "<[^>]*>", "") : rawText;
                // Vertical: the width stays and the height takes the text's lines.
                if (autoSizeMode == LabelAutoSizeMode.Vertical) Height = TextRenderer.MeasureText(base.Text, Font, new Size(Width, int.MaxValue), TextFormatFlags.WordBreak).Height + Padding.Vertical; } }
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            var m = Regex.Match(rawText, "<href\\s*=\\s*\"?([^\">]*)\"?>([^<]*)", RegexOptions.IgnoreCase);
            if (m.Success) HyperlinkClick?.Invoke(this, new HyperlinkClickEventArgs { Link = m.Groups[1].Value, Text = m.Groups[2].Value });
        }
        void ApplyAppearance()
        {
            Appearance.ApplyTo(this);
            if (Appearance.Options.UseTextOptions || Appearance.TextOptions.HAlignment != HorzAlignment.Default || Appearance.TextOptions.VAlignment != VertAlignment.Default)
                TextAlign = Appearance.TextOptions.ToContentAlignment();
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!LineVisible) return;
            using (var pen = new Pen(SystemColors.ControlDark) { DashStyle = LineStyle })
            {
                int y = LineLocation == LineLocation.Top ? 0 : LineLocation == LineLocation.Bottom ? Height - 1 : Height / 2;
                e.Graphics.DrawLine(pen, 0, y, Width, y);
            }
        }
    }

    public class BaseButton : Button
    {
        public virtual void PerformClick(object sender) => PerformClick();
    }

    public class SimpleButton : BaseButton
    {
        object imageList; int imageIndex = -1; SuperToolTip superTip; string toolTip = "", toolTipTitle = "";
        public class ButtonImageOptions
        {
            readonly SimpleButton owner; Image image; object list; int index = -1; ImageLocation location; ImageAlignToText align;
            internal ButtonImageOptions(SimpleButton owner) { this.owner = owner; }
            public Image Image { get => image; set { image = value; owner.Image = value; } }
            public object ImageList { get => list; set { list = value; owner.ImageList = value; } }
            public int ImageIndex { get => index; set { index = value; owner.ImageIndex = value; } }
            public ImageLocation Location { get => location; set { location = value; owner.ImageLocation = value; } }
            /// <summary>
            /// Only the Top values put the image above the text, and None overlays it. Every
            /// Bottom, Left and Right value becomes ImageBeforeText, so the image sits left of the
            /// text, whereas DevExpress puts it below or to the right for the Bottom and Right
            /// values.
            /// </summary>
            public ImageAlignToText ImageToTextAlignment { get => align; set { align = value; owner.TextImageRelation = value >= ImageAlignToText.TopLeft && value <= ImageAlignToText.TopRight ? TextImageRelation.ImageAboveText : value == ImageAlignToText.None ? TextImageRelation.Overlay : TextImageRelation.ImageBeforeText; } }
        }
        public SimpleButton() { ImageOptions = new ButtonImageOptions(this); Appearance.Changed += (s, e) => { Appearance.ApplyTo(this); if (Appearance.Image != null) Image = Appearance.Image; }; UseVisualStyleBackColor = true; }
        public ButtonImageOptions ImageOptions { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public IStyleController StyleController { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        /// <summary>
        /// Stored only; the border of the button does not change, unlike DevExpress, which draws
        /// the chosen style.
        /// </summary>
        public BorderStyles ButtonStyle { get; set; }
        public bool AllowFocus { get => TabStop; set => TabStop = value; }
        public new object ImageList { get => imageList; set { imageList = value; UpdateImage(); } }
        public new int ImageIndex { get => imageIndex; set { imageIndex = value; UpdateImage(); } }
        void UpdateImage() { var i = ImageCollection.GetImageListImage(imageList, imageIndex); if (i != null) Image = i; }
        /// <summary>
        /// Stored only, including when set through ImageOptions.Location; the image's placement on
        /// the button does not follow it as it does in DevExpress.
        /// </summary>
        public ImageLocation ImageLocation { get; set; }
        public string ToolTip { get => toolTip; set { toolTip = value ?? ""; Tips.Apply(this, superTip, toolTipTitle, toolTip); } }
        public string ToolTipTitle { get => toolTipTitle; set { toolTipTitle = value ?? ""; Tips.Apply(this, superTip, toolTipTitle, toolTip); } }
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; Tips.Apply(this, superTip, toolTipTitle, toolTip); } }
        public ToolTipIconType ToolTipIconType { get; set; }
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        BorderStyles borderStyle;
        public PanelControl() { base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public new BorderStyles BorderStyle { get => borderStyle; set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : value == BorderStyles.Style3D ? System.Windows.Forms.BorderStyle.Fixed3D : System.Windows.Forms.BorderStyle.FixedSingle; } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>Panel with a caption bar (DevExpress derives it from PanelControl).</summary>
    public class GroupControl : PanelControl
    {
        bool showCaption = true;
        public GroupControl() { base.BorderStyle = BorderStyles.NoBorder; Padding = new Padding(2, 22, 2, 2); SetStyle(ControlStyles.ResizeRedraw, true); AppearanceCaption.Changed += (s, e) => Invalidate(); }
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public bool ShowCaption { get => showCaption; set { showCaption = value; Padding = new Padding(2, value ? 22 : 2, 2, 2); Invalidate(); } }
        public override string Text { get => base.Text; set { base.Text = value; Invalidate(); } }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var r = ClientRectangle; r.Width -= 1; r.Height -= 1;
            e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
            if (!showCaption) return;
            var cap = new Rectangle(0, 0, Width, 20);
            using (var b = new SolidBrush(AppearanceCaption.BackColor.IsEmpty ? SystemColors.ControlLight : AppearanceCaption.BackColor)) e.Graphics.FillRectangle(b, cap);
            TextRenderer.DrawText(e.Graphics, Text, AppearanceCaption.GetFont(Font), new Rectangle(4, 0, Width - 8, 20), AppearanceCaption.ForeColor.IsEmpty ? ForeColor : AppearanceCaption.ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }

    /// <summary>Panel shown as the drop-down of a PopupContainerEdit.</summary>
    public class PopupContainerControl : PanelControl
    {
        public PopupContainerEdit OwnerEdit { get; set; }
        public PopupContainerControl() { BorderStyle = BorderStyles.NoBorder; }
    }

    public class FormIconOptions
    {
        readonly Form owner; Icon icon; bool showIcon = true;
        internal FormIconOptions(Form owner) { this.owner = owner; }
        public Icon Icon { get => icon; set { icon = value; if (value != null) owner.Icon = value; } }
        public bool ShowIcon { get => showIcon; set { showIcon = value; owner.ShowIcon = value; } }
        public Image Image { get; set; }
        public Image LargeImage { get; set; }
    }

    public class XtraForm : Form
    {
        public XtraForm() { IconOptions = new FormIconOptions(this); Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public FormIconOptions IconOptions { get; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    public class XtraUserControl : UserControl
    {
        public XtraUserControl() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }

    /// <summary>Two panels and a splitter; Horizontal (the default) puts them side by side.</summary>
    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        bool horizontal = true, collapsed; SplitCollapsePanel collapsePanel; int position = -1;
        public SplitContainerControl() { Appearance.Changed += (s, e) => Appearance.ApplyTo(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public bool Horizontal { get => horizontal; set { horizontal = value; Orientation = value ? Orientation.Vertical : Orientation.Horizontal; ApplyPosition(); } }
        public SplitCollapsePanel CollapsePanel { get => collapsePanel; set { collapsePanel = value; ApplyCollapse(); } }
        public bool Collapsed { get => collapsed; set { collapsed = value; ApplyCollapse(); } }
        public bool IsPanelCollapsed => collapsed && collapsePanel != SplitCollapsePanel.None;
        public int SplitterPosition { get => SplitterDistance; set { position = value; ApplyPosition(); } }
        void ApplyCollapse()
        {
            Panel1Collapsed = collapsed && collapsePanel == SplitCollapsePanel.Panel1;
            Panel2Collapsed = collapsed && collapsePanel == SplitCollapsePanel.Panel2;
        }
        void ApplyPosition()
        {
            if (position < 0) return;
            int extent = Orientation == Orientation.Vertical ? Width : Height;
            if (position > Panel1MinSize && position < extent - Panel2MinSize - SplitterWidth) try { SplitterDistance = position; } catch (Exception) { }
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); ApplyPosition(); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { ApplyPosition(); ApplyCollapse(); }
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public IStyleController StyleController { get; set; }
        public object GetItemValue(int index) => index < 0 || index >= Items.Count ? null : string.IsNullOrEmpty(ValueMember) ? Items[index] : FilterItemOnProperty(Items[index], ValueMember);
        /// <summary>An unbound list's value is its selected item, as DevExpress's is (.NET's gives none).</summary>
        public new object SelectedValue { get => DataSource == null ? GetItemValue(SelectedIndex) : base.SelectedValue; set { if (DataSource == null) SelectedItem = value; else base.SelectedValue = value; } }
        /// <summary>A bound list selects its first item, as DevExpress's list (and .NET's, which Mono's doesn't follow) does.</summary>
        protected override void OnDataSourceChanged(EventArgs e) { base.OnDataSourceChanged(e); SelectFirst(); }
        protected override void OnDisplayMemberChanged(EventArgs e) { base.OnDisplayMemberChanged(e); SelectFirst(); }
        protected override void OnValueMemberChanged(EventArgs e) { base.OnValueMemberChanged(e); SelectFirst(); }
        void SelectFirst() { if (Items.Count > 0 && SelectedIndex < 0) SelectedIndex = 0; }
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>Checked list; ItemCheck carries DevExpress's ItemCheckEventArgs (Index, State) after the state changed.</summary>
    public class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        public CheckedListBoxControl() { CheckOnClick = true; base.ItemCheck += (s, e) => BeginInvokeCheck(e.Index, e.NewValue); }
        void BeginInvokeCheck(int index, CheckState state)
        {
            if (IsHandleCreated) BeginInvoke((Action)(() => ItemCheck?.Invoke(this, new Controls.ItemCheckEventArgs(index, state))));
            else ItemCheck?.Invoke(this, new Controls.ItemCheckEventArgs(index, state));
        }
        public new event Controls.ItemCheckEventHandler ItemCheck;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public IStyleController StyleController { get; set; }
        public object GetItemValue(int index)
        {
            if (index < 0 || index >= Items.Count) return null;
            var item = Items[index];
            return item is CheckedListBoxItem c ? c.Value : string.IsNullOrEmpty(ValueMember) ? item : FilterItemOnProperty(item, ValueMember);
        }
        public string GetDisplayItemValue(int index) => index < 0 || index >= Items.Count ? "" : GetItemText(Items[index]);
        /// <summary>The checked items as DevExpress gives them: each a CheckedListBoxItem, a plain value wrapped in one.</summary>
        public new List<CheckedListBoxItem> CheckedItems { get { var r = new List<CheckedListBoxItem>(); foreach (var i in base.CheckedItems) r.Add(i as CheckedListBoxItem ?? new CheckedListBoxItem(i)); return r; } }
        public void CheckAll() { for (int i = 0; i < Items.Count; i++) SetItemChecked(i, true); }
        public void UnCheckAll() { for (int i = 0; i < Items.Count; i++) SetItemChecked(i, false); }
        public void BeginInit() { }
        public void EndInit()
        {
            for (int i = 0; i < Items.Count; i++) if (Items[i] is CheckedListBoxItem c && c.CheckState != CheckState.Unchecked) SetItemCheckState(i, c.CheckState);
        }
    }

    public class XtraMessageBoxArgs
    {
        public XtraMessageBoxArgs() { }
        public XtraMessageBoxArgs(IWin32Window owner, string text, string caption, DialogResult[] buttons, Icon icon, int defaultButtonIndex)
        { Owner = owner; Text = text; Caption = caption; Buttons = buttons; Icon = icon; DefaultButtonIndex = defaultButtonIndex; }
        public IWin32Window Owner { get; set; }
        public string Text { get; set; } = "";
        public string Caption { get; set; } = "";
        public DialogResult[] Buttons { get; set; } = { DialogResult.OK };
        public Icon Icon { get; set; }
        public int DefaultButtonIndex { get; set; }
        public DefaultBoolean AllowHtmlText { get; set; }
        public event EventHandler<XtraMessageShowingArgs> Showing;
        internal void RaiseShowing(XtraMessageShowingArgs e) => Showing?.Invoke(this, e);
    }

    public class XtraMessageShowingArgs : EventArgs
    {
        internal XtraMessageShowingArgs(Form form, Dictionary<DialogResult, SimpleButton> buttons) { Form = form; Buttons = buttons; }
        public Form Form { get; }
        public Dictionary<DialogResult, SimpleButton> Buttons { get; }
    }

    /// <summary>Message dialog: a small form with the text, an optional editor and one button per DialogResult.</summary>
    internal sealed class XtraMessageForm : XtraForm
    {
        /// <summary>
        /// Button captions are fixed strings here, whereas DevExpress takes them from its
        /// localizer, so they follow the current culture.
        /// </summary>
        static readonly Dictionary<DialogResult, string> names = new Dictionary<DialogResult, string>
        { { DialogResult.OK, "Aceptar" }, { DialogResult.Cancel, "Cancelar" }, { DialogResult.Yes, "Sí" }, { DialogResult.No, "No" }, { DialogResult.Abort, "Anular" }, { DialogResult.Retry, "Reintentar" }, { DialogResult.Ignore, "Omitir" } };
        public readonly Dictionary<DialogResult, SimpleButton> Buttons = new Dictionary<DialogResult, SimpleButton>();
        public XtraMessageForm(string caption, string text, DialogResult[] results, int defaultIndex, Control editor)
        {
            Text = caption ?? ""; FormBorderStyle = FormBorderStyle.FixedDialog; MaximizeBox = MinimizeBox = false; ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent; AutoScaleMode = AutoScaleMode.Font;
            // Tags are removed, not rendered, and AllowHtmlText is never read, whereas DevExpress
            // formats the HTML when it is allowed.
            var label = new Label { Text = Regex.Replace(text ?? "", "<[^>]*>", ""), AutoSize = true, MaximumSize = new Size(420, 0), Location = new Point(12, 12) };
            Controls.Add(label);
            int y = 12 + label.PreferredHeight + 10;
            if (editor != null) { editor.Location = new Point(12, y); editor.Width = 300; Controls.Add(editor); y += editor.Height + 10; }
            int x = Math.Max(label.PreferredWidth + 24, 324);
            ClientSize = new Size(x, y + 36);
            for (int i = results.Length - 1; i >= 0; i--)
            {
                var b = new SimpleButton { Text = names.TryGetValue(results[i], out var n) ? n : results[i].ToString(), DialogResult = results[i], Size = new Size(80, 24) };
                x -= 88; b.Location = new Point(x, y); Controls.Add(b); Buttons[results[i]] = b;
                if (i == defaultIndex) AcceptButton = b;
                if (results[i] == DialogResult.Cancel || results[i] == DialogResult.No && !Array.Exists(results, r => r == DialogResult.Cancel)) CancelButton = b;
            }
        }
    }

    public static class XtraMessageBox
    {
        /// <summary>
        /// These overloads hand over to the system MessageBox, so no XtraMessageForm is built and
        /// no Showing event can be raised. DevExpress's XtraMessageBox shows its own skinned form
        /// instead.
        /// </summary>
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(text, caption, buttons);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(text, caption, buttons, icon, defaultButton);
        public static DialogResult Show(IWin32Window owner, string text) => MessageBox.Show(owner, text);
        public static DialogResult Show(IWin32Window owner, string text, string caption) => MessageBox.Show(owner, text, caption);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(owner, text, caption, buttons);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(owner, text, caption, buttons, icon);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(owner, text, caption, buttons, icon, defaultButton);
        public static DialogResult Show(XtraMessageBoxArgs args)
        {
            using (var f = new XtraMessageForm(args.Caption, args.Text, args.Buttons ?? new[] { DialogResult.OK }, args.DefaultButtonIndex, null))
            {
                // The icon only becomes the window's icon here, while DevExpress shows the message
                // box icon beside the text.
                if (args.Icon != null) f.Icon = args.Icon;
                args.RaiseShowing(new XtraMessageShowingArgs(f, f.Buttons));
                return f.ShowDialog(args.Owner);
            }
        }
    }

    public class XtraInputBoxArgs : XtraMessageBoxArgs
    {
        public XtraInputBoxArgs() { Buttons = new[] { DialogResult.OK, DialogResult.Cancel }; }
        public string Prompt { get; set; } = "";
        public object DefaultResponse { get; set; }
        public BaseEdit Editor { get; set; }
    }

    /// <summary>Input dialog: returns the editor's EditValue after OK, Nothing after Cancel.</summary>
    public static class XtraInputBox
    {
        public static string Show(string prompt, string title, string defaultResponse)
        {
            var r = Show(new XtraInputBoxArgs { Prompt = prompt, Caption = title, DefaultResponse = defaultResponse });
            return r == null ? "" : Convert.ToString(r);
        }
        public static object Show(XtraInputBoxArgs args)
        {
            var editor = args.Editor ?? new TextEdit();
            editor.EditValue = args.DefaultResponse;
            using (var f = new XtraMessageForm(args.Caption, args.Prompt, args.Buttons ?? new[] { DialogResult.OK, DialogResult.Cancel }, args.DefaultButtonIndex, editor))
            {
                args.RaiseShowing(new XtraMessageShowingArgs(f, f.Buttons));
                var result = f.ShowDialog(args.Owner);
                f.Controls.Remove(editor);
                return result == DialogResult.OK ? editor.EditValue : null;
            }
        }
    }

    public abstract class FormatConditionRuleBase { }

    /// <summary>Rule of a grid format rule: a condition or expression and the appearance it applies.</summary>
    public class FormatConditionRuleValue : FormatConditionRuleBase
    {
        public FormatCondition Condition { get; set; }
        public string Expression { get; set; } = "";
        public string PredefinedName { get; set; } = "";
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
}
