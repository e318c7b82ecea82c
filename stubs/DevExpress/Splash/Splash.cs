// Stand-in for DevExpress (not served by any registry): DevExpress.XtraSplashScreen and DevExpress.XtraWaitForm. The wait form
// is shown modeless over its parent form on the calling thread and repaints at every caption or description change.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;

namespace DevExpress.XtraWaitForm
{

    /// <summary>Caption, description and a marquee bar.</summary>
    public class ProgressPanel : Control
    {
        readonly Label caption = new Label { AutoSize = false, Font = new Font(SystemFonts.DefaultFont.FontFamily, 10f, FontStyle.Bold), TextAlign = ContentAlignment.BottomLeft };
        readonly Label description = new Label { AutoSize = false, TextAlign = ContentAlignment.TopLeft };
        readonly ProgressBar bar = new ProgressBar { Style = ProgressBarStyle.Marquee, MarqueeAnimationSpeed = 30 };
        public ProgressPanel()
        {
            Controls.AddRange(new Control[] { caption, description, bar });
            Caption = "Espere por favor"; Description = "Cargando ...";
            Appearance.Changed += (s, e) => Appearance.ApplyTo(this);
            AppearanceCaption.Changed += (s, e) => AppearanceCaption.ApplyTo(caption);
            AppearanceDescription.Changed += (s, e) => AppearanceDescription.ApplyTo(description);
            Size = new Size(246, 66);
        }
        public string Caption { get => caption.Text; set { caption.Text = value; Refresh(); } }
        public string Description { get => description.Text; set { description.Text = value; Refresh(); } }
        public override string Text { get => Caption; set => Caption = value; }
        public bool ShowCaption { get => caption.Visible; set => caption.Visible = value; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDescription { get; } = new AppearanceObject();
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            int h = Height / 3;
            caption.SetBounds(4, 0, Width - 8, h); description.SetBounds(4, h, Width - 8, h); bar.SetBounds(4, 2 * h + 2, Width - 8, Math.Max(8, h - 6));
        }
    }

    public class WaitForm : XtraForm
    {
        public WaitForm() { FormBorderStyle = FormBorderStyle.FixedSingle; ControlBox = false; ShowInTaskbar = false; StartPosition = FormStartPosition.Manual; TopMost = true; }
        public virtual void SetCaption(string caption) { }
        public virtual void SetDescription(string description) { }
    }
}

namespace DevExpress.XtraSplashScreen
{

    /// <summary>Shows, updates and closes a wait form of the given type over its parent form.</summary>
    public class SplashScreenManager : Component
    {
        Form form; readonly Form parent; readonly Type formType;
        public SplashScreenManager() { }
        public SplashScreenManager(IContainer container) { container?.Add(this); }
        /// <summary>
        /// useFadeIn and useFadeOut are ignored, so the form appears and disappears at once.
        /// DevExpress fades it in and out when they are true.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { parent = parentForm; formType = splashFormType; }
        /// <summary>
        /// throwExceptionIfAlreadyOpened is dropped, so showing through this manager never throws.
        /// Only the static ShowForm in this stub honours that flag, while DevExpress throws when a
        /// second form is opened and the flag is true.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened) : this(parentForm, splashFormType, useFadeIn, useFadeOut) { }
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, int closingDelay) : this(parentForm, splashFormType, useFadeIn, useFadeOut) { ClosingDelay = closingDelay; }
        public static SplashScreenManager Default { get; private set; }
        /// <summary>
        /// ClosingDelay is stored but CloseWaitForm closes immediately. In DevExpress the form
        /// stays up for this many milliseconds after closing is requested.
        /// </summary>
        public int ClosingDelay { get; set; }
        public bool IsSplashFormVisible => form != null && !form.IsDisposed && form.Visible;

        public void ShowWaitForm()
        {
            if (IsSplashFormVisible) return;
            form = formType != null && typeof(Form).IsAssignableFrom(formType) ? (Form)Activator.CreateInstance(formType) : new XtraWaitForm.WaitForm { Size = new Size(260, 80) };
            if (form is XtraWaitForm.WaitForm && form.Controls.Count == 0) form.Controls.Add(new XtraWaitForm.ProgressPanel { Dock = DockStyle.Fill });
            var owner = parent != null && !parent.IsDisposed && parent.Visible ? parent : null;
            var area = owner != null ? owner.Bounds : Screen.PrimaryScreen.WorkingArea;
            form.StartPosition = FormStartPosition.Manual;
            form.Location = new Point(area.X + (area.Width - form.Width) / 2, area.Y + (area.Height - form.Height) / 2);
            if (owner != null) form.Show(owner); else form.Show();
            form.Refresh();
            Default = this;
        }
        public void CloseWaitForm()
        {
            if (form == null) return;
            var f = form; form = null;
            if (!f.IsDisposed) { f.Close(); f.Dispose(); }
            if (Default == this) Default = null;
            if (parent != null && !parent.IsDisposed && parent.Visible) parent.Activate();
        }
        /// <summary>Called by one screen after it drops a row; a wait form shows no data, so there is nothing to refresh.</summary>
        public void RefreshDataSource() { }
        public void SetWaitFormCaption(string caption) { if (form is XtraWaitForm.WaitForm w) { w.SetCaption(caption); w.Refresh(); } else SetPanel(caption, null); }
        public void SetWaitFormDescription(string description) { if (form is XtraWaitForm.WaitForm w) { w.SetDescription(description); w.Refresh(); } else SetPanel(null, description); }
        void SetPanel(string caption, string description)
        {
            if (form == null) return;
            foreach (Control c in form.Controls) if (c is XtraWaitForm.ProgressPanel p) { if (caption != null) p.Caption = caption; if (description != null) p.Description = description; }
            form.Refresh();
        }

        public static void ShowForm(Type type) => ShowForm(null, type, true, true, false);
        public static void ShowForm(Form parentForm, Type type, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened)
        {
            if (Default != null && Default.IsSplashFormVisible) { if (throwExceptionIfAlreadyOpened) throw new InvalidOperationException("Splash Form has already been opened"); return; }
            new SplashScreenManager(parentForm, type, useFadeIn, useFadeOut).ShowWaitForm();
        }
        public static void ShowForm(Form parentForm, Type type, bool useFadeIn, bool useFadeOut) => ShowForm(parentForm, type, useFadeIn, useFadeOut, false);
        public static void CloseForm() => Default?.CloseWaitForm();
        public static void CloseForm(bool throwExceptionIfAlreadyClosed)
        {
            if (Default == null) { if (throwExceptionIfAlreadyClosed) throw new InvalidOperationException("Splash Form is not opened"); return; }
            Default.CloseWaitForm();
        }
        protected override void Dispose(bool disposing) { if (disposing) CloseWaitForm(); base.Dispose(disposing); }
    }
}
