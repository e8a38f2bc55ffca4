// Stand-in for DevExpress.XtraBars.Docking (dock panels) written for this project from its callers.
// A DockPanel is a captioned panel docked to a side of the form; an auto-hidden one sits as a tab in an AutoHideContainer and slides out when its tab is clicked.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Docking
{
    /// <summary>
    /// Docked panels here are plain WinForms panels. DockManager places its root and hidden panels
    /// on the form once Form is set outside a BeginInit/EndInit pair. AutoHideContainer draws one
    /// tab per panel it holds or has popped out. Clicking a tab moves that panel from the strip
    /// into the strip's parent at the strip's child index, and back again.
    /// </summary>
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible, Hidden, AutoHide }

    public class VisibilityChangedEventArgs : EventArgs
    {
        public VisibilityChangedEventArgs(DockPanel panel, DockVisibility oldVisibility) { Panel = panel; OldVisibility = oldVisibility; }
        public DockPanel Panel { get; }
        public DockVisibility Visibility => Panel.Visibility;
        public DockVisibility OldVisibility { get; }
    }
    public delegate void VisibilityChangedEventHandler(object sender, VisibilityChangedEventArgs e);

    /// <summary>
    /// Only ShowCloseButton is read here, and no code drags, floats or maximizes a panel. The other
    /// flags change nothing, unlike DevExpress, where they govern what the user may do with a
    /// panel.
    /// </summary>
    public class DockPanelOptions
    {
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
        public bool AllowFloating { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
        public bool AllowDockFill { get; set; } = true;
        public bool AllowDockTop { get; set; } = true;
        public bool AllowDockBottom { get; set; } = true;
        public bool AllowDockLeft { get; set; } = true;
        public bool AllowDockRight { get; set; } = true;
        public bool AllowDockAsTabbedDocument { get; set; }
    }

    /// <summary>
    /// Only ShowCloseButton is read, by DockPanel.OnLayout. FloatOnDblClick, ShowMaximizeButton and
    /// CloseActiveTabOnly have no effect, unlike DevExpress, which applies them to its panels.
    /// </summary>
    public class DockingOptions
    {
        public bool ShowCloseButton { get; set; } = true;
        public bool ShowMaximizeButton { get; set; } = true;
        public bool FloatOnDblClick { get; set; } = true;
        public bool CloseActiveTabOnly { get; set; } = true;
    }

    public class ControlContainer : Panel { }

    /// <summary>A strip at a form edge holding the tabs of auto-hidden panels.</summary>
    public class AutoHideContainer : Panel
    {
        internal IEnumerable<DockPanel> Panels => Controls.OfType<DockPanel>().Concat(popped);
        internal readonly List<DockPanel> popped = new List<DockPanel>();
        bool Vertical => Dock == DockStyle.Left || Dock == DockStyle.Right;
        protected override void OnControlAdded(ControlEventArgs e) { base.OnControlAdded(e); if (e.Control is DockPanel p) { p.Home = this; p.Visible = false; } Invalidate(); }

        Rectangle TabBounds(int i, int n)
        {
            int length = (Vertical ? Height : Width) / Math.Max(1, n);
            return Vertical ? new Rectangle(0, i * length, Width, length) : new Rectangle(i * length, 0, length, Height);
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var panels = Panels.ToList();
            for (int i = 0; i < panels.Count; i++)
            {
                var r = TabBounds(i, panels.Count);
                ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
                using (var f = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center, FormatFlags = Vertical ? StringFormatFlags.DirectionVertical : 0 })
                    e.Graphics.DrawString(panels[i].Text, Font, SystemBrushes.ControlText, r, f);
            }
        }
        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            var panels = Panels.ToList();
            for (int i = 0; i < panels.Count; i++) if (TabBounds(i, panels.Count).Contains(e.Location)) panels[i].ToggleSlide();
        }
        protected override void OnResize(EventArgs eventargs) { base.OnResize(eventargs); Invalidate(); }
        bool autoDock;
        /// <summary>Without a side of its own (none came from the resources) the strip takes the side of its first panel.</summary>
        protected override void OnLayout(LayoutEventArgs levent)
        {
            var first = Panels.FirstOrDefault();
            if ((Dock == DockStyle.None || autoDock) && first != null && first.Dock != DockingStyle.Fill && first.Dock != DockingStyle.Float)
            {
                Dock = first.Dock == DockingStyle.Top ? DockStyle.Top : first.Dock == DockingStyle.Bottom ? DockStyle.Bottom : first.Dock == DockingStyle.Right ? DockStyle.Right : DockStyle.Left;
                autoDock = true;
                if (Vertical) Width = 22; else Height = 22;
            }
            base.OnLayout(levent);
        }
    }

    /// <summary>A captioned panel docked to a side of the form; Visibility shows, hides or auto-hides it.</summary>
    public class DockPanel : Panel
    {
        readonly Panel header = new Panel { Dock = DockStyle.Top, Height = 20 };
        readonly Label caption = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true };
        readonly Button close = new Button { Dock = DockStyle.Right, Width = 20, Text = "x", FlatStyle = FlatStyle.Flat, TabStop = false };
        DockVisibility visibility = DockVisibility.Visible;
        DockingStyle dock = DockingStyle.Left;
        internal AutoHideContainer Home;

        public DockPanel()
        {
            close.FlatAppearance.BorderSize = 0;
            close.Click += (s, e) => Visibility = DockVisibility.Hidden;
            header.Controls.Add(caption);
            header.Controls.Add(close);
            Controls.Add(header);
        }
        public DockPanelOptions Options { get; } = new DockPanelOptions();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public Guid ID { get; set; } = Guid.NewGuid();
        public Size OriginalSize { get; set; }
        public DockingStyle SavedDock { get; set; }
        public int SavedIndex { get; set; }
        public Size FloatSize { get; set; }
        public bool FloatVertical { get; set; }
        public Point FloatLocation { get; set; }
        public DockManager DockManager { get; internal set; }
        public ControlContainer ControlContainer => Controls.OfType<ControlContainer>().FirstOrDefault();
        public event VisibilityChangedEventHandler VisibilityChanged;

        public override string Text { get => base.Text; set { base.Text = value; caption.Text = value; Home?.Invalidate(); } }

        public new DockingStyle Dock
        {
            get => dock;
            set
            {
                dock = value;
                base.Dock = value == DockingStyle.Top ? DockStyle.Top : value == DockingStyle.Bottom ? DockStyle.Bottom : value == DockingStyle.Right ? DockStyle.Right
                    : value == DockingStyle.Fill ? DockStyle.Fill : value == DockingStyle.Float ? DockStyle.None : DockStyle.Left;
                Home?.PerformLayout();
            }
        }

        public DockVisibility Visibility
        {
            get => visibility;
            set
            {
                if (visibility == value) return;
                var old = visibility;
                visibility = value;
                if (Parent is AutoHideContainer c) Home = c;
                if (value == DockVisibility.AutoHide && Home != null) SlideIn();
                else if (value == DockVisibility.Visible && Home != null && Parent == Home) { Visible = false; PopOut(false); }
                else Visible = value != DockVisibility.Hidden;
                Home?.Invalidate();
                VisibilityChanged?.Invoke(this, new VisibilityChangedEventArgs(this, old));
            }
        }

        /// <summary>Shows an auto-hidden panel beside its tab strip, or puts it back.</summary>
        internal void ToggleSlide() { if (Parent == Home) PopOut(true); else SlideIn(); }

        /// <summary>Docks the panel beside its tab strip: slid out over the content, or (made visible) taking its side's room.</summary>
        void PopOut(bool slide)
        {
            var host = Home?.Parent;
            if (host == null) return;
            int index = host.Controls.GetChildIndex(Home);
            Home.Controls.Remove(this);
            Home.popped.Add(this);
            host.Controls.Add(this);
            host.Controls.SetChildIndex(this, index);
            Dock = dock;
            if (OriginalSize.Width > 0) Size = OriginalSize;
            Visible = true;
            if (slide) BringToFront();
        }
        void SlideIn()
        {
            if (Home == null) return;
            Visible = false;
            if (Parent != Home) { Parent?.Controls.Remove(this); Home.popped.Remove(this); Home.Controls.Add(this); }
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is ControlContainer cc) { cc.Dock = DockStyle.Fill; Controls.SetChildIndex(cc, 0); }
        }
        protected override void OnLayout(LayoutEventArgs levent)
        {
            close.Visible = Options.ShowCloseButton && (DockManager?.DockingOptions.ShowCloseButton ?? true);
            base.OnLayout(levent);
        }
    }

    public class DockPanelCollection : DevExpress.Stub.ItemCollection<DockPanel>
    {
        public DockPanel this[string name] => this.FirstOrDefault(p => p.Name == name);
    }

    /// <summary>Places its root panels on the form, docked at their sides inside the bars.</summary>
    public class DockManager : Component, ISupportInitialize
    {
        Control form;
        int initializing;
        public DockManager() { }
        public DockManager(IContainer container) { container?.Add(this); }
        public DockPanelCollection RootPanels { get; } = new DockPanelCollection();
        public DockPanelCollection HiddenPanels { get; } = new DockPanelCollection();
        public DevExpress.Stub.ItemCollection<AutoHideContainer> AutoHideContainers { get; } = new DevExpress.Stub.ItemCollection<AutoHideContainer>();
        public StringCollection TopZIndexControls { get; } = new StringCollection();
        public DockingOptions DockingOptions { get; } = new DockingOptions();
        public object MenuManager { get; set; }
        /// <summary>
        /// The fade and auto-hide speeds are stored but never read: a panel appears and vanishes at
        /// once rather than sliding with animation as in DevExpress.
        /// </summary>
        public int DockModeVS2005FadeSpeed { get; set; }
        public int DockModeVS2005FadeFramesCount { get; set; }
        public int AutoHideSpeed { get; set; }

        /// <summary>Every panel of the manager: docked, hidden and auto-hidden.</summary>
        public DockPanelCollection Panels
        {
            get
            {
                var all = new DockPanelCollection();
                foreach (var p in RootPanels.Concat(HiddenPanels).Concat(AutoHideContainers.SelectMany(c => c.Panels)).Distinct()) all.Add(p);
                return all;
            }
        }

        public Control Form { get => form; set { form = value; if (initializing == 0) Place(); } }
        public void BeginInit() => initializing++;
        public void EndInit() { if (initializing > 0) initializing--; if (initializing == 0) Place(); }

        void Place()
        {
            if (form == null) return;
            foreach (var p in Panels) p.DockManager = this;
            foreach (var p in RootPanels.Concat(HiddenPanels))
            {
                if (p.Parent == null) form.Controls.Add(p);
                if (HiddenPanels.Contains(p)) p.Visibility = DockVisibility.Hidden;
            }
            // Controls named in TopZIndexControls (the bar dock areas) stay outermost.
            foreach (var c in form.Controls.Cast<Control>().Where(c => TopZIndexControls.Contains(c.GetType().FullName)).ToList()) c.SendToBack();
        }

        /// <summary>Writes each panel's id, caption, side, visibility and size as XML.</summary>
        public void SaveLayoutToStream(Stream stream)
        {
            // The stub writes its own flat XML of these few attributes, unlike DevExpress, whose
            // saved layout also keeps floating and tabbed arrangements.
            var doc = new XElement("DockLayout", Panels.Select(p => new XElement("Panel",
                new XAttribute("ID", p.ID), new XAttribute("Name", p.Name ?? ""), new XAttribute("Text", p.Text ?? ""), new XAttribute("Dock", p.Dock),
                new XAttribute("Visibility", p.Visibility), new XAttribute("Width", p.Width), new XAttribute("Height", p.Height))));
            doc.Save(stream);
        }

        /// <summary>Gives each panel that SaveLayoutToStream wrote, found by its id, its side, visibility and size back.</summary>
        public void RestoreLayoutFromStream(Stream stream)
        {
            foreach (var e in XElement.Load(stream).Elements("Panel"))
            {
                var p = Panels.FirstOrDefault(x => x.ID == Guid.Parse((string)e.Attribute("ID")));
                if (p == null) continue;
                p.Dock = (DockingStyle)Enum.Parse(typeof(DockingStyle), (string)e.Attribute("Dock"));
                p.Size = new Size((int)e.Attribute("Width"), (int)e.Attribute("Height"));
                p.Visibility = (DockVisibility)Enum.Parse(typeof(DockVisibility), (string)e.Attribute("Visibility"));
            }
        }
    }
}
