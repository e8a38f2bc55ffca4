''' <summary>
''' Displays controls built by a SelEditController, loading them in two timer-driven steps.
''' Initialize links the form and controller, and must run before the form is shown. Each timer tick
''' is one-shot: the first builds and sizes the content and sets _mode to 1, and the second swaps
''' the loading panel for the table panel.
''' </summary>
Friend Class SelEdit

    'The Form is a generic form to add controls to the panel that is docked FILL.
    'This form is started with a SelEditController
    Private _mode As Integer = 0
    Private _ctl As SelEditController

    Public Sub New()
        MyBase.New
        InitializeComponent()

    End Sub

    Public Sub Initialize(ByVal ctl As SelEditController)
        _ctl = ctl
        _ctl.Initialize(Me)
    End Sub

    Private Sub LoadController()
        Me.SuspendLayout()
        uiTablePanel.SuspendLayout()
        uiTable.SuspendLayout()

        _ctl.LoadControls()

        uiTable.ResumeLayout()
        uiTablePanel.ResumeLayout()
        Me.ResumeLayout()

        'auto-size
        Me.Width = (uiTable.Width + 75 + 50)
        ' A table 300 high gives a form height of 350, while a table 400 or more high is capped at
        ' 425.
        If uiTable.Height < 400 Then
            Me.Height = (uiTable.Height + 50)

        Else
            Me.Height = (425)

        End If
        _mode = 1
        uiTmrShown.Enabled = True


    End Sub

    Private Sub LoadTablePanel()

        uiTmrShown.Enabled = False
        uiTablePanel.Visible = True
        uiPanelLoading.Visible = False

        uiTablePanel.Top = uiPanelLoading.Top
    End Sub

    Private Sub SelEdit_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        uiTmrShown.Enabled = True

    End Sub


    Private Sub uiTmrShown_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiTmrShown.Tick
        uiTmrShown.Enabled = False

        If _mode = 0 Then
            LoadController()
        Else
            LoadTablePanel()

        End If
    End Sub
End Class
