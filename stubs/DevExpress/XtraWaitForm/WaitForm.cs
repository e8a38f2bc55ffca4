// Stand-in for DevExpress.XtraWaitForm and DevExpress.XtraSplashScreen written for this project from their callers.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraWaitForm
{
    /// <summary>A small borderless form shown while work runs; its subclass shows caption and description.</summary>
    public class WaitForm : Form
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle;
            ControlBox = false;
            ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;
        }
        public virtual void SetCaption(string caption) { }
        public virtual void SetDescription(string description) { }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
    }

    /// <summary>A caption and description beside a running progress bar.</summary>
    public class ProgressPanel : Control
    {
        readonly Label caption = new Label { AutoSize = false, Dock = DockStyle.Top, Height = 20, Font = new Font(Control.DefaultFont, FontStyle.Bold) };
        readonly Label description = new Label { AutoSize = false, Dock = DockStyle.Top, Height = 18 };
        readonly ProgressBar bar = new ProgressBar { Style = ProgressBarStyle.Marquee, Dock = DockStyle.Left, Width = 36 };
        public ProgressPanel()
        {
            var texts = new Panel { Dock = DockStyle.Fill };
            texts.Controls.Add(description);
            texts.Controls.Add(caption);
            Controls.Add(texts);
            Controls.Add(bar);
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDescription { get; } = new AppearanceObject();
        public bool AutoHeight { get; set; }
        public int ImageHorzOffset { get; set; }
        public string Caption { get => caption.Text; set => caption.Text = value; }
        public string Description { get => description.Text; set => description.Text = value; }
    }
}

namespace DevExpress.XtraSplashScreen
{
    /// <summary>Shows an instance of a WaitForm type over the parent form while the parent works.</summary>
    public class SplashScreenManager : Component
    {
        readonly Form parent;
        readonly Type formType;
        Form shown;
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { parent = parentForm; formType = splashFormType; }
        public int ClosingDelay { get; set; }
        public bool IsSplashFormVisible => shown != null && shown.Visible;
        public void ShowWaitForm()
        {
            if (IsSplashFormVisible) return;
            shown = (Form)Activator.CreateInstance(formType);
            if (parent != null && parent.IsHandleCreated)
            {
                shown.StartPosition = FormStartPosition.Manual;
                shown.Location = new Point(parent.Left + (parent.Width - shown.Width) / 2, parent.Top + (parent.Height - shown.Height) / 2);
                shown.Show(parent);
            }
            else { shown.StartPosition = FormStartPosition.CenterScreen; shown.Show(); }
            shown.Refresh();
        }
        public void CloseWaitForm()
        {
            if (shown == null) return;
            shown.Close();
            shown.Dispose();
            shown = null;
        }
    }
}
