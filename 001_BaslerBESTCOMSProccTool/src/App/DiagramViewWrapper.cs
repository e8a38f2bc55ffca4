using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.Collections.Generic;

namespace Basler.BESTCOMSPro.ccTool.App
{
   public partial class DiagramViewWrapper : IDiagramViewWrapper, IDisposable
   {
      unsafe CDrawView* _drawView;
      unsafe CDrawView* _parentDrawView;

      //Document
      unsafe CFCAdminDoc* _doc;

      IDomain _domain;
      Utilities.ConfigType _config;
      ConfigurationTypeLegacy _nativeConfig;

      /// <summary>
      /// Native window handle the draw view paints into.
      /// </summary>
      IntPtr _hwnd;    // pointer to the editing window
      DrawingViewMode _mode; // Main view vs. navigation view
      BlockList _blockList;
      DrawViewEvents _drawViewEvents;
      /// <summary>
      /// Created on the first call to GetNavigationView and reused after that, so later handles
      /// passed in are ignored.
      /// </summary>
      IDiagramViewWrapper _navigationView;
      PaperSize _paperSize;
      Utilities.PageOrientation _paperOrientation;
      bool _isPrinting;

      /// <summary>
      /// Creates a navigation view therefore the DiagramViewWrapper is set in the NavView and pDrawView is passed in for reference to the pDrawView currently shown in the Main view
      /// </summary>
      /// <param name="app"></param>
      /// <param name="configType"></param>
      /// <param name="hwnd"></param>
      /// <param name="mode"></param>
      /// <param name="pDrawView"></param>
      internal unsafe DiagramViewWrapper(IDomain app, Utilities.ConfigType configType, IntPtr hwnd, DrawingViewMode mode, CDrawView* pDrawView)
      {
         this._parentDrawView = pDrawView;
         _domain = app;
         _config = configType;
         _hwnd = hwnd;
         _mode = mode;
         Initialize();
      }

      /// <summary>
      /// Creates a main draw view and sets the _parentDrawView to null
      /// </summary>
      /// <param name="app"></param>
      /// <param name="configType"></param>
      /// <param name="hwnd"></param>
      /// <param name="mode"></param>
      internal unsafe DiagramViewWrapper(IDomain app, Utilities.ConfigType configType, IntPtr hwnd, DrawingViewMode mode)
      {
         this._parentDrawView = null;

         _domain = app;
         _config = configType;
         _hwnd = hwnd;
         _mode = mode;
         Initialize();
      }

      /// <summary>
      /// Detaches every handler added to the native event source so it no longer calls back into
      /// this wrapper.
      /// </summary>
      private void CleanUp()
      {
         DetachControl();
         if (_drawViewEvents != null)
         {
            _drawViewEvents.MouseMove -= new MouseHandler(this.OnMouseMove);
            _drawViewEvents.MouseUp -= new MouseHandler(this.OnMouseUp);
            _drawViewEvents.MouseDown -= new MouseHandler(this.OnMouseDown);
            _drawViewEvents.OnUpdateStatusMessage -= new SendTextHandler(this.SetStatusText);
            _drawViewEvents.OnUpdateCursorCoordinates -= new SendTextHandler(this.UpdateCursorCoordinates);
            _drawViewEvents.OnConfirmAssignment -= new ConfirmAssignmentHandler(this.ConfirmAssignment);
         }
      }

      internal Utilities.ConfigType ViewType
      {
         get { return _config; }
      }

      internal void OnMouseDown(object sender, MouseEventArgs e)
      {
         RaiseMouseDown(this, e);
      }
      internal void OnMouseMove(object sender, MouseEventArgs e)
      {
         RaiseMouseMove(this, e);
      }
      internal void OnMouseUp(object sender, MouseEventArgs e)
      {
         RaiseMouseUp(this, e);
      }

      internal unsafe CDrawView* WrappedDrawView
      {
         get { return _drawView; }
      }

      internal IntPtr Handle
      {
         get { return _hwnd; }
      }

