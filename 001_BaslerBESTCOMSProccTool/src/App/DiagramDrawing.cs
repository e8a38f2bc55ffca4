// Stand-in drawing of the BESTlogic diagram. The native view (CDrawView) that drew and edited the
// diagram is not in the repo, and no renderer of it is rebuilt here: the diagram is drawn plainly with
// System.Drawing into the control whose handle the view hands in, from the engine's blocks, ports and
// assignments. Each block shown in the configuration is a labelled box at its place in the settings
// file (blocks with no place are set in rows under the placed ones), its inputs on the left and its
// outputs on the right; each input assigned to a shown block's output is a line, any other assignment
// is written beside the input. A click selects the block or port under it; a drag in pan mode pans.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Windows.Forms;
using Basler.BESTCOMSPro.Utilities;
using Basler.BESTCOMSPro.ccTool.Engine;
using Dev = Basler.BESTCOMSPro.Device;

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class DiagramViewWrapper
    {
        private const int BlockWidth = 120, HeaderHeight = 18, RowHeight = 14, Stub = 10, Margin = 20;
        private static readonly Font LabelFont = new Font(FontFamily.GenericSansSerif, 7.5f);
        private static readonly Font NameFont = new Font(FontFamily.GenericSansSerif, 8f, FontStyle.Bold);

        private Control _control;
        private DiagramViewWrapper _navigation;   // the navigation view last opened on this view
        private NativeBlock _selectedBlock;
        private NativePort _selectedPort;
        private Point _mouse, _dragFrom;

        /// <summary>A shown block: its box in diagram units and the ports drawn on it.</summary>
        private sealed class Shape
        {
            internal NativeBlock Block;
            internal Rectangle Box;
            internal List<NativePort> Inputs, Outputs;

            internal Rectangle PortRow(int index, bool output)
            {
                int y = Box.Y + HeaderHeight + index * RowHeight;
                return output ? new Rectangle(Box.X + Box.Width / 2, y, Box.Width / 2 + Stub, RowHeight)
                              : new Rectangle(Box.X - Stub, y, Box.Width / 2 + Stub, RowHeight);
            }

            internal Point Anchor(int index, bool output)
            {
                int y = Box.Y + HeaderHeight + index * RowHeight + RowHeight / 2;
                return new Point(output ? Box.Right + Stub : Box.X - Stub, y);
            }
        }

        internal unsafe CFCAdminDoc* WrappedDocument
        {
            get { return _doc; }
        }

        /// <summary>Draws into the control the view handed in, and takes its mouse.</summary>
        private unsafe void AttachControl()
        {
            _control = Control.FromHandle(_hwnd);
            if (_control == null) return;
            DiagramViewWrapper main = NativeHeap.Get<DiagramViewWrapper>(_parentDrawView);
            if (main != null) main._navigation = this;
            _control.Paint += OnControlPaint;
            _control.MouseDown += OnControlMouseDown;
            _control.MouseMove += OnControlMouseMove;
            _control.MouseUp += OnMouseUp;
        }

        private void DetachControl()
        {
            if (_control == null) return;
            _control.Paint -= OnControlPaint;
            _control.MouseDown -= OnControlMouseDown;
            _control.MouseMove -= OnControlMouseMove;
            _control.MouseUp -= OnMouseUp;
            _control = null;
        }

        private void OnControlPaint(object sender, PaintEventArgs e)
        {
            Draw(e.Graphics);
            if (_navigation != null) Invalidate(_navigation._control);
        }

        private unsafe void OnControlMouseDown(object sender, MouseEventArgs e)
        {
            _dragFrom = e.Location;
            if (e.Button == MouseButtons.Left && _mode == DrawingViewMode.NavigationView)
            {
                DiagramViewWrapper main = NativeHeap.Get<DiagramViewWrapper>(_parentDrawView);
                if (main != null) main.CenterOn(ToDiagram(e.Location));
            }
            else
            {
                Select(e.Location);
            }
            OnMouseDown(sender, e);
        }

        private unsafe void OnControlMouseMove(object sender, MouseEventArgs e)
        {
            _mouse = e.Location;
            if (e.Button == MouseButtons.Left && _mode == DrawingViewMode.DiagramView && _drawView->BPanMode != 0)
            {
                _drawView->ScrollX -= e.X - _dragFrom.X;
                _drawView->ScrollY -= e.Y - _dragFrom.Y;
                _dragFrom = e.Location;
                Repaint();
            }
            OnMouseMove(sender, e);
        }

        private unsafe float Zoom
        {
            get { return _drawView->FZoomFactor > 0 ? _drawView->FZoomFactor : 1f; }
        }

        private unsafe PointF ToDiagram(Point client)
        {
            return new PointF((client.X + _drawView->ScrollX) / Zoom, (client.Y + _drawView->ScrollY) / Zoom);
        }

        /// <summary>The mouse's place in the diagram at the current zoom.</summary>
        private unsafe Point MousePosition
        {
            get { return new Point(_mouse.X + _drawView->ScrollX, _mouse.Y + _drawView->ScrollY); }
        }

        /// <summary>Repaints this view, and the diagram view of a navigation view (which repaints its navigation view).</summary>
        internal unsafe void Repaint()
        {
            Invalidate(_control);
            DiagramViewWrapper main = NativeHeap.Get<DiagramViewWrapper>(_parentDrawView);
            if (main != null) Invalidate(main._control);
        }

        private static void Invalidate(Control control)
        {
            if (control != null && !control.IsDisposed) control.Invalidate();
        }

        /// <summary>The blocks shown in this view's configuration, each in its box.</summary>
        private unsafe List<Shape> Layout()
        {
            List<Shape> shapes = new List<Shape>(), unplaced = new List<Shape>();
            int bottom = 0;
            bool hideParameters = _drawView->dorFlags.BHideParams != 0;
            foreach (NativeBlock block in NativeDoc.Of(_doc).Blocks)
            {
                if (!block.State(_config).Visible) continue;
                Shape shape = new Shape { Block = block, Outputs = block.Outputs };
                shape.Inputs = block.Inputs.FindAll(p => !hideParameters || *(int*)((byte*)p.Ptr + 44) == 0);
                Dev.IBlock source = block.Source as Dev.IBlock;
                Point origin = source == null ? Point.Empty : source.get_Origin(_config);
                int rows = Math.Max(1, Math.Max(shape.Inputs.Count, shape.Outputs.Count));
                shape.Box = new Rectangle(origin, new Size(BlockWidth, HeaderHeight + rows * RowHeight + 4));
                shapes.Add(shape);
                if (origin.IsEmpty) unplaced.Add(shape);
                else bottom = Math.Max(bottom, shape.Box.Bottom);
            }
            // Blocks with no place are set four to a row under the placed ones.
            int rowBottom = bottom;
            for (int i = 0; i < unplaced.Count; i++)
            {
                if (i % 4 == 0) bottom = rowBottom;
                unplaced[i].Box.Location = new Point(Margin + 8 * Stub + (i % 4) * (BlockWidth + 16 * Stub), bottom + Margin);
                rowBottom = Math.Max(rowBottom, unplaced[i].Box.Bottom);
            }
            return shapes;
        }

        /// <summary>The box around every shown block and its links, with a margin.</summary>
        private Rectangle Extent(List<Shape> shapes)
        {
            Rectangle extent = Rectangle.Empty;
            foreach (Shape shape in shapes)
            {
                Rectangle box = Rectangle.Inflate(shape.Box, 8 * Stub, Margin);
                extent = extent.IsEmpty ? box : Rectangle.Union(extent, box);
            }
            return extent;
        }

        /// <summary>Draws the diagram at this view's zoom and scroll.</summary>
        internal unsafe void Draw(Graphics g)
        {
            g.Clear(Color.White);
            g.TranslateTransform(-_drawView->ScrollX, -_drawView->ScrollY);
            g.ScaleTransform(Zoom, Zoom);
            DrawShapes(g, Layout());
            DiagramViewWrapper main = NativeHeap.Get<DiagramViewWrapper>(_parentDrawView);
            if (main != null && main._control != null)
            {
                // The navigation view marks the part the diagram view shows.
                PointF corner = main.ToDiagram(Point.Empty);
                Size size = main._control.ClientSize;
                g.DrawRectangle(Pens.Red, corner.X, corner.Y, size.Width / main.Zoom, size.Height / main.Zoom);
            }
            g.ResetTransform();
        }

        private unsafe void DrawShapes(Graphics g, List<Shape> shapes)
        {
            Dictionary<int, Shape> byNumber = new Dictionary<int, Shape>();
            foreach (Shape shape in shapes) byNumber[shape.Block.Number] = shape;
            StringFormat right = new StringFormat { Alignment = StringAlignment.Far, LineAlignment = StringAlignment.Center };
            StringFormat left = new StringFormat { LineAlignment = StringAlignment.Center };
            StringFormat center = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };

            foreach (Shape shape in shapes)
            {
                for (int i = 0; i < shape.Inputs.Count; i++)
                {
                    PortState state = shape.Inputs[i].State(_config);
                    if (!state.Assigned) continue;
                    Point to = shape.Anchor(i, false);
                    Shape source;
                    int output = -1;
                    if (state.SourceBlock >= 0 && byNumber.TryGetValue(state.SourceBlock, out source)
                        && (output = source.Outputs.FindIndex(p => p.Number == state.SourcePort)) >= 0)
                    {
                        g.DrawLine(Pens.Blue, source.Anchor(output, true), to);
                    }
                    else
                    {
                        NativeBlock block = state.SourceBlock >= 0 ? NativeDoc.Of(_doc).FindBlock(state.SourceBlock) : null;
                        NativePort port = block == null ? null : block.Port(state.SourcePort, PortType.Output);
                        string text = port != null ? block.Name + "." + port.Name
                            : IsFloat(shape.Inputs[i]) ? state.FloatValue.ToString("g") : state.IntValue.ToString();
                        g.DrawString(text, LabelFont, Brushes.DarkGreen, new RectangleF(to.X - 8 * Stub, to.Y - RowHeight / 2, 8 * Stub, RowHeight), right);
                    }
                }
            }

            foreach (Shape shape in shapes)
            {
                Rectangle box = shape.Box;
                g.FillRectangle(shape.Block == _selectedBlock && _selectedPort == null ? Brushes.LightSkyBlue : Brushes.LightYellow, box);
                g.DrawRectangle(Pens.Black, box);
                g.DrawString(shape.Block.Name, NameFont, Brushes.Black, new RectangleF(box.X, box.Y, box.Width, HeaderHeight), center);
                g.DrawLine(Pens.Black, box.X, box.Y + HeaderHeight, box.Right, box.Y + HeaderHeight);
                DrawPorts(g, shape, shape.Inputs, false, left);
                DrawPorts(g, shape, shape.Outputs, true, right);
            }
        }

        private void DrawPorts(Graphics g, Shape shape, List<NativePort> ports, bool output, StringFormat format)
        {
            for (int i = 0; i < ports.Count; i++)
            {
                Rectangle row = shape.PortRow(i, output);
                Point anchor = shape.Anchor(i, output);
                if (ports[i] == _selectedPort) g.FillRectangle(Brushes.LightSkyBlue, row);
                g.DrawLine(Pens.Black, anchor.X, anchor.Y, output ? shape.Box.Right : shape.Box.X, anchor.Y);
                RectangleF text = output ? new RectangleF(row.X, row.Y, row.Width - Stub - 2, row.Height) : new RectangleF(row.X + Stub + 2, row.Y, row.Width - Stub - 2, row.Height);
                g.DrawString(ports[i].ShortName, LabelFont, Brushes.Black, text, format);
            }
        }

        private static unsafe bool IsFloat(NativePort port)
        {
            return *(int*)((byte*)port.Ptr + 36) == (int)IODataType.Float;
        }

        /// <summary>The block or port at a point of the control, or null where there is none.</summary>
        private bool HitTest(Point client, out NativeBlock block, out NativePort port)
        {
            PointF at = ToDiagram(client);
            List<Shape> shapes = Layout();
            for (int s = shapes.Count - 1; s >= 0; s--)
            {
                Shape shape = shapes[s];
                block = shape.Block;
                for (int i = 0; i < shape.Inputs.Count; i++)
                    if (shape.PortRow(i, false).Contains(Point.Truncate(at))) { port = shape.Inputs[i]; return true; }
                for (int i = 0; i < shape.Outputs.Count; i++)
                    if (shape.PortRow(i, true).Contains(Point.Truncate(at))) { port = shape.Outputs[i]; return true; }
                port = null;
                if (shape.Box.Contains(Point.Truncate(at))) return true;
            }
            block = null;
            port = null;
            return false;
        }

        private SelectedItem ItemAt(Point client)
        {
            NativeBlock block;
            NativePort port;
            if (!HitTest(client, out block, out port)) return null;
            IBlock wrapped = BlockList.FindBlock(block.Number);
            if (port == null) return new SelectedItem(SelectedItemTypes.Block, wrapped);
            return new SelectedItem(port.Type == PortType.Output ? SelectedItemTypes.BlockOutput : SelectedItemTypes.BlockInput,
                                    wrapped, wrapped.GetPort(port.Number, port.Type));
        }

        private unsafe void Select(Point client)
        {
            bool hit = HitTest(client, out _selectedBlock, out _selectedPort);
            _drawView->iSelectedCount = hit ? 1 : 0;
            Repaint();
        }

        /// <summary>Scrolls so that a point of the diagram is in the middle of the control.</summary>
        internal unsafe void CenterOn(PointF at)
        {
            Size size = _control == null ? Size.Empty : _control.ClientSize;
            _drawView->ScrollX = (int)(at.X * Zoom) - size.Width / 2;
            _drawView->ScrollY = (int)(at.Y * Zoom) - size.Height / 2;
            Repaint();
        }

        /// <summary>Pans to the named block (and selects it), if it is shown.</summary>
        internal void CenterOnBlock(string blockName, bool select)
        {
            Shape shape = Layout().Find(s => string.Equals(s.Block.Name, blockName, StringComparison.OrdinalIgnoreCase));
            if (shape == null) return;
            if (select)
            {
                _selectedBlock = shape.Block;
                _selectedPort = null;
            }
            CenterOn(new PointF(shape.Box.X + shape.Box.Width / 2f, shape.Box.Y + shape.Box.Height / 2f));
        }

        /// <summary>Zooms so that every shown block fits the control.</summary>
        internal unsafe void FitToControl()
        {
            Rectangle extent = Extent(Layout());
            if (_control == null || extent.IsEmpty) return;
            Size size = _control.ClientSize;
            _drawView->FZoomFactor = Math.Max(0.05f, Math.Min((float)size.Width / extent.Width, (float)size.Height / extent.Height));
            _drawView->ScrollX = (int)(extent.X * Zoom);
            _drawView->ScrollY = (int)(extent.Y * Zoom);
            Repaint();
        }

        /// <summary>The drawing area: the canvas, grown to hold every shown block.</summary>
        private unsafe Size DrawingSize
        {
            get
            {
                Rectangle extent = Extent(Layout());
                return new Size(Math.Max(_drawView->CanvasWidth, extent.Right), Math.Max(_drawView->CanvasHeight, extent.Bottom));
            }
        }

        /// <summary>The whole diagram at zoom 1, as a metafile the printing cuts into pages.</summary>
        private unsafe Metafile RecordMetafile()
        {
            Size size = DrawingSize;
            using (Bitmap reference = new Bitmap(16, 16))
            using (Graphics g = Graphics.FromImage(reference))
            {
                IntPtr hdc = g.GetHdc();
                Metafile metafile = new Metafile(hdc, new RectangleF(0, 0, size.Width, size.Height), MetafileFrameUnit.Pixel, EmfType.EmfOnly);
                g.ReleaseHdc(hdc);
                using (Graphics mg = Graphics.FromImage(metafile))
                {
                    mg.Clear(Color.White);
                    DrawShapes(mg, Layout());
                }
                return metafile;
            }
        }
    }
}

