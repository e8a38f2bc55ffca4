' User control that plots the parameter chosen in uiParam on a ZedGraph chart hosted in uiGphUC,
' with a title, an expandable parameter panel, a close button and Y autosizing. Setting RunState
' drives the UI: Halted unlocks parameter selection and shows the selected text as title, Running
' locks it, and ViewingFile locks it and copies the graph pane's title. A parameter change
' retitles and resets the graph, then raises ParamChanged. The close button raises EvtCloseWin
' with the control's Name.
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class RTMGraphUC
    Inherits UserControl

    Public Event EvtCloseWin(ByVal name As String)
    Public Event ParamChanged(ByVal sender As RTMGraphUC)

#Region "Declarations"
    ''' <summary>
    ''' Starts at -1 as "unset"; ResetGraph applies an X range only when this is above zero.
    ''' </summary>
    Private _DefaultXWindowSize As Single = -1
    Private _runState As RunStates = RunStates.Halted
    ''' <summary>
    ''' Passed unchanged to ZGphUtils.Line.GetYMinMax by uiAutoSizeY_Click; nothing else in this
    ''' control reads it.
    ''' </summary>
    Private _AutoSizeXRange As Integer
    Private _ID As Integer
#End Region 'Declarations
#Region "Properties"
    Public Property AutoSizeXRange() As Integer
        Get
            Return _AutoSizeXRange
        End Get
        Set(ByVal value As Integer)
            _AutoSizeXRange = value
        End Set
    End Property

    Public Property DefaultXWindowSize() As Single
        Get
            Return _DefaultXWindowSize
        End Get
        Set(ByVal value As Single)
            ' Stored locally for ResetGraph and also pushed into uiGphUC's DefaultWindowSize.
            _DefaultXWindowSize = value
            uiGphUC.DefaultWindowSize = value
        End Set
    End Property

    ''' <summary>
    ''' Tied to uiExpand.Enabled; disabling first collapses the parameter panel so it cannot stay
    ''' open while expanding is locked.
    ''' </summary>
    Private Property ParameterSelectionEnabled() As Boolean
        Get
            Return uiExpand.Enabled
        End Get
        Set(ByVal value As Boolean)
            If Not value Then
                ShowParms(False)
            End If
            uiExpand.Enabled = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property

    Public Property RunState() As RunStates
        Get
            Return _runState
        End Get
        Set(ByVal value As RunStates)
            ' NotAvailable matches no case below, so it is stored but leaves the controls as they
            ' were.
            _runState = value
            Select Case value
                Case RunStates.Halted
                    ParameterSelectionEnabled = True
                    uiTitle.Text = GetParamSelectedText(True)
                Case RunStates.Running
                    ParameterSelectionEnabled = False
                Case RunStates.ViewingFile
                    ParameterSelectionEnabled = False
                    ' A viewed file shows the graph pane's own title rather than the selected
                    ' parameter text.
                    uiTitle.Text = (uiGphUC.GetZedGraphControl.GraphPane.Title.Text)

            End Select
        End Set
    End Property
#End Region 'Properties

#Region "Public"
    Friend Enum RunStates
        Running
        Halted
        ViewingFile
        NotAvailable
    End Enum 'RunStates
#End Region

#Region "Methods"

    Public Sub Destroy()
        uiGphUC.Destroy()
    End Sub

    Public Sub EnableGraphFunctions(ByVal enable As Boolean)
        uiGphUC.EnableZoomAndCursors(enable)
    End Sub

    Public Function GetParamSelectedText(ByVal showportflag As Boolean) As String
        Return uiParam.GetText(showportflag)
    End Function

    Public Function GetSelectBlockNode() As EZSelectBlockNodeBase
        Return uiParam
    End Function

    Public Function GetZedGraph() As ZedGraph.ZedGraphControl
        Return uiGphUC.uiGph
    End Function

    ''' <summary>
    ''' Clears the chart, then, when DefaultXWindowSize is positive, sets X to run from 0 to that
    ''' size; for example 10 gives an X axis of 0 to 10, while the default -1 leaves X as Clear left
    ''' it. Refresh comes last so both changes are drawn.
    ''' </summary>
    Public Sub ResetGraph()
        ZGphUtils.Clear(GetZedGraph(), True, False)
        If DefaultXWindowSize > 0 Then
            ZGphUtils.SetXMinMax(GetZedGraph(), 0, DefaultXWindowSize)
        End If

        ZGphUtils.Refresh(GetZedGraph)
    End Sub

    Public Sub ShowCloseButton(ByVal Show As Boolean)
        uiClose.Visible = Show
    End Sub

    Public Sub UpdateTitle(ByVal showportflag As Boolean)
        uiTitle.Text = GetParamSelectedText(showportflag)
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click
        RaiseEvent EvtCloseWin(Me.Name)
    End Sub

    Private Sub uiCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCollapse.Click
        ShowParms(False)

    End Sub

    Private Sub uiExpand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiExpand.Click
        ShowParms(True)
    End Sub

