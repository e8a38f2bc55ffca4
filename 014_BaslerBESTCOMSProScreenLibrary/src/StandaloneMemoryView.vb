Imports Basler.BESTCOMSPro.MainLibrary
''' <summary>
''' This Window is used to created a top level window containing the Memory View user control.
''' </summary>
''' <remarks></remarks>
Public Class StandaloneMemoryView
    Private Shared _memForm As StandaloneMemoryView
    Private _app As IApplication

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Shows the StandaloneMemoryView.
    ''' </summary>
    ''' <param name="owner">The owner of the form.</param>
    ''' <param name="app">The application object providing access to the physical device.</param>
    ''' <remarks></remarks>
    Public Shared Sub Show(ByVal owner As Form, ByVal app As IApplication)
        ' Each call builds a new window and replaces the shared reference, so repeated calls open
        ' more windows instead of reusing one.
        _memForm = New StandaloneMemoryView()
        ' A non-null owner becomes the MDI parent, so it must be an MDI container form; a null
        ' owner gives a top-level window.
        If owner IsNot Nothing Then
            _memForm.MdiParent = owner
        End If
        _memForm.Initialize(app)
    End Sub

    ''' <summary>
    ''' Initializes the StandaloneMemoryView.
    ''' </summary>
    ''' <param name="app">The application providing access to the device.</param>
    ''' <remarks></remarks>
    Private Sub Initialize(ByVal app As IApplication)
        ' The title below reads from _app, so this must be stored first.
        _app = app

        Dim viewTitle As String = MLString.ml_string(212, "Memory View")
        Me.Text = String.Format("{0} - {1} - {2}", _app.ControllerTitle, _app.ConnectionParms.ToString, viewTitle)
        ' Passing True puts the control in its standalone mode, which shows its own close button
        ' handled below.
        uiMemoryControl.Initialize(app, True)

        ' Shown only after the title and control are set up, so the window never appears
        ' half-initialized.
        MyBase.Show()
    End Sub

#Region " Control Events "

    ''' <summary>
    ''' Handles the close button in the MemoryViewControl UI.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub uiMemoryControl_Close() Handles uiMemoryControl.Close
        ' This goes through FormClosing, so the busy check and disconnect apply here too.
        Close()
    End Sub

    ''' <summary>
    ''' Handles the close of the form.
    ''' </summary>
    ''' <param name="sender">The sender of the event.</param>
    ''' <param name="e">The FormClosingEventArgs associated with the event.</param>
    ''' <remarks></remarks>
    Private Sub MemoryView_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'check other applications that share the communications channel
        If _app.IsReadyToClose Then
            ' Closing this window disconnects the shared communications channel.
            _app.ProcessShellCommand(ShellCommands.Command.CmdDisconnect, Nothing)
        Else
            ' The window stays open until the application reports it is ready to close.
            e.Cancel = True 'cancel the close if we are still busy
        End If
    End Sub
#End Region

End Class
