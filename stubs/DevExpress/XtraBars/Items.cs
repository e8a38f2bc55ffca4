// Stand-in for DevExpress.XtraBars items (BarItem and kin, links, event args) written for this project from its callers.
// Each item shows as WinForms ToolStrip items (menu entries or toolbar buttons) that follow its Caption, Enabled, Visibility, Checked and image.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    /// <summary>
    /// Each bar item builds ToolStrip views in CreateViews and keeps them in Views until they are
    /// disposed. UpdateViews pushes every property change to those views. A click on a view comes
    /// back through OnClick with the link that made it. Container items refill their drop-downs
    /// from their links each time one opens.
    /// </summary>
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    [Flags] public enum BarCanDockStyle { None = 0, Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }
    public enum BarMenuMerge { Add, Replace, MergeItems, Remove }
    public enum BarButtonStyle { Default, Check, DropDown, CheckDropDown }
    public enum BarItemLinkAlignment { Default, Left, Right }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarStaticItemSize { None, Content, Spring }
    public enum BarItemEventFireMode { Default, Immediate, Postponed }
    public enum BarMdiMenuMergeStyle { Always, WhenChildActivated, OnlyWhenChildMaximized, Never }
    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, PaintStyle = 2, Glyph = 4, Width = 8, KeyTip = 16 }

    public class BarShortcut
    {
        public BarShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
    }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class ListItemClickEventArgs : EventArgs
    {
        public ListItemClickEventArgs(int index) { Index = index; }
        public int Index { get; }
    }
    public delegate void ListItemClickEventHandler(object sender, ListItemClickEventArgs e);

    /// <summary>
    /// These appearances are stored but never applied to the ToolStrip views, so fonts and colors
    /// set here don't show, unlike DevExpress, which paints items with them.
    /// </summary>
    public class BarItemAppearance
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }

    /// <summary>One place an item shows: in a bar or a sub-menu. MergedLinks/MergedFrom are set on links the merge of two menus made.</summary>
    public class BarItemLink
    {
        int imageIndex = -1;
        public BarItemLink(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public BarItem Item { get; }
        public int ItemId => Item.Id;
        public bool BeginGroup { get; set; }
        public string Caption => Item.Caption;
        public int ImageIndex { get => imageIndex >= 0 ? imageIndex : Item.ImageIndex; set { imageIndex = value; Item.UpdateViews(); } }
        public bool Visible { get; set; } = true;
        internal List<BarItemLink> MergedLinks;
        internal BarSubItem MergedFrom;
    }

    public class BarItemLinkCollection : List<BarItemLink>
    {
        internal event EventHandler Changed;
        internal void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);
    }

    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        /// <summary>
        /// userDefine is ignored. PaintStyle is kept, but LinksInfo never passes it to the link it
        /// makes. In DevExpress these flags mark which link settings override the item's own.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) { Item = item; PaintStyle = paintStyle; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, bool beginGroup, BarItemPaintStyle paintStyle) { Item = item; BeginGroup = beginGroup; PaintStyle = paintStyle; }
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
    }

    /// <summary>The designer's list of links; adding to it adds links to the owner's ItemLinks.</summary>
    public class LinksInfo : DevExpress.Stub.ItemCollection<LinkPersistInfo>
    {
        readonly BarItemLinkCollection links;
        internal LinksInfo(BarItemLinkCollection links) { this.links = links; }
        protected override void InsertItem(int index, LinkPersistInfo item)
        {
            base.InsertItem(index, item);
            if (item.Item != null) links.Add(new BarItemLink(item.Item, item.BeginGroup));
            links.OnChanged();
        }
    }

    /// <summary>A command of a bar manager, shown through links in bars and menus.</summary>
    public class BarItem : Component
    {
        string caption = "", hint;
        bool enabled = true;
        BarItemVisibility visibility;
        int imageIndex = -1;
        BarShortcut shortcut;
        Image glyph;
        internal readonly List<ToolStripItem> Views = new List<ToolStripItem>();

        public BarManager Manager { get; set; }
        public int Id { get; set; } = -1;
        public string Name { get; set; }
        public object Tag { get; set; }
        public string Caption { get => caption; set { caption = value ?? ""; UpdateViews(); } }
        public string Hint { get => hint; set { hint = value; UpdateViews(); } }
        public bool Enabled { get => enabled; set { enabled = value; UpdateViews(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; UpdateViews(); } }
        public int ImageIndex { get => imageIndex; set { imageIndex = value; UpdateViews(); } }
        public Image Glyph { get => glyph; set { glyph = value; UpdateViews(); } }
        public BarShortcut ItemShortcut { get => shortcut; set { shortcut = value; UpdateViews(); } }
        public SuperToolTip SuperTip { get; set; }
        public int MergeOrder { get; set; }
        public BarMenuMerge MergeType { get; set; }
        public BarItemLinkAlignment Alignment { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public BorderStyles Border { get; set; }
        public Guid CategoryGuid { get; set; }
        public BarItemEventFireMode ItemClickFireMode { get; set; }
        public BarItemAppearance ItemAppearance { get; } = new BarItemAppearance();
        public AppearanceObject Appearance => ItemAppearance.Normal;
        public int Width { get; set; }

        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;

        /// <summary>
        /// ItemClickFireMode is never consulted, so OnClick raises ItemClick at once, while
        /// DevExpress can postpone the event until the menu has closed.
        /// </summary>
        public void PerformClick() => OnClick(null);
        /// <summary>What a click on the item does: raises ItemClick (and the manager's ItemClick).</summary>
        protected internal virtual void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            var e = new ItemClickEventArgs(this, link);
            ItemClick?.Invoke(this, e);
            Manager?.RaiseItemClick(e);
        }
        protected internal void OnPress(BarItemLink link) => ItemPress?.Invoke(this, new ItemClickEventArgs(this, link));

        internal bool IsVisible => visibility != BarItemVisibility.Never && visibility != BarItemVisibility.OnlyInCustomizing;

        /// <summary>The ToolStrip items that show this item through <paramref name="link"/>, in a menu or on a toolbar.</summary>
        internal virtual IEnumerable<ToolStripItem> CreateViews(BarItemLink link, bool inMenu, ToolStrip owner)
        {
            ToolStripItem v = inMenu ? new ToolStripMenuItem() : owner is StatusStrip ? new ToolStripStatusLabel() : (ToolStripItem)new ToolStripButton();
            v.Click += (s, e) => OnClick(link);
            v.MouseDown += (s, e) => OnPress(link);
            yield return Register(v, link);
        }

        /// <summary>The views' font, one for all, as .NET's ToolStripManager keeps its default font (Mono's makes one at each ask).</summary>
        internal static readonly Font ViewFont = SystemFonts.MessageBoxFont;

        protected ToolStripItem Register(ToolStripItem v, BarItemLink link)
        {
            if (!(v is ToolStripControlHost)) v.Font = ViewFont;
            v.Tag = link;
            if (!inMenuAlignment(v) && Alignment == BarItemLinkAlignment.Right) v.Alignment = ToolStripItemAlignment.Right;
            Views.Add(v);
            v.Disposed += (s, e) => Views.Remove((ToolStripItem)s);
            UpdateView(v);
            return v;
        }
        static bool inMenuAlignment(ToolStripItem v) => v is ToolStripMenuItem;

        internal void UpdateViews() { foreach (var v in Views.ToArray()) UpdateView(v); }

        /// <summary>An item whose caption the resources left empty shows its name ("uiFileSave" as "File Save"), as a new designer item shows its name.</summary>
        static string NameAsCaption(string name)
        {
            if (string.IsNullOrEmpty(name)) return "";
            if (name.StartsWith("ui") && name.Length > 2 && char.IsUpper(name[2])) name = name.Substring(2);
            return System.Text.RegularExpressions.Regex.Replace(name, "(?<=[a-z0-9])(?=[A-Z])", " ");
        }

        /// <summary>Brings one view in line with the item's state.</summary>
        protected virtual void UpdateView(ToolStripItem v)
        {
            var link = v.Tag as BarItemLink;
            v.Text = caption.Length > 0 ? caption : NameAsCaption(Name);
            v.ToolTipText = hint ?? SuperTip?.ToString();
            v.Enabled = enabled;
            bool available = IsVisible && (link == null || link.Visible);
            // Mono's ToolStrip lays out again only when told: an item shown later gets its place.
            if (v.Available != available) { v.Available = available; v.Owner?.PerformLayout(); }
            var image = glyph ?? ImageHelper.Get(Manager?.Images, link?.ImageIndex ?? imageIndex);
            v.Image = image;
            v.DisplayStyle = v is ToolStripMenuItem || image == null ? ToolStripItemDisplayStyle.ImageAndText
                : PaintStyle == BarItemPaintStyle.Caption || PaintStyle == BarItemPaintStyle.CaptionGlyph ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
            // The shortcut takes effect only through a menu entry's ShortcutKeys, so an item shown
            // only on a toolbar has no working shortcut, unlike DevExpress, where the bar manager
            // handles item shortcuts for its form.
            if (v is ToolStripMenuItem m && shortcut != null && shortcut.Key != Keys.None && ToolStripManager.IsValidShortcut(shortcut.Key)) m.ShortcutKeys = shortcut.Key;
        }
    }

    public class BarBaseButtonItem : BarItem
    {
        int groupIndex;
        bool down;
        public int GroupIndex { get => groupIndex; set => groupIndex = value; }
        public bool AllowAllUp { get; set; }
        /// <summary>Pressed state; for items of a group, pressing one releases the others of the manager's group.</summary>
        protected bool DownState
        {
            get => down;
            set
            {
                if (down == value) return;
                down = value;
                if (value && groupIndex != 0 && Manager != null)
                    foreach (var other in Manager.Items.OfType<BarBaseButtonItem>().Where(o => o != this && o.groupIndex == groupIndex && o.down).ToList())
                        other.SetDown(false);
                UpdateViews();
                OnDownChanged();
            }
        }
        internal void SetDown(bool value) => DownState = value;
        protected virtual void OnDownChanged() { }
        /// <summary>Click toggles the pressed state (a pressed item of a group stays pressed unless AllowAllUp).</summary>
        protected void Toggle() { if (!(DownState && groupIndex != 0 && !AllowAllUp)) DownState = !DownState; }
        protected override void UpdateView(ToolStripItem v)
        {
            base.UpdateView(v);
            if (v is ToolStripMenuItem m) m.Checked = down;
            else if (v is ToolStripButton b) b.Checked = down;
        }
    }

    public class BarButtonItem : BarBaseButtonItem
    {
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        public BarButtonStyle ButtonStyle { get; set; }
        public bool ActAsDropDown { get; set; }
        public bool Down { get => DownState; set => DownState = value; }
        public PopupMenu DropDownControl { get; set; }
        protected internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            if (ButtonStyle == BarButtonStyle.Check || ButtonStyle == BarButtonStyle.CheckDropDown) Toggle();
            base.OnClick(link);
        }
        internal override IEnumerable<ToolStripItem> CreateViews(BarItemLink link, bool inMenu, ToolStrip owner)
        {
            if (inMenu || DropDownControl == null) return base.CreateViews(link, inMenu, owner);
            var v = new ToolStripSplitButton();
            v.ButtonClick += (s, e) => { if (ActAsDropDown) v.ShowDropDown(); else OnClick(link); };
            v.DropDownOpening += (s, e) => DropDownControl.Fill(v.DropDownItems);
            DropDownControl.Fill(v.DropDownItems);
            return new[] { Register(v, link) };
        }
    }

    /// <summary>
    /// Adds nothing to BarButtonItem, so it shows as an ordinary button, unlike DevExpress, which
    /// draws a large glyph with the caption beneath it.
    /// </summary>
    public class BarLargeButtonItem : BarButtonItem { }

    public class BarCheckItem : BarBaseButtonItem
    {
        public BarCheckItem() { }
        public BarCheckItem(BarManager manager, bool check) { manager?.Items.Add(this); Checked = check; }
        public bool Checked { get => DownState; set => DownState = value; }
        [Bindable(true)] public bool BindableChecked { get => Checked; set => Checked = value; }
        public event ItemClickEventHandler CheckedChanged;
        protected override void OnDownChanged() => CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null));
        protected internal override void OnClick(BarItemLink link)
        {
            if (!Enabled) return;
            Toggle();
            base.OnClick(link);
        }
    }

    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; } = StringAlignment.Near;
        public BarStaticItemSize AutoSize { get; set; } = BarStaticItemSize.Content;
        /// <summary>
        /// LeftIndent and RightIndent are stored but never applied to the label, unlike DevExpress,
        /// which indents the item's text by them.
        /// </summary>
        public int LeftIndent { get; set; }
        public int RightIndent { get; set; }
        internal override IEnumerable<ToolStripItem> CreateViews(BarItemLink link, bool inMenu, ToolStrip owner)
        {
            if (inMenu) return base.CreateViews(link, inMenu, owner);
            var v = owner is StatusStrip ? new ToolStripStatusLabel { Font = ViewFont, Spring = AutoSize == BarStaticItemSize.Spring } : new ToolStripLabel { Font = ViewFont };
            v.TextAlign = TextAlignment == StringAlignment.Far ? ContentAlignment.MiddleRight : TextAlignment == StringAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
            if (AutoSize == BarStaticItemSize.None && Width > 0) { v.AutoSize = false; v.Width = Width; }
            v.MouseDown += (s, e) => OnPress(link);
            v.Click += (s, e) => OnClick(link);
            return new[] { Register(v, link) };
        }
    }

    /// <summary>An item with links of its own: a sub-menu (BarSubItem) or a list (BarListItem).</summary>
    public class BarCustomContainerItem : BarItem
    {
        public BarCustomContainerItem() { LinksPersistInfo = new LinksInfo(ItemLinks); ItemLinks.Changed += (s, e) => Manager?.RefreshBars(); }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public LinksInfo LinksPersistInfo { get; }
        public event EventHandler Popup;
        protected internal virtual void OnPopup() => Popup?.Invoke(this, EventArgs.Empty);

        /// <summary>The links shown when the container opens.</summary>
        protected internal virtual IEnumerable<BarItemLink> VisibleLinks(BarItemLink link) => link?.MergedLinks ?? (IEnumerable<BarItemLink>)ItemLinks;

        /// <summary>True for lists whose entries show in place of the item in a menu.</summary>
        protected virtual bool InlineInMenu => false;

        internal override IEnumerable<ToolStripItem> CreateViews(BarItemLink link, bool inMenu, ToolStrip owner)
        {
            if (inMenu && InlineInMenu)
            {
                foreach (var l in VisibleLinks(link).ToList())
                {
                    if (l.Item.Manager == null) l.Item.Manager = Manager;
                    foreach (var v in l.Item.CreateViews(l, true, owner)) { v.Available = v.Available && IsVisible; yield return v; }
                }
                yield break;
            }
            ToolStripDropDownItem dd = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            dd.Font = ViewFont;
            dd.DropDownOpening += (s, e) =>
            {
                OnPopup();
                link?.MergedFrom?.OnPopup();
                BarManager.FillMenu(dd.DropDownItems, VisibleLinks(link));
            };
            BarManager.FillMenu(dd.DropDownItems, VisibleLinks(link));
            dd.Click += (s, e) => OnClick(link);
            yield return Register(dd, link);
        }
    }

    public class BarSubItem : BarCustomContainerItem
    {
        public BarItemLink AddItem(BarItem item)
        {
            var link = new BarItemLink(item, false);
            ItemLinks.Add(link);
            ItemLinks.OnChanged();
            return link;
        }
    }

    /// <summary>A list of strings shown as menu entries; ListItemClick tells the index of the one clicked.</summary>
    public class BarListItem : BarCustomContainerItem
    {
        public BarListItem() { Strings = new ObservableStrings(this); }
        public ObservableStrings Strings { get; }
        /// <summary>
        /// ShowNumbers is stored, but Sync never puts numbers into the captions, unlike DevExpress,
        /// which numbers the entries when it is true.
        /// </summary>
        public bool ShowNumbers { get; set; }
        public event ListItemClickEventHandler ListItemClick;

        public class ObservableStrings : StringCollection
        {
            readonly BarListItem owner;
            internal ObservableStrings(BarListItem owner) { this.owner = owner; }
            public new int Add(string s) { int i = base.Add(s); owner.Sync(); return i; }
            public new void Clear() { base.Clear(); owner.Sync(); }
            public new void RemoveAt(int i) { base.RemoveAt(i); owner.Sync(); }
        }

        /// <summary>Keeps one link per string (ItemLinks(i) is string i).</summary>
        void Sync()
        {
            ItemLinks.Clear();
            for (int i = 0; i < Strings.Count; i++)
            {
                int index = i;
                var entry = new BarButtonItem { Caption = Strings[i], Manager = Manager };
                entry.ItemClick += (s, e) => ListItemClick?.Invoke(this, new ListItemClickEventArgs(index));
                ItemLinks.Add(new BarItemLink(entry, false));
            }
            ItemLinks.OnChanged();
        }

        protected override bool InlineInMenu => true;
    }

    /// <summary>In a menu, the open MDI child windows of the manager's form; clicking one activates it.</summary>
    public class BarMdiChildrenListItem : BarCustomContainerItem
    {
        protected internal override IEnumerable<BarItemLink> VisibleLinks(BarItemLink link)
        {
            var form = Manager?.Form as Form;
            if (form == null) return Enumerable.Empty<BarItemLink>();
            return form.MdiChildren.Select(child =>
            {
                var entry = new BarCheckItem { Caption = child.Text, Manager = null };
                entry.Checked = child == form.ActiveMdiChild;
                entry.ItemClick += (s, e) => child.Activate();
                return new BarItemLink(entry, false);
            }).ToList();
        }
        protected override bool InlineInMenu => true;
    }

    /// <summary>In a menu, the manager's bars with a check each; clicking one shows or hides it.</summary>
    public class BarToolbarsListItem : BarMdiChildrenListItem
    {
        protected internal override IEnumerable<BarItemLink> VisibleLinks(BarItemLink link)
        {
            if (Manager == null) return Enumerable.Empty<BarItemLink>();
            return Manager.Bars.Where(b => b != Manager.MainMenu).Select(bar =>
            {
                var entry = new BarCheckItem { Caption = string.IsNullOrEmpty(bar.Text) ? bar.BarName : bar.Text };
                entry.Checked = bar.Visible;
                entry.ItemClick += (s, e) => bar.Visible = !bar.Visible;
                return new BarItemLink(entry, false);
            }).ToList();
        }
    }

    /// <summary>An editor (Edit, a RepositoryItem) placed on a bar; EditValue is the editor's value.</summary>
    public class BarEditItem : BarItem
    {
        object editValue;
        public RepositoryItem Edit { get; set; }
        public int EditHeight { get; set; } = -1;
        public int EditWidth { get => Width; set => Width = value; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var v in Views.OfType<ToolStripControlHost>()) if (v.Control is BaseEdit ed && !Equals(ed.EditValue, value)) ed.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        internal override IEnumerable<ToolStripItem> CreateViews(BarItemLink link, bool inMenu, ToolStrip owner)
        {
            if (Edit == null) return base.CreateViews(link, inMenu, owner);
            var ed = Edit.CreateEditor();
            ed.SetProperties(Edit);
            ed.EditValue = editValue;
            ed.Width = Width > 0 ? Width : 100;
            ed.EditValueChanged += (s, e) => EditValue = ed.EditValue;
            var host = new ToolStripControlHost(ed) { AutoSize = false, Size = new Size(ed.Width, EditHeight > 0 ? EditHeight : ed.Height) };
            return new[] { Register(host, link) };
        }
        protected override void UpdateView(ToolStripItem v)
        {
            if (!(v is ToolStripControlHost)) { base.UpdateView(v); return; }
            v.Enabled = Enabled;
            v.Available = IsVisible && ((v.Tag as BarItemLink)?.Visible ?? true);
        }
    }

    /// <summary>A context menu of bar items, shown at a point.</summary>
    public class PopupMenu : Component
    {
        readonly ContextMenuStrip strip = new ContextMenuStrip();
        public PopupMenu() { LinksPersistInfo = new LinksInfo(ItemLinks); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public BarManager Manager { get; set; }
        public BarItemLinkCollection ItemLinks { get; } = new BarItemLinkCollection();
        public LinksInfo LinksPersistInfo { get; }
        public event CancelEventHandler BeforePopup;
        public BarItemLink AddItem(BarItem item) { var l = new BarItemLink(item, false); ItemLinks.Add(l); return l; }
        internal void Fill(ToolStripItemCollection items) => BarManager.FillMenu(items, ItemLinks);
        public void ShowPopup(Point screenPoint)
        {
            var e = new CancelEventArgs();
            BeforePopup?.Invoke(this, e);
            if (e.Cancel) return;
            Fill(strip.Items);
            strip.Show(screenPoint);
        }
        public void HidePopup() => strip.Close();
    }
}
