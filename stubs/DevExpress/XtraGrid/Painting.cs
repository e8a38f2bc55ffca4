// Stand-in for DevExpress.Utils.Drawing (painting arguments and painters the grid hands to custom-draw handlers), written for this project from its callers.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils.Drawing
{
    public class GraphicsCache : IDisposable
    {
        public GraphicsCache(Graphics graphics) { Graphics = graphics; }
        public GraphicsCache(PaintEventArgs e) { Graphics = e.Graphics; }
        public Graphics Graphics { get; }
        /// <summary>
        /// Dispose does nothing in this stub, which holds only the Graphics it was given and
        /// creates no pens, brushes or fonts; the DevExpress GraphicsCache frees the drawing
        /// objects it has cached.
        /// </summary>
        public void Dispose() { }
    }

    /// <summary>Gives a Graphics for measuring outside a paint event.</summary>
    public class GraphicsInfo
    {
        Bitmap bmp; bool own;
        public Graphics Graphics { get; private set; }
        public void AddGraphics(Graphics g)
        {
            own = g == null;
            if (own) { bmp = new Bitmap(1, 1); g = Graphics.FromImage(bmp); }
            Graphics = g;
        }
        public void ReleaseGraphics() { if (own) { Graphics?.Dispose(); bmp?.Dispose(); } Graphics = null; bmp = null; }
    }

    public class ObjectInfoArgs
    {
        public Rectangle Bounds { get; set; }
        public GraphicsCache Cache { get; set; }
        public ObjectState State { get; set; }
        public Graphics Graphics => Cache?.Graphics;
    }
    public class GraphicsInfoArgs : ObjectInfoArgs { }
    public class StyleObjectInfoArgs : ObjectInfoArgs
    {
        public AppearanceObject Appearance { get; set; } = new AppearanceObject();
    }

    /// <summary>Draws an ObjectInfoArgs; the base draws nothing.</summary>
    public class ObjectPainter
    {
        public virtual void DrawObject(ObjectInfoArgs e) { }
        public virtual Rectangle CalcObjectMinBounds(ObjectInfoArgs e) => Rectangle.Empty;
    }

    /// <summary>The sort arrow of a column header.</summary>
    public class SortedShapeObjectPainter : ObjectPainter
    {
        public override void DrawObject(ObjectInfoArgs e)
        {
            var r = e.Bounds; if (r.Width <= 0 || e.Graphics == null) return;
            bool up = (e as SortedShapeObjectInfoArgs)?.Ascending ?? true;
            int cx = r.X + r.Width / 2, cy = r.Y + r.Height / 2;
            var pts = up ? new[] { new Point(cx - 4, cy + 2), new Point(cx + 4, cy + 2), new Point(cx, cy - 3) } : new[] { new Point(cx - 4, cy - 2), new Point(cx + 4, cy - 2), new Point(cx, cy + 3) };
            e.Graphics.FillPolygon(Brushes.DimGray, pts);
        }
        public override Rectangle CalcObjectMinBounds(ObjectInfoArgs e) => new Rectangle(0, 0, 12, 8);
    }
    public class SortedShapeObjectInfoArgs : GraphicsInfoArgs { public bool Ascending { get; set; } = true; }

    public class DrawElementInfo
    {
        public DrawElementInfo(ObjectPainter painter, ObjectInfoArgs info) { ElementPainter = painter; ElementInfo = info; }
        public ObjectPainter ElementPainter { get; }
        public ObjectInfoArgs ElementInfo { get; }
    }
    public class DrawElementInfoCollection : List<DrawElementInfo>
    {
        /// <summary>Width taken by the visible elements (plus gaps) and the tallest of them.</summary>
        public Size CalcMinSize(Graphics g, bool includeIndents)
        {
            int w = 0, h = 0;
            foreach (var e in this)
            {
                if (e.ElementInfo.Bounds.IsEmpty && e.ElementPainter is SortedShapeObjectPainter && !(e.ElementInfo is SortedShapeObjectInfoArgs)) continue;
                var r = e.ElementPainter.CalcObjectMinBounds(e.ElementInfo);
                w += r.Width + (includeIndents ? 2 : 0); h = Math.Max(h, r.Height);
            }
            return new Size(w, h);
        }
    }

    /// <summary>A column or band header: background, caption in CaptionRect, and inner elements (the sort arrow).</summary>
    public class HeaderObjectInfoArgs : StyleObjectInfoArgs
    {
        public string Caption { get; set; }
        public Rectangle CaptionRect { get; set; }
        public DrawElementInfoCollection InnerElements { get; } = new DrawElementInfoCollection();
    }

    public class HeaderObjectPainter : ObjectPainter
    {
        public override void DrawObject(ObjectInfoArgs e)
        {
            var h = e as HeaderObjectInfoArgs; var g = e.Graphics;
            if (h == null || g == null) return;
            var back = h.Appearance.BackColor.IsEmpty ? SystemColors.Control : h.Appearance.BackColor;
            using (var b = new SolidBrush(back)) g.FillRectangle(b, h.Bounds);
            ControlPaint.DrawBorder3D(g, h.Bounds, Border3DStyle.Etched, Border3DSide.Right | Border3DSide.Bottom);
            var fore = h.Appearance.ForeColor.IsEmpty ? SystemColors.ControlText : h.Appearance.ForeColor;
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | (h.Appearance.TextOptions.WordWrap == WordWrap.Wrap ? TextFormatFlags.WordBreak : 0)
                | (h.Appearance.TextOptions.HAlignment == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : h.Appearance.TextOptions.HAlignment == HorzAlignment.Far ? TextFormatFlags.Right : 0);
            TextRenderer.DrawText(g, h.Caption ?? "", h.Appearance.Font, h.CaptionRect, fore, flags);
            foreach (var el in h.InnerElements) { el.ElementInfo.Cache = h.Cache; el.ElementPainter.DrawObject(el.ElementInfo); }
        }
    }
}
