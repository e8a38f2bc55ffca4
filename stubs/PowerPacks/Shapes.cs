// Stand-in for the outside Visual Basic Power Packs shapes: a small working replacement written from
// the parts' calls. A ShapeContainer is a control that fills its parent and draws the shapes added
// to it; an OvalShape is an ellipse filled from FillGradientColor at its centre to FillColor at its
// edge, with a border.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    public abstract class Shape : Component
    {
        bool visible = true;

        public string Name { get; set; }
        public Cursor Cursor { get; set; }
        public ShapeContainer Parent { get; internal set; }

        public bool Visible
        {
            get { return visible; }
            set { visible = value; Invalidate(); }
        }

        /// <summary>Redraws the shape now.</summary>
        public void Refresh()
        {
            if (Parent != null) Parent.Refresh();
        }

        protected void Invalidate()
        {
            if (Parent != null) Parent.Invalidate();
        }

        internal abstract void Draw(Graphics g);
    }

    public abstract class SimpleShape : Shape
    {
        Rectangle bounds = new Rectangle(0, 0, 75, 23);
        Color fillColor = Color.Transparent, fillGradientColor = Color.Empty, backColor = SystemColors.Control;

        public Point Location { get { return bounds.Location; } set { bounds.Location = value; Invalidate(); } }
        public Size Size { get { return bounds.Size; } set { bounds.Size = value; Invalidate(); } }
        public int Top { get { return bounds.Top; } set { bounds.Y = value; Invalidate(); } }
        public int Height { get { return bounds.Height; } }
        public int Right { get { return bounds.Right; } }
        public Color BackColor { get { return backColor; } set { backColor = value; Invalidate(); } }
        public Color FillColor { get { return fillColor; } set { fillColor = value; Invalidate(); } }
        public Color FillGradientColor { get { return fillGradientColor; } set { fillGradientColor = value; Invalidate(); } }

        protected Rectangle Bounds { get { return bounds; } }
    }

    public class OvalShape : SimpleShape
    {
        internal override void Draw(Graphics g)
        {
            var r = Bounds;
            if (r.Width <= 1 || r.Height <= 1) return;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (var path = new GraphicsPath())
            {
                path.AddEllipse(r.X, r.Y, r.Width - 1, r.Height - 1);
                // A non-empty FillGradientColor alone turns on the gradient here, and it always
                // runs from the centre outward. In Power Packs, the FillGradientStyle property
                // decides whether a gradient is drawn and in which direction.
                if (FillGradientColor.IsEmpty)
                    using (var brush = new SolidBrush(FillColor)) g.FillPath(brush, path);
                else
                    using (var brush = new PathGradientBrush(path) { CenterColor = FillGradientColor, SurroundColors = new[] { FillColor } })
                        g.FillPath(brush, path);
                // The border is always a one-pixel black line here, whereas a Power Packs shape
                // draws it with its BorderColor, BorderWidth and BorderStyle.
                g.DrawPath(Pens.Black, path);
            }
        }
    }

    /// <summary>The shapes of a container, in drawing order.</summary>
    public class ShapeCollection : IEnumerable
    {
        readonly List<Shape> shapes = new List<Shape>();
        readonly ShapeContainer owner;

        internal ShapeCollection(ShapeContainer owner) { this.owner = owner; }

        public void AddRange(Shape[] items)
        {
            foreach (var s in items)
            {
                s.Parent = owner;
                shapes.Add(s);
            }
            owner.Invalidate();
        }

        public IEnumerator GetEnumerator() { return shapes.GetEnumerator(); }
    }

    public class ShapeContainer : UserControl
    {
        public ShapeContainer()
        {
            Shapes = new ShapeCollection(this);
            Dock = DockStyle.Fill;
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer, true);
        }

        public ShapeCollection Shapes { get; private set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (Shape s in Shapes)
                if (s.Visible) s.Draw(e.Graphics);
        }
    }
}