      /// <summary>
      /// Gets a navigation view object
      /// </summary>
      /// <param name="hwnd"></param>
      /// <returns></returns>
      public virtual unsafe IDiagramViewWrapper GetNavigationView(IntPtr hwnd)
      {
         if (_navigationView == null)
         {
            _navigationView = new DiagramViewWrapper(_domain, _config, hwnd, DrawingViewMode.NavigationView, _drawView);
         }
         return _navigationView;
      }

      /// <summary>
      /// Closes the Diagram View
      /// </summary>
      public virtual void Close()
      {
         ((Domain)_domain).ReleaseDiagramView(this);
      }

      /// <summary>
      /// Gets the BlockList object
      /// </summary>
      public virtual BlockList BlockList
      {
         // Builds a new BlockList on every read, so callers holding one copy do not see it
         // replaced.
         get { return new BlockList(_domain, this._config); }
      }

      /// <summary>
      /// Show the rams with engineering units.
      /// </summary>
      public virtual unsafe bool ShowEngineerUnits
      {
         get { return Convert.ToBoolean(_drawView->bEngineeringUnits); }
         set { ImportWrappers.DrawView.SetEngineeringUnits(_drawView, Convert.ToInt32(value)); }
      }

      /// <summary>
      /// Allow the editing of inline user descriptions on the diagram view.
      /// </summary>
      public virtual unsafe bool AllowDynamicEdit
      {
         get { return Convert.ToBoolean(_drawView->bDynamicEdit); }
         set { ImportWrappers.DrawView.SetDynamicEdit(_drawView, Convert.ToInt32(value)); }
      }

      /// <summary>
      /// Show the page breaks on the screen.
      /// </summary>
      public virtual unsafe bool ShowPageBreaks
      {
         // The page-break setting is stored in the native auto-scroll flag and is read back from
         // it.
         get { return Convert.ToBoolean(_drawView->YAutoScroll); }
         set { ImportWrappers.DrawView.SetAutoScroll(_drawView, Convert.ToInt32(value)); }
      }

      /// <summary>
      /// Whether to display the user descriptions
      /// </summary>
      public virtual unsafe UserDescriptionActions DisplayUserDescriptions
      {
         get
         {
            return (UserDescriptionActions)_drawView->NDisplayUserDscMode;
         }
         set
         {
            ImportWrappers.DrawView.SetDisplayUserDscMode(_drawView, (ViewUserDscMode)value);
         }
      }

      /// <summary>
      /// The zoom factor for the view.
      /// </summary>
      public virtual unsafe float ZoomFactor
      {
         get { return _drawView->FZoomFactor; }
         // Writes the field directly, without the native zoom call the zoom commands use.
         set { _drawView->FZoomFactor = value; }
      }

      /// <summary>
      /// Whether to display ram values
      /// </summary>
      public virtual unsafe bool DisplayRamValues
      {
         get { return Convert.ToBoolean(_drawView->BDisplayedInitValues); }
         set { ImportWrappers.DrawView.SetDisplayRamValues(_drawView, value ? 1 : 0); }
      }

      /// <summary>
      /// The current file name being viewed.
      /// </summary>
      public virtual string FileName
      {
         get { return ((Domain)_domain).GetFileName(this._config); }
      }

      /// <summary>
      /// The current setting for the paper size
      /// </summary>
      public virtual PaperSize PaperSize
      {
         get { return _paperSize; }
         // A null paper size keeps the current size and only reapplies the current orientation.
         set { UpdatePageSettings(value ?? _paperSize, this.PaperOrientation); }
      }

      /// <summary>
      /// The current setting for the paper orientation
      /// </summary>
      public virtual Utilities.PageOrientation PaperOrientation
      {
         get { return _paperOrientation; }
         set { UpdatePageSettings(this.PaperSize, value); }
      }

      /// <summary>
      /// Whether to show invisible ports.
      /// </summary>
      public virtual unsafe bool ShowInvisiblePorts
      {
         get { return Convert.ToBoolean(_drawView->dorFlags.BShowInvisibleElem); }
         set { _drawView->dorFlags.BShowInvisibleElem = Convert.ToInt32(value); }
      }
      /// <summary>
      /// Whether to hide parameter ports.
      /// </summary>
      public virtual unsafe bool HideParameters
      {
         get { return Convert.ToBoolean(_drawView->dorFlags.BHideParams); }
         set { _drawView->dorFlags.BHideParams = Convert.ToInt32(value); }
      }

