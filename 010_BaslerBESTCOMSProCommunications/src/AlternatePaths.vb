' Lets the user choose which Modbus address entries from the connection host's list act as
' alternate paths, showing them in an available list box and a selected list box. ShowDialog must
' be called with connection parameters first, because the handlers read the shared _connParms
' field it stores. Add, Remove and Search move entries between the two boxes and set or clear the
' SelectedAsAlternatePath flag on the entry objects themselves. Add can also append a new entry to
' the host's ModBusList, and Search rebuilds that list. The host list is saved after a successful
' search and when the form closes by user action; OK stays enabled only while the selected box is
' non-empty.
Option Explicit On
Option Strict On
Option Infer Off

Imports Basler.ConfigSettings
Imports Basler.BESTCOMSPro.PhysicalLayer
Imports Basler.BESTCOMSPro.Utilities
Imports System.Diagnostics


Friend Class AlternatePaths

#Region "Public Methods"

    ''' <summary>
    ''' Stores the parameters for the other handlers, then splits the host list into the two boxes
    ''' by each entry's flag before setting the button states, so Add and OK start out matching the
    ''' loaded data.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal connectionParms As IConnectionParms) As System.Windows.Forms.DialogResult

        _connParms = connectionParms

        'Put the selected items in the select listbox
        For Each entry As ModBusAddressEntry In _connParms.ConnectionHost.ModBusList
            If entry.SelectedAsAlternatePath = True Then
                uiSelected.Items.Add(entry)
            Else
                uiAvailable.Items.Add(entry)
            End If
        Next
        CheckEnableRemove()
        CheckEnableAdd()

        'Check if there is at least one device in the selected list, if so its enabled
        uiOKBtn.Enabled = uiSelected.Items.Count > 0

        Return MyBase.ShowDialog()

    End Function

#End Region

