using System;
using System.Collections.Generic;
using System.Drawing;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// The rest of DiagramViewWrapper. The drawing itself was the native CDrawView's, which is not
    /// in the repo; the view's position, zoom and canvas are kept in its CDrawView memory and the
    /// comments in the document's comment list.
    /// </summary>
    public partial class DiagramViewWrapper
    {
        /// <summary>
        /// Makes the view's CDrawView (a navigation view shares its diagram view's) and wires the
        /// view's events to this wrapper.
        /// </summary>
        private unsafe void Initialize()
        {
            _doc = _domain.GetDocument();
            _nativeConfig = (ConfigurationTypeLegacy)_config;
            _drawView = _parentDrawView != null ? _parentDrawView : Engine.NativeHeap.New<CDrawView>(this);
            if (_parentDrawView == null) _drawView->FZoomFactor = 1f;
            _paperSize = new System.Drawing.Printing.PaperSize("Letter", 850, 1100);
            _paperOrientation = PageOrientation.Landscape;
            _drawViewEvents = new DrawViewEvents();
            _drawViewEvents.MouseMove += new MouseHandler(this.OnMouseMove);
            _drawViewEvents.MouseUp += new MouseHandler(this.OnMouseUp);
            _drawViewEvents.MouseDown += new MouseHandler(this.OnMouseDown);
            _drawViewEvents.OnUpdateStatusMessage += new SendTextHandler(this.SetStatusText);
            _drawViewEvents.OnUpdateCursorCoordinates += new SendTextHandler(this.UpdateCursorCoordinates);
            _drawViewEvents.OnConfirmAssignment += new ConfirmAssignmentHandler(this.ConfirmAssignment);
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

        public virtual unsafe ValueType GetCurrentPosition()
        {
            return new Point(_drawView->ScrollX, _drawView->ScrollY);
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

        public virtual Size PageLayout
        {
            get { return _paperSize == null ? Size.Empty : new Size(_paperSize.Width, _paperSize.Height); }
        }

        public virtual ValueType GetDrawingSize()
        {
            return CanvasSize;
        }

        public virtual SelectedItem GetObjectAtPosition(int xCoord, int yCoord)
        {
            return new SelectedItem();
        }

        public virtual unsafe string GetDebugMsg()
        {
            return string.Format("{0} view of {1}, zoom {2}", _mode, _config, _drawView->FZoomFactor);
        }

        /// <summary>One page covering the canvas.</summary>
        public virtual IEnumerable<PageProperties> BeginPrint(bool printSelectedRegion)
        {
            _isPrinting = true;
            return new[] { new PageProperties(1, 1f, 1f, new Rectangle(Point.Empty, CanvasSize)) };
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