      /// <summary>
      /// Whether the Diagram is currently printing
      /// </summary>
      public virtual bool IsPrinting
      {
         get { return this._isPrinting; }
      }

      /// <summary>
      /// Align all objects onto a grid when moving an existing block grid object
      /// </summary>
      public virtual unsafe void AlignObjectsToGrid()
      {
         ImportWrappers.DrawView.AlignObjectsToGrid(_drawView);
      }

      /// <summary>
      /// Zooms in on the diagram view wrapper
      /// </summary>
      public virtual unsafe void ZoomIn()
      {
         ImportWrappers.DrawView.ZoomIn(_drawView);
      }

      /// <summary>
      /// Zooms out on the diagram view wrapper
      /// </summary>
      public virtual unsafe void ZoomOut()
      {
         ImportWrappers.DrawView.ZoomOut(_drawView);
      }

      /// <summary>
      /// Zooms to fit the diagram view wrapper.
      /// </summary>
      public virtual unsafe void ZoomToFit(bool force)
      {
         ImportWrappers.DrawView.ZoomToFit(_drawView, force ? 1 : 0);
      }
      /// <summary>
      /// Zooms to fit the diagram view wrapper.
      /// </summary>
      public virtual void ZoomToFit()
      {
         ZoomToFit(false);
      }
      /// <summary>
      /// Zooms to the specified box
      /// </summary>
      public virtual unsafe void OnZoomToBox()
      {
         ImportWrappers.DrawView.OnZoomToBox(_drawView);
      }

      /// <summary>
      /// Zooms to the base view.
      /// </summary>
      public virtual unsafe void OnZoomToBase()
      {
         ImportWrappers.DrawView.ZoomToBase(_drawView);
      }

      /// <summary>
      /// Zooms in on the diagram view wrapper.
      /// </summary>
      public virtual unsafe void OnZoomIn()
      {
         ImportWrappers.DrawView.OnZoomIn(_drawView);
      }

      /// <summary>
      /// Pans to the block
      /// </summary>
      /// <param name="blockName"></param>
      public virtual unsafe void PanToBlock(string blockName)
      {
         // A name that is not found gives a null or failing cast before the pointer check can run;
         // the check only guards a block with no native block behind it.
         CProgramBlock* pBlock = ((Block)BlockList.FindBlock(blockName)).WrappedBlock;
         if (pBlock != null)
         {
            ImportWrappers.DrawView.PanToBlock(_drawView, pBlock);
         }
      }

      /// <summary>
      /// Bubbles the specified block up to the top.
      /// </summary>
      /// <param name="blockName"></param>
      public virtual unsafe void ShowBlock(string blockName)
      {
         CProgramBlock* pBlock = ((Block)BlockList.FindBlock(blockName)).WrappedBlock;
         if (pBlock != null)
         {
            ImportWrappers.DrawView.ShowBlock(_drawView, pBlock);
         }
      }

      /// <summary>
      /// Wraps the DrawView call to set pan mode to the desired state
      /// </summary>
      /// <param name="panMode"></param>
      public virtual unsafe void SetPanMode(bool panMode)
      {
         ImportWrappers.DrawView.SetPanMode(_drawView, panMode ? 1 : 0);
      }

      /// <summary>
      /// Aligns the grid objects
      /// </summary>
      public virtual unsafe void AlignGridObjects()
      {
         ImportWrappers.DrawView.AlignGridObjects(_drawView);
      }

      /// <summary>
      /// Assigns the selected hardware symbol to the currently selected port or all connected I/O.
      /// </summary>
      /// <param name="symbol"></param>
      /// <param name="assignAllInputs"></param>
      /// <param name="assignAllOutputs"></param>
      public virtual unsafe void AssignHardwareSymbol(Utilities.DisplaySymbolType symbol, bool assignAllInputs, bool assignAllOutputs)
      {
         ImportWrappers.DrawView.AssignHardwareSymbol(_drawView, symbol, assignAllInputs ? 1 : 0, assignAllOutputs ? 1 : 0);
      }

