' Shows one row per Modbus configuration entry, each with its description, its current address and
' a spin editor for a new address from 1 to 247. BindControllerList rebuilds those rows from a
' list. Each edit runs ValidateAddresses, which writes NewAddress back into the entry held in the
' editor's Tag and enables Save only while every address differs from the others. Save passes the
' same entry and list to the controller. Editing stays off until the update checkbox is ticked,
' and the security level decides whether that checkbox can be used at all.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary.Utility

''' <summary>
''' This form allows you to update all Modbus Slave devices that are daisy chained(Protection Port -> Comm Port).
''' </summary>
Public Class ModbusConfigurationView

    Private ERROR_TEXT As String = MLString.ml_string(193, "Controller addresses must be unique.")
    Private _controller As ModbusConfigurationController
    Private _entry As ConfigEntry
    Private _config As List(Of ModBusConfiguration)

    Public Overrides Sub Initialize(controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)
        _controller = TryCast(controller, ModbusConfigurationController)
        ' Below level 3 the user cannot save or unlock editing, so both buttons are hidden rather
        ' than only disabled.
        If _controller.App.SecurityLevel < 3 Then
            uiSave.Enabled = False
            uiSave.Visible = False
            uiEnableUpdate.Enabled = False
            uiEnableUpdate.Visible = False
        End If
    End Sub


#Region "Methods"

    ''' <summary>
    ''' This method builds the layout of controls to display and configure the Modbus Daisy Chain devices.
    ''' </summary>
    Friend Sub BindControllerList(entry As ConfigEntry, config As List(Of ModBusConfiguration))
        _entry = entry
        _config = config
        Me.SuspendLayout()
        ' Remove any prior controller entries.
        With uiModBusList
            ' Walks backwards so removing a control does not shift the indices still to be
            ' visited; controls in row 0 are kept.
            Dim controlsToRemove As Integer = .Controls.Count - 1
            For index = controlsToRemove To 0 Step -1
                If .GetRow(.Controls(index)) > 0 Then
                    Dim removed As Control = .Controls(index)
                    ' Each label gets its own Font in AddLabelColumn, so that font is captured
                    ' before disposal and disposed with the label.
                    Dim removedFont As Font = If(TypeOf removed Is Label, removed.Font, Nothing)
                    .Controls.RemoveAt(index)
                    removed.Dispose()
                    If removedFont IsNot Nothing Then
                        removedFont.Dispose()
                    End If
                End If
            Next
            ' Drops every row style except the first, matching the controls kept in row 0.
            If .RowStyles.Count > 1 Then
                For index = .RowStyles.Count - 1 To 1 Step -1
                    .RowStyles.RemoveAt(index)
                Next
            End If
        End With

        For Each configEntry As ModBusConfiguration In config
            ' Add returns the new style's index, which becomes the row number; because row 0
            ' stays, two entries land in rows 1 and 2.
            Dim row = uiModBusList.RowStyles.Add(New RowStyle(SizeType.AutoSize))
            AddLabelColumn(0, row, configEntry.Description, Drawing.ContentAlignment.TopLeft)
            AddLabelColumn(1, row, configEntry.CurrentAddress.ToString, Drawing.ContentAlignment.TopLeft)
            AddSpinEditControl(2, row, configEntry)
        Next

        ' A fixed entry cannot be unlocked for editing.
        uiEnableUpdate.Enabled = Not _entry.IsFixed

        ' Reapplies the checkbox's current state to the newly created editors.
        EnableControls(uiEnableUpdate.Checked)

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Original state where values are not allowed to change.  Must first connect to physical device for safety.
    ''' </summary>
    Friend Sub SetInitialControlState()
        uiEnableUpdate.CheckState = CheckState.Unchecked
        EnableControls(False)
        ' Unlocking here needs level 2 or higher, while Initialize hides the checkbox below level
        ' 3.
        uiEnableUpdate.Enabled = _controller.App.SecurityLevel > 1
    End Sub

    Private Sub AddLabelColumn(column As Integer, row As Integer, text As Object, Optional alignment As ContentAlignment = ContentAlignment.TopLeft)
        Dim label As New Label With {.Font = New Font("Tahoma", 8.25!),
                                     .Dock = DockStyle.Fill,
                                     .AutoSize = True,
                                     .TextAlign = alignment
                                    }
        ' Caps the width at 525 pixels and keeps the existing maximum height.
        label.MaximumSize = New Size(525, label.MaximumSize.Height)
        uiModBusList.Controls.Add(label, column, row)
        ' A DBNull value leaves the label blank and untagged; otherwise column 1, row 2 gets the
        ' Tag "Lbl12".
        If text IsNot DBNull.Value Then
            label.Text = text.ToString
            label.Tag = String.Format("Lbl{0}{1}", column.ToString, row.ToString)
        End If
    End Sub

    Private Sub AddSpinEditControl(column As Integer, row As Integer, configEntry As ModBusConfiguration)
        Dim spinEdit As New DevExpress.XtraEditors.SpinEdit
        spinEdit.Properties.Increment = 1
        spinEdit.Properties.ValidateOnEnterKey = True
        spinEdit.Properties.MinValue = 1
        spinEdit.Properties.MaxValue = 247
        spinEdit.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.False
        spinEdit.Properties.IsFloatValue = False
        spinEdit.EditValue = configEntry.CurrentAddress
        ' ValidateAddresses reads this Tag to find the entry whose NewAddress it updates.
        spinEdit.Tag = configEntry

        AddHandler spinEdit.EditValueChanged, AddressOf SpinEdit_EditValueChanged
        AddHandler spinEdit.EditValueChanging, AddressOf SpinEdit_EditValueChanging
        AddHandler spinEdit.Validated, AddressOf SpinEdit_Validated

        uiModBusList.Controls.Add(spinEdit, column, row)
    End Sub

    Private Sub EnableControls(ByVal enable As Boolean)
        For Each ctlToSet As Control In uiModBusList.Controls
            If TypeOf ctlToSet Is DevExpress.XtraEditors.SpinEdit Then
                ctlToSet.Enabled = enable
            End If
        Next

        ' When disabling, uniqueness is not checked, because Save ends up disabled anyway.
        Dim addressesUnique As Boolean = Not enable OrElse uiModBusList.Controls.OfType(Of DevExpress.XtraEditors.SpinEdit)().All(AddressOf IsAddressUnique)

        uiSave.Enabled = enable And addressesUnique

    End Sub

    ''' <summary>True when no other editor in the list holds the same address.</summary>
    Private Function IsAddressUnique(editor As DevExpress.XtraEditors.SpinEdit) As Boolean
        ' Compares integer values against every other spin editor in the list; with addresses 5, 5
        ' and 7, both fives fail and 7 passes.
        Return Not uiModBusList.Controls.OfType(Of DevExpress.XtraEditors.SpinEdit)().Any(Function(other) other IsNot editor AndAlso CInt(other.EditValue) = CInt(editor.EditValue))
    End Function

    Private Sub ValidateAddresses()
        Dim unique As Boolean = True

        For Each editor As DevExpress.XtraEditors.SpinEdit In uiModBusList.Controls.OfType(Of DevExpress.XtraEditors.SpinEdit)()
            ' NewAddress is written only when the value is unique, and Save stays disabled while
            ' any duplicate remains. The 1 to 247 range means CByte cannot overflow.
            If IsAddressUnique(editor) Then
                editor.ErrorText = String.Empty
                Dim entry As ModBusConfiguration = TryCast(editor.Tag, ModBusConfiguration)
                entry.NewAddress = CByte(editor.EditValue)
            Else
                editor.ErrorText = ERROR_TEXT
                unique = False
            End If
        Next

        ' One duplicate anywhere disables Save, even if editing is unlocked.
        uiSave.Enabled = unique

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub SpinEdit_EditValueChanged(sender As Object, e As EventArgs)
        ValidateAddresses()
    End Sub

    Private Sub SpinEdit_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs)

        Dim spinCtrl As DevExpress.XtraEditors.SpinEdit = TryCast(sender, DevExpress.XtraEditors.SpinEdit)

        ' Cancels any value outside the 1 to 247 range before it is applied, for example 248 or 0.
        If CInt(e.NewValue) > spinCtrl.Properties.MaxValue OrElse CInt(e.NewValue) < spinCtrl.Properties.MinValue Then
            e.Cancel = True
        End If
    End Sub

    Private Sub SpinEdit_Validated(sender As Object, e As EventArgs)
        ValidateAddresses()
    End Sub

    Private Sub uiEdit_Click(sender As Object, e As EventArgs) Handles uiSave.Click
        ' The list carries the NewAddress values written during validation.
        _controller.UpdateAddresses(_entry, _config)
    End Sub

    Private Sub uiEnableUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles uiEnableUpdate.CheckedChanged
        EnableControls(uiEnableUpdate.Checked)
    End Sub

    Private Sub uiReload_Click(sender As Object, e As EventArgs) Handles uiReload.Click
        ' The controller reloads the data, presumably calling BindControllerList again.
        _controller.Refresh()
    End Sub

    Private Sub ModbusConfigurationView_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Each time the form is shown, it returns to the locked state that SetInitialControlState
        ' also sets.
        uiEnableUpdate.CheckState = CheckState.Unchecked
        EnableControls(False)
        uiEnableUpdate.Enabled = _controller.App.SecurityLevel > 1
    End Sub
#End Region

End Class