#End Region 'Methods

#Region "Handles"
    ''' <summary>
    ''' The pane title is set before ResetGraph, and ParamChanged is raised last, so listeners see
    ''' the graph already reset and retitled.
    ''' </summary>
    Private Sub uiParam_SelectedIndexChanged() Handles uiParam.EvtParamChanged
        uiGphUC.GetZedGraphControl.GraphPane.Title.Text = GetParamSelectedText(True)
        uiTitle.Text = GetParamSelectedText(True)
        ResetGraph()
        RaiseEvent ParamChanged(Me)

    End Sub

#End Region 'Handles

#Region "Form Methods"

    ''' <summary>
    ''' Cursors and the zoom panel start hidden; uiShowCursors can turn cursors back on later.
    ''' </summary>
    Private Sub RTMGraphUC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        uiGphUC.ShowCursors = False
        uiGphUC.ShowZoomPanel(False)
    End Sub

    Private Sub uiAutoSizeY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAutoSizeY.Click
        ' All three start at 0; if GraphHasData is false or GetYMinMax does not leave ymin below
        ' ymax, the Y axis is left alone. For example ymin 2 and ymax 8 set Y to 2..8, while a
        ' flat curve giving 5 and 5 changes nothing.
        Dim ymin As Single, ymax As Single, ydef As Single
        ymin = 0
        ymax = 0
        ydef = 0
        If (GraphHasData()) Then
            ' Only the curve found under the default curve name is measured.
            ZGphUtils.Line.GetYMinMax(ZGphUtils.FindCurve(uiGphUC.uiGph, ZGphUtils.Line.GetDefaultCurveName), AutoSizeXRange, ymin, ymax, ydef)
            If ymin < ymax Then
                ZGphUtils.SetYMinMax(uiGphUC.uiGph, ymin, ymax)
            End If
        End If

    End Sub

    Private Function GraphHasData() As Boolean
        Return ZGphUtils.GetCurveList(GetZedGraph, True).Count > 0


    End Function

    Private Sub uiShowCursors_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiShowCursors.CheckedChanged
        uiGphUC.ShowCursors = uiShowCursors.Checked
    End Sub

#End Region 'Form Methods

#Region "UC Handles"

    ''' <summary>
    ''' handled is set True whether or not a file was saved, so a cancelled dialog still reports the
    ''' request as handled.
    ''' </summary>
    Private Sub uiGphUC_ExportData(ByVal sender As Object, ByRef handled As Boolean) Handles uiGphUC.ExportData
        Using dlg As New SaveFileDialog
            With dlg
                ' The text-file entry, ending in a bar, comes from ml_string, and the all-files
                ' entry is appended after it to make a two-entry filter.
                .Filter = ml_string(291, "Text files (*.txt)|*.txt|") + "All files|*.*"
                If .ShowDialog = DialogResult.OK Then
                    ZGphUtils.ExportPoints(uiGphUC.uiGph, .FileName, "", "", "curve")
                End If
            End With
        End Using
        handled = True
    End Sub

    ''' <summary>
    ''' Mirrors uiGphUC's cursor state into the checkbox, the reverse direction of
    ''' uiShowCursors_CheckedChanged.
    ''' </summary>
    Private Sub ShowCursorStateChanged() Handles uiGphUC.ShowCursorStateChanged
        uiShowCursors.Checked = uiGphUC.ShowCursors
    End Sub
#End Region 'UC Handles

#Region "Routines"
    ''' <summary>
    ''' Swaps uiExpand and uiCollapse so just one of them shows, and shows uiEditParam only while
    ''' expanded.
    ''' </summary>
    Private Sub ShowParms(ByVal show As Boolean)
        If show Then
            uiExpand.Visible = False
            uiCollapse.Visible = True
            uiEditParam.Visible = True
        Else
            uiCollapse.Visible = False
            uiExpand.Visible = True
            uiEditParam.Visible = False
        End If

    End Sub

#End Region 'Routines


End Class
