// Stand-in for DevExpress.XtraBars BarManager, Bar and BarDockControl written for this project from its callers.
// Bars show as WinForms MenuStrip (main menu), StatusStrip (status bar) or ToolStrip (toolbars) inside the form's BarDockControls.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public class BarManagerMergeEventArgs : EventArgs
    {
        public BarManagerMergeEventArgs(BarManager childManager) { ChildManager = childManager; }
        public BarManager ChildManager { get; }
    }
    public delegate void BarManagerMergeEventHandler(object sender, BarManagerMergeEventArgs e);

    public class BarOptions
    {
        public bool UseWholeRow { get; set; }
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DrawDragBorder { get; set; } = true;
        public bool DisableCustomization { get; set; }
        public bool MultiLine { get; set; }
        public bool RotateWhenVertical { get; set; } = true;
        public bool DrawSizeGrip { get; set; }
        public bool DisableClose { get; set; }
    }

    public class BarAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
    }

    /// <summary>A toolbar, main menu or status bar: a row of item links.</summary>
    public class Bar : Component
    {
        bool visible = true;
        List<BarItemLink> merged;
        internal ToolStrip Strip;

        public Bar() { LinksPersistInfo = new LinksInfo(ItemLinks); ItemLinks.Changed += (s, e) => Rebuild(); }
        public Bar(BarManager manager, string name) : this() { BarName = name; manager?.Bars.Add(this); }
        public BarManager Manager { get; internal set; }
        public string BarName { get; set; } = "";
        public string Text { get; set; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; } = BarDockStyle.Top;
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public DefaultBoolean HideWhenMerging { get; set; }
        public BarOptions OptionsBar { get; } = new BarOptions();
        public BarAppearances BarAppearance { get; } = new BarAppearances();
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public LinksInfo LinksPersistInfo { get; }
        public bool Visible
        {
            get => visible;
            set { visible = value; if (Strip != null) { Strip.Visible = value; (Strip.Parent as BarDockControl)?.PerformLayout(); } }
        }

        /// <summary>Shows the links of <paramref name="bar"/> among this bar's, merged by caption, MergeType and MergeOrder, until UnMerge.</summary>
        public void Merge(Bar bar)
        {
            if (bar == null) return;
            merged = MergeLinks(ItemLinks, bar.ItemLinks);
            Rebuild();
        }
        public void UnMerge() { merged = null; Rebuild(); }

        static string Plain(string s) => (s ?? "").Replace("&", "").Trim().ToUpperInvariant();
        /// <summary>Items match by caption; where a caption is missing (not in the resources) by name.</summary>
        static bool Same(BarItem a, BarItem b) =>
            a.Caption.Length > 0 && b.Caption.Length > 0 ? Plain(a.Caption) == Plain(b.Caption) : Plain(a.Name).Length > 0 && Plain(a.Name) == Plain(b.Name);

        /// <summary>
        /// The links of a parent list with a child list merged in: Remove items drop out; a child sub-menu that matches a parent sub-menu
        /// (either marked MergeItems) merges its links into it; Replace takes the place of the parent item of the same caption; others are added;
        /// the result is ordered by MergeOrder.
        /// </summary>
        internal static List<BarItemLink> MergeLinks(IEnumerable<BarItemLink> parent, IEnumerable<BarItemLink> child)
        {
            var result = parent.Where(l => l.Item.MergeType != BarMenuMerge.Remove).ToList();
            foreach (var c in child)
            {
                if (c.Item.MergeType == BarMenuMerge.Remove) continue;
                int i = result.FindIndex(p => Same(p.Item, c.Item));
                if (i >= 0 && c.Item is BarSubItem cs && result[i].Item is BarSubItem ps && (cs.MergeType == BarMenuMerge.MergeItems || ps.MergeType == BarMenuMerge.MergeItems))
                    result[i] = new BarItemLink(ps, result[i].BeginGroup) { MergedLinks = MergeLinks(result[i].MergedLinks ?? ps.ItemLinks, cs.ItemLinks), MergedFrom = cs };
                else if (i >= 0 && c.Item.MergeType == BarMenuMerge.Replace) result[i] = c;
                else result.Add(c);
            }
            return result.OrderBy(l => l.Item.MergeOrder).ToList();
        }

        internal void Rebuild()
        {
            if (Strip == null || Manager == null || !Manager.CanRefresh) return;
            Strip.SuspendLayout();
            BarManager.FillItems(Strip.Items, merged ?? (IEnumerable<BarItemLink>)ItemLinks, Strip is MenuStrip, Strip);
            Strip.ResumeLayout();
            (Strip.Parent as BarDockControl)?.PerformLayout();
        }
    }

    public class BarCollection : DevExpress.Stub.ItemCollection<Bar>
    {
        readonly BarManager manager;
        internal BarCollection(BarManager manager) { this.manager = manager; }
        public Bar this[string name] => this.FirstOrDefault(b => b.BarName == name);
        protected override void InsertItem(int index, Bar item) { base.InsertItem(index, item); item.Manager = manager; manager.AttachBar(item); }
    }

    public class BarItems : DevExpress.Stub.ItemCollection<BarItem>
    {
        readonly BarManager manager;
        internal BarItems(BarManager manager) { this.manager = manager; }
        protected override void InsertItem(int index, BarItem item) { base.InsertItem(index, item); if (item.Manager == null) item.Manager = manager; }
    }

    public class BarDockControls : DevExpress.Stub.ItemCollection<BarDockControl>
    {
        static readonly BarDockStyle[] sides = { BarDockStyle.Top, BarDockStyle.Bottom, BarDockStyle.Left, BarDockStyle.Right };
        readonly BarManager manager;
        internal BarDockControls(BarManager manager) { this.manager = manager; }
        /// <summary>The designer adds the top, bottom, left and right dock controls in that order.</summary>
        protected override void InsertItem(int index, BarDockControl item)
        {
            base.InsertItem(index, item);
            item.Manager = manager;
            if (Count <= sides.Length) item.DockStyle = sides[Count - 1];
        }
    }

    /// <summary>Owns the bars and items of a form; Merge/UnMerge tell when an MDI child with its own manager becomes (or stops being) the active one.</summary>
    public class BarManager : Component, ISupportInitialize
    {
        static readonly List<WeakReference<BarManager>> all = new List<WeakReference<BarManager>>();
        Control form;
        int updating, initializing;
        bool built;
        BarManager mergedChild;
        readonly HashSet<Form> watchedChildren = new HashSet<Form>();

        public BarManager()
        {
            Bars = new BarCollection(this); Items = new BarItems(this); DockControls = new BarDockControls(this);
            lock (all) { all.RemoveAll(w => !w.TryGetTarget(out _)); all.Add(new WeakReference<BarManager>(this)); }
        }
        public BarManager(IContainer container) : this() { container?.Add(this); }

        public BarCollection Bars { get; }
        public BarItems Items { get; }
        public BarDockControls DockControls { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object Images { get; set; }
        public ImageCollectionStreamer ImageStream { get; set; }
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public int MaxItemId { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public Docking.DockManager DockManager { get; set; }
        public bool AllowCustomization { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool AllowItemAnimatedHighlighting { get; set; } = true;
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        public bool AllowMergeInvisibleLinks { get; set; }
        public bool ShowFullMenus { get; set; }
        public bool TransparentEditors { get; set; }
        public BarMdiMenuMergeStyle MdiMenuMergeStyle { get; set; }

        public event BarManagerMergeEventHandler Merge;
        public event BarManagerMergeEventHandler UnMerge;
        public event ItemClickEventHandler ItemClick;
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);

        public int GetNewItemId() => MaxItemId++;

        public Control Form
        {
            get => form;
            set
            {
                form = value;
                if (form == null) return;
                form.HandleCreated += (s, e) => { if (!built) Build(); };
                if (form is Form f) f.MdiChildActivate += (s, e) => UpdateMerge();
                if (form.IsHandleCreated) Build();
            }
        }

        public void BeginUpdate() => updating++;
        public void EndUpdate() { if (updating > 0) updating--; RefreshBars(); }
        public void BeginInit() => initializing++;
        public void EndInit() { if (initializing > 0) initializing--; Build(); }

        internal bool CanRefresh => built && updating == 0 && initializing == 0;

        bool refreshPending;
        /// <summary>Rebuilds every bar's strip from its links; once the form runs, after the current event (a menu may be open).</summary>
        internal void RefreshBars()
        {
            if (!CanRefresh) return;
            if (form == null || !form.IsHandleCreated) { foreach (var b in Bars) b.Rebuild(); return; }
            if (refreshPending) return;
            refreshPending = true;
            form.BeginInvoke((Action)(() => { refreshPending = false; if (CanRefresh) foreach (var b in Bars) b.Rebuild(); }));
        }

        internal void AttachBar(Bar bar) { if (built) { CreateStrip(bar); bar.Rebuild(); } }

        void Build()
        {
            if (form == null || initializing > 0) return;
            if (!built) { built = true; foreach (var b in Bars) CreateStrip(b); }
            if (CanRefresh) foreach (var b in Bars) b.Rebuild();
        }

        void CreateStrip(Bar bar)
        {
            if (bar.Strip != null) return;
            ToolStrip strip = bar == MainMenu ? new BarMenuStrip() : bar == StatusBar ? new StatusStrip { SizingGrip = false } : new BarToolStrip { GripStyle = ToolStripGripStyle.Hidden };
            strip.Dock = DockStyle.None;
            strip.AutoSize = false;
            strip.Tag = bar;
            strip.Visible = bar.Visible;
            strip.ImageList = Images as ImageList;
            bar.Strip = strip;
            var dock = DockControls.FirstOrDefault(d => d.DockStyle == bar.DockStyle) ?? DockControls.FirstOrDefault();
            if (dock != null) dock.Controls.Add(strip);
            else
            {
                strip.AutoSize = true;
                strip.Dock = bar.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : bar.DockStyle == BarDockStyle.Left ? DockStyle.Left : bar.DockStyle == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
                form.Controls.Add(strip);
            }
        }

        /// <summary>
        /// A main menu's strip. Mono leaves a menu strip that Escape returned to from its drop-down as the keyboard capture, and its
        /// message loop asks that strip for its handle at the next click or key, even once it is disposed with its window; a main menu
        /// strip that goes with its window leaves that menu mode first, as Escape pressed on it does.
        /// </summary>
        class BarMenuStrip : MenuStrip
        {
            protected override void Dispose(bool disposing) { if (disposing) ProcessDialogKey(Keys.Escape); base.Dispose(disposing); }
        }

        /// <summary>
        /// A toolbar's strip. Mono hands an item that fits again from the overflow back to the bar with the overflow laid out once more
        /// while its list still holds the item: the item keeps its place in the overflow, drawn at the bar's left over the first items,
        /// where a click reaches those. The bar's items are placed again once each is back on the bar.
        /// </summary>
        class BarToolStrip : ToolStrip
        {
            protected override void SetDisplayedItems() { base.SetDisplayedItems(); LayoutEngine.Layout(this, new LayoutEventArgs(this, null)); }
        }

        /// <summary>Replaces the ToolStrip items in <paramref name="items"/> with views of <paramref name="links"/>.</summary>
        internal static void FillItems(ToolStripItemCollection items, IEnumerable<BarItemLink> links, bool inMenu, ToolStrip owner)
        {
            var old = items.Cast<ToolStripItem>().ToList();
            items.Clear();
            foreach (var o in old) o.Dispose();
            foreach (var l in links.ToList())
            {
                var views = l.Item.CreateViews(l, inMenu, owner).ToArray();
                if (l.BeginGroup && items.Count > 0 && views.Length > 0) items.Add(new ToolStripSeparator { Font = BarItem.ViewFont });
                items.AddRange(views);
            }
        }
        internal static void FillMenu(ToolStripItemCollection items, IEnumerable<BarItemLink> links) => FillItems(items, links, true, null);

        static BarManager FindManager(Control owner)
        {
            lock (all)
                foreach (var w in all) if (w.TryGetTarget(out var m) && m.form == owner) return m;
            return null;
        }

        /// <summary>Raises UnMerge for the child manager merged so far and Merge for the active MDI child's manager, as the MdiMenuMergeStyle allows.</summary>
        void UpdateMerge()
        {
            var f = form as Form;
            var child = f?.ActiveMdiChild;
            if (child != null && watchedChildren.Add(child))
            {
                child.Resize += (s, e) => UpdateMerge();
                child.FormClosed += (s, e) => { watchedChildren.Remove(child); UpdateMerge(); };
            }
            var target = child == null || child.IsDisposed ? null : FindManager(child);
            if (target != null && (MdiMenuMergeStyle == BarMdiMenuMergeStyle.Never ||
                MdiMenuMergeStyle == BarMdiMenuMergeStyle.OnlyWhenChildMaximized && child.WindowState != FormWindowState.Maximized)) target = null;
            if (target == mergedChild) return;
            if (mergedChild != null) { var old = mergedChild; mergedChild = null; UnMerge?.Invoke(this, new BarManagerMergeEventArgs(old)); }
            if (target != null) { mergedChild = target; Merge?.Invoke(this, new BarManagerMergeEventArgs(target)); }
        }
    }

    /// <summary>An edge area of the form that holds the bars docked there, stacked by DockRow.</summary>
    public class BarDockControl : Control
    {
        public BarDockControl() { SetStyle(ControlStyles.Selectable, false); TabStop = false; }
        public BarManager Manager { get; set; }
        BarDockStyle side;
        public BarDockStyle DockStyle
        {
            get => side;
            set { side = value; Dock = value == BarDockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : value == BarDockStyle.Left ? System.Windows.Forms.DockStyle.Left : value == BarDockStyle.Right ? System.Windows.Forms.DockStyle.Right : System.Windows.Forms.DockStyle.Top; }
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public new bool AllowDrop { get => base.AllowDrop; set { base.AllowDrop = value; foreach (Control c in Controls) c.AllowDrop = value; } }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            var c = e.Control;
            c.AllowDrop = AllowDrop;
            c.DragEnter += (s, a) => OnDragEnter(a);
            c.DragOver += (s, a) => OnDragOver(a);
            c.DragDrop += (s, a) => OnDragDrop(a);
            c.DragLeave += (s, a) => OnDragLeave(a);
        }

        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            bool horizontal = side == BarDockStyle.Top || side == BarDockStyle.Bottom;
            int pos = 0;
            foreach (var strip in Controls.OfType<ToolStrip>().Where(s => (s.Tag as Bar)?.Visible ?? true).OrderBy(s => (s.Tag as Bar)?.DockRow ?? 0).ThenBy(s => (s.Tag as Bar)?.DockCol ?? 0))
            {
                if (!horizontal) strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow;
                var size = strip.GetPreferredSize(Size.Empty);
                // Mono measures a strip by its items' laid-out height, which the last layout stretched to the strip: each layout
                // would add the strip's padding again. A row takes its items' own heights instead.
                var items = strip.Items.Cast<ToolStripItem>().Where(i => i.Available).ToList();
                if (horizontal && items.Count > 0) size.Height = items.Max(i => i.GetPreferredSize(Size.Empty).Height + i.Margin.Vertical) + strip.Padding.Vertical;
                if (horizontal) { strip.SetBounds(0, pos, Width, size.Height); pos += size.Height; }
                else { strip.SetBounds(pos, 0, size.Width, Height); pos += size.Width; }
            }
            if (horizontal && Height != pos) Height = pos;
            else if (!horizontal && Width != pos) Width = pos;
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); PerformLayout(); }
    }

    public class StandaloneBarDockControl : BarDockControl { }
}
