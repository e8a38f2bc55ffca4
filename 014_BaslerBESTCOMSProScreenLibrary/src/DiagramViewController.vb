' Drives an interactive block diagram for one configuration source (file, flash or RAM), chosen
' from the view name suffix. InitializeController checks the application interfaces, wires the
' toolbar buttons and gets a diagram wrapper that draws into the view's draw area. Mouse events
' from the wrapper store the object under the cursor in _currentItem, and a right click shows the
' context menu for that object; the menu commands then act on that stored selection without
' hit-testing again. Editing rights come from the security level and the dynamic-edit flag, which
' SetControlStates recomputes. RAM views can refresh through a Windows Forms timer and an observer
' registration, and Dispose tears both down.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.ConfigSettings
Imports System.Drawing
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App


''' <summary>
''' Serves as a find target, as an observer of the device's RAM refresh task, and as the disposable
''' owner of the diagram wrapper, the navigation window and the view.
''' </summary>
Public Class DiagramViewController
    Inherits BaseDataController
    Implements IFindController
    Implements Utilities.IObserver
    Implements IDisposable

#Region " Fields "
    ''' <summary>
    ''' Captions for the block list's second column. HideorPanBlock compares that column's text with
    ''' _NOT_VISIBLE, so the grid must be filled from these same fields.
    ''' </summary>
    Private ReadOnly _VISIBLE As String = MLString.ml_string(218, "Visible")
    Private ReadOnly _NOT_VISIBLE As String = MLString.ml_string(1288, "Not Visible")
    ''' <summary>
    ''' Alternative captions for the hide item of the block list menu. HideorPanBlock picks one from
    ''' the clicked row's status.
    ''' </summary>
    Private ReadOnly _HIDE_BLOCK As String = MLString.ml_string(1209, "Hide Block")
    Private ReadOnly _DISPLAY_BLOCK As String = MLString.ml_string(1289, "Display Block")
    ''' <summary>
    ''' Captions for the output menu item. The plural one is used when an output has more than one
    ''' link; in that case the item opens a dialog instead of toggling.
    ''' </summary>
    Private ReadOnly DISPLAY_CONNECTION As String = MLString.ml_string(1193, "Display Connection")
    Private ReadOnly DISPLAY_CONNECTIONS As String = MLString.ml_string(1203, "Display Connections...")


    ''' <summary>
    ''' _app, _deviceApp and _findApp refer to the same object through three interfaces.
    ''' InitializeController throws before assigning the last two if the object lacks either
    ''' interface.
    ''' </summary>
    Private _app As IApplication
    Private _deviceApp As IDeviceApp
    Private _findApp As IFindInWindowApp
    ''' <summary>
    ''' The controller's view cast to DiagramView. Dispose releases it and sets it to Nothing.
    ''' </summary>
    Private _view As DiagramView
    ''' <summary>
    ''' Created on demand by ShowNavigationWindow and reset to Nothing when the window closes, so
    ''' Nothing means no navigation window is open.
    ''' </summary>
    Private _navView As NavigationView

    ''' <summary>
    ''' Wrapper that renders the diagram into uiDrawArea and raises mouse, status, coordinate and
    ''' assignment events. InitializeDiagramView attaches the handlers and LocalDispose removes
    ''' them.
    ''' </summary>
    Private WithEvents _diagramView As Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper

    Private _configurationType As Utilities.ConfigType
    ''' <summary>
    ''' Name and status text of the block list row last right-clicked. HideorPanBlock sets them;
    ''' HideBlock(True) and PanToBlock read them.
    ''' </summary>
    Private _blockListName As String
    Private _blockListStatus As String
    ''' <summary>
    ''' True when the security level is above 1 and the source is not flash. It gates every editing
    ''' menu item.
    ''' </summary>
    Private _isEditable As Boolean
    ''' <summary>
    ''' Mirrors the last UpdateRAMRefresh call. Notify redraws only while it is True, and Dispose
    ''' detaches from the refresh task only when it is True.
    ''' </summary>
    Private _enableRamRefresh As Boolean
    ''' <summary>
    ''' Stored as the requested value And _isEditable, so it stays False at read-only security
    ''' levels.
    ''' </summary>
    Private _allowDynamicEdit As Boolean
    ''' <summary>
    ''' Object under the mouse at the last MouseMove or right-click MouseUp, or Nothing over empty
    ''' canvas. Most commands below read it directly.
    ''' </summary>
    Private _currentItem As SelectedItem
    ''' <summary>
    ''' Diagram position captured on right-click. A newly added comment is placed there.
    ''' </summary>
    Private _mouseLocation As Point
    ''' <summary>
    ''' Current cursor tool. MouseUp reads it to go back to pan mode after a zoom-to-box or
    ''' zoom-to-base click.
    ''' </summary>
    Private _CurrentCursorSelectionMode As SelectionCursorType
    ''' <summary>
    ''' This class only ever sets it to True, in PrintSelectedRegion.
    ''' </summary>
    Private _IsPrintSelectedRegionMode As Boolean

    ''' <summary>
    ''' Timer used to perform a full ram refresh of the blocks shown on the P521 M521 Diagram.
    ''' </summary>
    ''' <remarks></remarks>
    Private _timer As Timer


    ''' <summary>
    ''' Default full-refresh period of 5 s (5000 ms). The application's configured interval replaces
    ''' it each time the timer starts or ticks.
    ''' </summary>
    Private _interval As TimeSpan = TimeSpan.FromSeconds(5)

#End Region


#Region " Initialization "

    ''' <summary>
    ''' Initializes the controller, attaches the toolbar handlers and sets the configuration type from the view name suffix
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
        ' Base initialization runs before MyBase.View is cast below.
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app

        ' Both interface checks run before any handler is attached, so an unsuitable application
        ' fails before any wiring is done.
        If Not TypeOf app Is IDeviceApp Then
            Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
        End If
        _deviceApp = TryCast(app, IDeviceApp)

        If Not TypeOf app Is IFindInWindowApp Then
            Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
        End If
        _findApp = TryCast(_app, IFindInWindowApp)

        _view = TryCast(MyBase.View, DiagramView)
        ' Security level 1 or lower gives a read-only diagram. Level 2 is editable, but
        ' SetControlStates still requires level 3 to add or remove blocks.
        _isEditable = _app.SecurityLevel > 1

        ' Each zoom action has both a toolbar button and a View menu item sharing one handler, so
        ' LocalDispose must remove both.
        AddHandler _view.uiSelectRectangleMode.ItemClick, AddressOf SelectRectangleMode
        AddHandler _view.uiPanMode.ItemClick, AddressOf SelectPanMode
        AddHandler _view.uiZoomIn.ItemClick, AddressOf ZoomIn
        AddHandler _view.uiViewZoomIn.ItemClick, AddressOf ZoomIn
        AddHandler _view.uiZoomOut.ItemClick, AddressOf ZoomOut
        AddHandler _view.uiViewZoomOut.ItemClick, AddressOf ZoomOut
        AddHandler _view.uiZoomToFit.ItemClick, AddressOf ZoomToFit
        AddHandler _view.uiViewZoomFit.ItemClick, AddressOf ZoomToFit
        AddHandler _view.uiZoomToBase.ItemClick, AddressOf ZoomToBase
        AddHandler _view.uiViewZoomToBase.ItemClick, AddressOf ZoomToBase
        AddHandler _view.uiZoomInMode.ItemClick, AddressOf SelectZoomInMode
        AddHandler _view.uiZoomToBox.ItemClick, AddressOf SelectZoomToBox
        AddHandler _view.uiViewZoomBox.ItemClick, AddressOf SelectZoomToBox

        ' The suffix must match one of three exact strings. Any other value is written to the
        ' event queue and then raises NotImplementedException, after the toolbar handlers are
        ' already attached and before a diagram exists.
        Select Case viewnamesuffix
            Case "Flsh"
                _configurationType = Utilities.ConfigType.Flash
                ' Flash is read-only at any security level; SetControlStates enforces this again.
                _isEditable = False
            Case "RAM"
                _configurationType = Utilities.ConfigType.RAM
            Case "File"
                _configurationType = Utilities.ConfigType.File
            Case Else
                _app.AddEventToEventQueue(String.Format(MLString.ml_string(1290, "Unknown Configuration Type - {0}"), viewnamesuffix))
                Throw New NotImplementedException(String.Format(MLString.ml_string(1290, "Unknown Configuration Type - {0}"), viewnamesuffix))
        End Select

        ' The wrapper is created and the block grid filled before the controls are enabled for
        ' this configuration type.
        InitializeDiagramView()
        _view.EnableControls(_configurationType)
        SetControlStates()
        ' This only records pan mode in the field; the wrapper is not told here, and
        ' SetControlStates has already checked the pan button.
        CurrentCursorSelectionMode = SelectionCursorType.PanMode

        ' Only RAM views show live values, using the saved user preference.
        If _configurationType = Utilities.ConfigType.RAM Then
            _view.DisplayRamValues(UserSettings.Get.DiagramView.ShowRamValues)
        End If

    End Sub


    ''' <summary>
    ''' Detaches the handlers and closes the diagram and navigation views
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LocalDispose()

        ' The navigation window is closed first; its FormClosed handler then disposes it and
        ' clears _navView.
        If _navView IsNot Nothing Then
            _navView.Close()
        End If

        ' Wrapper handlers are detached before Close, so no wrapper event reaches this controller
        ' during teardown.
        If _diagramView IsNot Nothing Then
            RemoveHandler _diagramView.MouseMove, AddressOf Me.MouseMove
            RemoveHandler _diagramView.MouseUp, AddressOf Me.MouseUp
            RemoveHandler _diagramView.OnConfirmAssignment, AddressOf ConfirmAssignment
            RemoveHandler _diagramView.OnUpdateStatusMessage, AddressOf UpdateStatusMessage
            RemoveHandler _diagramView.OnUpdateCursorCoordinates, AddressOf Me.UpdateCursorCoordinates
            _diagramView.Close()
        End If
        _diagramView = Nothing

        ' Removes the same thirteen toolbar and menu handlers that InitializeController attached.
        RemoveHandler _view.uiZoomIn.ItemClick, AddressOf ZoomIn
        RemoveHandler _view.uiZoomOut.ItemClick, AddressOf ZoomOut
        RemoveHandler _view.uiZoomToFit.ItemClick, AddressOf ZoomToFit
        RemoveHandler _view.uiZoomToBase.ItemClick, AddressOf ZoomToBase
        RemoveHandler _view.uiZoomToBox.ItemClick, AddressOf SelectZoomToBox
        RemoveHandler _view.uiViewZoomIn.ItemClick, AddressOf ZoomIn
        RemoveHandler _view.uiViewZoomOut.ItemClick, AddressOf ZoomOut
        RemoveHandler _view.uiViewZoomFit.ItemClick, AddressOf ZoomToFit
        RemoveHandler _view.uiViewZoomToBase.ItemClick, AddressOf ZoomToBase
        RemoveHandler _view.uiViewZoomBox.ItemClick, AddressOf SelectZoomToBox
        RemoveHandler _view.uiZoomInMode.ItemClick, AddressOf SelectZoomInMode
        RemoveHandler _view.uiSelectRectangleMode.ItemClick, AddressOf SelectRectangleMode
        RemoveHandler _view.uiPanMode.ItemClick, AddressOf SelectPanMode

    End Sub

#End Region


#Region " Diagram View "


    ''' <summary>
    ''' Gives code in the same assembly access to the wrapper. It is Nothing before initialization
    ''' and after disposal.
    ''' </summary>
    Friend ReadOnly Property DiagramView As Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper
        Get
            If (_diagramView IsNot Nothing) Then
                Return _diagramView
            End If

            Return Nothing
        End Get
    End Property

#End Region

#Region " Properties "

    Friend Property AllowDynamicEdit As Boolean
        Get
            Return _allowDynamicEdit
        End Get
        Set(value As Boolean)
            ' The And with _isEditable keeps the flag False when the user cannot edit.
            ' SetControlStates then re-enables or disables the menus to match.
            _allowDynamicEdit = value And _isEditable
            If _diagramView IsNot Nothing Then
                _diagramView.AllowDynamicEdit = value
            End If
            SetControlStates()
        End Set
    End Property


    ''' <summary>
    ''' A plain backing property. Changing it does not touch the wrapper, so callers that need the
    ''' drawing mode to change also call SetPanMode or a wrapper zoom method.
    ''' </summary>
    Private Property CurrentCursorSelectionMode As SelectionCursorType
        Get
            Return _CurrentCursorSelectionMode
        End Get
        Set(value As SelectionCursorType)
            _CurrentCursorSelectionMode = value
        End Set
    End Property


    ''' <summary>
    ''' Event handlers read this to decide file-only behaviour, such as showing the configuration
    ''' file path.
    ''' </summary>
    Public ReadOnly Property ConfigType As Utilities.ConfigType
        Get
            Return _configurationType
        End Get
    End Property


    Friend Property IsPrintSelectedRegionMode As Boolean
        Get
            Return _IsPrintSelectedRegionMode
        End Get
        Set(value As Boolean)
            _IsPrintSelectedRegionMode = value
        End Set
    End Property


#End Region

#Region " Methods "


    ''' <summary>
    ''' Shows the add block dialog and adds the selected block and its children to the diagram
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddBlock()
        ' Each block chosen in the dialog is made visible for this configuration and drawn. The
        ' block grid is rebuilt after each block so its visibility column stays current.
        Using dlg = New AddBlockDialog()
            If dlg.ShowDialog(_app, _configurationType, AddBlockMode.AddBlock) = DialogResult.OK Then
                For Each blockName As String In dlg.UpdatedBlocks
                    Dim block = _app.BlockList.GetBlock(blockName)
                    'Unhide the block
                    If block IsNot Nothing Then
                        block.set_Visible(_configurationType, True)
                    End If
                    _diagramView.ShowBlock(blockName)
                    LoadBlockPropertyList()
                Next
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Adds a point to the links current location in the diagram
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub AddConnectionPoint(Optional ByVal NumberOfPoints As Integer = 1)

        ' One point goes through AddSinglePoint; any other count, including zero, goes to
        ' AddMultiplePoints unchanged. Expects _currentItem to hold a link, which is the item type
        ' for which MouseUp shows the line menu.
        Select Case NumberOfPoints
            Case 1
                _currentItem.Link.AddSinglePoint()
            Case Else
                'Add multple points
                _currentItem.Link.AddMultiplePoints(NumberOfPoints)
        End Select

    End Sub


    ''' <summary>
    ''' Assigns the block input a value
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Friend Sub AssignFixedValue(ByVal value As FixedInputAssignments)

        ' Only a selected block input is assigned; any other selection is ignored.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
            Try
                ' All three choices write to the current configuration type of the selected input.
                Select Case value
                    Case FixedInputAssignments.AssignFalse
                        _currentItem.Input.AssignLogicFalse(_configurationType)
                    Case FixedInputAssignments.AssignTrue
                        _currentItem.Input.AssignLogicTrue(_configurationType)
                    Case FixedInputAssignments.AssignZero
                        _currentItem.Input.AssignZeroValue(_configurationType)
                End Select
            Catch e As AssignmentException
                Log.[Error](e)
                Utilities.CustomMessageBoxController.ShowMessage(View, e.Message, "", "BESTCOMS™Pro Message", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False, True)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Launches the Add Block dialog in the Configure Block mode
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ConfigureBlock()

        ' Opens the dialog in configure mode without using the selection. The result is not
        ' checked and the grid is not reloaded.
        Using ATD = New AddBlockDialog
            ATD.ShowDialog(_app, _configurationType, AddBlockMode.ConfigureBlock)
        End Using

    End Sub

    ''' <summary>
    ''' Launches the Configure Block dialog for the currently selected block
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ConfigureSelectedBlock()

        ' Runs only when a block is selected, not a port, link or comment.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.Block Then
            Using CBD As New ConfigureBlockDialog
                CBD.ShowDialog(Me.View, _app, _currentItem.Block, _configurationType)
            End Using

        End If
    End Sub


    ''' <summary>
    ''' Destroys the controler and any references.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Destroy()
        ' The controller's own cleanup runs first, then the base class's Destroy.
        Me.Dispose()
        MyBase.Destroy()
    End Sub


    ''' <summary>
    ''' Shows or hides the link
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DisplayConnection(Optional ByVal showLink As Boolean = True)

        ' Any failure goes to the application event queue and is shown in a message box. The view
        ' is invalidated afterwards in every case.
        Try
            If _currentItem IsNot Nothing Then

                Select Case _currentItem.SelectedItemType
                    ' For an input, the link is shown or hidden directly according to showLink.
                    Case SelectedItemTypes.BlockInput
                        If showLink Then
                            _currentItem.Input.ShowLink(_configurationType)
                        Else
                            _currentItem.Input.HideLink(_configurationType)
                        End If

                    ' An output with more than one link opens a dialog for choosing which links to
                    ' show, and showLink is ignored. With zero or one link the output toggles
                    ' directly.
                    Case SelectedItemTypes.BlockOutput
                        'With Show Hide Link Dialog
                        If _currentItem.Output.Links.Count > 1 Then
                            Using SHLD As New ShowHideLinkDialog()
                                SHLD.ShowDialog(Me.View, _app, _currentItem.Output, _configurationType)
                            End Using
                        Else
                            If showLink Then
                                _currentItem.Output.ShowLink(_configurationType)
                            Else
                                _currentItem.Output.HideLink(_configurationType)
                            End If
                        End If

                    ' Blocks, links and comments have no connection to toggle here.
                    Case Else
                End Select

            End If


        Catch ex As Exception
            _app.AddExceptionToEventQueue(ex, True)
            MessageBox.Show(ex.Message)
        End Try

        ' Invalidate(True) also invalidates child controls, so the whole view repaints.
        _view.Invalidate(True)

    End Sub


    ''' <summary>
    ''' Shows the Engineering Units dialog for the selected input or output
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DisplayEngineerUnitsDialog()
        ' Returns when nothing is selected. A block or link selection also falls through without a
        ' dialog.
        If _currentItem Is Nothing Then
            Return
        End If

        If _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
            Using dlg = New EngineeringUnitsDialog()
                ' The dialog receives the parent block's name along with the port itself.
                dlg.ShowDialog(_app, _currentItem.Input.ParentBlock.BlockName, _currentItem.Input, _configurationType)
            End Using
        ElseIf _currentItem.SelectedItemType = SelectedItemTypes.BlockOutput Then
            Using dlg = New EngineeringUnitsDialog()
                dlg.ShowDialog(_app, _currentItem.Output.ParentBlock.BlockName, _currentItem.Output, _configurationType)
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Saves the Diagram view as a metafile
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ExportToMetafile()

        ' Delegates entirely to the wrapper.
        _diagramView.ExportMetafile()

    End Sub


    ''' <summary>
    ''' Search for a string in a BESTCOMSPro window
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub FindDialog()

        ' Limits the find dialog to the window kind that matches this view's source. An
        ' unrecognised type writes a trace line and returns without opening the dialog.
        Dim options As IFindInWindowApp.AvailableWindows
        Select Case _configurationType
            Case Utilities.ConfigType.File
                options = IFindInWindowApp.AvailableWindows.Files
            Case Utilities.ConfigType.Flash
                options = IFindInWindowApp.AvailableWindows.Flash
            Case Utilities.ConfigType.RAM
                options = IFindInWindowApp.AvailableWindows.Ram
            Case Else
                Trace.WriteLine("Error getting config type.")
                Exit Sub
        End Select

        ' The search runs with whatever FindInfo the dialog returns; Find checks FindCanceled
        ' before panning.
        Dim info As IFindInWindowApp.FindInfo = _findApp.FindDialog(options)
        _findApp.FindInWindow(info)

    End Sub


    ''' <summary>
    ''' Find functionality for the Diagram view.
    ''' </summary>
    ''' <param name="tag"></param>
    Public Sub FindInWindow(tag As String)

        ' Builds a search request from the current selection. A port supplies its block name, IO
        ' number and port type; anything else is treated as a block with port 0 and Undefined
        ' type.
        Dim info As New IFindInWindowApp.FindInfo()
        info.FindCanceled = False
        info.ControllerNameAndType = tag
        ' _currentItem is read without a null check, so a selection must exist before this is
        ' called.
        Select Case _currentItem.SelectedItemType
            Case SelectedItemTypes.BlockInput
                info.FindObjectType = IFindInWindowApp.FindType.BlockInput
                info.BlockName = _currentItem.Input.ParentBlock.BlockName
                info.PortNumber = _currentItem.Input.IONumber
                info.PortType = _currentItem.Input.Type
            Case SelectedItemTypes.BlockOutput
                info.FindObjectType = IFindInWindowApp.FindType.BlockOutput
                info.BlockName = _currentItem.Output.ParentBlock.BlockName
                info.PortNumber = _currentItem.Output.IONumber
                info.PortType = _currentItem.Output.Type
            Case Else
                info.FindObjectType = IFindInWindowApp.FindType.Block
                info.BlockName = _currentItem.Block.BlockName
                info.PortNumber = 0
                info.PortType = Utilities.PortType.Undefined
        End Select
        _findApp.FindInWindow(info)

    End Sub


    ''' <summary>
    ''' Sets the view of the block as hidden when true, unhides a block if false
    ''' </summary>
    ''' <param name="boolval">If true, set visiblility depending on how it is in the block list, else set the selected block visibility to false</param>
    ''' <remarks></remarks>
    Friend Sub HideBlock(Optional ByVal boolval As Boolean = False)

        ' With True, toggles the block named by the last right-clicked grid row and updates that
        ' row's status cell. With False, hides the diagram's selected block and marks its grid row
        ' Not Visible.
        If boolval Then
            For Each block As Block In _diagramView.BlockList
                ' Matches the exact name held in _blockListName from HideorPanBlock, and stops at
                ' the first match.
                If block IsNot Nothing AndAlso block.BlockName = _blockListName Then
                    If block.Visible Then
                        block.Visible = False
                        ' Cells(1) is the status column. This relies on the grid's current row
                        ' still being the row that was right-clicked.
                        _view.uiBlockList.CurrentCell.OwningRow.Cells(1).Value = _NOT_VISIBLE '"Not Visible"
                    Else
                        block.Visible = True
                        ' Showing needs an explicit ShowBlock call on the wrapper. Hiding only
                        ' clears the flag and relies on the refresh below.
                        _diagramView.ShowBlock(block.BlockName)
                        _view.uiBlockList.CurrentCell.OwningRow.Cells(1).Value = _VISIBLE '"Visible"
                    End If
                    Exit For
                End If
            Next
            boolval = Not boolval
        ElseIf _currentItem.SelectedItemType = SelectedItemTypes.Block Then

            ' Only a block selection reaches this branch, and _currentItem must be set.
            _currentItem.Block.Visible = False

            ' Every row whose first cell equals the block name is updated.
            For Each dr As DataGridViewRow In _view.uiBlockList.Rows
                If dr.Cells(0).Value.ToString() = _currentItem.Block.BlockName Then
                    dr.Cells(1).Value = _NOT_VISIBLE '"Not Visible"
                End If
            Next
        End If

        ' Refresh repaints the draw area immediately instead of waiting for the next paint cycle.
        _view.uiDrawArea.Refresh()

    End Sub


    ''' <summary>
    ''' Right-click handler for the block list grid. It hit-tests the point, selects that row,
    ''' stores the row's name and status for HideBlock and PanToBlock, retitles the hide item, and
    ''' shows the menu. A click outside any row, such as on the column header (RowIndex -1), does
    ''' nothing.
    ''' </summary>
    Friend Sub HideorPanBlock(point As Point)
        Dim result As DataGridView.HitTestInfo = _view.uiBlockList.HitTest(point.X, point.Y)
        If result.RowIndex < 0 Then Return
        _view.uiBlockList.ClearSelection()
        _view.uiBlockList.CurrentCell = _view.uiBlockList.Rows(result.RowIndex).Cells(0)
        _view.uiBlockList.Rows(result.RowIndex).Selected = True

        ' point is a local copy of a structure, so this changes only where the menu appears: the
        ' clicked cell's left edge and top.
        point.X = result.ColumnX
        point.Y = result.RowY

        _blockListName = _view.uiBlockList.CurrentRow.Cells(0).Value.ToString()
        _blockListStatus = _view.uiBlockList.CurrentRow.Cells(1).Value.ToString()

        ' Compares the status with the caption that LoadBlockPropertyList writes. Hidden blocks
        ' get Display Block and all others get Hide Block.
        If _blockListStatus = _NOT_VISIBLE Then
            _view.tsHideBlockList.Text = _DISPLAY_BLOCK
        Else
            _view.tsHideBlockList.Text = _HIDE_BLOCK
        End If

        _view.BlockListContextMenu.Show(_view.uiBlockList, point)
    End Sub


    ''' <summary>
    ''' Pans the view to the selected block or connection
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PanToBlock()

        ' Pans to the block named in the last right-clicked grid row, not to the diagram
        ' selection.
        _diagramView.PanToBlock(_blockListName)

    End Sub


    ''' <summary>
    ''' Pans the view to the port selected for the current input or output
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PanToConnection()

        ' The user picks one of the selected port's connected ports in a dialog, and only an OK
        ' result pans the diagram to it. Errors go to the event queue and a message box.
        Try
            If _currentItem IsNot Nothing Then

                Select Case _currentItem.SelectedItemType
                    Case SelectedItemTypes.BlockInput

                        Using SPD As New SelectPortDialog()
                            Dim result = SPD.ShowDialog(Me.View, _app, _currentItem.Input, _configurationType, False, False)
                            If result = DialogResult.OK Then

                                _diagramView.PanToConnection(SPD.SelectedPort)

                            End If
                        End Using

                    Case SelectedItemTypes.BlockOutput

                        Using SPD As New SelectPortDialog()
                            Dim result = SPD.ShowDialog(Me.View, _app, _currentItem.Output, _configurationType, False, False)
                            If result = DialogResult.OK Then

                                _diagramView.PanToConnection(SPD.SelectedPort)

                            End If
                        End Using
                End Select

            End If

        Catch ex As Exception
            _app.AddExceptionToEventQueue(ex, True)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Sets the mode for the selection cusor to printing
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PrintSelectedRegion()

        ' The flag is set before the shell Print command is sent, so it is already True while that
        ' command is processed.
        IsPrintSelectedRegionMode = True
        App.ProcessShellCommand(ShellCommands.Command.Print, Nothing)

    End Sub

    ''' <summary>
    ''' Redraws the connection of the selected block input
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RedrawConnection(visibleState As Boolean)

        ' Only block inputs have a connection to redraw here; the private overload below does the
        ' work.
        If _currentItem IsNot Nothing Then
            Select Case _currentItem.SelectedItemType
                Case SelectedItemTypes.BlockInput
                    RedrawConnection(_currentItem.Input, visibleState)
                Case Else
                    'Nothing to redraw
            End Select
        End If
    End Sub


    ''' <summary>
    ''' Redraws all block input connections for the selected block
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RedrawAllInputs()

        Using Log.VerboseCall()

            If _currentItem IsNot Nothing Then

                Select Case _currentItem.SelectedItemType
                    Case SelectedItemTypes.Block

                        ' For each non-null input of the selected block that has at least one
                        ' link, passes the first link's current visibility. A visible link is
                        ' re-shown and a hidden one stays hidden.
                        For Each BlkInput As BlockInput In DirectCast(_currentItem.Block, Block).get_InputList(_configurationType, False)
                            If BlkInput IsNot Nothing AndAlso BlkInput.get_Links(_configurationType).Count > 0 Then RedrawConnection(BlkInput, BlkInput.get_Links(_configurationType).Item(0).Visible)
                        Next

                    Case Else
                        'Nothing to redraw
                End Select

            End If

        End Using

    End Sub


    ''' <summary>
    ''' Shows the Remove Block dialog
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RemoveBlock()

        Using ABD As New RemoveBlockDialog()
            ' The dialog receives the wrapper's block list. After OK, the grid is rebuilt and the
            ' screen refreshed.
            If ABD.ShowDialog(_app, _diagramView.BlockList) = DialogResult.OK Then
                LoadBlockPropertyList()
                UpdateScreenThreadSafe()
            End If
        End Using

    End Sub


    ''' <summary>
    ''' Removes the selected points from the connection in the diagram
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub RemoveConnectionPoint(Optional RemoveAllPoints As Boolean = False)

        ' Expects _currentItem to hold a link. MouseUp enables Remove All only when the link has
        ' points, and Remove Point only when a point is selected.
        If RemoveAllPoints Then
            _currentItem.Link.RemoveAllPoints()
        Else
            _currentItem.Link.RemoveSelectedPoint()
        End If

    End Sub


    ''' <summary>
    ''' Shows the Page Setup dialog
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ResizeCanvas()

        ' Resizing the canvas is done through the page setup dialog.
        OpenPageSetupDialog()

    End Sub


    ''' <summary>
    ''' Shows the Hardware Symbols dialog
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetBlockDisplayProperties()

        ' Opens with the Hardware symbol type for the selected block. On OK, the symbol and the
        ' two assign-all flags go to the wrapper.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.Block Then

            Using SBP As New DiagramSymbols()
                If SBP.ShowDialog(_app, _currentItem.Block.BlockName, _currentItem.SelectedItemType, Utilities.DisplaySymbolType.Hardware) = DialogResult.OK Then
                    _diagramView.AssignHardwareSymbol(SBP.DisplaySymbol, SBP.AssignAllInputs, SBP.AssignAllOutputs)
                End If
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Display dialog to set input display properties
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetInputDisplayProperties()
        ' The input's current symbol is passed into the dialog. On OK, only the chosen symbol goes
        ' to the wrapper, without assign-all flags.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
            Using SBP As New DiagramSymbols()
                If SBP.ShowDialog(_app, _currentItem.Input.Name, _currentItem.SelectedItemType, _currentItem.Input.DisplaySymbol) = DialogResult.OK Then
                    _diagramView.AssignHardwareSymbol(SBP.DisplaySymbol)
                Else
                    'do nothing
                End If
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Display dialog to set output display properties
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetOutputDisplayProperties()
        ' Same flow as for inputs, using the selected output's name and current symbol.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.BlockOutput Then
            Using SBP As New DiagramSymbols()
                If SBP.ShowDialog(_app, _currentItem.Output.Name, _currentItem.SelectedItemType, _currentItem.Output.DisplaySymbol) = DialogResult.OK Then
                    _diagramView.AssignHardwareSymbol(SBP.DisplaySymbol)
                Else
                    'do nothing
                End If
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Displays block help
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowBlockHelp()

        ' The block, input and output help entries all call the same method.
        Me.DisplayHelp()

    End Sub


    ''' <summary>
    ''' Displays input help
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowInputHelp()

        Me.DisplayHelp()

    End Sub


    ''' <summary>
    ''' Displays output help
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowOutputHelp()

        Me.DisplayHelp()

    End Sub


    ''' <summary>
    ''' Shows the help for the block of the selected block, input or output.
    ''' </summary>
    Private Sub DisplayHelp()
        ' Help is shown for the Block carried by the selection, so a port selection shows its
        ' block's help. Nothing opens without a selection or a block.
        If _currentItem IsNot Nothing AndAlso _currentItem.Block IsNot Nothing Then
            Call New BlockHelpView().Show(Me.View, _app, _currentItem.Block.BlockName)
        End If
    End Sub


    ''' <summary>
    ''' Show block, link or port properties
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ShowProperties()

        ' Shows the properties of the selected block, input or output, together with its item
        ' type. For links and comments the dialog is created and disposed without being shown.
        If _currentItem IsNot Nothing Then
            Using BPD = New BlockPropertiesDialog
                If _currentItem.SelectedItemType = SelectedItemTypes.Block Then
                    BPD.ShowDialog(Me.View, _app, _currentItem.Block.Properties, SelectedItemTypes.Block)
                ElseIf _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
                    BPD.ShowDialog(Me.View, _app, _currentItem.Input.Properties, SelectedItemTypes.BlockInput)
                ElseIf _currentItem.SelectedItemType = SelectedItemTypes.BlockOutput Then
                    BPD.ShowDialog(Me.View, _app, _currentItem.Output.Properties, SelectedItemTypes.BlockOutput)
                End If
            End Using

        End If

    End Sub


    ''' <summary>
    ''' Shows the Add, Edit or Remove Comment dialog
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub UpdateComment(mode As CommentBlockEditMode)

        ' Add places the new comment at _mouseLocation, captured on the last right-click. Edit and
        ' Remove need a selected comment and act on its Id.
        If mode = CommentBlockEditMode.Add Then


            Using dlg As New AddCommentDialog()
                If dlg.ShowDialog(Me.View, Me.App, ConfigType, mode) = DialogResult.OK Then

                    _diagramView.AddComment(dlg.CommentText, _mouseLocation)

                End If
            End Using

        Else

            If _currentItem IsNot Nothing Then
                If _currentItem.SelectedItemType = SelectedItemTypes.Comment Then
                    If _currentItem.Comment IsNot Nothing Then
                        If mode = CommentBlockEditMode.Edit Then
                            ' The existing comment text pre-fills the dialog.
                            Using dlg As New AddCommentDialog With {.CommentText = _currentItem.Comment.Text}

                                If dlg.ShowDialog(Me.View, Me.App, ConfigType, mode) = DialogResult.OK Then

                                    _diagramView.EditComment(_currentItem.Comment.Id, dlg.CommentText)

                                End If
                            End Using
                        ElseIf mode = CommentBlockEditMode.Remove Then
                            'Remove the Comment block
                            _diagramView.RemoveComment(_currentItem.Comment.Id)
                        End If
                    End If
                End If
            End If
        End If
        ' Refreshes in every mode, even when the dialog was cancelled.
        Me.View.Refresh()

    End Sub


    ''' <summary>
    ''' Shows the block input assignments dialog
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub UpdateInputAssignment()

        ' Only a selected block input opens the dialog; the dialog receives the configuration
        ' type.
        If _currentItem IsNot Nothing AndAlso _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
            Using dlg = New AssignInputDialog()
                dlg.ShowDialog(Me.View, _app, _currentItem.Input, _configurationType)
            End Using
        End If

    End Sub


    ''' <summary>
    ''' Enables or disables the Ram refresh
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub UpdateRAMRefresh(ByVal enable As Boolean)

        ' Switches two mechanisms together: the local timer for full refreshes and the observer
        ' registration with the device's RAM refresh task. Both lead to Notify.
        _enableRamRefresh = enable

        'Start the backround task that will full refresh the ram values for the blocks in the diagram
        EnableFullRefresh(enable)
        'Start or stop data refresh polling using the UpdateData methods of controller.
        If enable Then
            _deviceApp.RamRefreshTask.Attach(Me, Nothing)
        Else
            _deviceApp.RamRefreshTask.Detach(Me, Nothing)
        End If


        ' The wrapper's live-value display follows the same flag.
        If Me.DiagramView IsNot Nothing Then
            Me.DiagramView.DisplayRamValues = enable
        End If

    End Sub

#Region " Helpers "


    ''' <summary>
    ''' Hander assigned to the <see cref="DiagramView.OnConfirmAssignment"></see> event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    ''' <remarks></remarks>
    Private Sub ConfirmAssignment(sender As Object, args As ConfirmAssignmentEventArgs)

        ' Waits for the user's answer. OK lets the assignment proceed and stores whether to ask
        ' again; any other result sets Cancel.
        Using CCD As New ConfirmConnectionDialog
            CCD.ShowConfirmationDialog(View, args)

            If CCD.DialogResult = DialogResult.OK Then
                args.Cancel = False
                args.ShowInFuture = CCD.ShowInFuture
            Else
                args.Cancel = True
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Initializes and sets local variables and attaches to the Diagram View
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeDiagramView()

        ' The wrapper draws into the draw area's window handle; reading Handle creates that handle
        ' if it does not exist yet.
        _diagramView = _deviceApp.GetDiagramView(_configurationType, _view.uiDrawArea.Handle)
        ' Starts at 100 % zoom.
        _diagramView.ZoomFactor = 1.0F

        ' A stored scale of 0 is treated as 100, and the percentage is divided by 100. For
        ' example, 150 gives 1.5 and 0 gives 1.0.
        Dim scalevalue As Integer = UserSettings.Get.DiagramView.ScaleValue
        If scalevalue = 0 Then scalevalue = 100
        _diagramView.SetLastPageScaling(UserSettings.Get.DiagramView.ScaleLastPage, CSng((scalevalue / 100)))

        ' The grid is filled from the wrapper's block list before any wrapper event handler is
        ' attached.
        LoadBlockPropertyList()

        ' Only file views show the configuration file path next to the diagram's file name.
        If _configurationType = Utilities.ConfigType.File Then
            _view.SetFileName(_diagramView.FileName, _app.FileConfigNamenPath)
        Else
            _view.SetFileName(_diagramView.FileName, "")
        End If


        ' These five handlers must match the RemoveHandler calls in LocalDispose.
        AddHandler _diagramView.MouseMove, AddressOf Me.MouseMove
        AddHandler _diagramView.MouseUp, AddressOf Me.MouseUp
        AddHandler _diagramView.OnUpdateStatusMessage, AddressOf UpdateStatusMessage
        AddHandler _diagramView.OnUpdateCursorCoordinates, AddressOf Me.UpdateCursorCoordinates

        AddHandler _diagramView.OnConfirmAssignment, AddressOf ConfirmAssignment

    End Sub

    ''' <summary>
    ''' Updates the block property list datagrid from the BESTCOMSPro console object.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadBlockPropertyList()


        ' Saves the selected cell and scroll position, rebuilds the grid from the wrapper's block
        ' list, sorts it by name, then restores the position. With no selection or scrolling, all
        ' four indexes stay 0, so the first cell becomes current and the grid scrolls to the top.
        Dim rowIdx As Integer
        Dim colIdx As Integer
        Dim firstDisplayedRowIdx As Integer
        Dim firstDisplayedColumnIdx As Integer
        If _view.uiBlockList.FirstDisplayedScrollingRowIndex > -1 AndAlso _view.uiBlockList.FirstDisplayedScrollingColumnIndex > -1 AndAlso _view.uiBlockList.SelectedCells.Count > 0 Then
            rowIdx = _view.uiBlockList.SelectedCells(0).RowIndex
            colIdx = _view.uiBlockList.SelectedCells(0).ColumnIndex
            firstDisplayedRowIdx = _view.uiBlockList.FirstDisplayedScrollingRowIndex
            firstDisplayedColumnIdx = _view.uiBlockList.FirstDisplayedScrollingColumnIndex
        End If
        ' Rows are rebuilt from scratch on every call.
        _view.uiBlockList.Rows.Clear()
        Dim visText As String

        For Each blk As Block In _diagramView.BlockList

            visText = _VISIBLE

            If blk IsNot Nothing Then
                ' Null entries are skipped. Every other block gets one row holding its name and
                ' Visible or Not Visible.
                If Not blk.IsVisible Then visText = _NOT_VISIBLE '"Not Visible"
                _view.uiBlockList.Rows.Add(blk.BlockName, visText)
            End If

        Next

        ' The saved position is restored by index after sorting. If blocks were added or removed
        ' above it, a different block can end up current.
        _view.uiBlockList.Sort(_view.uiBlockList.Columns.Item(0), System.ComponentModel.ListSortDirection.Ascending)
        ' Restores only if the saved row still exists. For example, with row 12 saved and 10 rows
        ' left, nothing is restored.
        If _view.uiBlockList.RowCount > rowIdx Then
            _view.uiBlockList.CurrentCell = _view.uiBlockList.Rows(rowIdx).Cells(colIdx)
            _view.uiBlockList.FirstDisplayedScrollingRowIndex = firstDisplayedRowIdx
            _view.uiBlockList.FirstDisplayedScrollingColumnIndex = firstDisplayedColumnIdx
        End If

    End Sub


    ''' <summary>
    ''' Redraws only ports of Undefined type. A visible link is hidden, its first link loses all
    ''' bend points, and it is shown again; a hidden link only loses its points.
    ''' </summary>
    Private Sub RedrawConnection(ByVal port As IBlockIO, ByVal isVisible As Boolean)

        If port IsNot Nothing Then
            If port.Type = Utilities.PortType.Undefined Then
                If isVisible Then port.HideLink(_configurationType)
                If port.get_Links(_configurationType).Count > 0 Then port.get_Links(_configurationType).Item(0).RemoveAllPoints()
                If isVisible Then port.ShowLink(_configurationType)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Event handler for the Pan Mode click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectPanMode(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' The pan button is a check item, so its checked state after the click decides whether pan
        ' mode turns on or off.
        SetPanMode(DirectCast(e.Item, DevExpress.XtraBars.BarCheckItem).Checked)

    End Sub


    ''' <summary>
    ''' Event handler for the Rectangle Mode click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectRectangleMode(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Rectangle selection is a non-pan mode, so pan is turned off in the wrapper and the
        ' button is unchecked.
        CurrentCursorSelectionMode = SelectionCursorType.RectangleMode
        SetPanMode(False)

    End Sub


    ''' <summary>
    ''' Event handler for the Zoom In Mode click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectZoomInMode(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' The mode is recorded even when the wrapper is missing. A left mouse-up leaves this mode
        ' in place, so zooming in can be repeated.
        CurrentCursorSelectionMode = SelectionCursorType.ZoomInMode


        If _diagramView IsNot Nothing Then
            _diagramView.OnZoomIn()

        End If

    End Sub


    ''' <summary>
    ''' Event handler for the Zoom to box click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SelectZoomToBox(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' After the box is drawn, the left mouse-up in MouseUp returns to pan mode.
        If _diagramView IsNot Nothing Then
            CurrentCursorSelectionMode = SelectionCursorType.ZoomToBox
            _diagramView.OnZoomToBox()

        End If

    End Sub


    ''' <summary>
    ''' Recomputes every menu and toolbar state from _isEditable, AllowDynamicEdit, the security
    ''' level and the source type. For example, at level 2 in a file view with dynamic edit on,
    ''' input assignment is enabled (needs 2 or more) but Add and Remove Block stay disabled (need
    ''' above 2). A RAM view at level 2 disables assignment here, because it needs 3.
    ''' </summary>
    Private Sub SetControlStates()

        With _view
            If _configurationType = Utilities.ConfigType.Flash Then
                _isEditable = False
            End If

            .uiStatusBlockDescription.Caption = String.Empty
            .uiStatusCoordinates.Caption = String.Empty

            ' If dynamic edit is on but the user may no longer edit, a programmatic click on the
            ' toggle is used to turn it off.
            If AllowDynamicEdit = True AndAlso _isEditable = False Then
                .uiDynamicEdit.PerformClick()
            End If

            ' Every call resets the pan button to checked.
            .uiPanMode.Checked = True

            .chkDynamicEdit.Enabled = _isEditable
            .uiToolsAllowDynamicEdit.Enabled = _isEditable
            .uiDynamicEdit.Enabled = _isEditable
            .tsHideBlockList.Enabled = _isEditable And AllowDynamicEdit = True
            .uiSelectRectangleMode.Enabled = _isEditable
            .tsConfigureBlocks.Enabled = _isEditable And AllowDynamicEdit = True
            ' Adding and removing blocks is offered only for file configurations and security
            ' levels above 2.
            .tsAddBlock.Enabled = _isEditable And _configurationType = Utilities.ConfigType.File And AllowDynamicEdit = True And _app.SecurityLevel > 2
            .tsRemoveBlock.Enabled = _isEditable And _configurationType = Utilities.ConfigType.File And AllowDynamicEdit = True And _app.SecurityLevel > 2
            .tsConfigureBlock.Enabled = _isEditable And AllowDynamicEdit = True
            .tsHideBlock.Enabled = _isEditable And AllowDynamicEdit = True
            .tsBlockDisplayProperties.Enabled = _isEditable And AllowDynamicEdit = True
            .uiBlockRedrawAllConnections.Enabled = _isEditable And AllowDynamicEdit = True

            If _configurationType = Utilities.ConfigType.File Then
                .tsInputMenuAssign.Enabled = _app.SecurityLevel >= 2 And _isEditable And AllowDynamicEdit = True
            Else
                .tsInputMenuAssign.Enabled = _app.SecurityLevel >= 3 And _isEditable And AllowDynamicEdit = True
            End If
            ' The three fixed-value items follow the Assign menu's enabled state.
            .uiAssignFalse.Enabled = .tsInputMenuAssign.Enabled
            .uiAssignTrue.Enabled = .tsInputMenuAssign.Enabled
            .uiAssignZero.Enabled = .tsInputMenuAssign.Enabled

            .tsInputDisplayProperties.Enabled = _isEditable And AllowDynamicEdit = True
            .tsInputEngUnits.Enabled = _isEditable And AllowDynamicEdit = True
            .tsDisplayInputConnection.Enabled = _isEditable And AllowDynamicEdit = True
            .tsOutputEngUnits.Enabled = _isEditable And AllowDynamicEdit = True
            .tsOutputDisplayProperties.Enabled = _isEditable And AllowDynamicEdit = True
            .tsDisplayOutputConnection.Enabled = _isEditable And AllowDynamicEdit = True

            ' These three items are visible in every mode.
            .uiResizeCanvas.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            .uiShowInvisblePorts.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            .uiHideBlockParms.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End With

    End Sub

    ''' <summary>
    ''' Turning pan on also records the mode and sets the arrow cursor; turning it off leaves the
    ''' mode to the caller. In both cases the button and the wrapper are updated.
    ''' </summary>
    Private Sub SetPanMode(panMode As Boolean)

        If panMode = True Then
            CurrentCursorSelectionMode = SelectionCursorType.PanMode
            _view.uiDrawArea.Cursor = Cursors.Arrow
        End If

        _view.uiPanMode.Checked = panMode

        If _diagramView IsNot Nothing Then
            _diagramView.SetPanMode(panMode)
        End If


    End Sub

    ''' <summary>
    ''' Handler for the wrapper's coordinate event. MouseMove also writes this caption.
    ''' </summary>
    Private Sub UpdateCursorCoordinates(message As String)

        _view.uiStatusCoordinates.Caption = message

    End Sub


    ''' <summary>
    ''' Handler for the wrapper's status event. MouseMove overwrites the same caption with the
    ''' description of the hovered item.
    ''' </summary>
    Private Sub UpdateStatusMessage(message As String)

        _view.uiStatusBlockDescription.Caption = message

    End Sub


#End Region

#Region " Interface Handlers "


    ''' <summary>
    ''' Handles the base class event. The block name is unused because the whole list is rebuilt.
    ''' </summary>
    Private Sub DiagramViewController_BlockAssignmentChanged(blockName As String) Handles MyBase.BlockAssignmentChanged

        'Reload the block list, something has changed and we cannot tell from the signature.
        LoadBlockPropertyList()

    End Sub

    ''' <summary>
    ''' Only file views react. The view is touched only while it exists and is not being disposed,
    ''' but the grid is reloaded in either case.
    ''' </summary>
    Private Sub DiagramViewController_ConfigFileChanged(configFileName As String) Handles MyBase.ConfigFileChanged

        If ConfigType = Utilities.ConfigType.File Then
            If _view IsNot Nothing AndAlso _view.IsDisposing = False Then
                _view.Invalidate(True)
                _view.SetFileName(_diagramView.FileName, _app.FileConfigNamenPath)
            End If
            LoadBlockPropertyList()
        End If

    End Sub

    Private Sub DiagramViewController_ScreenUpdated() Handles MyBase.ScreenUpdated

        ' Skipped while the wrapper is printing and while the view is being disposed.
        If _view IsNot Nothing AndAlso _view.IsDisposing = False AndAlso DiagramView IsNot Nothing AndAlso DiagramView.IsPrinting = False Then
            _view.Invalidate(True)

            If ConfigType = Utilities.ConfigType.File Then
                _view.SetFileName(_diagramView.FileName, _app.FileConfigNamenPath)
            Else
                _view.SetFileName(_diagramView.FileName, "")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Reads the level from _app instead of the parameter and applies the same above-1 rule as
    ''' initialization. SetControlStates forces flash views back to read-only.
    ''' </summary>
    Private Sub DiagramViewController_SecurityLevelChanged(newSecurityLevel As Integer) Handles MyBase.SecurityLevelChanged

        _isEditable = _app.SecurityLevel > 1
        SetControlStates()

    End Sub


#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Handler for the diagramview's Mouse Up event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        ' A right click hit-tests the diagram, stores the result as the current selection, and
        ' shows the menu for its type. A left click only ends a zoom-to-box or zoom-to-base
        ' action.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            _currentItem = _diagramView.GetObjectAtPosition(e.X, e.Y)

            Dim coords As New Point(e.X, e.Y)
            ' Menus need screen coordinates, while the wrapper's own position is kept for placing
            ' a new comment.
            coords = _view.uiDrawArea.PointToScreen(coords)
            _mouseLocation = Me.DiagramView.GetCurrentPosition()
            If _currentItem IsNot Nothing Then

                Select Case _currentItem.SelectedItemType
                    Case SelectedItemTypes.Block

                        Me._view.BlockContextMenu.Show(coords)
                    Case SelectedItemTypes.BlockInput

                        _view.InputContextMenu.Show(coords)
                        ' The input menu depends on the first link. If the block at the link's end
                        ' is visible, the display and pan items reflect that link; otherwise they
                        ' are disabled. Redraw is offered only when the link is shown and
                        ' editable.
                        Dim Links As List(Of ILink) = _currentItem.Input.get_Links(_configurationType)
                        If (Links.Count > 0) Then

                            'Same as Show/Hide Link dialog.
                            If Links(0).EndPoint.Block.get_Visible(_configurationType) = True Then
                                _view.tsDisplayInputConnection.Checked = Links.Item(0).Visible
                                _view.tsDisplayInputConnection.Enabled = True And _isEditable And AllowDynamicEdit = True
                                _view.tsRedrawInputConnection.Enabled = _view.tsDisplayInputConnection.Checked And _view.tsDisplayInputConnection.Enabled
                                _view.tsInputMenuPan.Enabled = True
                            Else
                                _view.tsInputMenuPan.Enabled = False
                                _view.tsDisplayInputConnection.Checked = False
                                _view.tsDisplayInputConnection.Enabled = False
                                _view.tsRedrawInputConnection.Enabled = False
                            End If
                        Else
                            _view.tsDisplayInputConnection.Checked = False
                            _view.tsDisplayInputConnection.Enabled = False
                        End If
                        Links.Clear()

                        ' Normally any editable user may assign. In a RAM view at security level
                        ' exactly 2, only ports of type BlockInput may be assigned, so other port
                        ' types get the assign items disabled.
                        Dim AssignmentsEnabled As Boolean = _isEditable

                        'If the viewing mode for online manual mode is Advanced then allow user to change assignments
                        If AssignmentsEnabled AndAlso Me.ConfigType = Utilities.ConfigType.RAM AndAlso Me.App.SecurityLevel = 2 Then
                            AssignmentsEnabled = _currentItem.Input.Type = Utilities.PortType.BlockInput
                        End If


                        With _view
                            ' These settings override what SetControlStates set, for this menu
                            ' opening.
                            .tsInputMenuAssign.Enabled = AssignmentsEnabled
                            .uiAssignFalse.Enabled = AssignmentsEnabled
                            .uiAssignTrue.Enabled = AssignmentsEnabled
                            .uiAssignZero.Enabled = AssignmentsEnabled
                        End With

                    Case SelectedItemTypes.BlockOutput

                        _view.OutputContextMenu.Show(coords)

                        ' Bug 25126  - Link to Multiple Outputs Not Supported.
                        Debug.Assert(_currentItem.Output IsNot Nothing, "CurrentItem.Output is Nonthing!")

                        ' The caption and behaviour depend on the link count. More than one link
                        ' gives the plural caption and a dialog; exactly one mirrors that link's
                        ' visibility; none disables the item.
                        Dim blkOutputLink = _currentItem.Output.get_Links(_configurationType).Count
                        If blkOutputLink > 1 Then
                            _view.tsDisplayOutputConnection.Text = DISPLAY_CONNECTIONS '"Display Connections..."
                            _view.tsDisplayOutputConnection.Checked = False
                            _view.tsDisplayOutputConnection.Enabled = True And _isEditable And AllowDynamicEdit = True
                        ElseIf blkOutputLink > 0 Then
                            _view.tsDisplayOutputConnection.Text = DISPLAY_CONNECTION '"Display Connection"
                            _view.tsDisplayOutputConnection.Checked = _currentItem.Output.get_Links(_configurationType).Item(0).Visible
                            _view.tsDisplayOutputConnection.Enabled = True And _isEditable And AllowDynamicEdit = True
                        Else        ' No Links
                            _view.tsDisplayOutputConnection.Text = DISPLAY_CONNECTION '"Display Connection"
                            _view.tsDisplayOutputConnection.Checked = False
                            _view.tsDisplayOutputConnection.Enabled = False
                        End If
                    Case SelectedItemTypes.Link
                        ' The line menu appears only with dynamic edit on. Add Point is offered
                        ' when no bend point is selected, Remove Point when one is, and Remove All
                        ' when the link has any points. Otherwise the general canvas menu is
                        ' shown.
                        If AllowDynamicEdit Then
                            _view.LineContextMenu.Show(coords)
                            If _currentItem.Link.ConnectionPointSelected Then
                                _view.tsAddPoint.Enabled = False
                                _view.tsRemovePoint.Enabled = True
                            Else
                                _view.tsRemovePoint.Enabled = False
                                _view.tsAddPoint.Enabled = True

                            End If
                            If _currentItem.Link.Points.Count > 0 Then
                                _view.tsRemoveAllPoints.Enabled = True
                            Else
                                _view.tsRemoveAllPoints.Enabled = False
                            End If
                        Else
                            _view.FormContextMenu.Show(coords)
                        End If
                    Case SelectedItemTypes.Comment
                        'The code below blocks editing debug comments in all modes
                        _view.uiAddComment.Enabled = False
                        ' Edit and Remove follow dynamic edit. Comments reuse the canvas menu.
                        _view.uiEditComment.Enabled = AllowDynamicEdit
                        _view.uiRemoveComment.Enabled = AllowDynamicEdit
                        _view.FormContextMenu.Show(coords)
                    Case Else
                        'not implemented
                End Select

            Else
                ' On empty canvas only Add Comment can be enabled, and only with dynamic edit on.
                _view.uiAddComment.Enabled = AllowDynamicEdit
                _view.uiEditComment.Enabled = False
                _view.uiRemoveComment.Enabled = False
                _view.FormContextMenu.Show(coords)
            End If

        ElseIf e.Button = Windows.Forms.MouseButtons.Left Then
            ' After a zoom-to-box or zoom-to-base click the tool returns to pan. Zoom-in mode
            ' stays active for further clicks.
            If CurrentCursorSelectionMode = SelectionCursorType.ZoomToBox Then
                SetPanMode(True)
            ElseIf CurrentCursorSelectionMode = SelectionCursorType.ZoomInMode Then
            ElseIf CurrentCursorSelectionMode = SelectionCursorType.ZoomToBaseView Then
                SetPanMode(True)
            End If


        End If

        ' Resets the cursor to default after every mouse-up, including after SetPanMode set the
        ' arrow.
        _view.uiDrawArea.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Handler for Mouse Move events on the Diagram View
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs)

        ' A Graphics object is created only to read the screen DPI for converting pixels to
        ' inches.
        Using g As Graphics = _view.uiDrawArea.CreateGraphics()
            Dim zoomFactor As Single
            zoomFactor = _diagramView.ZoomFactor

            Dim mouseCoords As Point = _diagramView.GetCurrentPosition()
            ' Inches are the position divided by DPI times zoom. For example, at 96 DPI and zoom
            ' 2.0, an X of 384 gives 384 / 192 = 2.00 in. Argument 4 holds the zoom factor, which
            ' appears first in the caption.
            _view.uiStatusCoordinates.Caption = String.Format(MLString.ml_string(1291, "ZoomFactor {4:F2}x,  Position ({0},{1}) px. :: ({2:F2},{3:F2}) in."),
                                                              mouseCoords.X.ToString(), mouseCoords.Y.ToString(), (mouseCoords.X / (g.DpiX * zoomFactor)), (mouseCoords.Y / (g.DpiY * zoomFactor)),
                                                              zoomFactor.ToString())

        End Using

        ' Every move replaces _currentItem, so commands act on whatever was last hovered or
        ' right-clicked.
        _currentItem = _diagramView.GetObjectAtPosition(e.X, e.Y)
        If _currentItem IsNot Nothing Then
            If _currentItem.SelectedItemType = SelectedItemTypes.Block Then
                Dim blockdes As String = String.Empty
                ' The description setting is read on each move, with Boolean.TrueString passed as
                ' the fallback value.
                If System.Convert.ToBoolean(AppDatabase.ReadSettingShared(AppSettingsEnum.ShowHideDescriptionToolTip, Boolean.TrueString)) Then
                    blockdes = _currentItem.Block.get_UserDescription(_configurationType)
                End If
                _view.uiStatusBlockDescription.Caption = blockdes

            ElseIf _currentItem.SelectedItemType = SelectedItemTypes.BlockInput Then
                Dim inputdes As String = String.Empty
                If System.Convert.ToBoolean(AppDatabase.ReadSettingShared(AppSettingsEnum.ShowHideDescriptionToolTip, Boolean.TrueString)) Then
                    inputdes = _currentItem.Input.get_UserDescription(_configurationType)
                End If
                _view.uiStatusBlockDescription.Caption = inputdes
            ElseIf _currentItem.SelectedItemType = SelectedItemTypes.BlockOutput Then
                Dim outputdes As String = String.Empty
                If System.Convert.ToBoolean(AppDatabase.ReadSettingShared(AppSettingsEnum.ShowHideDescriptionToolTip, Boolean.TrueString)) Then
                    outputdes = _currentItem.Output.get_UserDescription(_configurationType)
                End If
                ' Outputs fall back to the block name and output name when there is no description
                ' or the setting is off. For example, block X with output Y shows X - Y.
                If String.IsNullOrEmpty(outputdes) Then
                    outputdes = String.Format("{0} - {1}", _currentItem.Block.BlockName, _currentItem.Output.Name)
                End If
                _view.uiStatusBlockDescription.Caption = outputdes

            ElseIf _currentItem.SelectedItemType = SelectedItemTypes.Link Then
                Dim blkdes As String = String.Empty
                ' For a link, shows the description of its start port, but only if the block at
                ' the link's end is visible.
                If _currentItem.Link.EndPoint.Block.get_Visible(_configurationType) Then
                    If System.Convert.ToBoolean(AppDatabase.ReadSettingShared(AppSettingsEnum.ShowHideDescriptionToolTip, Boolean.TrueString)) Then
                        blkdes = _currentItem.Link.StartPoint.IOPoint.get_UserDescription(_configurationType)
                    End If
                End If
                _view.uiStatusBlockDescription.Caption = blkdes
            Else
                _view.uiStatusBlockDescription.Caption = String.Empty
            End If

        Else
            _view.uiStatusBlockDescription.Caption = String.Empty
        End If

    End Sub


#End Region

#Region " Find in Window Methods "


    ''' <summary>
    ''' Requires a DiagramViewController cast as IFindController
    ''' </summary>
    ''' <param name="view"></param>
    ''' <param name="info"></param>
    ''' <remarks></remarks>
    Public Sub Find(view As MainLibrary.BaseView, info As IFindInWindowApp.FindInfo) Implements IFindController.Find

        ' Acts only for a DiagramView target and an uncancelled search. Inputs and outputs pan by
        ' block name, port number and port type; blocks pan by name alone.
        If TypeOf (view) Is DiagramView AndAlso info.FindCanceled = False Then
            Select Case info.FindObjectType
                Case IFindInWindowApp.FindType.Block
                    _diagramView.PanToBlock(info.BlockName)
                Case IFindInWindowApp.FindType.BlockInput
                    _diagramView.PanToConnection(info.BlockName, info.PortNumber, info.PortType)
                Case IFindInWindowApp.FindType.BlockOutput
                    _diagramView.PanToConnection(info.BlockName, info.PortNumber, info.PortType)
                Case Else
            End Select
        End If

    End Sub


#End Region

#Region "Page Setup"

    ''' <summary>
    ''' Shows page setup filled with the wrapper's current canvas size, orientation, paper size and
    ''' page-break setting. Changes arrive through OnApplySettings, and the Finally detaches that
    ''' handler even if the dialog throws.
    ''' </summary>
    Friend Sub OpenPageSetupDialog()
        Using pgs As New DiagramPageSetupDialog()
            Try
                AddHandler pgs.OnApplySettings, AddressOf ApplyPageSettingsHandler
                pgs.ShowDialog(_view, New DiagramPageSetupDialog.PageSettings With {
                    .CanvasSize = _diagramView.CanvasSize,
                    .Orientation = _diagramView.PaperOrientation,
                    .PaperSize = _diagramView.PaperSize,
                    .ShowPageBreaks = _diagramView.ShowPageBreaks
                                })
            Finally
                RemoveHandler pgs.OnApplySettings, AddressOf ApplyPageSettingsHandler
            End Try
        End Using
    End Sub

    Private Sub ApplyPageSettingsHandler(sender As Object, e As DiagramPageSetupDialog.PageSettingsEventArgs)
        'Assigns the _diagramView settings based on the changes.
        Using Log.VerboseCall()
            Log.Verbose(e.Settings.ToString())

            ' Page breaks are set on both the wrapper and the view. Last-page scaling is re-read
            ' from user settings, with 0 treated as 100, and paper size and orientation are
            ' applied last.
            _diagramView.ShowPageBreaks = e.Settings.ShowPageBreaks

            _view.ShowPageBreaks(e.Settings.ShowPageBreaks)
            _diagramView.CanvasSize = e.Settings.CanvasSize

            Dim scalevalue As Integer = UserSettings.Get.DiagramView.ScaleValue
            If scalevalue = 0 Then scalevalue = 100
            _diagramView.SetLastPageScaling(UserSettings.Get.DiagramView.ScaleLastPage, CSng((scalevalue / 100)))

            _diagramView.UpdatePageSettings(e.Settings.PaperSize, e.Settings.Orientation)
        End Using


    End Sub

#End Region

#Region "Ram Refresh Timer"

    ''' <summary>
    ''' Timer event handler to request a RamRefresh
    ''' </summary>
    ''' <param name="myObject"></param>
    ''' <param name="myEventArgs"></param>
    ''' <remarks>This timer event handler must be asynchronous if following the pattern we used for full ram request.
    ''' UI thread returns immediately and spawns a backgrond thread to obtain the data from ram and posts a completed 
    ''' notification to the event queue.</remarks>
    Protected Sub ProcessTimerTick(myObject As Object, myEventArgs As EventArgs)

        ' Each tick redraws through Notify, then re-reads the configured interval. The timer is
        ' updated only when the interval differs; for example, a change from 5000 to 10000 ms
        ' applies from the next period.
        Notify(NotificationType.RamRefreshTimer)

        GetRamRefreshSettings()

        If _timer.Interval <> _interval.TotalMilliseconds Then
            _timer.Interval = CInt(_interval.TotalMilliseconds)
        End If

    End Sub

    ''' <summary>
    ''' Starts or stops the Ram refresh timer based on the flag
    ''' </summary>
    ''' <param name="enable"></param>
    ''' <remarks></remarks>
    Private Sub EnableFullRefresh(ByVal enable As Boolean)

        ' Creates the timer on first use. Enabling attaches the tick handler, loads the interval
        ' and starts the timer; disabling stops and disposes it and detaches the handler.
        If _timer Is Nothing Then
            _timer = New Timer()
        End If

        If enable Then
            AddHandler _timer.Tick, AddressOf Me.ProcessTimerTick
            GetRamRefreshSettings()
            ' Convert.ToInt32 rounds the millisecond value; the 5 s default gives 5000.
            _timer.Interval = System.Convert.ToInt32(_interval.TotalMilliseconds)
            Log.VerboseFormat("DiagramViewController::StartRamRefresh on thread {0}:{1}", System.Threading.Thread.CurrentThread.Name, System.Threading.Thread.CurrentThread.ManagedThreadId)
            _timer.Start()
        Else
            Log.VerboseFormat("DiagramViewController::StopRamRefresh on thread {0}:{1}", System.Threading.Thread.CurrentThread.Name, System.Threading.Thread.CurrentThread.ManagedThreadId)
            _timer.Stop()
            _timer.Dispose()
            RemoveHandler _timer.Tick, AddressOf Me.ProcessTimerTick
        End If
    End Sub

    ''' <summary>
    ''' Gets the timeout values from the database and user settings
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetRamRefreshSettings()
        ''Get Settings from db and setting class.
        _interval = _app.GetFullRamRefreshInterval()

    End Sub

#End Region

#Region "Zoom State Changes"

    ''' <summary>
    ''' Each zoom command changes the wrapper's zoom, then invalidates the view and its children so
    ''' the new scale is drawn.
    ''' </summary>
    Private Sub ZoomIn(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        _diagramView.ZoomIn()
        _view.Invalidate(True)
    End Sub

    Private Sub ZoomOut(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        _diagramView.ZoomOut()
        _view.Invalidate(True)
    End Sub

    Private Sub ZoomToFit(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        _diagramView.ZoomToFit()
        _view.Invalidate(True)
    End Sub


    ''' <summary>
    ''' Event handler for the Zoom to base click event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ZoomToBase(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Records zoom-to-base so that the next left mouse-up returns to pan mode.
        If _diagramView IsNot Nothing Then
            CurrentCursorSelectionMode = SelectionCursorType.ZoomToBaseView
            _diagramView.OnZoomToBase()

        End If

    End Sub

#End Region

#Region "IDisposable Support"

    ''' <summary>
    ''' Guards Dispose(Boolean) so its cleanup runs only once.
    ''' </summary>
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' Callback method for our Observer pattern....Timer Task will call notify function in our interface 
    ''' and this routine will get called.
    ''' </summary>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub Notify(context As Object) Implements Utilities.IObserver.Notify

        ' Called on every timer tick and as an observer of the RAM refresh task. It redraws only
        ' while the view is alive and RAM refresh is on.
        If _view IsNot Nothing AndAlso _view.IsDisposing = False Then
            If _enableRamRefresh = True Then UpdateScreenThreadSafe()
        End If

    End Sub


    ''' <summary>
    ''' Id used to identify an object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads ReadOnly Property ID As String Implements Utilities.IObserver.ID
        Get
            ' Reuses the base class identifier as the observer ID.
            Return MyBase.ID
        End Get
    End Property

    ''' <summary>
    ''' Cleanup runs once: LocalDispose, detaching from the refresh task if it was attached,
    ''' stopping and disposing the timer, and disposing the navigation window. The flag is set even
    ''' when disposing is False.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

                LocalDispose()

                If _enableRamRefresh Then
                    _deviceApp.RamRefreshTask.Detach(Me, Nothing)
                End If

                If _timer IsNot Nothing Then
                    _timer.Stop()
                    _timer.Dispose()
                End If

                If _navView IsNot Nothing Then
                    _navView.Dispose()
                End If

            End If

        End If

        Me.disposedValue = True
    End Sub


#Region " IDisposable Support "


    ''' <summary>
    ''' Disposes of all Agui objects and references
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above
        Dispose(True)
        ' The view is disposed after the controller's own cleanup, because LocalDispose still
        ' reads the view's toolbar items to remove their handlers.
        GC.SuppressFinalize(Me)

        If _view IsNot Nothing Then
            _view.Dispose()
            _view = Nothing
        End If

    End Sub

#End Region

#End Region

#Region "Navigation View "

    Friend Sub ShowNavigationWindow()
        ' Only one navigation window exists at a time. A second request restores it from minimized
        ' and brings it to the front.
        If _navView Is Nothing Then
            _navView = New NavigationView
            AddHandler _navView.FormClosed, AddressOf NavigationViewClose
            _navView.Show(_app, Me, _configurationType)
        Else
            If _navView.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
                _navView.WindowState = System.Windows.Forms.FormWindowState.Normal
            End If
            _navView.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Clearing _navView lets the next ShowNavigationWindow call create a new window.
    ''' </summary>
    Private Sub NavigationViewClose(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        RemoveHandler _navView.FormClosed, AddressOf NavigationViewClose
        _navView.Dispose()
        _navView = Nothing
    End Sub



#End Region

#Region " Private Types "

    ''' <summary>
    ''' Fixed values that AssignFixedValue can give a block input.
    ''' </summary>
    Friend Enum FixedInputAssignments
        AssignTrue
        AssignFalse
        AssignZero
    End Enum

    ''' <summary>
    ''' Cursor tools stored in CurrentCursorSelectionMode. MouseUp reacts to ZoomToBox, ZoomInMode
    ''' and ZoomToBaseView.
    ''' </summary>
    Private Enum SelectionCursorType
        PanMode
        RectangleMode
        ZoomIn
        ZoomOut
        ZoomToBox
        ZoomInMode
        ZoomToBaseView
    End Enum


#End Region

#End Region

End Class
