' Modal dialog that shows the properties of a selected block, input or output. ShowDialog sets the
' title from the item type, initializes the embedded properties control with the property string
' in properties view, then shows the form modally. The control's Close event ends the dialog with
' OK, and the cancel button ends it with Cancel.
Imports Basler.BESTCOMSPro.ccTool


Public Class BlockPropertiesDialog

    Public Overloads Function ShowDialog( _
        ByVal owner As IWin32Window, _
        ByVal app As MainLibrary.IApplication, _
        ByVal propertyString As String, _
        ByVal itemType As ccTool.App.SelectedItemTypes) As DialogResult

        ' Any other item type leaves the title unchanged.
        Select Case itemType
            Case ccTool.App.SelectedItemTypes.Block
                Me.Text = MLString.ml_string(216, "Block Properties")
            Case ccTool.App.SelectedItemTypes.Input
                Me.Text = MLString.ml_string(987, "Input Properties")
            Case ccTool.App.SelectedItemTypes.Output
                Me.Text = MLString.ml_string(988, "Output Properties")
        End Select
        Me.uiCancel.SendToBack()
        uiPropertiesControl.Initialize(app, propertyString, PropertiesControl.ViewStyles.PropertiesView)

        Return MyBase.ShowDialog(owner)

    End Function

    ''' <summary>
    ''' On a modal form, setting DialogResult closes it, so no explicit Close call is needed.
    ''' </summary>
    Private Sub uiPropertiesControl_Close() Handles uiPropertiesControl.Close
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub uiCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class
