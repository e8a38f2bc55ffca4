' Lets the user choose the hardware symbol for a diagram block, input or output, and, for a block
' only, tick two extra options. ShowDialog seeds the current symbol, sets the caption and option
' visibility from the item type, then shows the form modally. The Shown event draws that starting
' symbol, and each change of list selection maps to a new symbol and redraws it. Clicking OK
' copies the check box states into AssignAllInputs and AssignAllOutputs, which the caller reads
' together with DisplaySymbol once ShowDialog returns.
Imports Basler.BESTCOMSPro.ccTool

Public Class DiagramSymbols
    Private _app As MainLibrary.IApplication
    ''' <summary>
    ''' Localized captions, each fetched by a numeric id with English default text; ShowDialog puts
    ''' one of them in lblObject according to the item type.
    ''' </summary>
    Private INPUT As String = MLString.ml_string(314, "Input:")
    Private OUTPUT As String = MLString.ml_string(1003, "Output:")
    Private BLOCK As String = MLString.ml_string(233, "Block:")

    ''' <summary>
    ''' The current choice: set first by ShowDialog, replaced by list selection, and read by the
    ''' caller through DisplaySymbol after the dialog closes.
    ''' </summary>
    Private _displaySymbol As Utilities.DisplaySymbolType
    Public ReadOnly Property DisplaySymbol() As Utilities.DisplaySymbolType
        Get
            Return _displaySymbol
        End Get
    End Property

    ''' <summary>
    ''' Filled only by the OK handler, so after Cancel they keep their earlier values, which is
    ''' False on a new instance.
    ''' </summary>
    Private _assignAllInputs As Boolean
    Private _assignAllOutputs As Boolean
    Public ReadOnly Property AssignAllInputs() As Boolean
        Get
            Return _assignAllInputs
        End Get
    End Property
    Public ReadOnly Property AssignAllOutputs() As Boolean
        Get
            Return _assignAllOutputs
        End Get
    End Property
    ''' <summary>
    ''' The item type picks the caption, and the two check boxes are visible only for a Block; any
    ''' other item type leaves the caption and name as they were.
    ''' </summary>
    Public Overloads Function ShowDialog(ByVal app As MainLibrary.IApplication, ByVal itemName As String, ByVal itemType As App.SelectedItemTypes, ByVal symbol As Utilities.DisplaySymbolType) As DialogResult
        _app = app
        _displaySymbol = symbol

        Select Case itemType
            Case ccTool.App.SelectedItemTypes.Block
                lblObject.Text = BLOCK
                uiName.Text = itemName
                uiAssignAllInputs.Visible = True
                uiAssignAllOutputs.Visible = True
            Case ccTool.App.SelectedItemTypes.Input
                lblObject.Text = INPUT
                uiName.Text = itemName
                uiAssignAllInputs.Visible = False
                uiAssignAllOutputs.Visible = False
            Case ccTool.App.SelectedItemTypes.Output
                lblObject.Text = OUTPUT
                uiName.Text = itemName
                uiAssignAllInputs.Visible = False
                uiAssignAllOutputs.Visible = False
        End Select

        ' Returns when the form closes, with OK or Cancel as set by the button handlers.
        Return MyBase.ShowDialog()
    End Function

    Private Sub uiOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiOK.Click
        _assignAllInputs = uiAssignAllInputs.Checked
        _assignAllOutputs = uiAssignAllOutputs.Checked
        ' Setting DialogResult before Close makes the pending ShowDialog call return OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub uiCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub uiSymbolsList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles uiSymbolsList.SelectedIndexChanged
        ' List position maps to symbol in a fixed order, e.g. index 3 gives Regulator2. An index
        ' outside 0 to 7, such as -1 when the selection is cleared, keeps the previous symbol,
        ' which is then drawn again.
        Select Case uiSymbolsList.SelectedIndex
            Case 0
                _displaySymbol = Utilities.DisplaySymbolType.LightContactor
            Case 1
                _displaySymbol = Utilities.DisplaySymbolType.DFR
            Case 2
                _displaySymbol = Utilities.DisplaySymbolType.Regulator1
            Case 3
                _displaySymbol = Utilities.DisplaySymbolType.Regulator2
            Case 4
                _displaySymbol = Utilities.DisplaySymbolType.Rectifier1
            Case 5
                _displaySymbol = Utilities.DisplaySymbolType.Rectifier2
            Case 6
                _displaySymbol = Utilities.DisplaySymbolType.Switchgear1
            Case 7
                _displaySymbol = Utilities.DisplaySymbolType.Switchgear2
        End Select
        ShowSelectedSymbol(_displaySymbol)
    End Sub

    ''' <summary>
    ''' Clears ListBox1 and adds the one symbol being shown, then draws it through DrawHardware onto
    ''' uiSymbolPane's window handle.
    ''' </summary>
    Private Sub ShowSelectedSymbol(ByVal displaySymbol As Utilities.DisplaySymbolType)
        ListBox1.Items.Clear()
        Select Case displaySymbol
            Case Utilities.DisplaySymbolType.Rectifier2
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Rectifier2)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Rectifier2, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.Switchgear2
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Switchgear2)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Switchgear2, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.DFR
                ListBox1.Items.Add(Utilities.DisplaySymbolType.DFR)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.DFR, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.Regulator1
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Regulator1)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Regulator1, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.Rectifier1
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Rectifier1)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Rectifier1, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.Switchgear1
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Switchgear1)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Switchgear1, uiSymbolPane.Handle)
            Case Utilities.DisplaySymbolType.Regulator2
                ListBox1.Items.Add(Utilities.DisplaySymbolType.Regulator2)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.Regulator2, uiSymbolPane.Handle)
            ' LightContactor and any value not listed above end up here, so unknown symbols are
            ' drawn as LightContactor; only this branch refreshes the pane before drawing.
            Case Else
                uiSymbolPane.Refresh()
                ListBox1.Items.Add(Utilities.DisplaySymbolType.LightContactor)
                App.HardwareSymbols.DrawHardware(Utilities.DisplaySymbolType.LightContactor, uiSymbolPane.Handle)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the symbol passed to ShowDialog when the form first appears; after that, only a list
    ''' selection change redraws it.
    ''' </summary>
    Private Sub DiagramSymbols_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ShowSelectedSymbol(DisplaySymbol)
    End Sub
End Class
