using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Basler.BESTCOMSPro.Utilities;

namespace Basler.BESTCOMSPro.ccTool.App
{
    /// <summary>
    /// Provides an abstraction layer to the logical, serialized diagram
    /// created in the BESTCOMSPlus Editor, hiding the GDI+ and native
    /// VC6.0 implementation that is used to create the bitmap actually
    /// presented in the window and send to the printer
    /// </summary>
    public interface IDiagramViewWrapper
    {
        #region Public Events

        //A handler for MouseDown, MouseMove and MouseUp events.
        event MouseHandler MouseDown;
        /// <summary>
        /// MouseMove shares MouseHandler with MouseDown and MouseUp, so subscribers cannot tell the
        /// events apart by signature.
        /// </summary>
        event MouseHandler MouseMove;
        /// <summary>
        /// Raised after MouseDown. Handlers that pair down and up events depend on that order.
        /// </summary>
        event MouseHandler MouseUp;
        /// <summary>
        /// A Action handler for ConfirmAssignment events.
        /// </summary>
        event ConfirmAssignmentHandler OnConfirmAssignment;

        /// <summary>
        /// A <see cref="SendTextHandler"/> to notify listeners when
        /// the status message has been updated.
        /// </summary>
        event SendTextHandler OnUpdateStatusMessage;

        /// <summary>
        /// A <see cref="SendTextHandler"/> to notify listeners when
        /// the 'cursor' has been moved over the canvas.
        /// </summary>
        event SendTextHandler OnUpdateCursorCoordinates;


        #endregion

        #region Public Methods

        /// <summary>
        /// Closes the pointer to the diagram view for potential reuse of the control.
        /// </summary>
        void Close();

        /// <summary>
        /// Gets the size of the drawing in the diagram view
        /// the active device.
        /// </summary>
        ValueType GetDrawingSize();

        /// <summary>
        /// Returns the object at given position. Used to show right-click menus etc.
        /// </summary>
        /// <param name="xCoord"></param>
        /// <param name="yCoord"></param>
        /// <returns></returns>
        SelectedItem GetObjectAtPosition(int xCoord, int yCoord);

        #endregion

        #region Public Properties

        /// <summary>
        /// Returns the <see cref="BlockList"/> containing all the blocks in the spreadsheet
        /// for the currently-displayed <see cref="DeviceFile"/> instance.
        /// </summary>
        BlockList BlockList { get; }