      /// <summary>
      /// Assigns the selected hardware symbol to the currently selected port or all connected I/O.
      /// </summary>
      /// <param name="symbol"></param>
      public virtual void AssignHardwareSymbol(Utilities.DisplaySymbolType symbol)
      {
         AssignHardwareSymbol(symbol, false, false);
      }

      /// <summary>
      /// Exports the diagram as a metafile.
      /// </summary>
      public virtual unsafe void ExportMetafile()
      {
         ImportWrappers.DrawView.ExportMetafile(_drawView);
      }

      /// <summary>
      /// Compact the ram page of all blocks without destroying the original page.
      /// </summary>
      public virtual unsafe void CompactRam()
      {
         ImportWrappers.DrawView.CompactRam(_doc);
      }

      /// <summary>
      /// Generates a metafile.
      /// </summary>
      /// <returns></returns>
      public virtual unsafe Metafile GenerateMetaFile()
      {
         return RecordMetafile();
      }

      /// <summary>
      /// Updates the _blockInfo array so that the printing PageHandler can take it from there and print the diagram
      /// </summary>
      /// <param name="paperSize">The size of the diagram being printed</param>
      /// <param name="orientation">The orientation (landscape or portraot) of the page being printed</param>
      public virtual unsafe void UpdatePageSettings(PaperSize paperSize, Utilities.PageOrientation orientation)
      {
         _paperSize = paperSize;
         _paperOrientation = orientation;
         if (orientation == Utilities.PageOrientation.Portrait)
         {
            ImportWrappers.DrawView.UpdatePageSettings(_drawView, (float)Math.Round(((float)paperSize.Width / 100.0), 1),
                                                                (float)Math.Round(((float)paperSize.Height / 100.0), 1));
         }
         else
         {
            ImportWrappers.DrawView.UpdatePageSettings(_drawView, (float)Math.Round(((float)paperSize.Height / 100.0), 1),
                                                                (float)Math.Round(((float)paperSize.Width / 100.0), 1));
         }
         DeterminePaperSize();
      }

      /// <summary>
      /// Gets the number of pages required based off of the paper size and orientation currently set on the diagram view, and the zoom factor on the diagram view
      /// </summary>
      /// <returns></returns>
      public virtual Int32 GetPageCount()
      {
         Size size = this.PageLayout;
         // Page layout gives the pages across and down; for example 3 across and 2 down gives 6
         // pages.
         return size.Width * size.Height;
      }

      /// <summary>
      /// Sets whether to enable or disable the last page scaling, along with the scale factor to use on the last page if scaling is enabled.
      /// </summary>
      /// <param name="enable">Do we want to enable or disable last page scaling</param>
      /// <param name="scaleFactor">The scale factor to use (between 0.0 and 1.0)</param>
      public virtual unsafe void SetLastPageScaling(bool enable, float scaleFactor)
      {
         _drawView->bLastPageScaling = enable;
         _drawView->fLastPageScaleFactor = scaleFactor;
      }

      /// <summary>
      /// Initializes the printing setup
      /// </summary>
      public virtual unsafe IEnumerable<PageProperties> BeginPrint()
      {
         return BeginPrint(false);
      }

      /// <summary>
      /// Ends printing cleaning up the Diagram Edit Window memory allocated for printing
      /// </summary>
      public virtual unsafe void EndPrint()
      {
         // The flag is cleared before the native cleanup, so IsPrinting is false even if that call
         // throws.
         _isPrinting = false;
         ImportWrappers.DrawView.EndPrinting(_drawView);
      }

      /// <summary>
      /// Removes a comment at the given id.
      /// </summary>
      /// <param name="id">The id of the comment to remove.</param>
      public virtual unsafe void RemoveComment(Int32 id)
      {
         // The comment text is emptied first, then the entry is removed from the comment table of
         // this view's configuration.
         EditComment(id, String.Empty);
         ImportWrappers.UserArea.RemoveNativeDcsComment(ImportWrappers.UserArea.GetNativeAreaCommentInfoTable(_doc, _nativeConfig), id);
      }