#Region "Private Methods"

    'Enables or disables Add button depending on current state
    Private Sub CheckEnableAdd()
        Dim IsValid As Boolean = False
        ' A numeric entry is accepted even when no entry matches, because Add can create a new
        ' entry from a bare address; otherwise the text must equal the display string of an
        ' available entry. For example "12" enables Add at once, while "Relay A" does so only if
        ' some available entry's ToString returns exactly that.
        If IsNumeric(uiControllerAddress.Text) Then
            'If user enters Modbus Address - any entry in textbox is acceptable
            IsValid = True
        Else
            'User Enters Description - valid entry is a match from the available list box
            For Each ModBusEntry As ModBusAddressEntry In uiAvailable.Items
                If ModBusEntry.ToString = uiControllerAddress.Text Then
                    IsValid = True
                End If
            Next
        End If

        uiAddBtn.Enabled = IsValid
    End Sub

    Private Sub uiControllerAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiControllerAddress.TextChanged
        CheckEnableAdd()

    End Sub


    ''' <summary>
    ''' Copying the selection into the address box raises TextChanged, which re-runs CheckEnableAdd,
    ''' so picking an item enables Add.
    ''' </summary>
    Private Sub uiAvailable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiAvailable.SelectedIndexChanged
        If uiAvailable.SelectedItem IsNot Nothing Then
            uiControllerAddress.Text = uiAvailable.SelectedItem.ToString
        End If

    End Sub
    ''' <summary>
    ''' Remove is enabled only while an item is selected in the selected box.
    ''' </summary>
    Private Sub CheckEnableRemove()
        If uiSelected.SelectedItem IsNot Nothing Then
            uiRemoveBtn.Enabled = True
        Else
            uiRemoveBtn.Enabled = False
            Return
        End If
    End Sub

    Private Sub uiSelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSelected.SelectedIndexChanged
        CheckEnableRemove()
    End Sub

    Private Sub uiAddBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAddBtn.Click
        Dim refreshThread As Boolean = False

        'First check if its in the available list, move to selected
        For i As Integer = 0 To uiAvailable.Items.Count - 1
            Dim ModBusEntry As ModBusAddressEntry
            ' An available entry matches on its display text or, for integer text, on its address,
            ' so "5" picks the entry with Address 5 whatever its description. OrElse and AndAlso
            ' make CInt run only after IsIntegerText has ruled out overflow.
            If uiAvailable.Items.Item(i).ToString = uiControllerAddress.Text OrElse (IsIntegerText(uiControllerAddress.Text) AndAlso DirectCast(uiAvailable.Items.Item(i), ModBusAddressEntry).Address = CInt(uiControllerAddress.Text)) Then
                'Add this item to the select list and remove it from the avail list
                ModBusEntry = DirectCast(uiAvailable.Items.Item(i), ModBusAddressEntry)
                ModBusEntry.SelectedAsAlternatePath = True
                uiSelected.Items.Add(uiAvailable.Items.Item(i))
                ' Exit For follows straight after RemoveAt, so the shifted indices of the
                ' remaining items are never read.
                uiAvailable.Items.RemoveAt(i)
                uiControllerAddress.Text = String.Empty
                refreshThread = True
                Exit For
            End If
        Next


        ' Reached only when no available entry matched. Integer text already present in the
        ' selected box just clears the address box, while other integer text creates a new entry
        ' with an empty description; non-integer text with no match changes nothing.
        If Not refreshThread Then
            If IsIntegerText(uiControllerAddress.Text) Then
                Dim found As Boolean = False

                For Each bmEntry As ModBusAddressEntry In uiSelected.Items
                    If bmEntry.Address = CType(uiControllerAddress.Text, Integer) Then
                        found = True
                        uiControllerAddress.Text = String.Empty
                        Exit For
                    End If
                Next

                If Not found Then
                    'Number is not a protection device
                    Dim entry As New ModBusAddressEntry()
                    entry.Address = CInt(uiControllerAddress.Text)
                    entry.Description = String.Empty
                    entry.SelectedAsAlternatePath = True

                    _connParms.ConnectionHost.ModBusList.Add(entry)
                    ' Incremented with each Add so NumberModBusAddress keeps counting the entries
                    ' in ModBusList.
                    _connParms.ConnectionHost.NumberModBusAddress += 1
                    refreshThread = True
                    uiSelected.Items.Add(entry)
                    uiControllerAddress.Text = String.Empty
                End If
            End If
        End If

        'Enable the OK button if there is at least one item in the select list
        uiOKBtn.Enabled = uiSelected.Items.Count > 0
    End Sub

    'True when the text is numeric and converts to an Integer without overflow
    Private Function IsIntegerText(ByVal text As String) As Boolean
        If Not IsNumeric(text) Then Return False
        ' CInt raises OverflowException for numeric text outside the Integer range, such as
        ' "3000000000"; catching it here lets callers call CInt afterwards without a try block.
        Try
            Dim value As Integer = CInt(text)
            Return True
        Catch ex As OverflowException
            Return False
        End Try
    End Function

    Private Sub uiRemoveBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRemoveBtn.Click
        If uiSelected.SelectedItem IsNot Nothing Then
            ' Clearing the flag on the entry object itself means the host list sees the change
            ' when it is saved.
            DirectCast(uiSelected.SelectedItem, ModBusAddressEntry).SelectedAsAlternatePath = False

            uiAvailable.Items.Add(uiSelected.SelectedItem)
            uiSelected.Items.Remove(uiSelected.SelectedItem)
        End If
        uiOKBtn.Enabled = uiSelected.Items.Count > 0

    End Sub

    Private Sub uiSearchBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSearchBtn.Click
        Try
            Using searchDialog As SearchDialog = New SearchDialog()

                ' Show the dialog ' Populate the list if the OK button is clicked.
                searchDialog.Initialize(_connParms)
                If searchDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' On OK the host list and its counter are reset and refilled from the search
                    ' results, counting one per entry added.
                    _connParms.ConnectionHost.ModBusList.Clear()
                    _connParms.ConnectionHost.NumberModBusAddress = 0
                    For Each entry As ModBusAddressEntry In searchDialog.ModbusList
                        _connParms.ConnectionHost.ModBusList.Add(entry)
                        _connParms.ConnectionHost.NumberModBusAddress += 1
                    Next

                    'merge the selected list with the new list
                    For idx1 As Integer = uiSelected.Items.Count - 1 To 0 Step -1
                        Dim bFound As Boolean = False
                        For Each modBusEntry As ModBusAddressEntry In _connParms.ConnectionHost.ModBusList
                            If modBusEntry.Address = DirectCast(uiSelected.Items.Item(idx1), ModBusAddressEntry).Address Then
                                modBusEntry.SelectedAsAlternatePath = True
                                uiSelected.Items.Item(idx1) = modBusEntry
                                bFound = True
                                Exit For
                            End If
                        Next
                        If bFound = False Then
                            _connParms.ConnectionHost.ModBusList.Add(DirectCast(uiSelected.Items.Item(idx1), ModBusAddressEntry))
                            _connParms.ConnectionHost.NumberModBusAddress += 1
                        End If
                    Next
                    'Build available list
                    uiAvailable.Items.Clear()
                    For Each modbusEntry As ModBusAddressEntry In _connParms.ConnectionHost.ModBusList
                        If modbusEntry.SelectedAsAlternatePath = False Then
                            uiAvailable.Items.Add(modbusEntry)
                        End If
                    Next

                    _connParms.ConnectionHost.Save()
                End If
            End Using
        Catch ex As Exception
            Utilities.EventUtils.AddExceptionToEventLog(ex, True)
            Trace.TraceError(ex.Message)
        End Try
    End Sub

    Private Sub uiOKBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOKBtn.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub AlternatePaths_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles Me.FormClosing
        ' Saves whenever the close was not caused by an application exit, Task Manager or a
        ' Windows shutdown, so closing through OK or Cancel both save the flags as they stand.
        If e.CloseReason <> CloseReason.ApplicationExitCall And _
           e.CloseReason <> CloseReason.TaskManagerClosing And _
           e.CloseReason <> CloseReason.WindowsShutDown Then
            '   Save the list back to the registry
            _connParms.ConnectionHost.Save()

        End If
    End Sub
    Private Sub uiCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub uiLbl1_Click(sender As Object, e As EventArgs) Handles uiLbl1.Click

    End Sub

    Private Sub AlternatePaths_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

#End Region

#Region "Private Data"

    ''' <summary>
    ''' Set by ShowDialog and read by the Add, Search and closing handlers.
    ''' </summary>
    Private _connParms As IConnectionParms

#End Region

End Class