        /// <summary>
        /// Controls whether Engineering Units for input and output ports are shown
        /// in BESTCOMSPlus' Spreadsheet.
        /// </summary>
        bool ShowEngineerUnits { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Controls the magnification with which BESTCOMSPlus displays the spreadsheet
        /// on-screen.
        /// </summary>
        float ZoomFactor { get; set; }

        /// <summary>
        /// Controls whether the configuration engineer can change an assignment
        /// dynamically in the <see cref="ConfigType.ExecutionModeType.Dynamic"/> mode.
        /// </summary>
        bool AllowDynamicEdit { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Allows user to realign the grid-level objects to the grid based on the grid settings.
        /// </summary>
        void AlignObjectsToGrid();

        /// <summary>
        /// Controls whether BESTCOMSPlus will show the print margins in the
        /// <see cref="SpreadsheetPanel"/> instance.
        /// </summary>
        bool ShowPageBreaks { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// An enumeration to control whether diagram view and print outs should
        /// display the UDC on <see cref="PointGrid"/> instances and <see cref="Block"/>
        /// instances or the block and port identifier; turned off by default.
        /// </summary>
        UserDescriptionActions DisplayUserDescriptions { get; set; }

        /// <summary>
        /// Controls whether the diagram menu shows the option to display the RAM values
        /// of the input and output ports of the blocks in the diagram.
        /// <para>
        /// This function is normally turned off, but, under the <seealso cref="ConfigType.CommunicatingState"/>
        /// state, turned on. That is, whenever the <seealso cref="ConfigType.CommunicatingState"/> state is
        /// established, the terminal quantities are displayed by default.
        /// </para>
        /// </summary>
        bool DisplayRamValues { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// File name of the spreadsheet BESTCOMSPlus is currently showing.
        /// </summary>
        string FileName { get; }

        /// <summary>
        /// Paper size of the page on which the spreadsheet will be printed.
        /// </summary>
        PaperSize PaperSize { get; set; }

        /// <summary>
        /// Controls whether the pages should be printed in landscape or portrait mode.
        /// </summary>
        PageOrientation PaperOrientation { get; set; }

        /// <summary>
        /// Controls the <see cref="Size"> of the drawing canvas
        /// </summary>
        Size CanvasSize { get; set; }

        /// <summary>
        /// Controls whether the <see cref="Port"> not assigned in the current
        /// <see cref="Config"/> are visible
        /// </summary>
        bool ShowInvisiblePorts { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }
        
        /// <summary>
        /// Controls whether the <see cref="Block"> that are in system section
        /// and have no <see cref="Port"> assigned in the current
        /// <see cref="Config"/> are visible
        /// </summary>
        bool HideParameters { [return: MarshalAs(UnmanagedType.U1)] get; [param: MarshalAs(UnmanagedType.U1)] set; }

        /// <summary>
        /// Returns the <see cref="Size"/> of the drawing canvas.
        /// </summary>
        Size PageLayout { get; }

        /// <summary>
        /// Returns whether the <see cref="IDiagramViewWrapper"/> is printing the object
        /// </summary>
        bool IsPrinting { [return: MarshalAs(UnmanagedType.U1)] get; }
        #endregion

        #region Main Framework

        /// <summary>
        /// Zooms in or out of the displayed diagram by
        /// the argument value as a percentage.
        /// </summary>
        void ZoomIn(int xCoord, int yCoord);

        /// <summary>
        /// Zooms in the displayed diagram by 10%
        /// </summary>
        void ZoomIn();

        /// <summary>
        /// Zooms in or out of the displayed diagram by
        /// the argument value inverted as a percentage.
        /// </summary>
        void ZoomOut(int xCoord, int yCoord);

        /// <summary>
        /// Zooms out of the displayed diagram by 10%
        /// </summary>
        void ZoomOut();

        /// <summary>
        /// Even if diagram is reset to default NOT zoom then the blocks may
        /// be out of the sight if user previously moved the diagram. This method
        /// forces diagram to zoom to fit the page width and/or height on the diagram view.
        /// <br><param name="force">Forces not to zoom in user mode.</param></br>
        /// </summary>
        void ZoomToFit([MarshalAs(UnmanagedType.U1)] bool force);

        /// <summary>
        /// Even if diagram is reset to default NOT zoom then the blocks may
        /// be out of the sight if user previously moved the diagram. This method
        /// forces diagram to zoom to fit the page on the diagram view.
        /// <br><paramref name="force">Forces zoom regardless if in user mode.</paramref></br>
        /// </summary>
        void ZoomToFit();

        /// <summary>
        /// Called by ExtZoomCtrl to let us know that the 'zoom to box' has been selected
        /// </summary>
        void OnZoomToBox();

        /// <summary>
        /// Called by ExtZoomCtrl to let us know that the 'zoom to base' has been selected
        /// </summary>
        void OnZoomToBase();

        /// <summary>
        /// Called by ExtZoomCtrl to let us know that the 'zoom in' has been selected
        /// </summary>
        void OnZoomIn();

        /// <summary>
        /// Pans the displayed diagram to the first located named block object
        /// </summary>
        void PanToBlock(string blockName);

        /// <summary>
        /// Pan the diagram view to a particular block and port connection
        /// </summary>
        void PanToConnection(IPort port);

        /// <summary>
        /// Identifies the connection by block name, port number and port type, for callers that do
        /// not hold an IPort. The number is looked up within the given type, so the same number can
        /// refer to different ports.
        /// </summary>
        void PanToConnection(string blockName, int portNumber, PortType portType);

        /// <summary>
        /// Asserts a block and scroll the diagram view to it
        /// </summary>
        void ShowBlock(string blockName);

        /// <summary>
        /// Gets the current position of diagram view
        /// </summary>
        ValueType GetCurrentPosition();

        /// <summary>
        /// Scrolls pages to a coordinate in the client area
        /// </summary>
        void ScrollToPosition(ValueType point);

        /// <summary>
        /// Drags the whole view using the given reference coordinate
        /// </summary>
        void DragScreen(ValueType point);

        /// <summary>
        /// Returns the height, width and other debug msg of the drawing view.
        /// </summary>
        string GetDebugMsg();

        /// <summary>
        /// Toggle CTRL key in the diagram view. This state disallows
        /// block selection via mouse.
        /// </summary>
        /// <param name="panMode">Flag set to true for sending CTRL key.</param>
        void SetPanMode([MarshalAs(UnmanagedType.U1)] bool panMode);

        /// <summary>
        /// Align the graphical objects in the grid area.
        /// </summary>
        void AlignGridObjects();

        /// <summary>
        /// Assigns all visible IO ports with a symbol which is displayed in diagram view.
        /// </summary>
        void AssignHardwareSymbol(DisplaySymbolType symbol, [MarshalAs(UnmanagedType.U1)] bool assignAllInputs,
            [MarshalAs(UnmanagedType.U1)]  bool assignAllOutputs);

        /// <summary>
        /// Assigns all visible IO ports with a symbol which is displayed in diagram view.
        /// </summary>
        void AssignHardwareSymbol(DisplaySymbolType symbol);

        /// <summary>
        /// To generate Enhanced Metafile of the logic diagram
        /// and to export Metafile
        /// </summary>
        void ExportMetafile();

        /// <summary>
        /// Compacts RAM allocations - similar functionality to ECONO Compact RAM button.
        /// </summary>
        void CompactRam();

        /// <summary>
        /// Function to generate an Enhanced Metafile of the diagram itself.
        /// </summary>
        /// <returns>
        /// Instance of the generated <see cref="Metafile"/>
        /// </returns>
        Metafile GenerateMetaFile();

        /// <summary>
        /// The part of the diagram within bounds, at zoom 1, as a picture (ExportMetafile writes the whole drawing's).
        /// </summary>
        Image GenerateImage(Rectangle bounds);

        /// <summary>
        /// Update settings to be used for page setup and print.
        /// </summary>
        void UpdatePageSettings(PaperSize paperSize, PageOrientation orientation);

        /// <summary>
        /// Get the reference to a target Navigation DrawingView (caller will need to call RelaseNavigationView)
        /// </summary>
        IDiagramViewWrapper GetNavigationView(IntPtr hwnd);

        /// <summary>
        /// Returns the number pages in the diagram print layout under the current settings
        /// This will be needed before a subsequent call to BeginPrint
        /// </summary>
        int GetPageCount();

        /// <summary>
        /// Controls whether the size of the last page should be scaled by a factor to match the page size
        /// </summary>
        /// <param name="enable"></param>
        /// <param name="scaleFactor"></param>
        void SetLastPageScaling([MarshalAs(UnmanagedType.U1)] bool enable, float scaleFactor);

        /// <summary>
        /// Start the diagram printing mode the input param controls if it's an entire page or selected region
        /// </summary>
        /// <param name="printSelectedRegion"></param>
        /// <returns>return the list of design size of all pages; NULL if no page was used</returns>
        IEnumerable<PageProperties> BeginPrint();

        /// <summary>
        /// The returned sequence lists the design size of each page used, and is null when no page
        /// was used, so callers must check for null before iterating. GetPageCount is needed
        /// beforehand under the same settings, and EndPrint must close the printing mode.
        /// </summary>
        [SuppressMessage("Microsoft.Design", "CA1021:AvoidOutParameters", MessageId = "3#")]
        IEnumerable<PageProperties> BeginPrint([MarshalAs(UnmanagedType.U1)] bool printSelectedRegion);

        /// <summary>
        /// Ends the diagram printing mode
        /// </summary>
        void EndPrint();

        /// <summary>
        /// Adds a comment in the diagram view
        /// </summary>
        /// <param name="comment">comment added by the user</param>
        /// <param name="location">location of the comment</param>
        void AddComment(string comment, ValueType location);

        /// <summary>
        /// Edits a comment in the diagram view
        /// </summary>
        /// <param name="id">unique id of comment as assigned</param>
        /// <param name="comment">comment added by the user</param>
        void EditComment(int id, string comment);

        /// <summary>
        /// Removes a comment in the diagram view
        /// </summary>
        /// <param name="id">unique id of comment as assigned</param>
        void RemoveComment(int id);

        /// <summary>
        /// Return the number of selected graphical items
        /// </summary>
        /// <returns>No. of items selected on diagram view</returns>
        int GetSelectedItemCount();

        #endregion
    }
}
