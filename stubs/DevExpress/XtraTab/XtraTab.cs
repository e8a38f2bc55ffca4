// Stand-in for DevExpress.XtraTab written for this project from its callers, on the WinForms TabControl.
using System;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public class PageAppearance
    {
        public AppearanceObject PageClient { get; } = new AppearanceObject();
        public AppearanceObject Header { get; } = new AppearanceObject();
    }

    /// <summary>A tab page; PageEnabled false makes it unselectable, PageVisible false takes it out of the tab control until set back.</summary>
    public class XtraTabPage : TabPage
    {
        bool pageEnabled = true, pageVisible = true;
        internal XtraTabControl HiddenFrom;
        internal int HiddenIndex;
        public PageAppearance Appearance { get; } = new PageAppearance();
        public bool PageEnabled { get => pageEnabled; set { pageEnabled = value; Enabled = value; } }
        /// <summary>
        /// Hiding takes the page out of TabPages in this stub, and showing puts it back at its old
        /// index (clamped to the count). In DevExpress a hidden page stays in TabPages and only its
        /// header is hidden.
        /// </summary>
        public bool PageVisible
        {
            get => pageVisible;
            set
            {
                if (pageVisible == value) return;
                pageVisible = value;
                if (!value && Parent is XtraTabControl tc) tc.HidePage(this);
                else if (value && HiddenFrom != null) { var tc2 = HiddenFrom; HiddenFrom = null; tc2.TabPages.Insert(Math.Min(HiddenIndex, tc2.TabPages.Count), this); }
            }
        }
    }

    public class XtraTabControl : TabControl, System.ComponentModel.ISupportInitialize
    {
        public void BeginInit() { }
        public void EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        public UserLookAndFeel LookAndFeel { get; }
        public XtraTabControl() { LookAndFeel = new UserLookAndFeel(this); }
        public object Images { get => ImageList; set => ImageList = value as ImageList; }
        public bool MultiLine { get => Multiline; set => Multiline = value; }
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set { if (value != null && TabPages.Contains(value)) SelectedTab = value; } }
        public int SelectedTabPageIndex { get => SelectedIndex; set => SelectedIndex = value; }

        internal void HidePage(XtraTabPage page)
        {
            page.HiddenIndex = TabPages.IndexOf(page);
            page.HiddenFrom = this;
            TabPages.Remove(page);
        }
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is XtraTabPage p && !p.PageVisible) HidePage(p);
        }
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            if (e.TabPage is XtraTabPage p && !p.PageEnabled) e.Cancel = true;
            base.OnSelecting(e);
        }
    }
}
