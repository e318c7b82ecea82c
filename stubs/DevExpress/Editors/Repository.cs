// Stand-in for DevExpress (not served by any registry): DevExpress.XtraEditors.Controls, .Mask and .Repository, written from the suite's callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.LookAndFeel;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom, TimeSpan }

    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool UseMaskAsDisplayFormat { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph, Close, Right, Left, Up, Down, Ellipsis, Undo, Redo, Combo, Delete, Search, OK, Plus, Minus, DropDown, SpinUp, SpinDown, SpinLeft, SpinRight, Clear }
    public enum CheckStyles { Standard, Radio, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, UserDefined, Default }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum BestFitMode { None, BestFit, BestFitResizePopup }
    public enum SearchMode { None, OnlyInPopup, AutoComplete, AutoFilter, AutoSearch }
    public enum StyleIndeterminate { Grayed, Unchecked, Inactive }
    public enum ProgressViewStyle { Broken, Solid }
    public enum ResizeMode { Default, FrameResize, LiveResize }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public EditorButton(ButtonPredefines kind, string caption) : this(kind) { Caption = caption; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public int Width { get; set; } = -1;
        public Image Image { get; set; }
        public string DisplayText => !string.IsNullOrEmpty(Caption) ? Caption
            : Kind == ButtonPredefines.Combo || Kind == ButtonPredefines.DropDown || Kind == ButtonPredefines.Down ? "▾"
            : Kind == ButtonPredefines.Plus ? "+" : Kind == ButtonPredefines.Minus ? "-" : Kind == ButtonPredefines.Delete || Kind == ButtonPredefines.Close || Kind == ButtonPredefines.Clear ? "×"
            : Kind == ButtonPredefines.OK ? "OK" : Kind == ButtonPredefines.Glyph ? "" : "…";
    }

    /// <summary>List that raises Changed when it is modified, so that the editor showing it can refresh.</summary>
    public class NotifyingCollection : CollectionBase
    {
        int updating;
        public event EventHandler Changed;
        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0 && --updating == 0) OnChanged(); }
        protected void OnChanged() { if (updating == 0) Changed?.Invoke(this, EventArgs.Empty); }
        protected override void OnInsertComplete(int index, object value) => OnChanged();
        protected override void OnRemoveComplete(int index, object value) => OnChanged();
        protected override void OnSetComplete(int index, object oldValue, object newValue) => OnChanged();
        protected override void OnClearComplete() => OnChanged();
        public bool Contains(object item) => List.Contains(item);
        public int IndexOf(object item) => List.IndexOf(item);
        public void AddItems(IEnumerable items) { BeginUpdate(); foreach (var i in items) List.Add(i); EndUpdate(); }
    }

    public class EditorButtonCollection : NotifyingCollection
    {
        public EditorButton this[int index] => (EditorButton)List[index];
        public int Add(EditorButton button) => List.Add(button);
        public void AddRange(EditorButton[] buttons) { BeginUpdate(); foreach (var b in buttons) Add(b); EndUpdate(); }
        public void Insert(int index, EditorButton button) => List.Insert(index, button);
        public void Remove(EditorButton button) => List.Remove(button);
        public EditorButton[] ToArray() { var a = new EditorButton[Count]; List.CopyTo(a, 0); return a; }
    }

    public class ComboBoxItemCollection : NotifyingCollection
    {
        public object this[int index] { get => List[index]; set => List[index] = value; }
        public int Add(object item) => List.Add(item);
        public void AddRange(object[] items) => AddItems(items);
        public void AddRange(ICollection items) => AddItems(items);
        public void Insert(int index, object item) => List.Insert(index, item);
        public void Remove(object item) => List.Remove(item);
    }

    public class CheckedListBoxItem
    {
        public CheckedListBoxItem() { }
        public CheckedListBoxItem(object value) { Value = value; }
        public CheckedListBoxItem(object value, string description) { Value = value; Description = description; }
        public CheckedListBoxItem(object value, bool isChecked) { Value = value; CheckState = isChecked ? CheckState.Checked : CheckState.Unchecked; }
        public CheckedListBoxItem(object value, string description, CheckState checkState) { Value = value; Description = description; CheckState = checkState; }
        public CheckedListBoxItem(object value, string description, CheckState checkState, bool enabled) : this(value, description, checkState) { Enabled = enabled; }
        public object Value { get; set; }
        public string Description { get; set; }
        public CheckState CheckState { get; set; }
        public bool Enabled { get; set; } = true;
        public override string ToString() => !string.IsNullOrEmpty(Description) ? Description : Convert.ToString(Value);
    }

    public class CheckedListBoxItemCollection : NotifyingCollection
    {
        public CheckedListBoxItem this[int index] { get => (CheckedListBoxItem)List[index]; set => List[index] = value; }
        public int Add(CheckedListBoxItem item) => List.Add(item);
        public int Add(object value) => List.Add(value as CheckedListBoxItem ?? new CheckedListBoxItem(value));
        public int Add(object value, string description) => List.Add(new CheckedListBoxItem(value, description));
        public int Add(object value, bool isChecked) => List.Add(new CheckedListBoxItem(value, isChecked));
        public int Add(object value, string description, CheckState state, bool enabled) => List.Add(new CheckedListBoxItem(value, description, state, enabled));
        public void AddRange(CheckedListBoxItem[] items) => AddItems(items);
        public void Remove(CheckedListBoxItem item) => List.Remove(item);
    }

    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { Enabled = enabled; }
        public object Value { get; set; }
        public string Description { get; set; } = "";
        public bool Enabled { get; set; } = true;
    }

    public class RadioGroupItemCollection : NotifyingCollection
    {
        public RadioGroupItem this[int index] { get => (RadioGroupItem)List[index]; set => List[index] = value; }
        public int Add(RadioGroupItem item) => List.Add(item);
        public void AddRange(RadioGroupItem[] items) => AddItems(items);
        public int GetItemIndexByValue(object value) { for (int i = 0; i < Count; i++) if (Equals(this[i].Value, value)) return i; return -1; }
    }

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo() { }
        public LookUpColumnInfo(string fieldName) { FieldName = fieldName; }
        public LookUpColumnInfo(string fieldName, string caption) : this(fieldName) { Caption = caption; }
        public LookUpColumnInfo(string fieldName, string caption, int width) : this(fieldName, caption) { Width = width; }
        public LookUpColumnInfo(string fieldName, int width) : this(fieldName) { Width = width; }
        public LookUpColumnInfo(string fieldName, int width, string caption) : this(fieldName, caption, width) { }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment)
            : this(fieldName, caption, width) { FormatType = formatType; FormatString = formatString; Visible = visible; Alignment = alignment; }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment, DevExpress.Data.ColumnSortOrder sortOrder)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment) { SortOrder = sortOrder; }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment, DevExpress.Data.ColumnSortOrder sortOrder, DefaultBoolean allowSort)
            : this(fieldName, caption, width, formatType, formatString, visible, alignment, sortOrder) { AllowSort = allowSort; }
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public int Width { get; set; } = 20;
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public bool Visible { get; set; } = true;
        public HorzAlignment Alignment { get; set; }
        public DevExpress.Data.ColumnSortOrder SortOrder { get; set; }
        public DefaultBoolean AllowSort { get; set; } = DefaultBoolean.Default;
    }

    public class LookUpColumnInfoCollection : NotifyingCollection
    {
        public LookUpColumnInfo this[int index] => (LookUpColumnInfo)List[index];
        public LookUpColumnInfo this[string fieldName] { get { foreach (LookUpColumnInfo c in List) if (c.FieldName == fieldName) return c; return null; } }
        public int Add(LookUpColumnInfo column) => List.Add(column);
        public void AddRange(LookUpColumnInfo[] columns) => AddItems(columns);
        public void Remove(LookUpColumnInfo column) => List.Remove(column);
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class BaseContainerValidateEditorEventArgs : EventArgs
    {
        public BaseContainerValidateEditorEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; } = "";
    }
    public delegate void BaseContainerValidateEditorEventHandler(object sender, BaseContainerValidateEditorEventArgs e);

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; }
        public CheckState State { get; }
    }
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);

    public class ConvertEditValueEventArgs : EventArgs
    {
        public ConvertEditValueEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ConvertEditValueEventHandler(object sender, ConvertEditValueEventArgs e);

}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>Settings of an editor, shared between a standalone editor (its Properties), grid columns and bar items.
    /// Every set raises PropertiesChanged so that the editors that show it refresh.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        readonly Dictionary<string, object> values = new Dictionary<string, object>();
        int initCount;
        public event EventHandler PropertiesChanged;
        protected T Get<T>(string name, T def = default) => values.TryGetValue(name, out var v) ? (T)v : def;
        protected void Set(string name, object value) { values[name] = value; OnPropertiesChanged(); }
        protected internal void OnPropertiesChanged() { if (initCount == 0) PropertiesChanged?.Invoke(this, EventArgs.Empty); }

        public RepositoryItem()
        {
            DisplayFormat = new FormatInfo(); EditFormat = new FormatInfo();
            foreach (var a in new[] { Appearance, AppearanceFocused }) a.Changed += (s, e) => OnPropertiesChanged();
        }
        public string Name { get; set; } = "";
        public bool AutoHeight { get; set; } = true;
        public bool ReadOnly { get => Get(nameof(ReadOnly), false); set => Set(nameof(ReadOnly), value); }
        public bool Enabled { get => Get(nameof(Enabled), true); set => Set(nameof(Enabled), value); }
        public string NullText { get => Get(nameof(NullText), ""); set => Set(nameof(NullText), value); }
        public BorderStyles BorderStyle { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public FormatInfo DisplayFormat { get; }
        public FormatInfo EditFormat { get; }
        public BaseEdit OwnerEdit { get; internal set; }

        public event EventHandler EditValueChanged;
        public event ConvertEditValueEventHandler FormatEditValue;
        public event EventHandler Click;
        protected internal virtual void RaiseEditValueChanged(object sender) => EditValueChanged?.Invoke(sender, EventArgs.Empty);
        protected internal void RaiseClick(object sender) => Click?.Invoke(sender, EventArgs.Empty);

        /// <summary>Text shown for a value, after FormatEditValue and DisplayFormat.</summary>
        public virtual string GetDisplayText(object editValue) => GetDisplayText(DisplayFormat, editValue);
        public virtual string GetDisplayText(FormatInfo format, object editValue)
        {
            var e = new ConvertEditValueEventArgs(editValue);
            FormatEditValue?.Invoke(this, e);
            if (e.Handled) return Convert.ToString(e.Value);
            if (editValue == null || editValue is DBNull) return NullText;
            return (format ?? DisplayFormat).GetDisplayText(e.Value);
        }
        /// <summary>The editor that shows these settings: a standalone control or an in-place (grid, bar) editor.</summary>
        public virtual BaseEdit CreateEditor() => new TextEdit();
        public BaseEdit CreateEditorFor() { var ed = CreateEditor(); ed.SetProperties(this); return ed; }
        public virtual void Assign(RepositoryItem item)
        {
            foreach (var kv in item.values) values[kv.Key] = kv.Value;
            AutoHeight = item.AutoHeight; BorderStyle = item.BorderStyle;
            Appearance.Assign(item.Appearance); DisplayFormat.Assign(item.DisplayFormat); EditFormat.Assign(item.EditFormat);
            OnPropertiesChanged();
        }
        public virtual void BeginInit() { initCount++; }
        public virtual void EndInit() { if (initCount > 0) initCount--; OnPropertiesChanged(); }
        public void BeginUpdate() => BeginInit();
        public void EndUpdate() => EndInit();
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        public MaskProperties Mask { get; } = new MaskProperties();
        public int MaxLength { get => Get(nameof(MaxLength), 0); set => Set(nameof(MaxLength), value); }
        public char PasswordChar { get => Get(nameof(PasswordChar), '\0'); set => Set(nameof(PasswordChar), value); }
        public bool UseSystemPasswordChar { get => Get(nameof(UseSystemPasswordChar), false); set => Set(nameof(UseSystemPasswordChar), value); }
        public string NullValuePrompt { get; set; } = "";
        public bool NullValuePromptShowForEmptyValue { get; set; }
        public bool ValidateOnEnterKey { get; set; }
        public TextEditStyles TextEditStyle { get => Get(nameof(TextEditStyle), TextEditStyles.Standard); set => Set(nameof(TextEditStyle), value); }
        public override BaseEdit CreateEditor() => new TextEdit();
        public override string GetDisplayText(object editValue)
        {
            if (DisplayFormat.IsEmpty && Mask.UseMaskAsDisplayFormat && !string.IsNullOrEmpty(Mask.EditMask) && (Mask.MaskType == MaskType.Numeric || Mask.MaskType == MaskType.DateTime))
                return GetDisplayText(new FormatInfo { FormatType = Mask.MaskType == MaskType.Numeric ? FormatType.Numeric : FormatType.DateTime, FormatString = Mask.EditMask }, editValue);
            return base.GetDisplayText(editValue);
        }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public RepositoryItemButtonEdit() { Buttons.Changed += (s, e) => OnPropertiesChanged(); }
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public event ButtonPressedEventHandler ButtonClick;
        protected internal void RaiseButtonClick(object sender, EditorButton b) { ButtonClick?.Invoke(sender, new ButtonPressedEventArgs(b)); }
        public override BaseEdit CreateEditor() => new ButtonEdit();
    }

    public class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        public bool PopupSizeable { get; set; } = true;
        public ResizeMode PopupResizeMode { get; set; }
        public event EventHandler Popup;
        public event EventHandler Closed;
        protected internal void RaisePopup(object s) => Popup?.Invoke(s, EventArgs.Empty);
        protected internal void RaiseClosed(object s) => Closed?.Invoke(s, EventArgs.Empty);
    }

    public class RepositoryItemPopupBaseAutoSearchEdit : RepositoryItemPopupBase { }

    public class RepositoryItemComboBox : RepositoryItemPopupBaseAutoSearchEdit
    {
        public RepositoryItemComboBox() { Items.Changed += (s, e) => OnPropertiesChanged(); }
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
        public event EventHandler SelectedIndexChanged;
        protected internal void RaiseSelectedIndexChanged(object s) => SelectedIndexChanged?.Invoke(s, EventArgs.Empty);
        public override BaseEdit CreateEditor() => new ComboBoxEdit();
    }

    public class RepositoryItemMRUEdit : RepositoryItemComboBox
    {
        public override BaseEdit CreateEditor() => new MRUEdit();
    }

    public class RepositoryItemLookUpEditBase : RepositoryItemPopupBaseAutoSearchEdit
    {
        public object DataSource { get => Get<object>(nameof(DataSource)); set => Set(nameof(DataSource), value); }
        public string DisplayMember { get => Get(nameof(DisplayMember), ""); set => Set(nameof(DisplayMember), value); }
        public string ValueMember { get => Get(nameof(ValueMember), ""); set => Set(nameof(ValueMember), value); }
        /// <summary>Value of a member of a list item (DataRowView, DataRow or object).</summary>
        public static object GetMember(object item, string member)
        {
            if (item == null) return null;
            if (string.IsNullOrEmpty(member)) return item;
            if (item is System.Data.DataRow row) return row.Table.Columns.Contains(member) ? row[member] : null;
            var p = TypeDescriptor.GetProperties(item).Find(member, true);
            return p?.GetValue(item);
        }
        public IList GetRows()
        {
            var ds = DataSource;
            if (ds is IListSource ls) return ls.GetList();
            return ds as IList ?? (ds is IEnumerable en ? new ArrayList(new List<object>(System.Linq.Enumerable.Cast<object>(en))) : new ArrayList());
        }
        public static bool ValuesEqual(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (b == null || b is DBNull) return false;
            if (a.Equals(b)) return true;
            try { if (a is IConvertible && b is IConvertible && !(a is string) && !(b is string)) return Convert.ToDecimal(a) == Convert.ToDecimal(b); } catch (Exception) { }
            return string.Equals(Convert.ToString(a)?.Trim(), Convert.ToString(b)?.Trim(), StringComparison.Ordinal);
        }
        public object GetDataSourceRowByKeyValue(object keyValue)
        {
            foreach (var r in GetRows()) if (ValuesEqual(GetMember(r, ValueMember), keyValue)) return r;
            return null;
        }
        public object GetKeyValueByDisplayText(string text)
        {
            foreach (var r in GetRows()) if (Convert.ToString(GetMember(r, DisplayMember)) == text) return GetMember(r, ValueMember);
            return null;
        }
        public override string GetDisplayText(object editValue)
        {
            var row = editValue == null || editValue is DBNull ? null : GetDataSourceRowByKeyValue(editValue);
            return row == null ? base.GetDisplayText(editValue) : Convert.ToString(GetMember(row, DisplayMember));
        }
    }

    public class RepositoryItemLookUpEdit : RepositoryItemLookUpEditBase
    {
        public RepositoryItemLookUpEdit() { Columns.Changed += (s, e) => OnPropertiesChanged(); }
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
        public BestFitMode BestFitMode { get; set; }
        public int DropDownRows { get; set; } = 7;
        public SearchMode SearchMode { get; set; }
        public int AutoSearchColumnIndex { get; set; }
        /// <summary>
        /// BestFit has an empty body in this stub, so the lookup's column widths stay as they were
        /// set; in DevExpress it resizes the lookup columns to fit their content.
        /// </summary>
        public void BestFit() { }
        public override BaseEdit CreateEditor() => new LookUpEdit();
    }

    public class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        public RepositoryItemTimeEdit CalendarTimeProperties { get; } = new RepositoryItemTimeEdit();
        public RepositoryItemTimeEdit VistaTimeProperties { get; } = new RepositoryItemTimeEdit();
        public DateTime MinValue { get => Get(nameof(MinValue), DateTime.MinValue); set => Set(nameof(MinValue), value); }
        public DateTime MaxValue { get => Get(nameof(MaxValue), DateTime.MinValue); set => Set(nameof(MaxValue), value); }
        public string DateFormat => !DisplayFormat.IsEmpty ? DisplayFormat.FormatString : !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : EditFormat.IsEmpty ? "d" : EditFormat.FormatString;
        public override BaseEdit CreateEditor() => new DateEdit();
    }

    public class RepositoryItemBaseSpinEdit : RepositoryItemButtonEdit { }

    public class RepositoryItemSpinEdit : RepositoryItemBaseSpinEdit
    {
        public decimal MinValue { get => Get(nameof(MinValue), 0m); set => Set(nameof(MinValue), value); }
        public decimal MaxValue { get => Get(nameof(MaxValue), 0m); set => Set(nameof(MaxValue), value); }
        public decimal Increment { get => Get(nameof(Increment), 1m); set => Set(nameof(Increment), value); }
        public bool IsFloatValue { get => Get(nameof(IsFloatValue), true); set => Set(nameof(IsFloatValue), value); }
        /// <summary>Decimal places implied by the edit mask or display format ("n2", "0.00", "c").</summary>
        public int DecimalPlaces
        {
            get
            {
                if (!IsFloatValue) return 0;
                var f = !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : DisplayFormat.FormatString;
                if (string.IsNullOrEmpty(f)) return 2;
                int dot = f.IndexOf('.');
                if (dot >= 0) { int n = 0; for (int i = dot + 1; i < f.Length && (f[i] == '0' || f[i] == '#'); i++) n++; return n; }
                if (f.Length > 1 && char.IsLetter(f[0]) && int.TryParse(f.Substring(1).Trim('}', ' '), out int d)) return d;
                return char.IsLetter(f[0]) && "nNcCfF".IndexOf(f[0]) >= 0 ? 2 : 0;
            }
        }
        public override BaseEdit CreateEditor() => new SpinEdit();
    }

    public class RepositoryItemTimeEdit : RepositoryItemBaseSpinEdit
    {
        /// <summary>The edit mask, else the display format, else DevExpress's default mask "T" (the culture's long time pattern).</summary>
        public string TimeFormat => !string.IsNullOrEmpty(Mask.EditMask) ? Mask.EditMask : !DisplayFormat.IsEmpty ? DisplayFormat.FormatString : "T";
        public override BaseEdit CreateEditor() => new TimeEdit();
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public ScrollBars ScrollBars { get => Get(nameof(ScrollBars), ScrollBars.Vertical); set => Set(nameof(ScrollBars), value); }
        public bool WordWrap { get => Get(nameof(WordWrap), true); set => Set(nameof(WordWrap), value); }
        public override BaseEdit CreateEditor() => new MemoEdit();
    }

    public class RepositoryItemMemoExEdit : RepositoryItemPopupBase
    {
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Vertical;
        public bool WordWrap { get; set; } = true;
        /// <summary>
        /// In this stub the popup memo gets a plain MemoEdit, unlike DevExpress, where this
        /// settings class creates a MemoExEdit with a drop-down memo.
        /// </summary>
        public override BaseEdit CreateEditor() => new MemoEdit();
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public class CheckEditImageOptions { public Image ImageChecked { get; set; } public Image ImageUnchecked { get; set; } public Image ImageGrayed { get; set; } }
        public CheckEditImageOptions ImageOptions { get; } = new CheckEditImageOptions();
        public string Caption { get => Get(nameof(Caption), "Check"); set => Set(nameof(Caption), value); }
        public bool AutoWidth { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public StyleIndeterminate NullStyle { get; set; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public string DisplayValueChecked { get; set; } = "";
        public string DisplayValueUnchecked { get; set; } = "";
        public string DisplayValueGrayed { get; set; } = "";
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public Image PictureGrayed { get; set; }
        public event EventHandler CheckedChanged;
        protected internal void RaiseCheckedChanged(object s) => CheckedChanged?.Invoke(s, EventArgs.Empty);
        /// <summary>Check state that a value stands for: ValueChecked, ValueUnchecked, else a Boolean reading of it.</summary>
        public CheckState GetCheckState(object value)
        {
            if (RepositoryItemLookUpEditBase.ValuesEqual(value, ValueChecked)) return CheckState.Checked;
            if (RepositoryItemLookUpEditBase.ValuesEqual(value, ValueUnchecked)) return CheckState.Unchecked;
            if (value == null || value is DBNull) return NullStyle == StyleIndeterminate.Unchecked ? CheckState.Unchecked : CheckState.Indeterminate;
            if (value is bool b) return b ? CheckState.Checked : CheckState.Unchecked;
            if (value is string s) { if (bool.TryParse(s, out var sb)) return sb ? CheckState.Checked : CheckState.Unchecked; if (s == "1" || s == "S") return CheckState.Checked; return CheckState.Unchecked; }
            try { return Convert.ToDecimal(value) != 0 ? CheckState.Checked : CheckState.Unchecked; } catch (Exception) { return CheckState.Unchecked; }
        }
        public object GetValue(CheckState state) => state == CheckState.Checked ? ValueChecked : ValueUnchecked;
        public override string GetDisplayText(object editValue)
        {
            var st = GetCheckState(editValue);
            var t = st == CheckState.Checked ? DisplayValueChecked : st == CheckState.Unchecked ? DisplayValueUnchecked : DisplayValueGrayed;
            return string.IsNullOrEmpty(t) ? Convert.ToString(st == CheckState.Checked) : t;
        }
        public override BaseEdit CreateEditor() => new CheckEdit();
    }

    public class RepositoryItemRadioGroup : RepositoryItem
    {
        public RepositoryItemRadioGroup() { Items.Changed += (s, e) => OnPropertiesChanged(); }
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
        public int Columns { get; set; }
        public override BaseEdit CreateEditor() => new RadioGroup();
        public override string GetDisplayText(object editValue) { int i = Items.GetItemIndexByValue(editValue); return i >= 0 ? Items[i].Description : base.GetDisplayText(editValue); }
    }

    public class RepositoryItemBaseProgressBar : RepositoryItem
    {
        public bool ShowTitle { get => Get(nameof(ShowTitle), false); set => Set(nameof(ShowTitle), value); }
        public ProgressViewStyle ProgressViewStyle { get; set; }
    }

    public class RepositoryItemProgressBar : RepositoryItemBaseProgressBar
    {
        public int Minimum { get => Get(nameof(Minimum), 0); set => Set(nameof(Minimum), value); }
        public int Maximum { get => Get(nameof(Maximum), 100); set => Set(nameof(Maximum), value); }
        public int Step { get => Get(nameof(Step), 10); set => Set(nameof(Step), value); }
        public override BaseEdit CreateEditor() => new ProgressBarControl();
    }

    public class RepositoryItemMarqueeProgressBar : RepositoryItemBaseProgressBar
    {
        public DevExpress.Utils.Drawing.ProgressAnimationMode ProgressAnimationMode { get; set; }
        public override BaseEdit CreateEditor() => new MarqueeProgressBarControl();
    }

    public class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase
    {
        public PopupContainerControl PopupControl { get; set; }
        public override BaseEdit CreateEditor() => new PopupContainerEdit();
    }

    public class RepositoryItemCheckedComboBoxEdit : RepositoryItemPopupContainerEdit
    {
        public RepositoryItemCheckedComboBoxEdit() { Items.Changed += (s, e) => OnPropertiesChanged(); }
        public CheckedListBoxItemCollection Items { get; } = new CheckedListBoxItemCollection();
        public char SeparatorChar { get; set; } = ',';
        public object DataSource { get => Get<object>(nameof(DataSource)); set => Set(nameof(DataSource), value); }
        public string DisplayMember { get; set; } = "";
        public string ValueMember { get; set; } = "";
        public override BaseEdit CreateEditor() => new CheckedComboBoxEdit();
    }

    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit
    {
        public bool SingleClick { get; set; }
        public string Caption { get; set; } = "";
        /// <summary>
        /// This class has no CreateEditor override in this stub, so CreateEditor inherits the
        /// ButtonEdit from RepositoryItemButtonEdit, unlike DevExpress, where it creates a
        /// HyperLinkEdit.
        /// </summary>
        public override string GetDisplayText(object editValue) => string.IsNullOrEmpty(Caption) ? base.GetDisplayText(editValue) : Caption;
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        /// <summary>
        /// With no CreateEditor override, this stub creates the base class's TextEdit, unlike
        /// DevExpress, where it creates a PictureEdit that shows the image.
        /// </summary>
        public override string GetDisplayText(object editValue) => "";
    }

    /// <summary>Rich text in a grid cell: shown as its plain text.</summary>
    public class RepositoryItemRichTextEdit : RepositoryItem
    {
        public bool ShowCaretInReadOnly { get; set; } = true;
        /// <summary>
        /// In this stub the rich text goes into a plain MemoEdit, unlike DevExpress, where this
        /// settings class creates a rich text editor that keeps the formatting.
        /// </summary>
        public override BaseEdit CreateEditor() => new MemoEdit();
    }

    public class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItem this[int index] => (RepositoryItem)List[index];
        public RepositoryItem this[string name] { get { foreach (RepositoryItem r in List) if (r.Name == name) return r; return null; } }
        public int Add(RepositoryItem item) => List.Contains(item) ? List.IndexOf(item) : List.Add(item);
        /// <summary>Creates, adds and returns the repository item of the named editor ("CheckEdit": RepositoryItemCheckEdit).</summary>
        public RepositoryItem Add(string editorName)
        {
            var type = typeof(RepositoryItem).Assembly.GetType(typeof(RepositoryItem).Namespace + ".RepositoryItem" + editorName);
            if (type == null) throw new ArgumentException("Unknown editor: " + editorName, nameof(editorName));
            var item = (RepositoryItem)Activator.CreateInstance(type);
            Add(item);
            return item;
        }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(RepositoryItem item) => List.Remove(item);
        public bool Contains(RepositoryItem item) => List.Contains(item);
    }

}
