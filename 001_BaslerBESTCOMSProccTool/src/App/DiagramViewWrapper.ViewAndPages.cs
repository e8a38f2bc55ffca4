using System;
using System.Collections.Generic;
using System.Drawing;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of DiagramViewWrapper. The drawing itself was the native CDrawView's, which is not
    /// in the repo; the view's position, zoom and canvas are kept in its CDrawView memory, the
    /// comments in the document's comment list, and the diagram is drawn by DiagramDrawing.cs.
    /// </summary>
    public partial class DiagramViewWrapper
    {
        /// <summary>
        /// Makes the view's CDrawView (a navigation view keeps its own zoom and scroll, and knows its
        /// diagram view's) and wires the view's events and its control to this wrapper.
        /// </summary>
        private unsafe void Initialize()
        {
            _doc = _domain.GetDocument();
            _nativeConfig = (ConfigurationTypeLegacy)_config;
            _drawView = Engine.NativeHeap.New<CDrawView>(this);
            _drawView->FZoomFactor = 1f;
            // The drawing area starts at the Device model's default size (DEFAULT_DRAWVIEW_WIDTH/HEIGHT).
            _drawView->CanvasWidth = _drawView->CanvasHeight = 1000;
            _drawView->BPanMode = 1;   // the screen starts with its pan tool checked
            _paperSize = new System.Drawing.Printing.PaperSize("Letter", 850, 1100);   // in portrait form, as UpdatePageSettings keeps it
            _paperOrientation = PageOrientation.Landscape;
            _drawViewEvents = new DrawViewEvents();
            _drawViewEvents.MouseMove += new MouseHandler(this.OnMouseMove);
            _drawViewEvents.MouseUp += new MouseHandler(this.OnMouseUp);
            _drawViewEvents.MouseDown += new MouseHandler(this.OnMouseDown);
            _drawViewEvents.OnUpdateStatusMessage += new SendTextHandler(this.SetStatusText);
            _drawViewEvents.OnUpdateCursorCoordinates += new SendTextHandler(this.UpdateCursorCoordinates);
            _drawViewEvents.OnConfirmAssignment += new ConfirmAssignmentHandler(this.ConfirmAssignment);
            AttachControl();
        }

        public virtual unsafe void ZoomIn(int xCoord, int yCoord)
        {
            _drawView->ScrollX = xCoord;
            _drawView->ScrollY = yCoord;
            ZoomIn();
        }

        public virtual unsafe void ZoomOut(int xCoord, int yCoord)
        {
            _drawView->ScrollX = xCoord;
            _drawView->ScrollY = yCoord;
            ZoomOut();
        }

        /// <summary>Where the mouse last was in the diagram, at the current zoom.</summary>
        public virtual ValueType GetCurrentPosition()
        {
            return MousePosition;
        }

        public virtual unsafe void ScrollToPosition(ValueType point)
        {
            Point p = (Point)point;
            _drawView->ScrollX = p.X;
            _drawView->ScrollY = p.Y;
        }

        public virtual unsafe void DragScreen(ValueType point)
        {
            Point p = (Point)point;
            _drawView->ScrollX -= p.X;
            _drawView->ScrollY -= p.Y;
        }

        public virtual void PanToConnection(IPort port)
        {
            if (port != null) PanToConnection(port.BlockName, port.PortNumber, port.PortType);
        }

        public virtual unsafe void PanToConnection(string blockName, int portNumber, PortType portType)
        {
            ImportWrappers.DrawView.PanToBlock(_drawView, blockName);
        }

        public virtual unsafe Size CanvasSize
        {
            get { return new Size(_drawView->CanvasWidth, _drawView->CanvasHeight); }
            set
            {
                _drawView->CanvasWidth = value.Width;
                _drawView->CanvasHeight = value.Height;
            }
        }

        /// <summary>Pages across and down that the drawing takes on the paper (its inches at 96 pixels each, as Page Setup counts them).</summary>
        public virtual Size PageLayout
        {
            get
            {
                if (_paperSize == null || _paperSize.Width <= 0 || _paperSize.Height <= 0) return Size.Empty;
                Size page = PageSize, drawing = DrawingSize;
                return new Size((drawing.Width + page.Width - 1) / page.Width, (drawing.Height + page.Height - 1) / page.Height);
            }
        }

        private Size PageSize
        {
            get
            {
                int small = Math.Min(_paperSize.Width, _paperSize.Height) * 96 / 100, large = Math.Max(_paperSize.Width, _paperSize.Height) * 96 / 100;
                return _paperOrientation == PageOrientation.Landscape ? new Size(large, small) : new Size(small, large);
            }
        }

        public virtual ValueType GetDrawingSize()
        {
            return DrawingSize;
        }

        /// <summary>The block, input or output at a point of the view's control; null where there is none.</summary>
        public virtual SelectedItem GetObjectAtPosition(int xCoord, int yCoord)
        {
            return ItemAt(new Point(xCoord, yCoord));
        }

        public virtual unsafe string GetDebugMsg()
        {
            return string.Format("{0} view of {1}, zoom {2}", _mode, _config, _drawView->FZoomFactor);
        }

        /// <summary>The pages of the drawing, across then down, each its part of the metafile GenerateMetaFile makes.</summary>
        public virtual IEnumerable<PageProperties> BeginPrint(bool printSelectedRegion)
        {
            _isPrinting = true;
            List<PageProperties> pages = new List<PageProperties>();
            Size layout = PageLayout, page = PageSize;
            for (int down = 0; down < layout.Height; down++)
                for (int across = 0; across < layout.Width; across++)
                    pages.Add(new PageProperties(pages.Count + 1, 1f, 1f, new Rectangle(across * page.Width, down * page.Height, page.Width, page.Height)));
            return pages;
        }

        /// <summary>Adds a comment to the configuration's comment table, under the next free id.</summary>
        public virtual unsafe void AddComment(string comment, ValueType location)
        {
            Engine.NativeDoc.Of(_doc).AddComment(_nativeConfig, comment, (Point)location);
        }

        public virtual unsafe void EditComment(int id, string comment)
        {
            Engine.NativeDoc.Of(_doc).EditComment(_nativeConfig, id, comment);
        }
    }
}
