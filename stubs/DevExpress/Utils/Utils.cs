// Stand-in for DevExpress (not served by any registry): DevExpress.Utils, written from the suite's callers over System.Windows.Forms.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum Locations { Default, Left, Top, Right, Bottom }
    public enum ToolTipIconType { None, Application, Asterisk, Error, Exclamation, Hand, Information, Question, Warning, WindLogo }

    /// <summary>Format of a value for display: FormatType and FormatString applied through String.Format.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }
        public bool IsEmpty => string.IsNullOrEmpty(FormatString);
        public virtual string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (FormatType == FormatType.None || IsEmpty) return Convert.ToString(value);
            try
            {
                object v = value;
                if (FormatType == FormatType.Numeric && value is string s && decimal.TryParse(s, out var d)) v = d;
                if (FormatType == FormatType.DateTime && value is string s2 && DateTime.TryParse(s2, out var dt)) v = dt;
                return FormatString.Contains("{") ? string.Format(Format, FormatString, v) : string.Format(Format, "{0:" + FormatString + "}", v);
            }
            catch (FormatException) { return Convert.ToString(value); }
        }
        public void Assign(FormatInfo other) { FormatType = other.FormatType; FormatString = other.FormatString; Format = other.Format; }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseImage { get; set; }
        public bool UseTextOptions { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
        public ContentAlignment ToContentAlignment()
        {
            int h = HAlignment == HorzAlignment.Center ? 1 : HAlignment == HorzAlignment.Far ? 2 : 0;
            int v = VAlignment == VertAlignment.Top ? 0 : VAlignment == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (v * 4 + h));
        }
    }

    /// <summary>Colours, font and text options of an element; Changed is raised on every set so that owners repaint.</summary>
    public class AppearanceObject
    {
        Color backColor, backColor2, borderColor, foreColor; Font font; Image image; FontStyle fontStyleDelta;
        public event EventHandler Changed;
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        void Set<T>(ref T f, T v) { f = v; Changed?.Invoke(this, EventArgs.Empty); }
        public Color BackColor { get => backColor; set { Options.UseBackColor = true; Set(ref backColor, value); } }
        public Color BackColor2 { get => backColor2; set => Set(ref backColor2, value); }
        public Color BorderColor { get => borderColor; set { Options.UseBorderColor = true; Set(ref borderColor, value); } }
        public Color ForeColor { get => foreColor; set { Options.UseForeColor = true; Set(ref foreColor, value); } }
        public Font Font { get => font; set { Options.UseFont = true; Set(ref font, value); } }
        public FontStyle FontStyleDelta { get => fontStyleDelta; set => Set(ref fontStyleDelta, value); }
        public Image Image { get => image; set { Options.UseImage = true; Set(ref image, value); } }
        public Font GetFont(Font baseFont)
        {
            var f = font ?? baseFont;
            return fontStyleDelta != FontStyle.Regular && f != null ? new Font(f, f.Style | fontStyleDelta) : f;
        }
        /// <summary>Applies the colours and font that are set to a WinForms control.</summary>
        public void ApplyTo(Control c)
        {
            if (c == null) return;
            if (!backColor.IsEmpty && backColor.A == 255) c.BackColor = backColor;
            if (!foreColor.IsEmpty) c.ForeColor = foreColor;
            var f = GetFont(c.Font); if (f != null && (font != null || fontStyleDelta != FontStyle.Regular)) c.Font = f;
        }
        public void Assign(AppearanceObject a)
        {
            backColor = a.backColor; backColor2 = a.backColor2; borderColor = a.borderColor; foreColor = a.foreColor; font = a.font; image = a.image; fontStyleDelta = a.fontStyleDelta;
            TextOptions.HAlignment = a.TextOptions.HAlignment; TextOptions.VAlignment = a.TextOptions.VAlignment; TextOptions.WordWrap = a.TextOptions.WordWrap;
            Changed?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>
        /// Reset clears the colours, font and image but leaves FontStyleDelta, the Use flags in
        /// Options and TextOptions as they were. DevExpress Reset returns all of an appearance's
        /// settings to their defaults.
        /// </summary>
        public void Reset() { backColor = backColor2 = borderColor = foreColor = Color.Empty; font = null; image = null; Changed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>Image list persisted in resources; a missing image is a blank placeholder of ImageSize.</summary>
    [Serializable]
    public class ImageCollectionStreamer
    {
        public List<Image> Images { get; } = new List<Image>();
        public ImageCollectionStreamer() { }
        /// <summary>An image list read from a resource file (a file reference): the image in the stream.</summary>
        public ImageCollectionStreamer(System.IO.Stream stream) { Images.Add(Image.FromStream(stream)); }
    }

    public class ImageCollectionImages : IEnumerable
    {
        readonly ImageCollection owner;
        internal readonly List<Image> list = new List<Image>();
        internal readonly List<string> keys = new List<string>();
        internal ImageCollectionImages(ImageCollection owner) { this.owner = owner; }
        public int Count => list.Count;
        public Image this[int index] { get => index >= 0 && index < list.Count ? list[index] : null; }
        public Image this[string key] { get { int i = keys.IndexOf(key); return i >= 0 ? list[i] : null; } }
        void Grow(int count) { while (list.Count < count) { list.Add(new Bitmap(owner.ImageSize.Width, owner.ImageSize.Height)); keys.Add(""); } }
        public int Add(Image image) { list.Add(image); keys.Add(""); return list.Count - 1; }
        public int Add(Image image, string key) { int i = Add(image); keys[i] = key ?? ""; return i; }
        public void Insert(int index, Image image, string key) { Grow(index); list.Insert(index, image); keys.Insert(index, key ?? ""); }
        public void SetKeyName(int index, string name) { Grow(index + 1); keys[index] = name ?? ""; }
        public int IndexOf(string key) => keys.IndexOf(key);
        public void Clear() { list.Clear(); keys.Clear(); }
        public IEnumerator GetEnumerator() => list.GetEnumerator();
    }

    public class ImageCollection : Component, ISupportInitialize
    {
        ImageCollectionStreamer stream;
        public ImageCollection() { Images = new ImageCollectionImages(this); }
        public ImageCollection(IContainer container) : this() { container?.Add(this); }
        public ImageCollectionImages Images { get; }
        public Size ImageSize { get; set; } = new Size(16, 16);
        public ImageCollectionStreamer ImageStream
        {
            get => stream;
            set { stream = value; Images.Clear(); if (value != null) foreach (var i in value.Images) Images.Add(i); }
        }
        public void InsertImage(Image image, string name, Type resourceType, string resourceName) => Images.Add(image ?? new Bitmap(ImageSize.Width, ImageSize.Height), name);
        public void InsertImage(Image image, string name, Type resourceType, string resourceName, int index) => Images.Insert(index, image ?? new Bitmap(ImageSize.Width, ImageSize.Height), name);
        public void AddImage(Image image) => Images.Add(image);
        public void AddImage(Image image, string name) => Images.Add(image, name);
        /// <summary>Image of an ImageCollection or WinForms ImageList held as an object (designers keep them untyped).</summary>
        public static Image GetImageListImage(object images, int index)
        {
            if (index < 0) return null;
            if (images is ImageCollection ic) return ic.Images[index];
            if (images is ImageList il && index < il.Images.Count) return il.Images[index];
            return null;
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public abstract class BaseToolTipItem { }
    public class ToolTipItem : BaseToolTipItem
    {
        public string Text { get; set; } = "";
        public int LeftIndent { get; set; }
        public Image Image { get; set; }
    }
    public class ToolTipTitleItem : ToolTipItem { }
    public class ToolTipSeparatorItem : BaseToolTipItem { }

    public class ToolTipItemCollection : CollectionBase
    {
        public BaseToolTipItem this[int index] => (BaseToolTipItem)List[index];
        public int Add(BaseToolTipItem item) => List.Add(item);
        public ToolTipItem Add(string text) { var t = new ToolTipItem { Text = text }; Add(t); return t; }
    }

    /// <summary>Rich tooltip; shown as plain tooltip text (title, then items).</summary>
    public class SuperToolTip
    {
        public ToolTipItemCollection Items { get; } = new ToolTipItemCollection();
        public bool AllowHtmlText { get; set; }
        public int MaxWidth { get; set; }
        public override string ToString()
        {
            var parts = new List<string>();
            foreach (BaseToolTipItem i in Items) if (i is ToolTipItem t && !string.IsNullOrEmpty(t.Text)) parts.Add(t.Text);
            return string.Join(Environment.NewLine, parts);
        }
    }

    public class HyperlinkClickEventArgs : EventArgs
    {
        public string Link { get; set; }
        public string Text { get; set; }
    }
    public delegate void HyperlinkClickEventHandler(object sender, HyperlinkClickEventArgs e);

    public class DXMouseEventArgs : MouseEventArgs
    {
        public DXMouseEventArgs(MouseButtons buttons, int clicks, int x, int y, int delta) : base(buttons, clicks, x, y, delta) { }
        public bool Handled { get; set; }
        public static DXMouseEventArgs GetMouseArgs(MouseEventArgs e) => e as DXMouseEventArgs ?? new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
    }

    /// <summary>Shared tooltip helper: puts a SuperToolTip or plain tooltip text on a control.</summary>
    public static class ToolTipHelper
    {
        static readonly ToolTip tips = new ToolTip();
        public static void Set(Control c, string title, string text)
        {
            var s = string.IsNullOrEmpty(title) ? text : string.IsNullOrEmpty(text) ? title : title + Environment.NewLine + text;
            try { tips.SetToolTip(c, s ?? ""); } catch (Exception) { }
        }
    }
}

namespace DevExpress.Utils.Drawing
{
    public enum ProgressAnimationMode { Default, Cycle, PingPong }
}

namespace DevExpress.Utils.Menu
{
    /// <summary>Menu manager that editors take as MenuManager (BarManager, RibbonControl).</summary>
    public interface IDXMenuManager { }
}

namespace DevExpress.Utils.Behaviors
{
    /// <summary>
    /// This manager holds nothing and attaches no behaviors. A DevExpress BehaviorManager attaches
    /// behaviors, such as drag-and-drop, to the controls it is linked with.
    /// </summary>
    public class BehaviorManager : System.ComponentModel.Component, System.ComponentModel.ISupportInitialize
    {
        public BehaviorManager() { }
        public BehaviorManager(System.ComponentModel.IContainer container) { container?.Add(this); }
        public void BeginInit() { }
        public void EndInit() { }
    }
}
