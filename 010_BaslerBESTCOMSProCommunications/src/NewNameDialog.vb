''' <summary>
''' Prompts for one name: the caller sets the prompt and title with initialize, shows the dialog,
''' checks DialogResult, then reads NewName.
''' </summary>
Friend Class NewNameDialog

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Reads the text box live, so typed text comes back even after Cancel, and nothing checks it
    ''' for blank input.
    ''' </summary>
    Public ReadOnly Property NewName() As String
        Get
            Return uiName.Text
        End Get
    End Property

    Public Sub initialize(ByVal labelText As String, ByVal formText As String)
        uiLabel.Text = labelText
        Me.Text = formText
    End Sub

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
