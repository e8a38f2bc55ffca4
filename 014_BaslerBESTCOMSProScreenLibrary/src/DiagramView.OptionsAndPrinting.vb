' Connects the diagram view's menus, toolbar items and check boxes to the controller, and prints
' the diagram. Each paired toggle (check box, bar item, tools item) goes through one shared
' method, so every control and the controller end up in the same state. Dock panel visibility is
' saved as "<PanelName>.Visibility" entries and read back the same way. For printing, Generate
' puts a nested PrintableDiagramView on the link and calls CreateDocument, and that component's
' progress is passed on as this view's ReportProgress. The component draws one large metafile of
' the diagram, cuts it into one image per page, and stacks them with page breaks.
' ApplyCustomScaling copies the page setup choices to the printing system and sets the document's
' scale factor.
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.DataLoggers
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.ConfigSettings
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrintingLinks
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Threading
Imports Basler.TracerX

Partial Class DiagramView
    Inherits BaseSettingsView
    Implements MainLibrary.IPrintable

    ' Allows access to the Block Properties Dock Panel

    ' Allows access to the DockManager to add dock panels to the DiagramView

    Private Sub uiAssignZero_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiAssignZero.Click
        ' Passes the AssignZero member of the controller's fixed-input choices; which input gets
        ' the value is left to the controller.
        _controller.AssignFixedValue(DiagramViewController.FixedInputAssignments.AssignZero)
    End Sub

    Private Sub tsOutputHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsOutputHelp.Click
        _controller.ShowOutputHelp()
    End Sub

    Private Sub tsDisplayOutputConnection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsDisplayOutputConnection.Click
        ' The literal True is the only argument; no menu in this file passes False.
        _controller.DisplayConnection(True)
    End Sub

    Private Sub tsOutputDisplayProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsOutputDisplayProperties.Click
        _controller.SetOutputDisplayProperties()
    End Sub

    Private Sub tsOutputProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsOutputProperties.Click
        ' The output menu and the block menu (below) make the same call with no argument, so any
        ' difference between them has to come from the controller's own state.
        _controller.ShowProperties()
    End Sub

    Private Sub tsBlockDisplayProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBlockDisplayProperties.Click
        _controller.SetBlockDisplayProperties()
    End Sub

    Private Sub tsBlockProperties_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBlockProperties.Click
        _controller.ShowProperties()
    End Sub

    Private Sub tsConfigureBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsConfigureBlock.Click
        _controller.ConfigureSelectedBlock()
    End Sub

    Private Sub uiBlockRedrawAllConnections_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiBlockRedrawAllConnections.Click
        _controller.RedrawAllInputs()
    End Sub

    Private Sub tsBlockHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsBlockHelp.Click
        _controller.ShowBlockHelp()
    End Sub

    ''' <summary>
    ''' Passes fromList = True to mark the hide as coming from the block list; the diagram's block
    ''' menu (tsHideBlock) passes False for the same call.
    ''' </summary>
    Private Sub tsblocklisthide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsHideBlockList.Click
        Dim fromList As Boolean = True
        _controller.HideBlock(fromList)
    End Sub

    Private Sub tsPanToBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsPanToBlock.Click
        _controller.PanToBlock()
    End Sub

    ''' <summary>
    ''' The check box and both bar items all go through SetDynamicEdit, so none of them sets the
    ''' controller directly.
    ''' </summary>
    Private Sub chkDynamicEdit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDynamicEdit.CheckedChanged
        SetDynamicEdit(chkDynamicEdit.Checked)
    End Sub

    Private Sub uiDynamicEdit_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsAllowDynamicEdit.ItemClick, uiDynamicEdit.ItemClick
        ' Reads the Checked state of the clicked bar item and applies it to all three toggles.
        SetDynamicEdit(TryCast(e.Item, BarCheckItem).Checked)
    End Sub

    ''' <summary>
    ''' Sets every toggle before the controller. Setting chkDynamicEdit.Checked to a new value
    ''' raises its CheckedChanged again, which calls back in with the same value. On that second
    ''' pass nothing changes, so the loop stops after one extra call.
    ''' </summary>
    Private Sub SetDynamicEdit(ByVal enable As Boolean)
        chkDynamicEdit.Checked = enable
        uiDynamicEdit.Checked = enable
        uiToolsAllowDynamicEdit.Checked = enable
        _controller.AllowDynamicEdit = enable
        ' Rectangle selection is only offered while dynamic edit is on.
        uiSelectRectangleMode.Enabled = enable
        ' If dynamic edit is switched off while rectangle mode is active, the view falls back to
        ' pan mode. PerformClick runs the pan item's own click handling, so the mode really
        ' changes and not only the check mark.
        If Not enable AndAlso uiSelectRectangleMode.Checked Then
            uiPanMode.Checked = True
            uiPanMode.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Only this check box path writes the user setting. The bar item path reaches here because
    ''' DisplayRamValues sets the check box, which raises CheckedChanged when its value changes.
    ''' </summary>
    Private Sub chkDisplayRamValues_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisplayRamValues.CheckedChanged
        UserSettings.Get().DiagramView.ShowRamValues = chkDisplayRamValues.Checked
        DisplayRamValues(chkDisplayRamValues.Checked)
    End Sub

    Private Sub uiDisplayRamValues_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiViewDisplayRamValues.ItemClick, uiDisplayRAMValues.ItemClick
        DisplayRamValues(TryCast(e.Item, BarCheckItem).Checked)
    End Sub

    ''' <summary>
    ''' Public so that code outside the view can turn RAM values on or off. It keeps all three
    ''' toggles in step and then tells the controller to start or stop the RAM refresh.
    ''' </summary>
    Public Sub DisplayRamValues(ByVal enable As Boolean)
        chkDisplayRamValues.Checked = enable
        uiDisplayRAMValues.Checked = enable
        uiViewDisplayRamValues.Checked = enable
        _controller.UpdateRAMRefresh(enable)
    End Sub

    Private Sub chkShowBlockProperties_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowBlockProperties.CheckedChanged
        ShowBlockProperties(chkShowBlockProperties.Checked)
    End Sub

    Private Sub uiViewBlockProperties_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiViewBlockProperties.ItemClick
        ShowBlockProperties(TryCast(e.Item, BarCheckItem).Checked)
    End Sub

    ''' <summary>
    ''' Turning the panel off uses AutoHide, not a hidden state, so the panel stays docked as a
    ''' collapsed tab that can still be opened.
    ''' </summary>
    Private Sub ShowBlockProperties(ByVal enable As Boolean)
        If enable Then
            BlockPropertiesDock.Visibility = DockVisibility.Visible
        Else
            BlockPropertiesDock.Visibility = DockVisibility.AutoHide
        End If
        chkShowBlockProperties.Checked = enable
        uiViewBlockProperties.Checked = enable
    End Sub

    Private Sub chkViewPageBreaks_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkViewPageBreaks.CheckedChanged
        UserSettings.Get().DiagramView.ShowPageBreaks = chkViewPageBreaks.Checked
        ShowPageBreaks(chkViewPageBreaks.Checked)
    End Sub

    Private Sub uiViewPageBreaks_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiViewPageBreaks.ItemClick
        ShowPageBreaks(TryCast(e.Item, BarCheckItem).Checked)
    End Sub

    ''' <summary>
    ''' When the controller has no DiagramView yet, the diagram setting is skipped but the toggles
    ''' are still updated. The check box's CheckedChanged then records the user setting.
    ''' </summary>
    Friend Sub ShowPageBreaks(ByVal enable As Boolean)
        If _controller.DiagramView IsNot Nothing Then
            _controller.DiagramView.ShowPageBreaks = enable
        End If
        chkViewPageBreaks.Checked = enable
        uiViewPageBreaks.Checked = enable
    End Sub

    Private Sub uiViewShowEngUnits_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiViewShowEngUnits.ItemClick
        ShowEngUnits(TryCast(e.Item, BarCheckItem).Checked)
    End Sub

    ''' <summary>
    ''' The user setting is stored first and then applied. The bar item handler above reaches the
    ''' same store through the check box's CheckedChanged.
    ''' </summary>
    Private Sub chkShowEngUnits_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowEngUnits.CheckedChanged
        UserSettings.Get().DiagramView.ShowEngineerUnits = chkShowEngUnits.Checked
        ShowEngUnits(chkShowEngUnits.Checked)
    End Sub

    ''' <summary>
    ''' Guarded the same way as ShowPageBreaks, so a missing DiagramView leaves only the toggles
    ''' changed.
    ''' </summary>
    Private Sub ShowEngUnits(ByVal enable As Boolean)
        If _controller.DiagramView IsNot Nothing Then
            _controller.DiagramView.ShowEngineerUnits = enable
        End If
        chkShowEngUnits.Checked = enable
        uiViewShowEngUnits.Checked = enable
    End Sub

    ''' <summary>
    ''' The input and output menus open the same engineering-units dialog.
    ''' </summary>
    Private Sub tsInputEngUnits_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsInputEngUnits.Click
        _controller.DisplayEngineerUnitsDialog()
    End Sub

    Private Sub tsOutputEngUnits_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsOutputEngUnits.Click
        _controller.DisplayEngineerUnitsDialog()
    End Sub

    Private Sub tsHideBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsHideBlock.Click
        _controller.HideBlock(False)
    End Sub

    ''' <summary>
    ''' A right click on a real cell (row and column both 0 or more) makes that cell current, so the
    ''' next action works on the clicked block. Header clicks have an index of -1 and are ignored.
    ''' </summary>
    Private Sub uiBlockList_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles uiBlockList.CellMouseDown
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            uiBlockList.CurrentCell = uiBlockList(e.ColumnIndex, e.RowIndex)
            ' Stays set until the matching right-button MouseUp, which reads it and clears it.
            _cellClick = True
        End If
    End Sub

    ''' <summary>
    ''' The point is in the grid's client coordinates, as the mouse event gives it.
    ''' </summary>
    Private Sub uiBlockList_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles uiBlockList.MouseUp
        Dim location As New Point(e.X, e.Y)
        If e.Button = MouseButtons.Right Then
            ' HideorPanBlock runs only when the right button went down on a cell. A right click on
            ' empty grid space clears the flag and does nothing else.
            If _cellClick Then
                _controller.HideorPanBlock(location)
            End If
            _cellClick = False
        End If
    End Sub

    ''' <summary>
    ''' The input and output menus share one pan call; the controller works out which connection to
    ''' pan to.
    ''' </summary>
    Private Sub tsInputMenuPan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsInputMenuPan.Click
        _controller.PanToConnection()
    End Sub

    Private Sub tsOutputMenuPan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsOutputMenuPan.Click
        _controller.PanToConnection()
    End Sub

    ''' <summary>
    ''' Four context menus and the tools bar item all end in DoFind, so the find behaviour has a
    ''' single place to change.
    ''' </summary>
    Private Sub Find_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsInputMenuFind.Click, tsOutputMenuFind.Click, tsBlockMenuFind.Click, tsFormMenuFind.Click
        DoFind()
    End Sub

    Private Sub uiEditFind_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiToolsFind.ItemClick
        DoFind()
    End Sub

    Private Sub DoFind()
        _controller.FindDialog()
    End Sub

    ''' <summary>
    ''' Many menu items share this handler, and the Tag string of each item tells the controller
    ''' which window and configuration source to search. Every item wired here needs a Tag, because
    ''' Tag.ToString() is called on it.
    ''' </summary>
    Private Sub FindInWindowItems_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsAppConfig_I.Click, tsAppConfig_O.Click, tsAppConfig_B.Click, tsDiagramFile_O.Click, tsDiagramRam_O.Click, tsDiagramFlash_O.Click, tsExecutionFile_O.Click, tsExecutionRAM_O.Click, tsExecutionFlash_O.Click, tsDiagramFile_I.Click, tsDiagramRAM_I.Click, tsDiagramFlash_I.Click, tsExecutionFile_I.Click, tsExecutionRAM_I.Click, tsExecutionFlash_I.Click, tsDiagramFile_B.Click, tsDiagramRAM_B.Click, tsDiagramFlash_B.Click, tsExecutionFile_B.Click, tsExecutionRAM_B.Click, tsExecutionFlash_B.Click
        _controller.FindInWindow(TryCast(sender, ToolStripMenuItem).Tag.ToString())
    End Sub

    Private Sub tsRemoveBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsRemoveBlock.Click
        _controller.RemoveBlock()
    End Sub

    Private Sub tsAddBlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsAddBlock.Click
        _controller.AddBlock()
    End Sub

    Private Sub tsConfigureBlocks_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsConfigureBlocks.Click
        _controller.ConfigureBlock()
    End Sub

    Private Sub uiPageSetup_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiPageSetup.ItemClick
        _controller.OpenPageSetupDialog()
    End Sub

    ''' <summary>
    ''' Writes one entry per dock panel, with the key "&lt;PanelName&gt;.Visibility" and the
    ''' DockVisibility value as an integer string. Dictionary Add throws on an existing key, so
    ''' panel names must be unique and the keys must not already be in the dictionary.
    ''' </summary>
    Protected Overrides Sub SerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        If dict IsNot Nothing Then
            For Each panel As DockPanel In DockManager1.Panels
                dict.Add(String.Format("{0}.Visibility", panel.Name), CStr(Convert.ToInt32(panel.Visibility)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Restores what SerializeWorkspace wrote. Each entry is compared with every panel's key, and
    ''' entries with no matching panel are ignored.
    ''' </summary>
    Protected Overrides Sub DeSerializeWorkspace(ByVal dict As IDictionary(Of String, String))
        If dict IsNot Nothing Then
            Try
                ' Layout is suspended while several panels change visibility, and the Finally
                ' block always resumes it, even after an error.
                SuspendLayout()
                For Each entry As KeyValuePair(Of String, String) In dict
                    For Each panel As DockPanel In DockManager1.Panels
                        If entry.Key = String.Format("{0}.Visibility", panel.Name) Then
                            panel.Visibility = CType(Convert.ToInt32(entry.Value), DockVisibility)
                        End If
                    Next
                Next
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            Finally
                ResumeLayout()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Add, edit and remove differ only in the CommentBlockEditMode passed to the one UpdateComment
    ''' call.
    ''' </summary>
    Private Sub uiAddComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiAddComment.Click
        _controller.UpdateComment(CommentBlockEditMode.Add)
    End Sub

    Private Sub uiEditComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiEditComment.Click
        _controller.UpdateComment(CommentBlockEditMode.Edit)
    End Sub

    Private Sub uiRemoveComment_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiRemoveComment.Click
        _controller.UpdateComment(CommentBlockEditMode.Remove)
    End Sub

    ''' <summary>
    ''' The context menu item and the bar item below start the same selected-region print.
    ''' </summary>
    Private Sub uiPrintSelectedToolstripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiPrintSelectedToolstripMenuItem.Click
        _controller.PrintSelectedRegion()
    End Sub

    Private Sub uiPrintSelected_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles uiPrintSelected.ItemClick
        _controller.PrintSelectedRegion()
    End Sub