      /// <summary>
      /// Gets the number of selected items.
      /// </summary>
      /// <returns></returns>
      public virtual unsafe int GetSelectedItemCount()
      {
         return _drawView->iSelectedCount;
      }

      //events

      public virtual event MouseHandler MouseDown;
      protected virtual void RaiseMouseDown(Object sender, MouseEventArgs e)
      {
         // Takes a copy of the handler so a subscriber removed on another thread cannot make the
         // call hit null.
         var MouseDownCopy = MouseDown;
         if (MouseDownCopy != null)
         {
            MouseDownCopy.Invoke(sender, e);
         }
      }

      public virtual event MouseHandler MouseMove;
      protected virtual void RaiseMouseMove(Object sender, MouseEventArgs e)
      {
         var MouseMoveCopy = MouseMove;
         if (MouseMoveCopy != null)
         {
            MouseMoveCopy.Invoke(sender, e);
         }
      }

      public virtual event MouseHandler MouseUp;
      protected virtual void RaiseMouseUp(Object sender, MouseEventArgs e)
      {

         var MouseUpCopy = MouseUp;
         if (MouseUpCopy != null)
         {

            MouseUpCopy.Invoke(sender, e);
         }
      }
      public virtual event ConfirmAssignmentHandler OnConfirmAssignment;
      protected virtual void OnOnConfirmAssignment(Object sender, ConfirmAssignmentEventArgs args)
      {
         var OnConfirmAssignmentCopy = OnConfirmAssignment;
         if (OnConfirmAssignmentCopy != null)
         {
            OnConfirmAssignmentCopy.Invoke(sender, args);
         }
      }
      public virtual event SendTextHandler OnUpdateStatusMessage;
      protected virtual void OnOnUpdateStatusMessage(String message)
      {
         var OnUpdateStatusMessageCopy = OnUpdateStatusMessage;
         if (OnUpdateStatusMessageCopy != null)
         {
            OnUpdateStatusMessageCopy.Invoke(message);
         }
      }
      public virtual event SendTextHandler OnUpdateCursorCoordinates;
      protected virtual void OnOnUpdateCursorCoordinates(String message)
      {
         var OnUpdateCursorCoordinatesCopy = OnUpdateCursorCoordinates;
         if (OnUpdateCursorCoordinatesCopy != null)
         {
            OnUpdateCursorCoordinatesCopy.Invoke(message);
         }
      }

      private void SetStatusText(String message)
      {
         this.OnOnUpdateStatusMessage(message);
      }
      private void UpdateCursorCoordinates(String message)
      {
         this.OnOnUpdateCursorCoordinates(message);
      }
      private void ZoomToBase(int xCoord, int yCoord)
      {
      }
      /// <summary>
      /// Raises the event with this wrapper as sender instead of the native event source.
      /// </summary>
      private void ConfirmAssignment(Object sender, ConfirmAssignmentEventArgs args)
      {
         this.OnOnConfirmAssignment(this, args);
      }

      /// <summary>
      /// Reads the page size in inches back from the document. Width greater than height counts as
      /// landscape and a square page counts as portrait. The size is stored in hundredths of an
      /// inch in portrait form, for example 11 by 8.5 inches becomes 850 by 1100.
      /// </summary>
      private unsafe void DeterminePaperSize()
      {
         float height;
         float width;

         height = _doc->fPageHeight;
         width = _doc->fPageWidth;

         if (width > height)
         {
            this._paperOrientation = Utilities.PageOrientation.Landscape;
         }
         else
         {
            this._paperOrientation = Utilities.PageOrientation.Portrait;
         }

         _paperSize = new PaperSize("Unknown", Convert.ToInt32(Math.Min(width, height) * 100), Convert.ToInt32(Math.Max(width, height) * 100));
      }

      /// <summary>
      /// The finalizer passes false, so event handlers are only detached by an explicit Dispose.
      /// </summary>
      ~DiagramViewWrapper()
      {
         Dispose(false);
      }

      public void Dispose()
      {
         Dispose(true);
         GC.SuppressFinalize(this);
      }

      protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] Boolean b)
      {
         if (b)
         {
            this.CleanUp();
         }
      }
   }
}
