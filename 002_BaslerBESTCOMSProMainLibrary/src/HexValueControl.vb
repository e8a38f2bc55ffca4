' Edits one assignment value as text in a chosen number base (decimal, hexadecimal, binary or
' boolean) and reports edits through the ValueChanged event. One of the two Initialize overloads
' has to run first: it loads the assignment, fills the value box, selects the base in the type
' selector and clears the _initializing flag that otherwise blocks events. Changing the selector
' writes the typed text back into the assignment in the old base, switches the assignment's
' DisplayType, shows its new StringValue and swaps the input mask. The Assignment property reads
' the current text back into the assignment on every get.
Imports DevExpress.XtraEditors.Controls
Imports System.Text
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.TracerX
Imports DevExpress.XtraEditors.Mask
Imports System.Threading

Public Class HexValueControl

    ''' <summary>
    ''' Represents the method that will handle the <see cref="ValueChanged"/> event of a <see cref="HexValueControl"/> control.
    ''' </summary>
    Public Delegate Sub ValueChangedEventHandler()

    ''' <summary>
    ''' Occurs when the value or its numeric base is changed.
    ''' </summary>
    Public Event ValueChanged As ValueChangedEventHandler

    Private _value As String
    Private _lastIndex As Integer
    ''' <summary>
    ''' Always holds a concrete base once set through DisplayBase, because that setter replaces
    ''' Unknown with the port default or Decimal.
    ''' </summary>
    Private _displayBase As NumberBaseType
    ''' <summary>
    ''' While True, the selector handler neither writes text back into the assignment nor raises
    ''' ValueChanged, so setting controls from code does not count as a user edit.
    ''' </summary>
    Private _initializing As Boolean = False
    Private _port As ccTool.App.IBlockIO
    Private _config As ConfigType
    Private _currAssignment As Assignment = Nothing
    ''' <summary>
    ''' When True, leaving the value box raises no event, and only the Apply button does.
    ''' </summary>
    Private _showApplyControl As Boolean = False
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.HexValueControl")

    Public Sub New()
        InitializeComponent()
        ' Stays True until Initialize finishes, so selector changes made by the designer before
        ' any assignment is loaded raise nothing.
        _initializing = True
    End Sub

    ''' <summary>
    ''' Initializes a user control of this type.
    ''' </summary>
    ''' <param name="port"></param>
    ''' <param name="config"></param>
    ''' <param name="newAssignment"></param>
    Public Overloads Sub Initialize(port As ccTool.App.IBlockIO, config As ConfigType, Optional newAssignment As Assignment = Nothing)

        _initializing = True
        _port = port
        _config = config

        ' Goes through the DisplayBase setter, so an Unknown base from the port becomes the port's
        ' DefaultDisplayBase.
        DisplayBase = port.DisplayBase

        If newAssignment Is Nothing Then
            ' Builds a new Assignment from the one the port returns for this config.
            _currAssignment = New Assignment(port.get_Assignment(config))
        Else
            _currAssignment = New Assignment(newAssignment)
            DisplayBase = newAssignment.DisplayType
        End If

        ' The base finally shown is the assignment's own DisplayType, whichever branch above ran.
        DisplayBase = _currAssignment.DisplayType
        _value = _currAssignment.Value.StringValue

        If String.IsNullOrEmpty(_value) Then
            ' The integer 0 converts to the string "0", so an empty value appears as zero instead
            ' of a blank box.
            _value = 0
        End If

        uiValue.EditValue = _value

        ' Selector index order is 0 Decimal, 1 Hexadecimal, 2 Binary, 3 Bool. Any other base falls
        ' back to index 1, hexadecimal. Setting SelectedIndex fires uiType_SelectedIndexChanged,
        ' and _initializing keeps that call from raising ValueChanged.
        Select Case _displayBase
            Case NumberBaseType.Decimal
                uiType.SelectedIndex = 0
            Case NumberBaseType.Hexadecimal
                uiType.SelectedIndex = 1
            Case NumberBaseType.Binary
                uiType.SelectedIndex = 2
            Case NumberBaseType.Bool
                uiType.SelectedIndex = 3
            Case Else
                uiType.SelectedIndex = 1
        End Select
        ' Recorded after the selector is set, so the next user change is compared against the
        ' loaded base.
        _lastIndex = uiType.SelectedIndex
        _initializing = False
        ' Focuses the box and selects all of its text, so typing replaces the loaded value.
        SetFocus()
    End Sub

    Public Overloads Sub Initialize(assgn As ccTool.App.Assignment, config As ConfigType)

        ' HexValueControl has an "Initialize" method for BlockIOs and TXP Block Selects.  Those are not in a configG1
        ' like assignments, so they need to handle their configBlk property reading a bit different.
        ' Therefore, we instantiate HexValueControl with "Nothing" for a BlockIO.
        _initializing = True
        ' With no port, DisplayBase maps Unknown to Decimal and SetDataMask uses the general
        ' decimal mask.
        _port = Nothing
        _config = config

        If Not assgn Is Nothing Then
            ' Stores the passed object itself, so later edits change the caller's assignment.
            _currAssignment = assgn
        End If

        DisplayBase = assgn.DisplayType
        _value = _currAssignment.Value.StringValue

        If String.IsNullOrEmpty(_value) Then
            _value = 0
        End If

        uiValue.EditValue = _value

        Select Case _displayBase
            Case NumberBaseType.Decimal
                uiType.SelectedIndex = 0
            Case NumberBaseType.Hexadecimal
                uiType.SelectedIndex = 1
            Case NumberBaseType.Binary
                uiType.SelectedIndex = 2
            Case NumberBaseType.Bool
                uiType.SelectedIndex = 3
            Case Else
                uiType.SelectedIndex = 1
        End Select

        _lastIndex = uiType.SelectedIndex
        _initializing = False
        SetFocus()
    End Sub

    <Browsable(False), Category("Basler Properties")>
    Public ReadOnly Property Assignment() As Assignment
        Get
            If Not _currAssignment Is Nothing Then
                _currAssignment.Update(uiValue.Text, _displayBase)
            Else
                _currAssignment = New Assignment("0", Utilities.IODataType.FloatingPoint, NumberBaseType.Decimal)
            End If
            Return _currAssignment
        End Get
    End Property

    <Browsable(True), Category("Basler Properties"), DefaultValue(False)>
    Public Property ShowApplyControl() As Boolean
        Get
            Return _showApplyControl
        End Get
        Set(ByVal value As Boolean)
            _showApplyControl = value
            uiApply.Visible = value
            uiApplyLbl.Visible = value
        End Set
    End Property

#Region " Private Methods "

    <Browsable(False)>
    Private Property DisplayBase() As NumberBaseType
        Get
            Return _displayBase
        End Get
        Set(ByVal value As NumberBaseType)
            ' Unknown is never stored. Example: with no port, Unknown becomes Decimal.
            If value = NumberBaseType.Unknown Then
                If Not _port Is Nothing Then
                    _displayBase = _port.DefaultDisplayBase
                Else
                    _displayBase = NumberBaseType.Decimal
                End If
            Else
                _displayBase = value
            End If
        End Set
    End Property

    Private Sub SetFocus()
        uiValue.Focus()
        uiValue.SelectAll()
    End Sub

    Private Function GetDisplayBase(ByVal index As Integer) As NumberBaseType
        Dim baseType As NumberBaseType

        Select Case index
            Case 0
                baseType = NumberBaseType.Decimal
            Case 1
                baseType = NumberBaseType.Hexadecimal
            Case 2
                baseType = NumberBaseType.Binary
            Case 3
                baseType = NumberBaseType.Bool
            ' Index 4 has no entry in the Initialize mapping. Here it gives Decimal, and
            ' GetDataType pairs it with AsciiCharacter.
            Case 4
                baseType = NumberBaseType.Decimal
        End Select

        Return baseType
    End Function

    Private Function GetDataType(ByVal index As Integer) As Utilities.IODataType
        Dim ioType As Utilities.IODataType
        If index = 4 Then
            ioType = Utilities.IODataType.AsciiCharacter
        Else
            ' Depends on _port, which the Assignment overload of Initialize sets to Nothing.
            ioType = _port.DataType
        End If
        Return ioType
    End Function

    Private Sub SetDataMask()
        ' Builds a regular-expression mask for the base in the selector, so entries like "G" in
        ' binary are rejected while typing.
        With uiValue.Properties.Mask
            .MaskType = MaskType.RegEx
            .Culture = Thread.CurrentThread.CurrentCulture

            Select Case uiType.SelectedIndex
                Case 0
                    ' Decimal mask depends on the port's data type; without a port the general decimal mask is used.
                    If _port Is Nothing Then
                        ' The decimal separator comes from the current culture. Example: with ","
                        ' the mask accepts "-3,5".
                        uiValue.Properties.Mask.EditMask = String.Format("[-]?\d*\{0}?\d+", .Culture.NumberFormat.NumberDecimalSeparator)
                    Else
                        ' In decimal, integer types get a signed-integer mask and floating types
                        ' allow exponent notation.
                        Select Case _port.DataType
                            Case Utilities.IODataType.DNPRangeScalingFactor, Utilities.IODataType.FloatingPoint
                                uiValue.Properties.Mask.EditMask = "[-+]?[0-9]*\R.?[0-9]?+([eE][-+]?[0-9]+)?" ' FloatingPoint or DNPRangeScalingFactor IODataType in Decimal
                            Case Utilities.IODataType.AsciiCharacter
                                uiValue.Properties.Mask.EditMask = "\d*"
                            Case Utilities.IODataType.SByte, Utilities.IODataType.Byte, Utilities.IODataType.Integer, Utilities.IODataType.Ascii
                                uiValue.Properties.Mask.EditMask = "[-]?\d+" ' SByte, Byte or Integer or Ascii IODataTYpe in Decimal
                            Case Else
                                uiValue.Properties.Mask.EditMask = String.Format("[-]?\d*\{0}?\d+", .Culture.NumberFormat.NumberDecimalSeparator)
                        End Select
                    End If
                Case 1 ' Hexadecimal
                    uiValue.Properties.Mask.EditMask = "[0-9A-Fa-f]+"
                Case 2 ' Binary
                    uiValue.Properties.Mask.EditMask = "[01]+"
                Case 3 ' Boolean
                    uiValue.Properties.Mask.EditMask = "True|False"
            End Select
        End With
    End Sub

#End Region

#Region " Control Events "

    Private Sub uiType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiType.SelectedIndexChanged

        If Not _initializing AndAlso Not _currAssignment Is Nothing Then
            ' The text is saved with the old base, because _displayBase is updated only in
            ' Finally. Example: "1F" typed in hexadecimal is stored as hexadecimal before the
            ' switch to decimal.
            _currAssignment.Update(uiValue.Text, _displayBase)
        End If

        Dim base As NumberBaseType = GetDisplayBase(uiType.SelectedIndex)

        Try
            ' initializing check to deselect radio 
            If _lastIndex <> -1 Then

                ' change type
                Select Case uiType.SelectedIndex
                    Case 0
                        _currAssignment.DisplayType = NumberBaseType.Decimal
                    Case 1
                        _currAssignment.DisplayType = NumberBaseType.Hexadecimal
                    Case 2
                        _currAssignment.DisplayType = NumberBaseType.Binary
                    Case 3
                        _currAssignment.DisplayType = NumberBaseType.Bool
                    Case Else
                        _currAssignment.DisplayType = NumberBaseType.Hexadecimal
                End Select
                ' update UI
                uiValue.Text = _currAssignment.Value.StringValue
            End If

        Catch ex As Exception
            ' Any failure while switching clears the box instead of leaving text that does not fit
            ' the new mask.
            uiValue.Text = String.Empty
        Finally

            ' These run whether or not the switch succeeded, so the mask, _lastIndex and
            ' DisplayBase always follow the selector.
            SetDataMask()
            _lastIndex = uiType.SelectedIndex
            DisplayBase = base

            ' Caches the assignment's text in the new base.
            _value = _currAssignment.Value.StringValue

            If Not _initializing Then
                RaiseEvent ValueChanged()
            End If

        End Try
    End Sub

    Private Sub uiValue_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles uiValue.LostFocus

        ' With the Apply control shown, commits wait for the button, and leaving the box alone
        ' does not raise the event.
        If Not _initializing AndAlso Not _showApplyControl Then
            RaiseEvent ValueChanged()
        End If

    End Sub
#End Region

    Private Sub uiApply_Click(sender As Object, e As EventArgs) Handles uiApply.Click
        RaiseEvent ValueChanged()
    End Sub
End Class
