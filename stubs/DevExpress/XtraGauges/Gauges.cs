// Stand-in for DevExpress.XtraGauges (a circular gauge of arc scales, needles and labels) written for this project from its callers.
// Drawn plainly with System.Drawing: model coordinates are a 250 x 250 square fitted into the gauge's Bounds.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraGauges.Core.Base;
using DevExpress.XtraGauges.Core.Drawing;
using DevExpress.XtraGauges.Core.Model;

namespace DevExpress.XtraGauges.Core.Base
{
    public struct PointF2D
    {
        public PointF2D(float x, float y) { X = x; Y = y; }
        public float X { get; set; }
        public float Y { get; set; }
    }
}

namespace DevExpress.XtraGauges.Core.Model
{
    public enum TickmarkShapeType { Default = 0 }
    public enum LabelOrientation { Default = 0 }
    public enum NeedleShapeType { Default = 0 }
}

namespace DevExpress.XtraGauges.Core.Drawing
{
    /// <summary>A solid brush given as "Color:Name" (or "Color:#RRGGBB").</summary>
    public class SolidBrushObject
    {
        public SolidBrushObject(string data)
        {
            string s = (data ?? "").Replace("Color:", "").Trim();
            try { Color = s.StartsWith("#") ? ColorTranslator.FromHtml(s) : Color.FromName(s); } catch (Exception) { Color = Color.Black; }
        }
        public Color Color { get; }
    }
    public class StringFormatObject
    {
        public StringFormatObject(StringAlignment alignment, StringAlignment lineAlignment, StringTrimming trimming, StringFormatFlags flags)
        { Format = new StringFormat(flags) { Alignment = alignment, LineAlignment = lineAlignment, Trimming = trimming }; }
        public StringFormat Format { get; }
    }
    /// <summary>
    /// The shader string is ignored, so elements given a shader draw without the opacity shading
    /// DevExpress applies.
    /// </summary>
    public class OpacityShader { public OpacityShader(string data) { } }
}

namespace DevExpress.XtraGauges.Base
{
    public interface IGauge { void Draw(Graphics g, Rectangle client); }
}

namespace DevExpress.XtraGauges.Win
{
    public class GaugeCollection : List<DevExpress.XtraGauges.Base.IGauge> { }

    /// <summary>A control that draws its gauges.</summary>
    public class GaugeControl : Control, ISupportInitialize
    {
        public GaugeControl() { SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true); }
        public GaugeCollection Gauges { get; } = new GaugeCollection();
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            foreach (var g in Gauges) g.Draw(e.Graphics, ClientRectangle);
        }
        public void BeginInit() { }
        public void EndInit() { Invalidate(); }
    }
}

namespace DevExpress.XtraGauges.Win.Base
{
    public class GaugeComponent : Component, ISupportInitialize
    {
        public string Name { get; set; }
        /// <summary>
        /// ZOrder is stored only; CircularGauge.Draw always paints scales, then labels, then
        /// needles, while DevExpress orders gauge elements by ZOrder.
        /// </summary>
        public int ZOrder { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
    }
    public class BaseTextAppearance
    {
        public Font Font { get; set; } = new Font("Tahoma", 8f);
        public SolidBrushObject TextBrush { get; set; } = new SolidBrushObject("Color:Black");
        public StringFormatObject Format { get; set; }
    }
    public class LabelComponent : GaugeComponent
    {
        public string Text { get; set; }
        public PointF2D Position { get; set; }
        public BaseTextAppearance AppearanceText { get; } = new BaseTextAppearance();
    }
}

namespace DevExpress.XtraGauges.Win.Gauges.Circular
{
    using DevExpress.XtraGauges.Win.Base;

    public class ArcScaleTickmark
    {
        public string FormatString { get; set; } = "{0}";
        /// <summary>
        /// ShapeOffset, ShapeType and TextOrientation are stored only: ticks are always plain gray
        /// lines with horizontal labels, unlike DevExpress, which uses these to shape and place
        /// tickmarks.
        /// </summary>
        public float ShapeOffset { get; set; }
        public TickmarkShapeType ShapeType { get; set; }
        public float TextOffset { get; set; }
        public LabelOrientation TextOrientation { get; set; }
    }

