// Stand-in for DevExpress.Utils.Menu, FlyoutPanel and DXMouseEventArgs written for this project from their callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
        public DXMenuItem() { }
        public DXMenuItem(string caption) { Caption = caption; }
        public DXMenuItem(string caption, EventHandler click) { Caption = caption; if (click != null) Click += click; }
        public string Caption { get; set; } = "";
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public Image Image { get; set; }
        public event EventHandler Click;
        public void PerformClick() => Click?.Invoke(this, EventArgs.Empty);

        /// <summary>The WinForms menu entry showing this item.</summary>
        internal virtual ToolStripMenuItem CreateView()
        {
            var v = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Visible = Visible };
            v.Click += (s, e) => PerformClick();
            return v;
        }
    }

    public class DXMenuCheckItem : DXMenuItem
    {
        public bool Checked { get; set; }
        internal override ToolStripMenuItem CreateView() { var v = base.CreateView(); v.Checked = Checked; v.Click += (s, e) => Checked = !Checked; return v; }
    }

    public class DXMenuItemCollection : List<DXMenuItem> { }

    public class DXSubMenuItem : DXMenuItem
    {
        public DXSubMenuItem() { }
        public DXSubMenuItem(string caption) : base(caption) { }
        public DXMenuItemCollection Items { get; } = new DXMenuItemCollection();
        public event EventHandler BeforePopup;
        internal void Fill(ToolStripItemCollection target)
        {
            BeforePopup?.Invoke(this, EventArgs.Empty);
            target.Clear();
            foreach (var i in Items.Where(i => i.Visible))
            {
                if (i.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                target.Add(i.CreateView());
            }
        }
        internal override ToolStripMenuItem CreateView()
        {
            var v = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled };
            Fill(v.DropDownItems);
            return v;
        }
    }

    public class DXPopupMenu : DXSubMenuItem
    {
        /// <summary>Shows the menu at <paramref name="point"/> (client coordinates of <paramref name="control"/>).</summary>
        public void ShowPopup(Control control, Point point)
        {
            var strip = new ContextMenuStrip();
            Fill(strip.Items);
            strip.Closed += (s, e) => strip.BeginInvoke((Action)strip.Dispose);
            strip.Show(control, point);
        }
    }

    public static class MenuManagerHelper
    {
        /// <summary>
        /// The look-and-feel and menu manager arguments are ignored, and the menu always shows as a
        /// plain WinForms ContextMenuStrip, whereas DevExpress uses them to paint and manage the
        /// menu.
        /// </summary>
        public static void ShowMenu(DXPopupMenu menu, object lookAndFeel, object menuManager, Control control, Point point) => menu.ShowPopup(control, point);
    }
}

namespace DevExpress.Utils
{
    public class DXMouseEventArgs : MouseEventArgs
    {
        public DXMouseEventArgs(MouseButtons buttons, int clicks, int x, int y, int delta) : base(buttons, clicks, x, y, delta) { }
        public bool Handled { get; set; }
        /// <summary>The DX arguments behind <paramref name="e"/> (a new one when <paramref name="e"/> is a plain MouseEventArgs).</summary>
        public static DXMouseEventArgs GetMouseArgs(MouseEventArgs e) => e as DXMouseEventArgs ?? new DXMouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta);
    }

    public class FlyoutPanelOptions
    {
        public Win.PopupToolWindowAnchor AnchorType { get; set; }
        public int HorzIndent { get; set; }
        public int VertIndent { get; set; }
    }

    /// <summary>A panel that pops up over its OwnerControl (at the top, indented by HorzIndent) and hides again.</summary>
    public class FlyoutPanel : Panel, ISupportInitialize
    {
        public FlyoutPanel() { Visible = false; BorderStyle = BorderStyle.FixedSingle; }
        public FlyoutPanelOptions Options { get; } = new FlyoutPanelOptions();
        public Control OwnerControl { get; set; }
        public bool IsPopupOpen => Visible;
        public void ShowPopup()
        {
            if (OwnerControl != null && Parent != OwnerControl) OwnerControl.Controls.Add(this);
            var owner = Parent ?? OwnerControl;
            if (owner != null)
            {
                // TopRight falls through to the centred x here, where DevExpress places the panel
                // at the owner's top right.
                int x = Options.AnchorType == Win.PopupToolWindowAnchor.Left ? 0 : Options.AnchorType == Win.PopupToolWindowAnchor.Right ? owner.ClientSize.Width - Width
                    : Options.AnchorType == Win.PopupToolWindowAnchor.Manual || Options.AnchorType == Win.PopupToolWindowAnchor.Top ? Options.HorzIndent : (owner.ClientSize.Width - Width) / 2;
                int y = Options.AnchorType == Win.PopupToolWindowAnchor.Bottom ? owner.ClientSize.Height - Height : Options.VertIndent;
                Location = new Point(x, y);
            }
            Visible = true;
            BringToFront();
        }
        public void HidePopup() => Visible = false;
        public void BeginInit() { }
        public void EndInit() { }
    }
}
