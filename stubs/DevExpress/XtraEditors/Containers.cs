// Stand-in for the DevExpress.XtraEditors plain controls (labels, buttons, panels, lists, splitters, forms) written for this project from its callers on plain WinForms controls.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors
{
    /// <summary>
    /// Maps DevExpress container controls onto plain WinForms controls: each class derives from a
    /// WinForms control and adds the members its callers set, while the Appearance objects, the
    /// empty BeginInit/EndInit and the extra flags are never read, so they change nothing about
    /// painting or layout.
    /// </summary>
    public class XtraForm : Form { }

    public class XtraUserControl : UserControl
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class LabelControl : Label
    {
        public LabelControl() { AutoSize = true; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class SimpleButton : Button
    {
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class XtraScrollableControl : Panel
    {
        public XtraScrollableControl() { AutoScroll = true; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>A panel shown under an editor as its drop-down.</summary>
    public class PopupContainerControl : Panel, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        public PopupContainerControl() { Visible = false; }
    }

    public class SplitterControl : Splitter { }
    public class VScrollBar : System.Windows.Forms.VScrollBar { }
    public class HScrollBar : System.Windows.Forms.HScrollBar { }

    /// <summary>Two panels with a movable splitter; SplitterPosition is the size of the fixed panel.</summary>
    public class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        int position = -1; SplitFixedPanel fixedPanel = SplitFixedPanel.Panel1; bool applying;
        public SplitContainerControl() { SplitterMoved += (s, e) => { if (!applying) position = FixedSize(); }; }
        public bool Horizontal { get => Orientation == Orientation.Vertical; set { Orientation = value ? Orientation.Vertical : Orientation.Horizontal; ApplyPosition(); } }
        public bool FireScrollEventOnMouseWheel { get; set; }
        public new SplitFixedPanel FixedPanel
        {
            get => fixedPanel;
            set { fixedPanel = value; base.FixedPanel = value == SplitFixedPanel.Panel2 ? System.Windows.Forms.FixedPanel.Panel2 : value == SplitFixedPanel.Panel1 ? System.Windows.Forms.FixedPanel.Panel1 : System.Windows.Forms.FixedPanel.None; ApplyPosition(); }
        }
        public SplitPanelVisibility PanelVisibility
        {
            get => Panel1Collapsed ? SplitPanelVisibility.Panel2 : Panel2Collapsed ? SplitPanelVisibility.Panel1 : SplitPanelVisibility.Both;
            set { Panel1Collapsed = value == SplitPanelVisibility.Panel2; Panel2Collapsed = value == SplitPanelVisibility.Panel1; }
        }
        public int SplitterPosition { get => position >= 0 ? position : FixedSize(); set { position = value; ApplyPosition(); } }
        int Total => Orientation == Orientation.Vertical ? Width : Height;
        int FixedSize() => fixedPanel == SplitFixedPanel.Panel2 ? Total - SplitterDistance - SplitterWidth : SplitterDistance;
        void ApplyPosition()
        {
            if (position < 0 || applying) return;
            int d = fixedPanel == SplitFixedPanel.Panel2 ? Total - position - SplitterWidth : position;
            d = Math.Max(Panel1MinSize, Math.Min(d, Total - Panel2MinSize - SplitterWidth));
            if (d < Panel1MinSize || d == SplitterDistance) return;
            applying = true;
            try { SplitterDistance = d; } catch (Exception) { } finally { applying = false; }
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); if (!IsHandleCreated) ApplyPosition(); }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); ApplyPosition(); }
    }

    /// <summary>A list with check boxes; ItemCheck tells the item's new state.</summary>
    public class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        /// <summary>
        /// This forwards the WinForms ItemCheck event, which fires before the item's check state
        /// changes, so handlers see the old state in the list and the new one only in e.State;
        /// DevExpress raises its ItemCheck after the state has changed.
        /// </summary>
        public CheckedListBoxControl() { base.ItemCheck += (s, e) => ItemCheck?.Invoke(this, new Controls.ItemCheckEventArgs(e.Index, e.NewValue)); }
        public new event Controls.ItemCheckEventHandler ItemCheck;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool HotTrackItems { get; set; }
        public HotTrackSelectMode HotTrackSelectMode { get; set; }
        public int FindItem(object item) => Items.IndexOf(item);
        public object GetItem(int index) => index >= 0 && index < Items.Count ? Items[index] : null;
    }

    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public new void BeginInit() { }
        public new void EndInit() { }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }
}
