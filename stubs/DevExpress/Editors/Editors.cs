// Stand-in for DevExpress (not served by any registry): the DevExpress.XtraEditors editors, each a control hosting a WinForms
// TextBox, ComboBox, DateTimePicker, NumericUpDown or CheckBox, with EditValue, Properties and DevExpress's inheritance chain.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>What an editor's StyleController holds (a LayoutControl or a StyleController component).</summary>
    public interface IStyleController { }

    public class StyleController : Component, IStyleController, ISupportInitialize
    {
        public StyleController() { }
        public StyleController(IContainer container) { container?.Add(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class BaseControl : Control
    {
        SuperToolTip superTip; string toolTip = "", toolTipTitle = "";
        public SuperToolTip SuperTip { get => superTip; set { superTip = value; UpdateToolTip(); } }
        public string ToolTip { get => toolTip; set { toolTip = value ?? ""; UpdateToolTip(); } }
        public string ToolTipTitle { get => toolTipTitle; set { toolTipTitle = value ?? ""; UpdateToolTip(); } }
        /// <summary>
        /// ToolTipIconType is only stored here: UpdateToolTip never reads it, so the tooltip shows
        /// no icon, whereas DevExpress shows the chosen icon in the editor's tooltip.
        /// </summary>
        public ToolTipIconType ToolTipIconType { get; set; }
        /// <summary>
        /// The style controller is only stored here: ApplyProperties never reads it, so its
        /// appearance and look-and-feel never reach the editor, unlike DevExpress, where an editor
        /// that has a StyleController takes its appearance from it.
        /// </summary>
        public IStyleController StyleController { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        protected virtual void UpdateToolTip()
        {
            var text = superTip != null ? superTip.ToString() : toolTip;
            ToolTipHelper.Set(this, toolTipTitle, text);
            foreach (Control c in Controls) ToolTipHelper.Set(c, toolTipTitle, text);
        }
    }

    /// <summary>Editor base: EditValue, Properties (a repository item) and the events of the hosted WinForms control.</summary>
    public class BaseEdit : BaseControl
    {
        RepositoryItem properties;
        protected object editValue;
        protected int lockUpdate;
        protected internal readonly Control Inner;

        public BaseEdit()
        {
            properties = CreateRepositoryItem();
            HookProperties();
            SetStyle(ControlStyles.Selectable, false);
            Inner = CreateInner();
            if (Inner != null)
            {
                Inner.Dock = DockStyle.Fill;
                Controls.Add(Inner);
                Inner.KeyDown += (s, e) => OnKeyDown(e);
                Inner.KeyUp += (s, e) => OnKeyUp(e);
                Inner.KeyPress += (s, e) => OnKeyPress(e);
                Inner.Click += (s, e) => { OnClick(e); properties.RaiseClick(this); };
                Inner.DoubleClick += (s, e) => OnDoubleClick(e);
                Inner.MouseDown += (s, e) => OnMouseDown(e);
                Inner.MouseUp += (s, e) => OnMouseUp(e);
                Inner.MouseEnter += (s, e) => OnMouseEnter(e);
                Inner.MouseLeave += (s, e) => OnMouseLeave(e);
                Inner.TextChanged += (s, e) => OnTextChanged(e);
            }
        }
        protected override Size DefaultSize => new Size(100, 20);
        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();
        protected virtual Control CreateInner() => null;
        public RepositoryItem Properties => properties;
        void HookProperties() { properties.OwnerEdit = this; properties.PropertiesChanged += OnPropertiesChanged; }
        void OnPropertiesChanged(object sender, EventArgs e) => ApplyProperties();
        /// <summary>Shows the settings of a repository item (in-place editors of grids and bars share the item).</summary>
        public void SetProperties(RepositoryItem item)
        {
            if (item == null || item == properties) return;
            properties.PropertiesChanged -= OnPropertiesChanged;
            properties = item; HookProperties(); ApplyProperties();
        }
        /// <summary>
        /// The menu manager is only stored here and no context menu is built from it; in DevExpress
        /// it sets how the editor's context menus look.
        /// </summary>
        public DevExpress.Utils.Menu.IDXMenuManager MenuManager { get; set; }
        public bool ReadOnly { get => properties.ReadOnly; set => properties.ReadOnly = value; }

        public event EventHandler EditValueChanged;

        public virtual object EditValue { get => editValue; set => SetEditValue(value, true); }
        protected void SetEditValue(object value, bool updateInner)
        {
            if (Equals(editValue, value)) { if (updateInner) UpdateInner(); return; }
            editValue = value;
            if (updateInner) UpdateInner();
            OnEditValueChanged();
        }
        void UpdateInner() { lockUpdate++; try { UpdateInnerFromValue(); } finally { lockUpdate--; } }
        protected virtual void UpdateInnerFromValue() { }
        /// <summary>The hosted control changed through the user (or through Text): the new value becomes EditValue.</summary>
        protected void InnerChanged(object value) { if (lockUpdate == 0) SetEditValue(value, false); }
        protected virtual void OnEditValueChanged() { EditValueChanged?.Invoke(this, EventArgs.Empty); properties.RaiseEditValueChanged(this); }

        public override string Text { get => Inner != null ? Inner.Text : base.Text; set { if (Inner != null) Inner.Text = value; else base.Text = value; } }
        public virtual string DisplayText => properties.GetDisplayText(editValue);
        public override Color BackColor { get => base.BackColor; set { base.BackColor = value; if (Inner != null) Inner.BackColor = value; } }

        protected virtual void ApplyProperties()
        {
            if (Inner == null) return;
            var a = properties.Appearance;
            if (a.Options.UseBackColor && !a.BackColor.IsEmpty) Inner.BackColor = a.BackColor;
            if (a.Options.UseForeColor && !a.ForeColor.IsEmpty) Inner.ForeColor = a.ForeColor;
            // Mono shrinks a docked multiline box whose font is set until its parent lays it out again.
            if (a.Font != null || a.FontStyleDelta != FontStyle.Regular) { Inner.Font = a.GetFont(Font); PerformLayout(); }
            if (!properties.Enabled) Enabled = false;
        }
        protected override void OnCreateControl() { base.OnCreateControl(); ApplyProperties(); UpdateInner(); }
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); if (Inner != null && Inner.CanFocus) Inner.Focus(); }
        /// <summary>An editor entered is scrolled into view in its nearest auto-scrolling parent, as on .NET (Mono scrolls only the focus's own container).</summary>
        protected override void OnEnter(EventArgs e)
        {
            base.OnEnter(e);
            Control c = this;
            for (var p = Parent; p != null; c = p, p = p.Parent) if (p is ScrollableControl s && s.AutoScroll) { s.ScrollControlIntoView(c); break; }
        }
        /// <summary>Focus goes to the hosted control (the editor itself is not a tab stop, so Tab and Shift+Tab pass through it).</summary>
        public new bool Focus() => Inner != null && Inner.CanFocus ? Inner.Focus() : base.Focus();
        public virtual void SelectAll() { if (Inner is TextBoxBase t) t.SelectAll(); else if (Inner is ComboBox c) c.SelectAll(); }
        public virtual void RefreshEditValue() => UpdateInner();
        public static bool IsNull(object v) => v == null || v is DBNull;
    }

    public class TextEdit : BaseEdit
    {
        public TextEdit()
        {
            if (Box != null)
            {
                Box.TextChanged += (s, e) => InnerChanged(ParseText(Box.Text));
                Box.Leave += (s, e) => { if (!Properties.DisplayFormat.IsEmpty || Properties.Mask.UseMaskAsDisplayFormat) RefreshEditValue(); };
            }
            editValue = null;
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        protected override Control CreateInner() => new TextBox();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        TextBox Box => Inner as TextBox;
        protected virtual object ParseText(string text)
        {
            var m = Properties.Mask;
            if (m.MaskType == MaskType.Numeric && decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return d;
            if (m.MaskType == MaskType.Numeric && text.Trim() == "") return null;
            if ((m.MaskType == MaskType.DateTime || m.MaskType == MaskType.DateTimeAdvancingCaret) && DateTime.TryParse(text, out var dt)) return dt;
            return text;
        }
        protected override void UpdateInnerFromValue()
        {
            if (Box == null) return;
            var text = IsNull(editValue) ? "" : Box.Focused ? Convert.ToString(editValue) : Properties.GetDisplayText(editValue);
            if (Box.Text != text) Box.Text = text;
        }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Box == null) return;
            var p = Properties;
            Box.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            Box.PasswordChar = p.PasswordChar;
            Box.UseSystemPasswordChar = p.UseSystemPasswordChar;
            Box.ReadOnly = p.ReadOnly || p.TextEditStyle == TextEditStyles.DisableTextEditor;
            Box.Visible = p.TextEditStyle != TextEditStyles.HideTextEditor;
            var h = p.Appearance.TextOptions.HAlignment;
            Box.TextAlign = h == HorzAlignment.Far ? HorizontalAlignment.Right : h == HorzAlignment.Center ? HorizontalAlignment.Center : HorizontalAlignment.Left;
        }
    }

    public class ButtonEdit : TextEdit
    {
        readonly List<Button> buttons = new List<Button>();
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        protected virtual bool ShowsButtons => Inner is TextBox;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (!ShowsButtons) return;
            foreach (var b in buttons) { Controls.Remove(b); b.Dispose(); }
            buttons.Clear();
            for (int i = Properties.Buttons.Count - 1; i >= 0; i--)
            {
                var eb = Properties.Buttons[i];
                if (!eb.Visible) continue;
                var b = new Button { Image = eb.Image, Width = eb.Width > 0 ? eb.Width : Math.Max(18, Height), Dock = DockStyle.Right,
                    Enabled = eb.Enabled, TabStop = false, Tag = eb, Margin = Padding.Empty, Padding = Padding.Empty };
                // Mono draws a button's text only where a whole line fits inside its border, which an editor's height doesn't leave: the caption is drawn on it.
                b.Paint += (s, e) => TextRenderer.DrawText(e.Graphics, eb.DisplayText, b.Font, b.ClientRectangle, b.Enabled ? b.ForeColor : SystemColors.GrayText,
                    TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                b.Click += (s, e) => { if (!Properties.ReadOnly || Properties.TextEditStyle != TextEditStyles.Standard) PerformClick((EditorButton)((Button)s).Tag); };
                buttons.Add(b); Controls.Add(b);
            }
            Inner.BringToFront();
        }
        public void PerformClick(EditorButton button) => OnClickButton(button);
        protected virtual void OnClickButton(EditorButton button)
        {
            ButtonClick?.Invoke(this, new ButtonPressedEventArgs(button));
            Properties.RaiseButtonClick(this, button);
        }
    }

    /// <summary>Editor with a drop-down: the hosted ComboBox/DateTimePicker drops down, or a ToolStripDropDown shows the popup control.</summary>
    public class PopupBaseEdit : ButtonEdit
    {
        ToolStripDropDown popup;
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBase();
        public new RepositoryItemPopupBase Properties => (RepositoryItemPopupBase)base.Properties;
        public event EventHandler Popup;
        public event EventHandler Closed;
        protected virtual Control GetPopupControl() => null;
        protected override void OnClickButton(EditorButton button)
        {
            if (button.Kind == ButtonPredefines.Combo || button.Kind == ButtonPredefines.DropDown) ShowPopup(); else base.OnClickButton(button);
        }
        public virtual void ShowPopup()
        {
            if (Properties.ReadOnly) return;
            var content = GetPopupControl();
            if (content == null) { if (Inner is ComboBox cb) cb.DroppedDown = true; return; }
            popup?.Close();
            popup = new ToolStripDropDown { AutoSize = true, Padding = Padding.Empty };
            if (content.Width < Width) content.Width = Width;
            var host = new ToolStripControlHost(content) { AutoSize = false, Size = content.Size, Margin = Padding.Empty, Padding = Padding.Empty };
            popup.Items.Add(host);
            popup.Closed += (s, e) => { popup.Items.Clear(); OnPopupClosed(); };
            Popup?.Invoke(this, EventArgs.Empty); Properties.RaisePopup(this);
            popup.Show(this, new Point(0, Height));
        }
        public virtual void ClosePopup() { if (popup != null && popup.Visible) popup.Close(); else if (Inner is ComboBox cb) cb.DroppedDown = false; }
        protected virtual void OnPopupClosed() { Closed?.Invoke(this, EventArgs.Empty); Properties.RaiseClosed(this); }
    }

    /// <summary>Common base of ComboBoxEdit and LookUpEdit: a hosted ComboBox listing ListItems; EditValue is the value of the chosen item.</summary>
    public class PopupBaseAutoSearchEdit : PopupBaseEdit
    {
        protected IList loadedItems = new ArrayList();
        public PopupBaseAutoSearchEdit()
        {
            Combo.SelectedIndexChanged += (s, e) => { if (Combo.SelectedIndex >= 0) InnerChanged(ItemValue(Combo.SelectedItem)); OnSelectedIndexChanged(); };
            Combo.TextChanged += (s, e) => { if (Combo.SelectedIndex < 0 && Combo.DropDownStyle != ComboBoxStyle.DropDownList) InnerChanged(Combo.Text == "" && IsNull(editValue) ? editValue : Combo.Text); };
            Combo.DropDown += (s, e) => OnDropDown();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBaseAutoSearchEdit();
        protected override Control CreateInner() => new ComboBox { IntegralHeight = false };
        protected override bool ShowsButtons => false;
        protected ComboBox Combo => (ComboBox)Inner;
        protected virtual object ItemValue(object item) => item;
        protected virtual void OnDropDown() { }
        protected virtual IList ListItems => loadedItems;
        public event EventHandler SelectedIndexChanged;
        protected virtual void OnSelectedIndexChanged() => SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        protected void LoadItems()
        {
            var items = ListItems;
            bool same = items.Count == loadedItems.Count;
            for (int i = 0; same && i < items.Count; i++) same = ReferenceEquals(items[i], loadedItems[i]);
            if (same && Combo.Items.Count == items.Count) return;
            lockUpdate++;
            try
            {
                Combo.BeginUpdate(); Combo.Items.Clear();
                foreach (var i in items) Combo.Items.Add(i ?? "");
                Combo.EndUpdate();
                loadedItems = new ArrayList(items);
                UpdateInnerFromValue();
            }
            finally { lockUpdate--; }
        }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var p = base.Properties;
            var style = p.TextEditStyle == TextEditStyles.Standard && !p.ReadOnly ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
            if (Combo.DropDownStyle != style) { lockUpdate++; Combo.DropDownStyle = style; lockUpdate--; }
            if (p.MaxLength > 0) Combo.MaxLength = p.MaxLength;
            Combo.Enabled = !p.ReadOnly;
            LoadItems();
        }
        /// <summary>The index of the item whose value is EditValue, or -1.</summary>
        protected int ValueIndex() { for (int i = 0; i < Combo.Items.Count; i++) if (RepositoryItemLookUpEditBase.ValuesEqual(ItemValue(Combo.Items[i]), editValue)) return i; return -1; }
        protected override void UpdateInnerFromValue()
        {
            int index = ValueIndex();
            if (Combo.SelectedIndex != index) Combo.SelectedIndex = index;
            if (index < 0 && Combo.DropDownStyle != ComboBoxStyle.DropDownList) Combo.Text = IsNull(editValue) ? "" : base.Properties.GetDisplayText(editValue);
        }
        public override string Text
        {
            get => Combo.SelectedIndex < 0 && Combo.DropDownStyle == ComboBoxStyle.DropDownList && !IsNull(editValue) ? base.Properties.GetDisplayText(editValue) : Combo.Text;
            set { if (Combo.DropDownStyle == ComboBoxStyle.DropDownList) { int i = Combo.FindStringExact(value); Combo.SelectedIndex = i; if (i < 0) InnerChanged(value); } else Combo.Text = value; }
        }
    }

    public class ComboBoxEdit : PopupBaseAutoSearchEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        protected override IList ListItems => Properties.Items;
        protected override void OnSelectedIndexChanged() { base.OnSelectedIndexChanged(); Properties.RaiseSelectedIndexChanged(this); }
        protected override void ApplyProperties() { base.ApplyProperties(); Combo.MaxDropDownItems = Math.Max(1, Properties.DropDownRows); }
        public int SelectedIndex
        {
            // Mono's combo forgets its item at any key pressed in its box (Return that takes an item from the list, too) and keeps the text: the item is the value's.
            get => Combo.SelectedIndex >= 0 ? Combo.SelectedIndex : ValueIndex();
            set { LoadItems(); Combo.SelectedIndex = value < -1 || value >= Combo.Items.Count ? -1 : value; if (value < 0) InnerChanged(null); }
        }
        public object SelectedItem
        {
            get => Combo.SelectedIndex >= 0 ? Combo.SelectedItem : (IsNull(editValue) ? null : editValue);
            set => EditValue = value;
        }
    }

    public class MRUEdit : ComboBoxEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMRUEdit();
        public new RepositoryItemMRUEdit Properties => (RepositoryItemMRUEdit)base.Properties;
    }

    /// <summary>Look-up editor: rows of Properties.DataSource listed by DisplayMember; EditValue is the ValueMember of the chosen row.</summary>
    public class LookUpEditBase : PopupBaseAutoSearchEdit
    {
        object loadedSource; string loadedDisplay;
        sealed class Row { public object Data; public string Text; public override string ToString() => Text; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEditBase();
        public new RepositoryItemLookUpEditBase Properties => (RepositoryItemLookUpEditBase)base.Properties;
        protected override IList ListItems
        {
            get
            {
                var p = Properties;
                if (ReferenceEquals(loadedSource, p.DataSource) && loadedDisplay == p.DisplayMember + "|" + p.ValueMember && loadedItems.Count == p.GetRows().Count) return loadedItems;
                loadedSource = p.DataSource; loadedDisplay = p.DisplayMember + "|" + p.ValueMember;
                var list = new ArrayList();
                foreach (var r in p.GetRows()) list.Add(new Row { Data = r, Text = Convert.ToString(RepositoryItemLookUpEditBase.GetMember(r, string.IsNullOrEmpty(p.DisplayMember) ? p.ValueMember : p.DisplayMember)) });
                return list;
            }
        }
        protected override object ItemValue(object item) => item is Row r ? RepositoryItemLookUpEditBase.GetMember(r.Data, Properties.ValueMember) : item;
        protected override void OnDropDown() => LoadItems();
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Combo.DropDownStyle != ComboBoxStyle.DropDownList) { lockUpdate++; Combo.DropDownStyle = ComboBoxStyle.DropDownList; UpdateInnerFromValue(); lockUpdate--; }
        }
        /// <summary>The data-source row of EditValue (DataRowView, object), or Nothing.</summary>
        public object GetSelectedDataRow() { LoadItems(); return Combo.SelectedItem is Row r ? r.Data : Properties.GetDataSourceRowByKeyValue(editValue); }
        public object GetColumnValue(string fieldName) => RepositoryItemLookUpEditBase.GetMember(GetSelectedDataRow(), fieldName);
        public object GetColumnValue(LookUpColumnInfo column) => GetColumnValue(column.FieldName);
        public int ItemIndex { get { LoadItems(); return Combo.SelectedIndex; } set { LoadItems(); Combo.SelectedIndex = value < -1 || value >= Combo.Items.Count ? -1 : value; if (value < 0) InnerChanged(null); } }
        public override string Text { get => Combo.SelectedIndex >= 0 ? Combo.Text : IsNull(editValue) ? "" : Properties.GetDisplayText(editValue); set => EditValue = Properties.GetKeyValueByDisplayText(value); }
    }

    public class LookUpEdit : LookUpEditBase
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)base.Properties;
    }

    public class DateEdit : PopupBaseEdit
    {
        public DateEdit()
        {
            Picker.ValueChanged += (s, e) => { if (lockUpdate == 0) { ApplyFormat(false); InnerChanged(HasTime ? Picker.Value : Picker.Value.Date); } };
            Picker.CloseUp += (s, e) => { if (IsNull(editValue)) { ApplyFormat(false); InnerChanged(HasTime ? Picker.Value : Picker.Value.Date); } };
            Picker.KeyDown += (s, e) => { if ((e.KeyCode == Keys.Delete || e.KeyCode == Keys.Back) && !Properties.ReadOnly) { typed = ""; EditValue = null; } };
            // A date is typed whole as in DevExpress's masked editor ("31/01/2099" or "31012099"; Mono's picker edits only a part clicked, and no
            // part of an empty date): the characters typed since the editor was entered become EditValue once they read as a date of its format.
            Picker.Enter += (s, e) => typed = "";
            Picker.KeyPress += (s, e) =>
            {
                if (Properties.ReadOnly || char.IsControl(e.KeyChar)) return;
                typed += e.KeyChar;
                var f = PickerFormat(Properties.DateFormat);
                if (DateTime.TryParseExact(typed, new[] { f, new string(Array.FindAll(f.ToCharArray(), char.IsLetter)) }, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d)) { typed = ""; EditValue = d; }
            };
            Picker.CalendarFont = calendarFont ?? (calendarFont = CalendarFontFor(Picker.CalendarFont));
        }
        string typed = "";
        static Font calendarFont;
        /// <summary>Mono's drop-down calendar draws a day only where its whole line fits the day's cell (the font's height): its font grows from the picker's until one does.</summary>
        static Font CalendarFontFor(Font font)
        {
            using (var b = new Bitmap(1, 1)) using (var g = Graphics.FromImage(b)) using (var whole = new StringFormat { FormatFlags = StringFormatFlags.LineLimit })
                for (var size = font.Size; size < 20; size += 0.25f)
                {
                    var f = new Font(font.FontFamily, size);
                    g.MeasureString("30", f, new SizeF(100, f.Height), whole, out _, out var lines);
                    if (lines > 0) return f;
                    f.Dispose();
                }
            return font;
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        protected override Control CreateInner() => new DateTimePicker { Format = DateTimePickerFormat.Custom };
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        DateTimePicker Picker => (DateTimePicker)Inner;
        internal static string PickerFormat(string f)
        {
            if (string.IsNullOrEmpty(f)) f = "d";
            if (f.StartsWith("{0:")) f = f.Substring(3).TrimEnd('}');
            var dtf = CultureInfo.CurrentCulture.DateTimeFormat;
            switch (f)
            {
                case "d": return dtf.ShortDatePattern;
                case "D": return dtf.LongDatePattern;
                case "t": return dtf.ShortTimePattern;
                case "T": return dtf.LongTimePattern;
                case "g": return dtf.ShortDatePattern + " " + dtf.ShortTimePattern;
                case "G": return dtf.ShortDatePattern + " " + dtf.LongTimePattern;
                case "f": return dtf.LongDatePattern + " " + dtf.ShortTimePattern;
                case "F": return dtf.FullDateTimePattern;
                default: return f;
            }
        }
        bool HasTime { get { var f = PickerFormat(Properties.DateFormat); return f.IndexOf('H') >= 0 || f.IndexOf('h') >= 0 || f.IndexOf('m') >= 0; } }
        void ApplyFormat(bool blank) { var f = blank ? " " : PickerFormat(Properties.DateFormat); if (Picker.CustomFormat != f) Picker.CustomFormat = f; }
        protected override bool ShowsButtons => false;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var min = Properties.MinValue; var max = Properties.MaxValue;
            Picker.MinDate = min > DateTimePicker.MinimumDateTime ? min : DateTimePicker.MinimumDateTime;
            Picker.MaxDate = max > min && max < DateTimePicker.MaximumDateTime ? max : DateTimePicker.MaximumDateTime;
            Picker.Enabled = !Properties.ReadOnly;
            UpdateInnerFromValue();
        }
        protected override void UpdateInnerFromValue()
        {
            DateTime? d = ToDate(editValue);
            ApplyFormat(d == null);
            if (d != null) { var v = d.Value < Picker.MinDate ? Picker.MinDate : d.Value > Picker.MaxDate ? Picker.MaxDate : d.Value; if (Picker.Value != v) Picker.Value = v; }
        }
        static DateTime? ToDate(object v) => v is DateTime d ? d : v != null && !(v is DBNull) && DateTime.TryParse(Convert.ToString(v), out var p) ? p : (DateTime?)null;
        public DateTime DateTime { get => ToDate(editValue) ?? DateTime.MinValue; set => EditValue = value; }
        public override string Text { get => ToDate(editValue) == null ? "" : Picker.Text; set => EditValue = ToDate(value); }
        /// <summary>
        /// This stub opens only the hosted DateTimePicker's own drop-down by focusing it and
        /// sending Alt+Down, and it does not call the base ShowPopup, so the Popup event is not
        /// raised here; DevExpress opens its own calendar popup and raises Popup.
        /// </summary>
        public override void ShowPopup() { Picker.Focus(); SendKeys.Send("%{DOWN}"); }
    }

    public class BaseSpinEdit : ButtonEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemBaseSpinEdit();
        protected override bool ShowsButtons => false;
    }

    public class SpinEdit : BaseSpinEdit
    {
        const decimal Limit = 999999999999999m;
        public SpinEdit()
        {
            editValue = 0m;
            Spin.ValueChanged += (s, e) => InnerChanged(Spin.Value);
            Spin.TextChanged += (s, e) => { if (lockUpdate == 0 && decimal.TryParse(Spin.Text, NumberStyles.Any, CultureInfo.CurrentCulture, out var d) && d >= Spin.Minimum && d <= Spin.Maximum) InnerChanged(d); };
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        /// <summary>The spin editor is a NumericUpDown: its text stays near, the control's default (the appearance's alignment is not applied).</summary>
        protected override Control CreateInner() => new NumericUpDown { Minimum = -Limit, Maximum = Limit, DecimalPlaces = 2 };
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        NumericUpDown Spin => (NumericUpDown)Inner;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var p = Properties;
            lockUpdate++;
            try
            {
                bool limited = p.MinValue != 0 || p.MaxValue != 0;
                Spin.Minimum = limited ? p.MinValue : -Limit;
                Spin.Maximum = limited && p.MaxValue >= p.MinValue ? p.MaxValue : Limit;
                Spin.DecimalPlaces = p.DecimalPlaces;
                Spin.Increment = p.Increment;
                var f = !string.IsNullOrEmpty(p.Mask.EditMask) ? p.Mask.EditMask : p.DisplayFormat.FormatString;
                Spin.ThousandsSeparator = f.Contains(",") || f.StartsWith("n", StringComparison.OrdinalIgnoreCase) || f.StartsWith("c", StringComparison.OrdinalIgnoreCase);
                Spin.ReadOnly = p.ReadOnly; Spin.InterceptArrowKeys = !p.ReadOnly; Spin.Increment = p.ReadOnly ? 0 : p.Increment;
                UpdateInnerFromValue();
            }
            finally { lockUpdate--; }
        }
        protected override void UpdateInnerFromValue()
        {
            decimal v = ToDecimal(editValue);
            v = Math.Max(Spin.Minimum, Math.Min(Spin.Maximum, v));
            if (Spin.Value != v) Spin.Value = v;
            if (IsNull(editValue)) Spin.Text = "";
        }
        static decimal ToDecimal(object v) { try { return IsNull(v) || v as string == "" ? 0m : Convert.ToDecimal(v); } catch (Exception) { return 0m; } }
        public decimal Value { get => ToDecimal(editValue); set => EditValue = value; }
        public override string Text { get => Spin.Text; set => EditValue = ToDecimal(value); }
    }

    public class TimeEdit : BaseSpinEdit
    {
        public TimeEdit()
        {
            editValue = DateTime.Today;
            Picker.ValueChanged += (s, e) => InnerChanged(Picker.Value);
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTimeEdit();
        protected override Control CreateInner() => new DateTimePicker { Format = DateTimePickerFormat.Custom, ShowUpDown = true };
        public new RepositoryItemTimeEdit Properties => (RepositoryItemTimeEdit)base.Properties;
        DateTimePicker Picker => (DateTimePicker)Inner;
        protected override void ApplyProperties() { base.ApplyProperties(); Picker.CustomFormat = DateEdit.PickerFormat(Properties.TimeFormat); Picker.Enabled = !Properties.ReadOnly; }
        protected override void UpdateInnerFromValue()
        {
            var d = editValue is DateTime t ? t : editValue is TimeSpan ts ? DateTime.Today.Add(ts) : DateTime.TryParse(Convert.ToString(editValue), out var p) ? p : DateTime.Today;
            if (d < DateTimePicker.MinimumDateTime) d = DateTimePicker.MinimumDateTime.Date.Add(d.TimeOfDay);
            Picker.Value = d;
        }
        public DateTime Time { get => editValue is DateTime t ? t : Picker.Value; set => EditValue = value; }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { var b = (TextBox)Inner; b.Multiline = true; b.AcceptsReturn = true; b.ScrollBars = ScrollBars.Vertical; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoEdit();
        protected override Size DefaultSize => new Size(100, 96);
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var b = (TextBox)Inner; b.ScrollBars = Properties.ScrollBars; b.WordWrap = Properties.WordWrap;
        }
    }

    public class BaseCheckEdit : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
    }

    public class CheckEdit : BaseCheckEdit
    {
        public CheckEdit()
        {
            editValue = false;
            Box.CheckStateChanged += (s, e) => OnBoxChanged();
            Box.CheckedChanged += (s, e) => OnBoxChanged();
        }
        protected override Control CreateInner() => new CheckBox { AutoSize = false, UseVisualStyleBackColor = true };
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        CheckBox Box => (CheckBox)Inner;
        CheckState shownState;
        void OnBoxChanged()
        {
            if (Box.CheckState == shownState) return;
            shownState = Box.CheckState;
            InnerChanged(Properties.GetValue(Box.CheckState));
            CheckedChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseCheckedChanged(this);
        }
        public event EventHandler CheckedChanged;
        public bool Checked { get => Box.Checked; set => Box.Checked = value; }
        public CheckState CheckState { get => Box.CheckState; set => Box.CheckState = value; }
        public override string Text { get => Properties.Caption; set => Properties.Caption = value; }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            Box.Text = Properties.Caption; Box.AutoCheck = !Properties.ReadOnly;
            if (Properties.CheckStyle == CheckStyles.Radio) Box.Appearance = System.Windows.Forms.Appearance.Normal;
        }
        protected override void UpdateInnerFromValue() => Box.CheckState = Properties.GetCheckState(editValue);
    }

    public class PopupContainerEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupContainerEdit();
        public new RepositoryItemPopupContainerEdit Properties => (RepositoryItemPopupContainerEdit)base.Properties;
        protected override Control GetPopupControl() => Properties.PopupControl;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Properties.Buttons.Count == 0) Properties.Buttons.Add(new EditorButton(ButtonPredefines.Combo));
        }
    }

    /// <summary>Editor listing Properties.Items with check boxes; EditValue is the checked values joined by SeparatorChar.</summary>
    public class CheckedComboBoxEdit : PopupContainerEdit
    {
        CheckedListBox list;
        public CheckedComboBoxEdit() { ((TextBox)Inner).ReadOnly = true; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckedComboBoxEdit();
        public new RepositoryItemCheckedComboBoxEdit Properties => (RepositoryItemCheckedComboBoxEdit)base.Properties;
        IList<CheckedListBoxItem> Items()
        {
            var p = Properties; var items = new List<CheckedListBoxItem>();
            foreach (CheckedListBoxItem i in p.Items) items.Add(i);
            if (p.DataSource != null)
                foreach (var r in new RepositoryItemLookUpEdit { DataSource = p.DataSource }.GetRows())
                    items.Add(new CheckedListBoxItem(RepositoryItemLookUpEditBase.GetMember(r, p.ValueMember), Convert.ToString(RepositoryItemLookUpEditBase.GetMember(r, string.IsNullOrEmpty(p.DisplayMember) ? p.ValueMember : p.DisplayMember))));
            return items;
        }
        protected override Control GetPopupControl()
        {
            var items = Items();
            list = new CheckedListBox { CheckOnClick = true, Height = Math.Min(items.Count, 10) * 18 + 8, Width = Width, BorderStyle = BorderStyle.None };
            var current = CheckedValues(editValue);
            foreach (var i in items) list.Items.Add(i, current.Contains(Convert.ToString(i.Value ?? i.Description).Trim()) || (IsNull(editValue) && i.CheckState == CheckState.Checked));
            return list;
        }
        List<string> CheckedValues(object value)
        {
            var r = new List<string>();
            if (!IsNull(value)) foreach (var s in Convert.ToString(value).Split(Properties.SeparatorChar)) if (s.Trim() != "") r.Add(s.Trim());
            return r;
        }
        protected override void OnPopupClosed()
        {
            var values = new List<string>();
            foreach (CheckedListBoxItem i in list.CheckedItems) values.Add(Convert.ToString(i.Value ?? i.Description));
            foreach (CheckedListBoxItem i in Properties.Items) i.CheckState = list.CheckedItems.Contains(i) ? CheckState.Checked : CheckState.Unchecked;
            EditValue = string.Join(Properties.SeparatorChar + " ", values);
            base.OnPopupClosed();
        }
        protected override void UpdateInnerFromValue()
        {
            var checkedValues = CheckedValues(editValue);
            foreach (CheckedListBoxItem i in Properties.Items) i.CheckState = checkedValues.Contains(Convert.ToString(i.Value ?? i.Description).Trim()) ? CheckState.Checked : CheckState.Unchecked;
            var shown = new List<string>();
            foreach (var i in Items()) if (checkedValues.Contains(Convert.ToString(i.Value ?? i.Description).Trim())) shown.Add(i.ToString());
            Inner.Text = string.Join(Properties.SeparatorChar + " ", shown);
        }
        public void CheckAll() => EditValue = string.Join(Properties.SeparatorChar + " ", ValuesOf(true));
        public void UnCheckAll() => EditValue = "";
        List<string> ValuesOf(bool all) { var v = new List<string>(); foreach (var i in Items()) if (all || i.CheckState == CheckState.Checked) v.Add(Convert.ToString(i.Value ?? i.Description)); return v; }
    }

    public class RadioGroup : BaseEdit
    {
        readonly List<RadioButton> radios = new List<RadioButton>();
        int selectedIndex = -1;
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        protected override Control CreateInner() => new TableLayoutPanel();
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        public event EventHandler SelectedIndexChanged;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            var t = (TableLayoutPanel)Inner; var items = Properties.Items;
            t.SuspendLayout(); t.Controls.Clear(); radios.Clear();
            int cols = Properties.Columns > 0 ? Properties.Columns : Math.Max(1, items.Count);
            t.ColumnCount = cols; t.RowCount = Math.Max(1, (items.Count + cols - 1) / cols);
            t.ColumnStyles.Clear(); for (int c = 0; c < cols; c++) t.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f / cols));
            t.RowStyles.Clear(); for (int r = 0; r < t.RowCount; r++) t.RowStyles.Add(new RowStyle(SizeType.Percent, 100f / t.RowCount));
            for (int i = 0; i < items.Count; i++)
            {
                var rb = new RadioButton { Text = items[i].Description, Enabled = items[i].Enabled && !Properties.ReadOnly, Dock = DockStyle.Fill, Checked = i == selectedIndex, Tag = i, AutoCheck = false };
                rb.Click += (s, e) => SelectedIndex = (int)((Control)s).Tag;
                radios.Add(rb); t.Controls.Add(rb, i % cols, i / cols);
            }
            t.ResumeLayout();
        }
        public int SelectedIndex
        {
            get => selectedIndex;
            set
            {
                if (value == selectedIndex) return;
                selectedIndex = value;
                for (int i = 0; i < radios.Count; i++) radios[i].Checked = i == value;
                SetEditValue(value >= 0 && value < Properties.Items.Count ? Properties.Items[value].Value : null, false);
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        protected override void UpdateInnerFromValue()
        {
            int i = Properties.Items.GetItemIndexByValue(editValue);
            if (i != selectedIndex) { selectedIndex = i; for (int k = 0; k < radios.Count; k++) radios[k].Checked = k == i; SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
        }
    }

    public class BaseProgressBarControl : BaseEdit { }

    public class ProgressBarControl : BaseProgressBarControl
    {
        public ProgressBarControl() { editValue = 0; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemProgressBar();
        protected override Control CreateInner() => new ProgressBar();
        public new RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)base.Properties;
        ProgressBar Bar => (ProgressBar)Inner;
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            Bar.Minimum = Properties.Minimum; Bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum); Bar.Step = Properties.Step;
            UpdateInnerFromValue();
        }
        protected override void UpdateInnerFromValue()
        {
            int v; try { v = IsNull(editValue) ? 0 : Convert.ToInt32(editValue); } catch (Exception) { v = 0; }
            Bar.Value = Math.Max(Bar.Minimum, Math.Min(Bar.Maximum, v));
            if (IsHandleCreated) Bar.Update();
        }
        public int Position { get => Bar.Value; set => EditValue = value; }
        /// <summary>The bar's maximum as a bindable property (the import console binds it to its progress table).</summary>
        public int Maximum { get => Properties.Maximum; set { Properties.Maximum = value; ApplyProperties(); } }
        public void PerformStep() => Position = Math.Min(Bar.Maximum, Position + Properties.Step);
        public void Increment(int value) => Position = Math.Min(Bar.Maximum, Position + value);
    }

    public class MarqueeProgressBarControl : BaseProgressBarControl
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMarqueeProgressBar();
        protected override Control CreateInner() => new ProgressBar { Style = ProgressBarStyle.Marquee, MarqueeAnimationSpeed = 100 };
        public new RepositoryItemMarqueeProgressBar Properties => (RepositoryItemMarqueeProgressBar)base.Properties;
        public override string Text { get => base.Text; set => base.Text = value; }
    }
}