namespace Basler.BESTCOMSPro.ccTool.App
{
    public partial class BlockIO
    {
        /// <summary>
        /// The port's links in a configuration, made from the assignments: an input has one to the
        /// output it is assigned to, an output one to each input assigned to it. A link starts at
        /// this port and ends at the other.
        /// </summary>
        private unsafe List<ILink> AssignmentLinks(ConfigType config)
        {
            List<ILink> links = new List<ILink>();
            NativePort port = Model;
            NativeDoc doc = port.Block.Doc;
            BlockList blocks = new BlockList(_domain, config);
            if (port.Type == PortType.Output)
            {
                foreach (NativeBlock block in doc.Blocks)
                    foreach (NativePort input in block.Inputs)
                    {
                        PortState state = input.State(config);
                        if (state.Assigned && state.SourceBlock == port.Block.Number && state.SourcePort == port.Number)
                            links.Add(NewLink(blocks, block, input, input, config));
                    }
            }
            else
            {
                PortState state = port.State(config);
                NativeBlock source = state.Assigned && state.SourceBlock >= 0 ? doc.FindBlock(state.SourceBlock) : null;
                NativePort output = source == null ? null : source.Port(state.SourcePort, PortType.Output);
                if (output != null) links.Add(NewLink(blocks, source, output, port, config));
            }
            return links;
        }

        private unsafe Link NewLink(BlockList blocks, NativeBlock endBlock, NativePort end, NativePort input, ConfigType config)
        {
            IBlock other = blocks.FindBlock(endBlock.Number);
            return new Link(new Port(_block, this), new ConnectionPointsList(_domain, (CProgramBlockInput*)input.Ptr, null, config),
                            new Port(other, other.GetPort(end.Number, end.Type)), _domain, config);
        }
    }
}
