// Stand-in for DevExpress.XtraGrid banded and card views, written for this project from its callers: a GridView whose header shows
// band captions over their columns; a card view shows its records as rows.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using DevExpress.Utils.Drawing;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.BandedGrid.ViewInfo;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridView : GridView
    {
        public GridBandCollection Bands { get; } = new GridBandCollection();
        public event BandHeaderCustomDrawEventHandler CustomDrawBandHeader;
        BandedGridView BV => (BandedGridView)V;
        internal override GridColumn CreateColumn() => new BandedGridColumn();

        internal override int BandHeight(int headerHeight) => Bands.Count > 0 ? headerHeight : 0;

        /// <summary>Columns in band order, then in their order within the band; columns of no band last.</summary>
        internal override IEnumerable<GridColumn> VisibleColumnsOrdered
        {
            get
            {
                var banded = Bands.Select((b, i) => new { b, i }).OrderBy(x => x.b.VisibleIndex).ThenBy(x => x.i)
                    .SelectMany(x => x.b.Columns.Where(c => c.Visible && Columns.Contains(c)).OrderBy(c => c.VisibleIndex)).Cast<GridColumn>().ToList();
                return banded.Concat(base.VisibleColumnsOrdered.Where(c => !banded.Contains(c))).ToList();
            }
        }

        Rectangle BandRect(GridBand band)
        {
            var r = Rectangle.Empty;
            foreach (var c in band.Columns)
            {
                var dc = SurfaceColumn(c);
                if (dc == null) continue;
                var cr = Surface.GetCellDisplayRectangle(dc.Index, -1, false);
                if (!cr.IsEmpty) r = r.IsEmpty ? cr : Rectangle.Union(r, cr);
            }
            // The band caption takes the top half of its columns' header cells, not a band header
            // row of its own above the column headers as in DevExpress.
            return new Rectangle(r.X, r.Y, r.Width, BandHeight(r.Height / 2));
        }
        HeaderObjectInfoArgs BandHeaderInfo(GridBand band, Rectangle bounds, Graphics g)
        {
            var info = new HeaderObjectInfoArgs { Bounds = bounds, Caption = band.Caption, CaptionRect = Rectangle.Inflate(bounds, -4, -1), Cache = g == null ? null : new GraphicsCache(g) };
            info.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center;
            return info;
        }
        internal HeaderObjectInfoArgs BandHeaderInfo(GridBand band) { var r = BandRect(band); r.Location = ToGrid(r.Location); return BandHeaderInfo(band, r, null); }

        internal override void PaintBandSlice(Graphics g, GridColumn c, Rectangle clip)
        {
            var band = (c as BandedGridColumn)?.OwnerBand;
            var state = g.Save();
            g.SetClip(clip);
            var info = band == null ? new HeaderObjectInfoArgs { Bounds = clip, Cache = new GraphicsCache(g) } : BandHeaderInfo(band, BandRect(band), g);
            if (band != null && BV.CustomDrawBandHeader != null)
            {
                var args = new BandHeaderCustomDrawEventArgs(info.Cache, info, band);
                BV.CustomDrawBandHeader(this, args);
                if (!args.Handled) args.Painter.DrawObject(info);
            }
            else new HeaderObjectPainter().DrawObject(info);
            g.Restore(state);
        }

        public new BandedGridHitInfo CalcHitInfo(Point pt)
        {
            var hi = HitInfo(pt, new BandedGridHitInfo());
            var basic = ((GridHitInfo)hi).HitTest;
            hi.HitTest = basic == GridHitTest.RowCell ? BandedGridHitTest.RowCell : basic == GridHitTest.Row ? BandedGridHitTest.Row : basic == GridHitTest.RowIndicator ? BandedGridHitTest.RowIndicator
                : basic == GridHitTest.Column ? BandedGridHitTest.Column : BandedGridHitTest.None;
            if (hi.HitTest == BandedGridHitTest.Column && hi.Column != null && FromGrid(pt).Y < BandHeight(Surface.ColumnHeadersHeight / 2))
            {
                hi.Band = hi.Column.OwnerBand; hi.Column = null;
                hi.HitTest = hi.Band == null ? BandedGridHitTest.None : BandedGridHitTest.Band;
            }
            else hi.Band = hi.Column?.OwnerBand;
            return hi;
        }
        public new BandedGridHitInfo CalcHitInfo(int x, int y) => CalcHitInfo(new Point(x, y));
        public BandedGridViewInfo GetViewInfo() => new BandedGridViewInfo(this);

        /// <summary>Prints the band captions over their columns.</summary>
        internal override float PrintBands(DevExpress.XtraPrinting.BrickGraphics graph, float x, float y, List<GridColumn> cols, List<float> widths)
        {
            if (Bands.Count == 0) return y;
            var captions = new List<string>(); var spans = new List<float>();
            for (int i = 0; i < cols.Count; i++)
            {
                var band = (cols[i] as BandedGridColumn)?.OwnerBand;
                if (i > 0 && band != null && band == (cols[i - 1] as BandedGridColumn)?.OwnerBand) { spans[spans.Count - 1] += widths[i]; continue; }
                captions.Add(band?.Caption ?? ""); spans.Add(widths[i]);
            }
            return graph.DrawTable(x, y, captions, spans, new string[0][]);
        }

        internal override void CopyTo(GridView clone)
        {
            var v = (BandedGridView)clone;
            foreach (var b in Bands)
            {
                var nb = new GridBand { Name = b.Name, Caption = b.Caption, ToolTip = b.ToolTip, Tag = b.Tag, VisibleIndex = b.VisibleIndex };
                foreach (var c in b.Columns) { int i = Columns.IndexOf(c); if (i >= 0 && v.Columns[i] is BandedGridColumn nc) nb.Columns.Add(nc); }
                v.Bands.Add(nb);
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.Card
{
    /// <summary>Records shown as rows (one per card) with the card's fields as columns.</summary>
    public class CardView : GridView
    {
        public int CardWidth { get; set; } = 200;
        public int MaximumCardRows { get; set; } = -1;
        public int FocusedCardTopFieldIndex { get; set; }
        /// <summary>
        /// Never raised, since a C# event can be invoked only inside its own class and this class
        /// has no such call; DevExpress raises it as each card caption is painted.
        /// </summary>
        public event CardCaptionCustomDrawEventHandler CustomDrawCardCaption;
        public event RowCellCustomDrawEventHandler CustomDrawCardFieldValue { add => CustomDrawCell += value; remove => CustomDrawCell -= value; }
    }
}
