// Stand-in for DevExpress.XtraPrinting.Control.PrintControl written for this project: shows the pages of a printing system, one under the other, at a zoom.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraPrinting.Control
{
    public class PrintControl : ScrollableControl, IPrintControl
    {
        const int Gap = 12;
        PrintingSystemBase ps;
        float zoom = 1;
        int selected;

        public PrintControl()
        {
            AutoScroll = true; BackColor = SystemColors.AppWorkspace;
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public Form ParentForm => FindForm();
        public PrintingSystemBase PrintingSystem
        {
            get => ps;
            set
            {
                if (ps != null) { ps.PagesChanged -= OnPagesChanged; if (ps.PrintControl == this) ps.PrintControl = null; }
                ps = value;
                if (ps != null) { ps.PrintControl = this; ps.PagesChanged += OnPagesChanged; }
                OnPagesChanged(this, EventArgs.Empty);
            }
        }

        /// <summary>Raised when the pages, the zoom or the shown page change (the bar manager updates its items).</summary>
        public event EventHandler StateChanged;
        public float Zoom { get => zoom; set { int page = SelectedPageIndex; zoom = Math.Max(0.1f, Math.Min(5f, value)); OnPagesChanged(this, EventArgs.Empty); ShowPage(page); } }
        public int PageCount => ps?.Pages.Count ?? 0;
        /// <summary>Zero-based number of the page last shown (a last page shorter than the view never reaches its top), or mostly in view after scrolling by hand.</summary>
        public int SelectedPageIndex => Math.Max(0, Math.Min(PageCount - 1, selected));

        void SelectPageInView()
        {
            int y = -AutoScrollPosition.Y, most = -1;
            for (int i = 0; i < PageCount; i++)
            {
                var r = PageRect(i); int seen = Math.Min(r.Bottom, y + ClientSize.Height) - Math.Max(r.Top, y);
                if (seen > most) { most = seen; selected = i; }
            }
        }

        Size PixelSize(Page p) => new Size((int)(p.PageSize.Width * zoom * 0.96f), (int)(p.PageSize.Height * zoom * 0.96f));
        Rectangle PageRect(int index)
        {
            var pages = ps.Pages; int y = Gap, width = 0;
            for (int i = 0; i < pages.Count; i++) width = Math.Max(width, PixelSize(pages[i]).Width);
            for (int i = 0; i < index; i++) y += PixelSize(pages[i]).Height + Gap;
            var size = PixelSize(pages[index]);
            return new Rectangle(Math.Max(Gap, (ClientSize.Width - size.Width) / 2), y, size.Width, size.Height);
        }

        void OnPagesChanged(object sender, EventArgs e)
        {
            int n = PageCount;
            AutoScrollMinSize = n == 0 ? Size.Empty : new Size(PageRect(0).Width + 2 * Gap, PageRect(n - 1).Bottom + Gap);
            Invalidate();
            StateChanged?.Invoke(this, EventArgs.Empty);
        }

        public void ShowPage(int index)
        {
            if (PageCount == 0) return;
            index = Math.Max(0, Math.Min(PageCount - 1, index));
            AutoScrollPosition = new Point(-AutoScrollPosition.X, PageRect(index).Top - Gap);
            selected = index;
            Invalidate(); StateChanged?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>The view commands (zoom, page navigation); the printing system runs the others.</summary>
        internal void Exec(PrintingSystemCommand command)
        {
            switch (command)
            {
                case PrintingSystemCommand.ZoomIn: Zoom *= 1.25f; break;
                case PrintingSystemCommand.ZoomOut: Zoom /= 1.25f; break;
                case PrintingSystemCommand.ShowFirstPage: ShowPage(0); break;
                case PrintingSystemCommand.ShowPrevPage: ShowPage(SelectedPageIndex - 1); break;
                case PrintingSystemCommand.ShowNextPage: ShowPage(SelectedPageIndex + 1); break;
                case PrintingSystemCommand.ShowLastPage: ShowPage(PageCount - 1); break;
            }
        }

        protected override void OnScroll(ScrollEventArgs se) { base.OnScroll(se); SelectPageInView(); StateChanged?.Invoke(this, EventArgs.Empty); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); SelectPageInView(); StateChanged?.Invoke(this, EventArgs.Empty); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (ps == null) return;
            var pages = ps.Pages;
            for (int i = 0; i < pages.Count; i++)
            {
                var r = PageRect(i); r.Offset(AutoScrollPosition);
                if (!r.IntersectsWith(e.ClipRectangle)) continue;
                e.Graphics.FillRectangle(Brushes.White, r);
                e.Graphics.DrawRectangle(Pens.Black, r);
                var state = e.Graphics.Save();
                e.Graphics.SetClip(r);
                e.Graphics.TranslateTransform(r.X, r.Y);
                e.Graphics.ScaleTransform(zoom * 0.96f, zoom * 0.96f);
                pages[i].Draw(e.Graphics, i + 1, pages.Count);
                e.Graphics.Restore(state);
            }
        }
    }
}
