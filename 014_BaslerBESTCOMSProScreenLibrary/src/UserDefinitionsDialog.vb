' Shows a modal dialog for editing the device's user definitions (name and description) inside a
' transaction on the definition list. ShowDialog builds the form, and Initialize opens the
' transaction and fills the list box. Edits to the name and description are written straight to
' the selected definition. OK commits the transaction, while Cancel or closing with a Cancel
' result aborts it, and each path disposes the list. The _isDisposed flag keeps the
' abort-and-dispose step from running a second time.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary

Public Class UserDefinitionsDialog

    ' This is the default user definition name.
    Const DEFAULT_USER_DEF As String = "D"

    Private _app As IApplication
    Private _plugin As IDeviceApp

    ''' <summary>
    ''' Shared so ShowDialog can create and hold the open instance; each call replaces it.
    ''' </summary>
    Private Shared _frm As UserDefinitionsDialog

    Private _userDefinitionList As UserDefinitionsList
    Private _selectedDefinition As UserDefinition
    ''' <summary>
    ''' Index of the item being edited; uiName_Validating skips it so a definition may keep its own
    ''' name.
    ''' </summary>
    Private _selectedIndex As Integer

    ''' <summary>
    ''' Set by CancelUserDefinitions after it disposes the list, so later calls return early.
    ''' </summary>
    Private _isDisposed As Boolean = False


    ''' <summary>
    ''' Private, so the dialog is only created through the shared ShowDialog.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub


    Public Overloads Shared Function ShowDialog(app As IApplication) As DialogResult

        _frm = New UserDefinitionsDialog
        _frm.Initialize(app)
        Dim result As DialogResult = _frm.ShowDialog(app.MainView)
        _frm.Dispose()
        Return result

    End Function


    Private Sub Initialize(app As IApplication)

        _app = app

        ' Throws before any transaction is opened, so nothing has to be aborted for a wrong
        ' application type.
        If Not TypeOf _app Is IDeviceApp Then
            Throw (New Exception(ml_string(991, "Operation not valid for this device.")))
        End If

        _plugin = TryCast(_app, IDeviceApp)

        ' Get the definitions and open a transaction.
        _userDefinitionList = _plugin.UserDefinitions
        ' Every change from here on is held until uiOK_Click commits it or CancelUserDefinitions
        ' aborts it.
        _userDefinitionList.BeginTransaction()

        For Each _ud As UserDefinition In _userDefinitionList
            uiListDefinitions.Items.Add(_ud.Name)
        Next

        ' Highlight the first item
        If uiListDefinitions.Items.Count > 0 Then
            ' Setting the index raises SelectedIndexChanged, which fills the name and description
            ' fields.
            uiListDefinitions.SelectedIndex = 0
        End If

    End Sub


    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click

        ' Set before Close so the FormClosing handler sees OK and does not abort the transaction.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        If _userDefinitionList.InTransaction Then
            _userDefinitionList.CommitTransaction()
        End If

        _userDefinitionList.Dispose()

        Me.Close()

    End Sub


    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click

        CancelUserDefinitions()

        Me.Close()

    End Sub


    ''' <summary>
    ''' Covers closes that bypass uiCancel, such as the window's close box, which leave a Cancel
    ''' result.
    ''' </summary>
    Private Sub UserDefinitionsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
            CancelUserDefinitions()
        End If

    End Sub


    Private Sub CancelUserDefinitions()

        ' Sometimes this method gets called multiple times.
        ' Make sure we can only fire once.
        If _isDisposed Then Return

        If _userDefinitionList.InTransaction Then
            _userDefinitionList.AbortTransaction()
        End If

        _userDefinitionList.Dispose()
        _isDisposed = True

    End Sub

    ''' <summary>
    ''' Finds the definition by its displayed name. A negative index, as after removing the last
    ''' item, clears and disables the edit fields.
    ''' </summary>
    Private Sub uiListDefinitions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiListDefinitions.SelectedIndexChanged

        _selectedIndex = uiListDefinitions.SelectedIndex

        If uiListDefinitions.SelectedIndex >= 0 Then

            Dim _name As String = uiListDefinitions.Items(uiListDefinitions.SelectedIndex).ToString()
            ' Find the user definition based on the name.
            For Each _ud As UserDefinition In _userDefinitionList
                If _ud.Name = _name Then
                    _selectedDefinition = _ud
                    uiName.Text = _ud.Name
                    uiDescription.Text = _ud.Description
                    uiName.Enabled = True
                    uiDescription.Enabled = True
                    uiRemove.Enabled = True
                End If
            Next

        Else

            _selectedDefinition = Nothing
            uiName.Enabled = False
            uiDescription.Enabled = False
            uiRemove.Enabled = False
            uiName.Text = String.Empty
            uiDescription.Text = String.Empty

        End If

    End Sub

    Private Sub uiAdd_Click(sender As Object, e As EventArgs) Handles uiAdd.Click

        ' The count comes from the definition list, but uniqueness is checked against the list box
        ' items.
        Dim defCount As Integer
        defCount = _userDefinitionList.Count

        ' With three entries the new name is "D3", or the next number not already in use.
        Dim _name As String = String.Format("{0}{1}", DEFAULT_USER_DEF, defCount)
        While uiListDefinitions.Items.Contains(_name)
            defCount += 1
            _name = String.Format("{0}{1}", DEFAULT_USER_DEF, defCount)
        End While
        uiListDefinitions.Items.Add(_name)
        _userDefinitionList.AddEntry(_name, String.Empty)

    End Sub


    ''' <summary>
    ''' The local _selectedIndex hides the field. With four items, removing index 2 reselects index
    ''' 2. Removing index 3 selects the new last index, 2. Removing the only item sets -1.
    ''' </summary>
    Private Sub uiRemove_Click(sender As Object, e As EventArgs) Handles uiRemove.Click

        Dim _selectedIndex As Integer = uiListDefinitions.SelectedIndex
        If _selectedIndex < 0 Then Return
        Dim _name As String = uiListDefinitions.Items(_selectedIndex).ToString()

        ' Remove the entry from the definition list and the UI.
        _selectedDefinition = Nothing
        _userDefinitionList.RemoveEntry(_name)
        uiListDefinitions.Items.Remove(_name)

        If _selectedIndex < uiListDefinitions.Items.Count Then
            uiListDefinitions.SelectedIndex = _selectedIndex
        Else
            uiListDefinitions.SelectedIndex = uiListDefinitions.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Each keystroke goes into the selected definition at once and is kept only if the transaction
    ''' is committed.
    ''' </summary>
    Private Sub uiDescription_TextChanged(sender As Object, e As EventArgs) Handles uiDescription.TextChanged

        If (_selectedDefinition IsNot Nothing) Then
            _selectedDefinition.Description = uiDescription.Text
        End If
    End Sub


    ''' <summary>
    ''' Runs only after uiName_Validating accepted the name, so it clears the error styling and
    ''' re-enables OK.
    ''' </summary>
    Private Sub uiName_Validated(sender As Object, e As EventArgs) Handles uiName.Validated

        If (_selectedDefinition IsNot Nothing) Then
            uiErrorProvider.SetError(uiName, String.Empty)
            uiName.ForeColor = Color.Black
            uiName.BackColor = Color.White
            _selectedDefinition.Name = uiName.Text
            uiOK.Enabled = True

            ' We can't do this normally because it's a read only property on a list item.
            uiListDefinitions.Items(uiListDefinitions.SelectedIndex) = uiName.Text

        End If

    End Sub


    ''' <summary>
    ''' With items D0 and D1 and D1 selected, typing D0 matches item 0 and is rejected. Typing D1
    ''' matches only the skipped index 1. Cancelling keeps focus in uiName and leaves OK disabled.
    ''' </summary>
    Private Sub uiName_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles uiName.Validating

        For i As Integer = 0 To uiListDefinitions.Items.Count - 1
            If (i <> _selectedIndex AndAlso uiListDefinitions.Items(i).ToString() = uiName.Text) Then
                uiErrorProvider.SetError(uiName, ml_string(1067, "The definition name must be unique. Please a unique definition name."))
                uiName.ForeColor = Color.Red
                uiName.BackColor = Color.Yellow
                e.Cancel = True
                uiOK.Enabled = False
                Return
            End If
        Next

    End Sub

End Class
