' A modal progress dialog that loads the table of tables from a device. A TableOfTablesLoader runs
' on an AsyncManager worker while the dialog is shown. Each progress report appends the step's
' name to the text box and advances a row of step indicators. The final loader state becomes the
' dialog result, and closing the form disposes the manager.
Imports System.Threading
Imports System.Windows.Forms

Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities


Public Class LoadTableOfTablesDialog

#Region "Members"

    ''' <summary>
    ''' Declared WithEvents, so assigning a manager in ShowDialog attaches the Handles subs below,
    ''' and setting it to Nothing in FormClosed detaches them.
    ''' </summary>
    Private WithEvents _baseManager As AsyncManager(Of LoaderProgress, LoaderProgress)
    Private _app As IApplication
    ''' <summary>
    ''' Keeps its default value unless WorkerDone receives a non-null result; callers read it
    ''' through State after ShowDialog returns.
    ''' </summary>
    Private _state As LoaderState

#End Region

#Region "Properties"

    Public ReadOnly Property State As LoaderState
        Get
            Return _state
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Loads the table of tables from the connected device while showing the progress of each step.
    ''' </summary>
    ''' <param name="app">The application whose connection is used for loading.</param>
    ''' <param name="ccToolDomain">The ccTool domain object associated with this application.</param>
    ''' <param name="owner">The window which this dialog is associated with.</param>
    ''' <returns>OK if the device was successfully loaded, Cancel if the loading was canceled or Abort if the loading fails.</returns>
    Public Overloads Function ShowDialog(ByVal app As IApplication, ByVal ccToolDomain As ccTool.App.IDomain, ByVal owner As IWin32Window) As DialogResult
        _app = app
        ' A new manager and loader are created on every call, so each showing starts a fresh load.
        _baseManager = New AsyncManager(Of LoaderProgress, LoaderProgress)("TableOfTablesLoader", New TableOfTablesLoader(ccToolDomain))
        _baseManager.StartWorker(True)
        ' The worker is started before the modal loop begins, and this call blocks until one of
        ' the handlers calls Close.
        Return MyBase.ShowDialog(owner)

    End Function

#End Region

#Region "Form Events"

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        ' The worker is stopped only while it is still busy; a finished worker is left alone.
        If _baseManager IsNot Nothing AndAlso _baseManager.IsWorkerBusy = True Then
            _baseManager.StopWorker()
        End If
        If _app IsNot Nothing AndAlso _app.Connection IsNot Nothing Then
            ' Device communications are switched off, with a 50 ms pause before the dialog result
            ' is set and the form closes.
            _app.Connection.ToggleCommunications(False)
            Thread.Sleep(50)
        End If

        DialogResult = DialogResult.Cancel

        Close()

    End Sub

    Private Sub _baseManager_WorkerDone(ByVal sender As Object, ByVal e As Events.WorkerDoneEventArgs(Of LoaderProgress)) Handles _baseManager.WorkerDone


        ' With a null result, neither DialogResult nor _state is changed here before Close runs.
        If e.Result IsNot Nothing Then
            _state = e.Result.State

            ' NotLoaded and Canceled both map to Cancel, FailedLoaded to Abort and Loaded to OK;
            ' any other state leaves DialogResult unchanged.
            Select Case e.Result.State
                Case LoaderState.Canceled
                    DialogResult = Windows.Forms.DialogResult.Cancel
                Case LoaderState.FailedLoaded
                    DialogResult = Windows.Forms.DialogResult.Abort
                Case LoaderState.Loaded
                    DialogResult = Windows.Forms.DialogResult.OK
                Case LoaderState.NotLoaded
                    DialogResult = Windows.Forms.DialogResult.Cancel

            End Select

        End If


        Close()

    End Sub



    Private Sub _baseManager_WorkerProgress(ByVal sender As Object, ByVal e As Events.WorkerProgressEventArgs(Of LoaderProgress)) Handles _baseManager.WorkerProgress

        ' Every report adds one line holding the action's name, so the text box logs each step in
        ' order.
        txtBox.Text &= e.ProgressData.Action.ToString

        txtBox.Text &= Environment.NewLine


        ' A Canceled report hides the form, but it is not closed until WorkerDone runs.
        If e.ProgressData.State = LoaderState.Canceled Then
            Me.Hide()
        End If

        ' Most cases set the previous step's indicator to image 1, gray that step's label and set
        ' the next indicator to image 0. For example, LoadingRamSetting sets uiRAM to 1 and
        ' uiFlash to 0.
        Select Case e.ProgressData.Action
            Case LoaderAction.Connecting
                uiConnecting.ImageIndex = 0

            Case LoaderAction.LoadAddressTable
                lblStaticConnecting.ForeColor = Drawing.Color.DarkGray
                uiConnecting.ImageIndex = 1
                uiTables.ImageIndex = 0

            Case LoaderAction.LoadingBlocksTable
                lblStaticAddresstable.ForeColor = Drawing.Color.DarkGray
                uiTables.ImageIndex = 1
                uiBlocks.ImageIndex = 0

            Case LoaderAction.LoadingBlockdefinitions
                lblStaticBlockdefinitions.ForeColor = Drawing.Color.DarkGray
                uiBlocks.ImageIndex = 1
                uiRAM.ImageIndex = 0

            Case LoaderAction.LoadingRamSetting
                lblStaticRamconfiguratin.ForeColor = Drawing.Color.DarkGray
                uiRAM.ImageIndex = 1
                uiFlash.ImageIndex = 0

            Case LoaderAction.LoadFlash
                lblStaticFlashconfiguration.ForeColor = Drawing.Color.DarkGray
                uiFlash.ImageIndex = 1
                uiBlockDiagram.ImageIndex = 0

            Case LoaderAction.LoadDiagramInfo
                lblStaticDiagraminfo.ForeColor = Drawing.Color.DarkGray
                uiBlockDiagram.ImageIndex = 1

            Case LoaderAction.LoadingBlockAlarms
                lblStaticBlockdefinitions.ForeColor = Drawing.Color.DarkGray
                uiBlockDiagram.ImageIndex = 1
                uiAlarms.ImageIndex = 0

            Case LoaderAction.Validating
                lblStaticAlarms.ForeColor = Drawing.Color.DarkGray
                uiAlarms.ImageIndex = 1
                uiValidating.ImageIndex = 0


        End Select

    End Sub

#End Region


    ''' <summary>
    ''' Disposing the manager and clearing the field lets a later ShowDialog call attach a new
    ''' manager.
    ''' </summary>
    Private Sub LoadTableOfTablesDialog_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If _baseManager IsNot Nothing Then
            _baseManager.Dispose()
            _baseManager = Nothing
        End If

    End Sub
End Class