    /// <summary>An arc from StartAngle to EndAngle (degrees, 0 = right, clockwise) mapping MinValue..MaxValue.</summary>
    public class ArcScaleComponent : GaugeComponent
    {
        public PointF2D Center { get; set; } = new PointF2D(125, 125);
        public float RadiusX { get; set; } = 107;
        public float StartAngle { get; set; } = -240;
        public float EndAngle { get; set; } = 60;
        public float MinValue { get; set; }
        public float MaxValue { get; set; } = 100;
        public float Value { get; set; }
        public int MajorTickCount { get; set; } = 11;
        public int MinorTickCount { get; set; } = 4;
        public ArcScaleTickmark MajorTickmark { get; } = new ArcScaleTickmark();
        public ArcScaleTickmark MinorTickmark { get; } = new ArcScaleTickmark();
        public BaseTextAppearance AppearanceTickmarkText { get; } = new BaseTextAppearance();
        internal float AngleOf(float value) => StartAngle + (MaxValue == MinValue ? 0 : (value - MinValue) / (MaxValue - MinValue)) * (EndAngle - StartAngle);
        internal PointF At(float angle, float radius)
        {
            double a = angle * Math.PI / 180;
            return new PointF(Center.X + radius * (float)Math.Cos(a), Center.Y + radius * (float)Math.Sin(a));
        }
        internal void Draw(Graphics g)
        {
            using (var pen = new Pen(Color.DimGray, 2))
            {
                float sweep = EndAngle - StartAngle;
                g.DrawArc(pen, Center.X - RadiusX, Center.Y - RadiusX, 2 * RadiusX, 2 * RadiusX, StartAngle, sweep);
                int majors = Math.Max(2, MajorTickCount);
                using (var brush = new SolidBrush(AppearanceTickmarkText.TextBrush.Color))
                using (var f = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                    for (int i = 0; i < majors; i++)
                    {
                        float v = MinValue + i * (MaxValue - MinValue) / (majors - 1), a = AngleOf(v);
                        g.DrawLine(pen, At(a, RadiusX), At(a, RadiusX - 10));
                        string text;
                        try { text = string.Format(string.IsNullOrEmpty(MajorTickmark.FormatString) ? "{0}" : MajorTickmark.FormatString, v); } catch (FormatException) { text = v.ToString(); }
                        g.DrawString(text, AppearanceTickmarkText.Font, brush, At(a, RadiusX - 22 + MajorTickmark.TextOffset / 2), f);
                        if (i == majors - 1) break;
                        for (int j = 1; j <= MinorTickCount; j++)
                        {
                            float m = AngleOf(v + j * (MaxValue - MinValue) / (majors - 1) / (MinorTickCount + 1));
                            g.DrawLine(Pens.DimGray, At(m, RadiusX), At(m, RadiusX - 5));
                        }
                    }
            }
        }
    }

    /// <summary>A needle pointing at the Value of its ArcScale.</summary>
    public class ArcScaleNeedleComponent : GaugeComponent
    {
        public ArcScaleComponent ArcScale { get; set; }
        public OpacityShader Shader { get; set; }
        /// <summary>
        /// ShapeType is stored only: the needle is always a red arrow line from StartOffset toward
        /// the scale rim, whereas DevExpress draws the chosen needle shape.
        /// </summary>
        public NeedleShapeType ShapeType { get; set; }
        public float StartOffset { get; set; }
        public float EndOffset { get; set; }
        internal void Draw(Graphics g)
        {
            if (ArcScale == null) return;
            float a = ArcScale.AngleOf(Math.Max(ArcScale.MinValue, Math.Min(ArcScale.MaxValue, ArcScale.Value)));
            using (var pen = new Pen(Color.Firebrick, 4) { EndCap = System.Drawing.Drawing2D.LineCap.ArrowAnchor })
                g.DrawLine(pen, ArcScale.At(a, StartOffset), ArcScale.At(a, ArcScale.RadiusX - 12 + EndOffset));
            g.FillEllipse(Brushes.DimGray, ArcScale.Center.X - 6, ArcScale.Center.Y - 6, 12, 12);
        }
    }

    public class CircularGauge : Component, DevExpress.XtraGauges.Base.IGauge, ISupportInitialize
    {
        public string Name { get; set; }
        public Rectangle Bounds { get; set; }
        public List<ArcScaleComponent> Scales { get; } = new List<ArcScaleComponent>();
        public List<ArcScaleNeedleComponent> Needles { get; } = new List<ArcScaleNeedleComponent>();
        public List<LabelComponent> Labels { get; } = new List<LabelComponent>();
        public void BeginInit() { }
        public void EndInit() { }

        public void Draw(Graphics g, Rectangle client)
        {
            var r = Bounds.IsEmpty ? client : Bounds;
            float s = Math.Min(r.Width, r.Height) / 250f;
            var state = g.Save();
            g.TranslateTransform(r.X + (r.Width - 250 * s) / 2, r.Y + (r.Height - 250 * s) / 2);
            g.ScaleTransform(s, s);
            foreach (var scale in Scales) scale.Draw(g);
            foreach (var l in Labels)
                using (var brush = new SolidBrush(l.AppearanceText.TextBrush.Color))
                using (var f = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center })
                    g.DrawString(l.Text ?? "", l.AppearanceText.Font, brush, new PointF(l.Position.X, l.Position.Y), f);
            foreach (var n in Needles) n.Draw(g);
            g.Restore(state);
        }
    }
}