#Region "PrintingRegion"
    ''' <summary>
    ''' Create and save the PrintableDiagramView component to the link.
    ''' </summary>
    Public Sub Generate(ByVal link As PrintableComponentLink) Implements MainLibrary.IPrintable.Generate
        ' Builds the printable component for the link and runs document creation on the calling
        ' thread, passing page progress to listeners of ReportProgress.
        Using log.VerboseCall()
            ' This component will only lock the UI thread in order to begin the background task.
            ' It cannot use ProgressIndicator because that expects the long-running task to run on the main thread.
            ' To avoid cross-thread exceptions, the ProgressIndicator is replaced with the component's Progress event.

            ' Forward the thread's progress to printable view
            Dim threadProgress As PrintableDiagramView.ProgressEventHandler = Sub(sender As Object, progress As MainLibrary.IPrintable.Progress)
                                                                                  RaiseEvent ReportProgress(Me, progress)
                                                                              End Sub

            ' The component gets the diagram, the configuration type, the cancel token and the
            ' selected-region flag, all read before the flag is reset below.
            Try
                ' Create and save the PrintableDiagramView component
                link.Component = New PrintableDiagramView With {.DiagramView = _controller.DiagramView _
                                                                , .ConfigurationType = _controller.ConfigType _
                                                                , .CancelToken = _CancelToken _
                                                                , .IsPrintSelectedRegionMode = _controller.IsPrintSelectedRegionMode _
                                                                }
                ' Reset flag used to control report flow
                ' It is not needed after component is created
                _controller.IsPrintSelectedRegionMode = False

                ' The handler is attached before CreateDocument so that the per-page progress
                ' raised during CreateDetail reaches listeners.
                AddHandler CType(link.Component, PrintableDiagramView).Progress, threadProgress

                ' Synchronous method
                link.CreateDocument()
            Catch ex As Exception
                ' Errors that escape the component are logged and reported as an Error progress
                ' with message 1331. They are then rethrown so the caller of Generate also sees
                ' the failure.
                log.Error(ex)
                Dim errorMessage = ml_string(1331, "An error occurred generating the Diagram report.")

                RaiseEvent ReportProgress(Me,
                                          New MainLibrary.IPrintable.Progress With {.State = MainLibrary.IPrintable.Status.Error,
                                                                                    .Message = errorMessage})
                Throw
            Finally
                ' Detaching in Finally means a later Generate call on a new component does not
                ' leave the old handler attached.
                RemoveHandler CType(link.Component, PrintableDiagramView).Progress, threadProgress
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Generate passes the backing field _CancelToken to the component. CancellationToken is a
    ''' structure, but copies share the same source, so a later cancel request reaches the
    ''' component.
    ''' </summary>
    Public Property CancelToken As CancellationToken Implements MainLibrary.IPrintable.CancelToken


    ''' <summary>
    ''' Prints the diagram of the current configuration
    ''' </summary>
    ''' <remarks>
    ''' Implements the Begin, Print Every Page, End protocol, avoiding EachPage,
    ''' to avoid the negative performance impact of multiple calls per page.
    ''' </remarks>
    Private Class PrintableDiagramView : Implements DevExpress.XtraPrinting.IPrintable
        ''' <summary>
        ''' Raised once per page with a Pending state, and once with an Error state if paging fails.
        ''' </summary>
        Friend Event Progress As ProgressEventHandler

        ''' <summary>
        ''' Baseline DPI for the screen scale factors. For example, a 120 DPI device gives 120 / 96
        ''' = 1.25.
        ''' </summary>
        Private Const DEFAULT_DPI As Integer = 96
        ''' <summary>
        ''' Holds every page image for as long as the image bricks refer to them. Finalize disposes
        ''' them.
        ''' </summary>
        Private ReadOnly _imageList As New List(Of Image)

        ' Printing System to create the pages
        Private _ps As IPrintingSystem

        Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.DiagramView.PrintableDiagramView")

        ' Keep the printing system to insert the page breaks.
        Public Sub Initialize(ByVal ps As DevExpress.XtraPrinting.IPrintingSystem,
                              ByVal link As DevExpress.XtraPrinting.ILink) Implements DevExpress.XtraPrinting.IPrintable.Initialize
            Using log.VerboseCall()
                ' The printing system is kept so that CreateDetail can insert a page break after
                ' each page image.
                _ps = ps
            End Using
        End Sub

        ''' <summary>
        ''' Runs after the document is built. It disposes every stored page image and empties the
        ''' list so the images are not held again.
        ''' </summary>
        Public Sub Finalize(ByVal ps As DevExpress.XtraPrinting.IPrintingSystem,
                            ByVal link As DevExpress.XtraPrinting.ILink) Implements DevExpress.XtraPrinting.IPrintable.Finalize
            If _imageList IsNot Nothing Then
                _imageList.ForEach(Sub(image)
                                       image.Dispose()
                                       image = Nothing
                                   End Sub)
                _imageList.Clear()
            End If
        End Sub

        ''' <summary>
        ''' Add the diagram content to Detail
        ''' </summary>
        ''' <param name="areaName"></param>
        ''' <param name="graph"></param>
        Public Sub CreateArea(ByVal areaName As String, ByVal graph As DevExpress.XtraPrinting.IBrickGraphics) Implements DevExpress.XtraPrinting.IPrintable.CreateArea
            Using log.VerboseCall()
                ' Only the "Detail" area gets content; every other area name the printing system
                ' asks for is left empty.
                Select Case areaName
                Case "Detail"
                    CreateDetail(graph)
                End Select
            End Using
        End Sub

        Public Sub AcceptChanges() Implements DevExpress.XtraPrinting.IPrintable.AcceptChanges    ' no op
        End Sub

        Public ReadOnly Property CreatesIntersectedBricks As Boolean Implements DevExpress.XtraPrinting.IPrintable.CreatesIntersectedBricks
            Get
                ' False tells the printing system that the bricks from this component do not
                ' overlap.
                Return False
            End Get
        End Property

        Public ReadOnly Property PropertyEditorControl As System.Windows.Forms.UserControl Implements DevExpress.XtraPrinting.IPrintable.PropertyEditorControl
            Get
                Return Nothing
            End Get
        End Property

        Public Function HasPropertyEditor() As Boolean Implements DevExpress.XtraPrinting.IPrintable.HasPropertyEditor
            Return False
        End Function

        Public Sub RejectChanges() Implements DevExpress.XtraPrinting.IPrintable.RejectChanges    ' no op
        End Sub

        Public Sub ShowHelp() Implements DevExpress.XtraPrinting.IPrintable.ShowHelp ' no op
        End Sub

        Public Function SupportsHelp() As Boolean Implements DevExpress.XtraPrinting.IPrintable.SupportsHelp
            Return False
        End Function

        ''' <summary>
        ''' Ask the thread source to enumerate over the metafile file,
        ''' and draw each page according to size and scale.
        ''' </summary>
        ''' <param name="graph"></param>
        Private Sub CreateDetail(ByVal graph As DevExpress.XtraPrinting.IBrickGraphics)
            Using log.VerboseCall
                ' Both texts are chosen before the metafile is made. An unknown configuration type
                ' therefore throws out of CreateDetail here, before the error-progress handling
                ' below.
                Dim progressMessage = GetProgressMessage()
                Dim captionMessage = GetReportCaption()
                ' The running top of the next page image, in document units, increased by each
                ' page's height.
                Dim yPosition = 0

                ' Since this class inherits IPrintable, we have to abide by the interface rules.
                ' We need to create a 2d rectangle that contains the entire DiagramView.
                ' We specify the rectangle bounds.

                ' Create one large Metafile at a 1:1 scale---as if there were no page breaks or margins.
                ' The diagram's Paint method is better suited to computing page breaks than anything in there.
                ' When printing, the loop below takes this one large Metafile and clips the diagram
                ' for each page.
                Using diagramMetaFile = DiagramView.GenerateMetaFile()
                    Try
                        ' The callback plays back every record it is given and returns True so the
                        ' enumeration goes on to the next record.
                        Dim pageEnumeratorLibrary As Graphics.EnumerateMetafileProc = Function(ByVal recordType As EmfPlusRecordType,
                                                                                               ByVal flags As Integer,
                                                                                               ByVal dataSize As Integer,
                                                                                               ByVal data As System.IntPtr,
                                                                                               ByVal callbackData As PlayRecordCallback) As Boolean
                                                                                          callbackData(recordType, flags, dataSize, data)

                                                                                          Return True
                                                                                      End Function

                        ' The scale factors stay at 1 unless the DPI read below differs from 96.
                        Dim dpiScaleX As Single = 1
                        Dim dpiScaleY As Single = 1
                        ' For reference, printer metafiles are 600dpi.
                        ' We just need the device dpi, to make screen output consistent, with
                        ' what is seen while browsing on screen
                        Using testimage As New Bitmap(1, 1)
                            ' A 1x1 bitmap is used only to get a Graphics object whose DpiX and
                            ' DpiY can be read.
                            Using g As Graphics = Graphics.FromImage(testimage)
                                dpiScaleX = g.DpiX / DEFAULT_DPI
                                dpiScaleY = g.DpiY / DEFAULT_DPI
                            End Using
                        End Using

                        Dim rectf As RectangleF
                        Dim smallMetafile As Metafile

                        ' The diagram knows the boundaries of the pages closely (~1/10') better
                        ' than a third-party class trying to compute page breaks based on image size.
                        Dim pages = DiagramView.BeginPrint(IsPrintSelectedRegionMode)
                        For Each pageProperties In pages
                            ' Cancel now, if not printing selected region.
                            ' When in print selected region mode, intermediate output must be preserved for the formatting region bounds.
                            Dim token = CancelToken
                            ' The token is checked before each page. A cancel keeps the pages
                            ' already drawn and skips the rest.
                            If Not IsPrintSelectedRegionMode AndAlso token.IsCancellationRequested Then Exit For

                            ' Fills the "Page {0} of {1}" text with this page's number and the
                            ' total page count.
                            RaiseEvent Progress(Me, New MainLibrary.IPrintable.Progress _
                                                        With {.State = MainLibrary.IPrintable.Status.Pending,
                                                              .Message = String.Format(progressMessage, pageProperties.PageNumber, pages.Count())})

                            ' For some reason, metafiles' DpiX scale is too small,
                            ' and DpiY scale is double counted.
                            Dim diagramWidth = pageProperties.Bounds.Width * dpiScaleX * pageProperties.ScaleFactorX
                            Dim diagramHeight = pageProperties.Bounds.Height * dpiScaleY * pageProperties.ScaleFactorY

                            ' Use a metafile with a scale similar to the screen.
                            smallMetafile = MakeMetafile(diagramWidth, diagramHeight, "")
                            Dim pageImage As Image = smallMetafile

                            Using metafileGraphics = Graphics.FromImage(smallMetafile)
                                rectf = New RectangleF(0, 0, diagramWidth, diagramHeight)
                                Try
                                    ' Plays back only the page's Bounds rectangle of the large
                                    ' metafile, scaled into the 0,0 to width,height rectangle.
                                    ' Each page therefore holds just its own slice of the diagram.
                                    metafileGraphics.EnumerateMetafile(diagramMetaFile, rectf, New RectangleF(pageProperties.Bounds.Left,
                                                                                                              pageProperties.Bounds.Top,
                                                                                                              pageProperties.Bounds.Width,
                                                                                                              pageProperties.Bounds.Height),
                                                                       GraphicsUnit.Pixel, pageEnumeratorLibrary)
                                Catch ex As NotImplementedException
                                    ' Mono plays no metafiles: the page is the engine's picture of its part of the diagram.
                                    pageImage = DiagramView.GenerateImage(pageProperties.Bounds)
                                End Try

                                ' Flushes pending drawing into the page metafile before its
                                ' Graphics object is disposed.
                                metafileGraphics.Flush()
                            End Using
                            ' If the fallback image replaced it, the unused page metafile is
                            ' disposed here; otherwise it becomes the page image.
                            If pageImage IsNot smallMetafile Then smallMetafile.Dispose()

                            ' Save the Metafile (image) on this page, so it is not lost.
                            _imageList.Add(pageImage)

                            ' The brick is exactly the scaled page size, with a transparent
                            ' background and no border, so only the diagram shows.
                            Dim imageBrick As New ImageBrick() With {
                                .Image = pageImage,
                                .Rect = RectangleF.FromLTRB(0, 0, diagramWidth, diagramHeight),
                                .BackColor = Color.Transparent,
                                .Sides = DevExpress.XtraPrinting.BorderSide.None}

                            ' Each page image is placed below the previous one, at the running
                            ' yPosition.
                            graph.DrawBrick(imageBrick, New System.Drawing.RectangleF(New System.Drawing.PointF(0, yPosition), imageBrick.Size))

                            ' Offset the next items
                            yPosition += CInt(diagramHeight)

                            ' A break at the bottom of every page image starts the next image on a
                            ' new page. For example, two pages 800 high give breaks at 800 and
                            ' 1600.
                            _ps.InsertPageBreak(yPosition)
                        Next pageProperties
                    Catch ex As Exception
                        log.Error(ex)
                        Dim progressCaption = String.Format(ml_string(1340, "An error occurred generating the {0} report.  Check the diagram page settings and select a larger paper size to generate a smaller report."), captionMessage)
                        RaiseEvent Progress(Me, New MainLibrary.IPrintable.Progress _
                                                    With {.State = MainLibrary.IPrintable.Status.Error,
                                                          .Message = progressCaption})
                        Return
                    Finally
                        ' Pairs with BeginPrint on every path out of the loop.
                        DiagramView.EndPrint()
                    End Try

                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Returns the "Printing Page {0} of {1}" format string for the File, Flash or RAM diagram.
        ''' Any other configuration type throws NotImplementedException.
        ''' </summary>
        Private Function GetProgressMessage() As String
            Dim result = String.Empty

            Select Case ConfigurationType
                Case ConfigType.File
                    result = ml_string(1332, "File Diagram - Printing Page {0} of {1}")
                Case ConfigType.Flash
                    result = ml_string(1334, "Flash Diagram - Printing Page {0} of {1}")
                Case ConfigType.Ram
                    result = ml_string(1336, "RAM Diagram - Printing Page {0} of {1}")
                Case Else
                    Throw New NotImplementedException(String.Format(ml_string(1338, "Unrecognized configuration type ({0})"), ConfigurationType))
            End Select

            Return result
        End Function

        ''' <summary>
        ''' Returns the caption used in the paging error message, chosen the same way as the
        ''' progress text.
        ''' </summary>
        Private Function GetReportCaption() As String
            Dim result = String.Empty

            Select Case ConfigurationType
                Case ConfigType.File
                    result = ml_string(1333, "File Diagram")
                Case ConfigType.Flash
                    result = ml_string(1335, "Flash Diagram")
                Case ConfigType.Ram
                    result = ml_string(1337, "RAM Diagram")
                Case Else
                    Throw New NotImplementedException(String.Format(ml_string(1338, "Unrecognized configuration type ({0})"), ConfigurationType))
            End Select

            Return result
        End Function

        ''' <summary>
        ''' Set by Generate when the component is created, together with the three properties below.
        ''' </summary>
        Public Property CancelToken As CancellationToken
        ''' <summary>
        ''' Type of configuration.  
        ''' </summary>
        Public Property ConfigurationType As ConfigType
        Public Property DiagramView As App.IDiagramViewWrapper
        Public Property IsPrintSelectedRegionMode As Boolean
    End Class

    ''' <summary>
    ''' Combines the name of the active configuration and its type label, for example
    ''' "&lt;name&gt;", a new line, then "(RAM Configuration)". A configuration type not listed
    ''' leaves both parts empty, so the title is a new line followed by "()".
    ''' </summary>
    Public Function GetReportTitle() As String Implements MainLibrary.IPrintable.GetReportTitle
        Dim filename = String.Empty
        Dim configName = String.Empty

        Select Case _controller.ConfigType
            Case ConfigType.File
                filename = _app.FileConfigName
                configName = ml_string(524, "File Configuration")
            Case ConfigType.Ram
                filename = _app.RAMConfigName
                configName = ml_string(525, "RAM Configuration")
            Case ConfigType.Flash
                filename = _app.FlashConfigName
                configName = ml_string(526, "Flash Configuration")
        End Select

        Return String.Format("{0}{1}({2})", filename, Environment.NewLine, configName)
    End Function

    ''' <summary>
    ''' Required method for IPrintable interface.
    ''' The diagram view will handle its own scaling.
    ''' </summary>
    Public Sub ApplyCustomScaling(ByVal link As PrintableComponentLink) Implements MainLibrary.IPrintable.ApplyCustomScaling
        ' Copies the page setup choices to the printing system and then sets the document scale
        ' factor from the chosen scale mode.
        Using log.VerboseCall()
            Dim ps = link.PrintingSystem

            ' Copy the user's settings from the Page setup dialog
            ' to the document's settings.
            With ps.PageSettings
                ' The printer name is copied first, then the margins, minimum margins, paper kind,
                ' page size, orientation and paper name are assigned in one call.
                .PrinterName = PageSetupDialog.PrinterName
                .Assign(PageSetupDialog.Margins, _
                        PageSetupDialog.MinMargins, _
                        PageSetupDialog.PaperKind, _
                        PageSetupDialog.PageSize, _
                        PageSetupDialog.Landscape, _
                        PageSetupDialog.PaperName)

                ' These log lines record the page settings and the diagram's own paper size, so
                ' that scale results can be traced.
                log.VerboseFormat("{0}.  PaperKind: {1}.  Landscape: {2}.  Margins: {3}", _
                                      .PrinterName, .PaperKind, .Landscape, .Margins)
                log.VerboseFormat("Usable:  rect: {0}.  size: {1}.  pixels: {2}", _
                                  .UsablePageRect, .UsablePageSize, .UsablePageSizeInPixels)
                log.VerboseFormat("Diagram PaperSize: {0}.  Orientation: {1}", _
                                  _controller.DiagramView.PaperSize, _controller.DiagramView.PaperOrientation)

            End With

            ' XtraReport scale factor is a hint that the PrintingSystem disregards after viewing the report.
            ' Instead, DevExpress's custom report scaling solutions must adjust the size in Generate_PrintableReport.
            ' Here, don't adjust page size for print selected region mode: all information must be visible at any max scale.
            Dim scalefactor As Single = 1
            ' Custom scaling uses the user's percentage, for example 75 gives 0.75.
            ' Fit-to-selection computes a fit ratio, and every other mode prints at 1.
            Select Case PageSetupDialog.PageScaleMode
                Case PageSetupDialog.ScaleMode.Custom
                    scalefactor = PageSetupDialog.ScalePercent / 100
                    Exit Select
                Case PageSetupDialog.ScaleMode.FitToSelection
                    With ps.PageSettings
                        ' The smaller ratio makes the diagram page fit in both directions, and
                        ' both sizes must be in the same unit. For example, usable 750×1000
                        ' against paper 1100×850 gives 0.6818 and 1.176, so 0.6818 is chosen. The
                        ' diagram's paper size is in portrait form, so a landscape page swaps it.
                        Dim paper = _controller.DiagramView.PaperSize
                        Dim landscape As Boolean = _controller.DiagramView.PaperOrientation = PageOrientation.Landscape
                        scalefactor = Math.Min(.UsablePageSize.Width / If(landscape, paper.Height, paper.Width),
                                               .UsablePageSize.Height / If(landscape, paper.Width, paper.Height))
                    End With

                    ' Report scaling is additive over many pages, and single-digit percentages look horrible.
                    ' round down to 2-digits.
                    scalefactor = Math.Floor(scalefactor * 100) / 100

                    Exit Select
                Case Else
                    ' Fit metafile to entire diagram page
                    scalefactor = 1
                    Exit Select
            End Select

            ' The factor is logged, and the next line sets it on the document as a whole.
            log.VerboseFormat("Scale Factor: {0}", scalefactor)

            ' XtraReport scale factor is a hint that PrintingSystem disregards after viewing the report.
            ' Instead, DevExpress's custom report scaling solutions must adjust the size in Generate_PrintableReport.
            link.PrintingSystem.Document.ScaleFactor = scalefactor
        End Using
    End Sub

    ''' <summary>
    ''' Always True, which pairs with the ApplyCustomScaling method above.
    ''' </summary>
    Public Function HasCustomScaling() As Boolean Implements MainLibrary.IPrintable.HasCustomScaling
        Return True
    End Function

#End Region
End Class
