// Stand-in drawing of the BESTlogic diagram. The native view (CDrawView) that drew and edited the
// diagram is not in the repo, and no renderer of it is rebuilt here: the diagram is drawn plainly with
// System.Drawing into the control whose handle the view hands in, from the engine's blocks, ports and
// assignments. Each block shown in the configuration is a labelled box at its place in the settings
// file (blocks with no place are set in rows under the placed ones), its inputs on the left and its
// outputs on the right; each input assigned to a shown block's output is a line, any other assignment
// is written beside the input, through the link's connection points. A click selects the block, port,
// link or connection point under it; a drag in pan mode pans, one after Zoom to Box zooms to the box.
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
        private int _selectedBend = -1;           // the selected connection point of the selected input's link
        private bool _zoomToBox;                  // the next drag zooms to the box it draws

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
            _control.MouseUp += OnControlMouseUp;
        }

        private void DetachControl()
        {
            if (_control == null) return;
            _control.Paint -= OnControlPaint;
            _control.MouseDown -= OnControlMouseDown;
            _control.MouseMove -= OnControlMouseMove;
            _control.MouseUp -= OnControlMouseUp;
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
            if (e.Button == MouseButtons.Left && _mode == DrawingViewMode.DiagramView && _drawView->BPanMode != 0 && !_zoomToBox)
            {
                _drawView->ScrollX -= e.X - _dragFrom.X;
                _drawView->ScrollY -= e.Y - _dragFrom.Y;
                _dragFrom = e.Location;
                Repaint();
            }
            OnMouseMove(sender, e);
        }

        /// <summary>After Zoom to Box, the box dragged from the mouse-down point is zoomed to fill the control.</summary>
        private unsafe void OnControlMouseUp(object sender, MouseEventArgs e)
        {
            if (_zoomToBox && e.Button == MouseButtons.Left)
            {
                _zoomToBox = false;
                PointF a = ToDiagram(_dragFrom), b = ToDiagram(e.Location);
                RectangleF box = RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y));
                if (box.Width >= 1 && box.Height >= 1 && _control != null)
                {
                    Size size = _control.ClientSize;
                    _drawView->FZoomFactor = Math.Max(0.05f, Math.Min(size.Width / box.Width, size.Height / box.Height));
                    _drawView->ScrollX = (int)(box.X * Zoom);
                    _drawView->ScrollY = (int)(box.Y * Zoom);
                    Repaint();
                }
            }
            OnMouseUp(sender, e);
        }

        internal void StartZoomToBox()
        {
            _zoomToBox = true;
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
                        g.DrawLines(Pens.Blue, LinkLine(source.Anchor(output, true), state, to));
                        for (int b = 0; b < state.Bends.Count; b++)
                            g.FillRectangle(shape.Inputs[i] == _selectedPort && b == _selectedBend ? Brushes.Red : Brushes.Blue, state.Bends[b].X - 2, state.Bends[b].Y - 2, 5, 5);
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
                DisplaySymbolType symbol = shape.Block.State(_config).Symbol;
                if (symbol != DisplaySymbolType.NoSymbol && symbol != DisplaySymbolType.Hardware)
                    g.DrawString(symbol.ToString(), LabelFont, Brushes.Gray, new RectangleF(box.X, box.Bottom, box.Width, RowHeight), center);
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

        private static Point[] LinkLine(Point from, PortState state, Point to)
        {
            List<Point> line = new List<Point> { from };
            line.AddRange(state.Bends);
            line.Add(to);
            return line.ToArray();
        }

        /// <summary>The shown input whose link passes a point of the control, and the connection point there (-1 for none).</summary>
        private NativePort LinkAt(Point client, out int bend)
        {
            PointF at = ToDiagram(client);
            List<Shape> shapes = Layout();
            foreach (Shape shape in shapes)
                for (int i = 0; i < shape.Inputs.Count; i++)
                {
                    PortState state = shape.Inputs[i].State(_config);
                    Shape source = state.Assigned ? shapes.Find(s => s.Block.Number == state.SourceBlock) : null;
                    int output = source == null ? -1 : source.Outputs.FindIndex(p => p.Number == state.SourcePort);
                    if (output < 0) continue;
                    bend = state.Bends.FindIndex(p => Math.Abs(p.X - at.X) <= 4 && Math.Abs(p.Y - at.Y) <= 4);
                    Point[] line = LinkLine(source.Anchor(output, true), state, shape.Anchor(i, false));
                    for (int s = 0; s < line.Length - 1 && bend < 0; s++)
                        if (Distance(at, line[s], line[s + 1]) <= 3) return shape.Inputs[i];
                    if (bend >= 0) return shape.Inputs[i];
                }
            bend = -1;
            return null;
        }

        private static double Distance(PointF p, Point a, Point b)
        {
            double dx = b.X - a.X, dy = b.Y - a.Y, length = dx * dx + dy * dy;
            double t = length == 0 ? 0 : Math.Max(0, Math.Min(1, ((p.X - a.X) * dx + (p.Y - a.Y) * dy) / length));
            double x = a.X + t * dx - p.X, y = a.Y + t * dy - p.Y;
            return Math.Sqrt(x * x + y * y);
        }

        private SelectedItem ItemAt(Point client)
        {
            NativeBlock block;
            NativePort port;
            int bend;
            if (!HitTest(client, out block, out port))
            {
                NativePort input = LinkAt(client, out bend);
                if (input == null) return null;
                Link link = (Link)BlockList.FindBlock(input.Block.Number).GetPort(input.Number, PortType.Input).get_Links(_config)[0];
                link.ConnectionPointSelected = bend >= 0;
                return new SelectedItem(SelectedItemTypes.Link, link);
            }
            IBlock wrapped = BlockList.FindBlock(block.Number);
            if (port == null) return new SelectedItem(SelectedItemTypes.Block, wrapped);
            return new SelectedItem(port.Type == PortType.Output ? SelectedItemTypes.BlockOutput : SelectedItemTypes.BlockInput,
                                    wrapped, wrapped.GetPort(port.Number, port.Type));
        }

        private unsafe void Select(Point client)
        {
            bool hit = HitTest(client, out _selectedBlock, out _selectedPort);
            _selectedBend = -1;
            if (!hit && (_selectedPort = LinkAt(client, out _selectedBend)) != null)
            {
                _selectedBlock = _selectedPort.Block;
                hit = true;
            }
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

        /// <summary>Adds count connection points to the selected link, evenly between its last point and its input.</summary>
        internal unsafe int AddConnectionPoints(int count)
        {
            int bend;
            Shape shape = _selectedPort == null ? null : Layout().Find(s => s.Block == _selectedPort.Block);
            if (shape == null || _selectedPort.Type != PortType.Input) return 0;
            List<Point> bends = _selectedPort.State(_config).Bends;
            Point to = shape.Anchor(shape.Inputs.IndexOf(_selectedPort), false);
            Point from = bends.Count > 0 ? bends[bends.Count - 1] : to;
            if (bends.Count == 0)
            {
                PortState state = _selectedPort.State(_config);
                Shape source = Layout().Find(s => s.Block.Number == state.SourceBlock);
                if (source == null || (bend = source.Outputs.FindIndex(p => p.Number == state.SourcePort)) < 0) return 0;
                from = source.Anchor(bend, true);
            }
            for (int i = 1; i <= count; i++)
                bends.Add(new Point(from.X + (to.X - from.X) * i / (count + 1), from.Y + (to.Y - from.Y) * i / (count + 1)));
            NativeDoc.Of(_doc).Modified = true;
            Repaint();
            return 1;
        }

        /// <summary>Removes the selected link's connection points, or only its selected one.</summary>
        internal unsafe void RemoveConnectionPoints(bool all)
        {
            if (_selectedPort == null || _selectedPort.Type != PortType.Input) return;
            List<Point> bends = _selectedPort.State(_config).Bends;
            if (all) bends.Clear();
            else if (_selectedBend >= 0 && _selectedBend < bends.Count) bends.RemoveAt(_selectedBend);
            else return;
            _selectedBend = -1;
            NativeDoc.Of(_doc).Modified = true;
            Repaint();
        }

        /// <summary>
        /// Moves every block onto the nearest point of the grid. Block positions are kept in grid points times
        /// the grid spacing, 9 (005's UserAreaConstants.DEFAULT_GRID_SPACING, as BlockPosition scales them).
        /// </summary>
        internal unsafe void AlignToGrid()
        {
            foreach (NativeBlock block in NativeDoc.Of(_doc).Blocks)
            {
                Dev.IBlock source = block.Source as Dev.IBlock;
                if (source == null) continue;
                Point origin = source.get_Origin(_config), aligned = new Point((int)Math.Round(origin.X / 9.0) * 9, (int)Math.Round(origin.Y / 9.0) * 9);
                if (aligned == origin) continue;
                source.set_Origin(_config, aligned);
                NativeDoc.Of(_doc).Modified = true;
            }
            Repaint();
        }

        /// <summary>Gives the selected port, or the selected block (and all its inputs or outputs if asked), a hardware symbol.</summary>
        internal unsafe void AssignSymbol(DisplaySymbolType symbol, bool allInputs, bool allOutputs)
        {
            List<NativePort> ports = new List<NativePort>();
            if (_selectedPort != null) ports.Add(_selectedPort);
            else if (_selectedBlock != null)
            {
                _selectedBlock.State(_config).Symbol = symbol;
                if (allInputs) ports.AddRange(_selectedBlock.Inputs);
                if (allOutputs) ports.AddRange(_selectedBlock.Outputs);
            }
            else return;
            foreach (NativePort port in ports)
            {
                *(int*)((byte*)port.Ptr + 196) = (int)symbol;
                Dev.IBlockIO io = port.Source as Dev.IBlockIO;
                if (io != null) io.set_SymbolType(_config, symbol);
            }
            NativeDoc.Of(_doc).Modified = true;
            Repaint();
        }

        /// <summary>
        /// Writes the whole diagram at zoom 1 to a file the user names. Mono's System.Drawing records no
        /// metafiles, so the picture is written as a PNG image, which it can.
        /// </summary>
        internal unsafe void ExportImage()
        {
            NativeDoc doc = NativeDoc.Of(_doc);
            string fileName = doc.AskFile == null ? null : doc.AskFile(true, "PNG images (*.png)|*.png", "Export Diagram");
            if (string.IsNullOrEmpty(fileName)) return;
            using (Image image = GenerateImage(new Rectangle(Point.Empty, DrawingSize))) image.Save(fileName, ImageFormat.Png);
        }

        /// <summary>The part of the diagram within bounds at zoom 1, on white: the picture ExportImage writes, and a printed page where Mono plays no metafile.</summary>
        public virtual unsafe Image GenerateImage(Rectangle bounds)
        {
            Bitmap image = new Bitmap(Math.Max(1, bounds.Width), Math.Max(1, bounds.Height));
            using (Graphics g = Graphics.FromImage(image))
            {
                g.Clear(Color.White);
                g.TranslateTransform(-bounds.X, -bounds.Y);
                DrawShapes(g, Layout());
            }
            return image;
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
            List<Point> bends = input.State(config).Bends;
            CObArray* points = (CObArray*)Module1.@new((uint)sizeof(CObArray));
            points->pData = (int*)Module1.@new((uint)(8 * bends.Count + 8));
            points->nUpperBound = bends.Count;
            for (int i = 0; i < bends.Count; i++)
            {
                points->pData[2 * i] = bends[i].X;
                points->pData[2 * i + 1] = bends[i].Y;
            }
            return new Link(new Port(_block, this), new ConnectionPointsList(_domain, (CProgramBlockInput*)input.Ptr, points, config),
                            new Port(other, other.GetPort(end.Number, end.Type)), _domain, config);
        }
    }
}
