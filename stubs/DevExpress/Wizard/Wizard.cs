// Stand-in for DevExpress (not served by any registry): DevExpress.XtraWizard. The wizard shows one page at a time with
// Back/Next/Cancel buttons; Next validates and commits the page, Finish and Cancel close the form unless e.Cancel is set.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraWizard
{
    public enum Direction { Forward, Backward }
    public enum WizardStyle { Wizard97, WizardAero }

    public class WizardPageValidatingEventArgs : EventArgs
    {
        public WizardPageValidatingEventArgs(Direction direction) { Direction = direction; }
        public Direction Direction { get; }
        public bool Valid { get; set; } = true;
        public string ErrorText { get; set; } = "";
    }
    public delegate void WizardPageValidatingEventHandler(object sender, WizardPageValidatingEventArgs e);

    public class WizardPageChangedEventArgs : EventArgs
    {
        public WizardPageChangedEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction) { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage Page { get; protected set; }
        public BaseWizardPage PrevPage { get; }
        public Direction Direction { get; }
    }
    public delegate void WizardPageChangedEventHandler(object sender, WizardPageChangedEventArgs e);

    public class WizardPageChangingEventArgs : WizardPageChangedEventArgs
    {
        public WizardPageChangingEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction) : base(prevPage, page, direction) { }
        public new BaseWizardPage Page { get => base.Page; set => base.Page = value; }
        public bool Cancel { get; set; }
    }
    public delegate void WizardPageChangingEventHandler(object sender, WizardPageChangingEventArgs e);


    public class BaseWizardPage : Panel
    {
        bool visible = true, allowNext = true, allowBack = true, allowCancel = true, allowFinish = true;
        public BaseWizardPage() { base.Visible = false; }
        public WizardControl Owner { get; internal set; }
        /// <summary>Whether the page takes part in the navigation (the shown page is the wizard's SelectedPage).</summary>
        public new bool Visible { get => visible; set { visible = value; Owner?.UpdateButtons(); } }
        public bool AllowNext { get => allowNext; set { allowNext = value; Owner?.UpdateButtons(); } }
        public bool AllowBack { get => allowBack; set { allowBack = value; Owner?.UpdateButtons(); } }
        public bool AllowCancel { get => allowCancel; set { allowCancel = value; Owner?.UpdateButtons(); } }
        public bool AllowFinish { get => allowFinish; set { allowFinish = value; Owner?.UpdateButtons(); } }
        public override string Text { get => base.Text; set { base.Text = value; Invalidate(); Owner?.UpdateHeader(); } }
        public event WizardPageValidatingEventHandler PageValidating;
        public event EventHandler PageCommit;
        internal bool Validate(Direction d, out string error)
        {
            var e = new WizardPageValidatingEventArgs(d); PageValidating?.Invoke(this, e); error = e.ErrorText; return e.Valid;
        }
        internal void Commit() => PageCommit?.Invoke(this, EventArgs.Empty);
        internal void Show(bool on) => base.Visible = on;
    }

    public class WizardPage : BaseWizardPage
    {
        string description = "";
        public string DescriptionText { get => description; set { description = value ?? ""; Owner?.UpdateHeader(); } }
    }

    /// <summary>Exterior page (welcome or completion): its title, body text and proceed text are painted on the page.</summary>
    public abstract class ExteriorWizardPage : BaseWizardPage
    {
        string proceed = "";
        protected ExteriorWizardPage() { SetStyle(ControlStyles.ResizeRedraw, true); }
        public string ProceedText { get => proceed; set { proceed = value ?? ""; Invalidate(); } }
        protected abstract string BodyText { get; }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var title = new Font(Font.FontFamily, Font.Size * 1.6f, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, Text, title, new Rectangle(16, 12, Width - 32, 40), ForeColor, TextFormatFlags.WordBreak);
            TextRenderer.DrawText(e.Graphics, BodyText, Font, new Rectangle(16, 60, Width - 32, Height - 100), ForeColor, TextFormatFlags.WordBreak);
            TextRenderer.DrawText(e.Graphics, proceed, Font, new Rectangle(16, Height - 30, Width - 32, 24), ForeColor, TextFormatFlags.WordBreak);
        }
    }

    public class WelcomeWizardPage : ExteriorWizardPage
    {
        string intro = "";
        public string IntroductionText { get => intro; set { intro = value ?? ""; Invalidate(); } }
        protected override string BodyText => intro;
    }

    public class CompletionWizardPage : ExteriorWizardPage
    {
        string finish = "";
        public string FinishText { get => finish; set { finish = value ?? ""; Invalidate(); } }
        protected override string BodyText => finish;
    }

    public class WizardPageCollection : CollectionBase
    {
        readonly WizardControl owner;
        internal WizardPageCollection(WizardControl owner) { this.owner = owner; }
        public BaseWizardPage this[int index] => (BaseWizardPage)List[index];
        public int Add(BaseWizardPage p) { p.Owner = owner; int i = List.Contains(p) ? List.IndexOf(p) : List.Add(p); if (!owner.Controls.Contains(p)) owner.Controls.Add(p); owner.EnsureSelected(); return i; }
        public void AddRange(BaseWizardPage[] ps) { foreach (var p in ps) Add(p); }
        public void Remove(BaseWizardPage p) => List.Remove(p);
        public int IndexOf(BaseWizardPage p) => List.IndexOf(p);
        public bool Contains(BaseWizardPage p) => List.Contains(p);
    }

    public class WizardControl : UserControl, ISupportInitialize
    {
        readonly Panel header = new Panel { Dock = DockStyle.Top, Height = 56, BackColor = SystemColors.Window };
        readonly Label title = new Label { Location = new Point(12, 8), AutoSize = true, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) };
        readonly Label description = new Label { Location = new Point(24, 28), AutoSize = true };
        readonly Panel footer = new Panel { Dock = DockStyle.Bottom, Height = 44 };
        readonly Button back = NewButton(), next = NewButton(), cancel = NewButton();
        readonly Panel body = new Panel { Dock = DockStyle.Fill };
        /// <summary>
        /// The default button texts are Spanish in this stub, whereas DevExpress's defaults are
        /// English and come from its localizer.
        /// </summary>
        BaseWizardPage selected; bool useCancel = true; string nextText = "&Siguiente >", finishText = "&Finalizar", previousText = "< &Atrás", cancelText = "Cancelar";

        public WizardControl()
        {
            Pages = new WizardPageCollection(this);
            header.Controls.Add(title); header.Controls.Add(description);
            footer.Controls.AddRange(new Control[] { back, next, cancel });
            footer.Resize += (s, e) => PlaceButtons();
            base.Controls.Add(body); base.Controls.Add(footer); base.Controls.Add(header);
            back.Click += (s, e) => Navigate(Direction.Backward);
            next.Click += (s, e) => { if (IsLast(selected)) Finish(); else Navigate(Direction.Forward); };
            cancel.Click += (s, e) => Close(CancelClick);
            Dock = DockStyle.Fill; UpdateButtons();
        }
        static Button NewButton() => new Button { AutoSize = true, MinimumSize = new Size(80, 24), Height = 24 };
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); PlaceButtons(); }
        public WizardPageCollection Pages { get; }
        /// <summary>Pages added through Controls (as designers do) join Pages; other controls go to the page area.</summary>
        public new ControlCollection Controls => base.Controls;
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is BaseWizardPage p) { base.Controls.Remove(p); body.Controls.Add(p); p.Dock = DockStyle.Fill; p.Owner = this; }
        }
        public string NextText { get => nextText; set { nextText = value; UpdateButtons(); } }
        public string FinishText { get => finishText; set { finishText = value; UpdateButtons(); } }
        public string PreviousText { get => previousText; set { previousText = value; back.Text = value; } }
        public string CancelText { get => cancelText; set { cancelText = value; cancel.Text = value; PlaceButtons(); } }
        public string HelpText { get; set; } = "";
        public bool UseCancelButton { get => useCancel; set { useCancel = value; cancel.Visible = value; PlaceButtons(); } }
        /// <summary>
        /// WizardStyle, Image and ImageLayout are stored but change nothing in this stub, whereas
        /// DevExpress draws the wizard according to them.
        /// </summary>
        public WizardStyle WizardStyle { get; set; }
        public Image Image { get; set; }
        public ImageLayout ImageLayout { get; set; }
        public event WizardPageChangingEventHandler SelectedPageChanging;
        public event WizardPageChangedEventHandler SelectedPageChanged;
        public event CancelEventHandler CancelClick;
        public event CancelEventHandler FinishClick;

        public BaseWizardPage SelectedPage
        {
            get => selected;
            set { if (value != null && value != selected) ChangeTo(value, Pages.IndexOf(value) >= Pages.IndexOf(selected) ? Direction.Forward : Direction.Backward); }
        }
        public int SelectedPageIndex { get => selected == null ? -1 : Pages.IndexOf(selected); set { if (value >= 0 && value < Pages.Count) SelectedPage = Pages[value]; } }
        public bool SetNextPage() { int before = SelectedPageIndex; Navigate(Direction.Forward); return SelectedPageIndex != before; }
        internal void EnsureSelected() { if (selected == null && Pages.Count > 0) Show(Pages[0]); }

        BaseWizardPage Neighbour(BaseWizardPage from, int step)
        {
            for (int i = Pages.IndexOf(from) + step; i >= 0 && i < Pages.Count; i += step) if (Pages[i].Visible) return Pages[i];
            return null;
        }
        bool IsLast(BaseWizardPage p) => p != null && Neighbour(p, 1) == null;

        void Navigate(Direction d)
        {
            if (selected == null) return;
            // Only forward moves raise PageValidating here; DevExpress also raises it when moving
            // back, with Direction set to Backward.
            if (d == Direction.Forward)
            {
                if (!selected.Validate(d, out var error)) { if (!string.IsNullOrEmpty(error)) MessageBox.Show(FindForm(), error, Text); return; }
                selected.Commit();
            }
            var target = Neighbour(selected, d == Direction.Forward ? 1 : -1);
            if (target != null) ChangeTo(target, d);
        }
        void ChangeTo(BaseWizardPage target, Direction d)
        {
            var e = new WizardPageChangingEventArgs(selected, target, d);
            SelectedPageChanging?.Invoke(this, e);
            if (e.Cancel || e.Page == null) return;
            var prev = selected;
            Show(e.Page);
            SelectedPageChanged?.Invoke(this, new WizardPageChangedEventArgs(prev, selected, d));
        }
        void Show(BaseWizardPage page)
        {
            if (selected != null) selected.Show(false);
            selected = page; page.Show(true); page.BringToFront();
            UpdateHeader(); UpdateButtons();
        }
        void Finish() { if (selected != null && !selected.Validate(Direction.Forward, out var error)) { if (!string.IsNullOrEmpty(error)) MessageBox.Show(FindForm(), error, Text); return; } selected?.Commit(); Close(FinishClick); }
        void Close(CancelEventHandler handler)
        {
            var e = new CancelEventArgs(); handler?.Invoke(this, e);
            if (!e.Cancel) FindForm()?.Close();
        }
        internal void UpdateHeader()
        {
            bool interior = selected is WizardPage;
            header.Visible = interior;
            title.Text = selected?.Text ?? ""; description.Text = (selected as WizardPage)?.DescriptionText ?? "";
        }
        internal void UpdateButtons()
        {
            back.Text = previousText; cancel.Text = cancelText;
            next.Text = IsLast(selected) ? finishText : nextText;
            back.Enabled = selected != null && selected.AllowBack && Neighbour(selected, -1) != null;
            next.Enabled = selected != null && (IsLast(selected) ? selected.AllowFinish : selected.AllowNext);
            cancel.Enabled = selected == null || selected.AllowCancel;
        }
        void PlaceButtons()
        {
            int x = footer.Width - 12;
            foreach (var b in new[] { cancel, next, back }) { if (b == cancel && !useCancel) continue; x -= b.PreferredSize.Width + 6; b.Location = new Point(x, 10); }
        }
        public void BeginInit() { }
        public void EndInit() { EnsureSelected(); UpdateHeader(); UpdateButtons(); }
    }
}
