Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App


Friend Class EditHexWord

    'Log for this class
    Private ReadOnly log As Logger = _
        Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.EditHexWord")

    'Memory View Controller class.
    Private _memViewController As ccTool.App.MemoryViewController

    'Parent control that owns the dialog and converts the values.
    Private _memViewControl As MemoryViewControl

    'Address of the word to write
    Private _address As UInteger

    'Keep track of previously selected index
    Private _lastIndex As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub Initialize(ByVal memViewController As ccTool.App.MemoryViewController, _
                          ByVal memViewControl As MemoryViewControl, _
                          ByVal value As String, _
                          ByVal address As UInteger)

        _memViewController = memViewController
        _memViewControl = memViewControl
        _address = address

        Me.DialogResult = Windows.Forms.DialogResult.None
        ' Reset to -1 before the radio group is set, so the SelectedIndexChanged handler skips
        ' conversion and only records the index; the incoming value is not reinterpreted.
        _lastIndex = -1

        'find the current display mode set by the memory view controller and set that in the radio group
        Select Case _memViewController.DisplayBase
            Case NumberBaseType.Binary
                ' Binary display of a single-float word maps to the float option (index 5), which
                ' GetDisplayBase maps back to Binary with the SingleFloat type.
                If _memViewController.DataType = IODataType.SingleFloat Then
                    uiType.SelectedIndex = 5
                Else
                    uiType.SelectedIndex = 0
                End If
            Case NumberBaseType.Octal
                uiType.SelectedIndex = 1
            Case NumberBaseType.Decimal
                uiType.SelectedIndex = 2
            Case NumberBaseType.UnsignedDecimal
                uiType.SelectedIndex = 3
            Case NumberBaseType.Hex
                uiType.SelectedIndex = 4
            Case Else
                ' Any other display base falls back to octal.
                uiType.SelectedIndex = 1
        End Select

        'Setup the current value
        _lastIndex = uiType.SelectedIndex
        ' Set after the index so the text is taken as already being in the selected format.
        uiValue.Text = value

        ' Modal: this call returns only after the dialog closes, so callers read DialogResult and
        ' ValueAsHex afterwards.
        ShowDialog(memViewControl)
    End Sub

    Public ReadOnly Property ValueAsHex As String
        Get
            Return _memViewControl.GetHex(uiValue.Text, GetDisplayBase(_lastIndex), GetDataType(_lastIndex), _memViewController.DisplayMode)
        End Get
    End Property

    Private Sub uiOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiOK.Click
        ' DialogResult is set to OK only on a successful write, so an invalid value, a failed
        ' write or an exception leaves the dialog open.
        Try
            Dim hexValue As String = String.Empty
            Dim message As String = _memViewControl.DEFAULT_ERROR_TEXT

            'Get the hex value for the value
            hexValue = _memViewControl.GetHex(uiValue.Text, GetDisplayBase(uiType.SelectedIndex), GetDataType(uiType.SelectedIndex), _memViewController.DisplayMode)

            'Test if the hex value is a hex and fits within the correct number of hex characters
            If _memViewControl.ValidateHex(hexValue, message) Then
                Dim address As Integer = 0

                'Convert hex to byte array
                Dim bytes = BinaryUtils.HexToByteArray(hexValue.TrimStart("0"c).PadLeft(_memViewControl.GetSize(), "0"c), address)

                'Push byte array into list for writing
                Dim buffer = New List(Of Byte)
                Array.ForEach(bytes, AddressOf buffer.Add)
                ' AndAlso skips the write unless address is 0; the third argument is True when the
                ' verify box is unchecked.
                If address = 0 AndAlso _memViewController.WriteMemory(_address, buffer, Not uiVerify.Checked) Then
                    'Write working
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    'Write failure
                    MessageBox.Show(MLString.ml_string(183, "Failed To Write Value"), MLString.ml_string(184, "Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                'Invalid hex value
                MessageBox.Show(message, MLString.ml_string(184, "Error"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Private Function GetDisplayBase(ByVal index As Integer) As NumberBaseType
        Select Case index
            Case 0
                Return NumberBaseType.Binary
            Case 1
                Return NumberBaseType.Octal
            Case 2
                Return NumberBaseType.Decimal
            Case 3
                Return NumberBaseType.UnsignedDecimal
            Case 4
                Return NumberBaseType.Hex
            Case 5
                'Single Precision Float
                Return NumberBaseType.Binary
            Case Else
                Return NumberBaseType.Binary
        End Select
    End Function

    Private Function GetDataType(ByVal index As Integer) As IODataType
        ' Index 5 forces SingleFloat; every other index keeps the controller's data type.
        If index = 5 Then
            Return IODataType.SingleFloat
        Else
            Return _memViewController.DataType
        End If
    End Function

    ''' <summary>
    ''' Converts through hex: the text is parsed in the old format, then shown in the new one.
    ''' </summary>
    Private Sub uiType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiType.SelectedIndexChanged
        Try
            If _lastIndex <> -1 Then
                'Convert value to hex based on the base number of the current value
                Dim hex As String = _memViewControl.GetHex(uiValue.Text, _
                                                           GetDisplayBase(_lastIndex), _
                                                           GetDataType(_lastIndex), _
                                                           _memViewController.DisplayMode)

                'Convert hex value into a value based on the base number of the newly selected value.
                uiValue.Text = _memViewControl.GetValueOfHex(hex.ToUpper.PadLeft(_memViewControl.GetSize(), "0"c),
                                                             GetDisplayBase(uiType.SelectedIndex),
                                                             GetDataType(uiType.SelectedIndex),
                                                             _memViewController.DisplayMode)
            End If

            ' Skipped on an exception, so _lastIndex still matches the format of the text.
            _lastIndex = uiType.SelectedIndex
        Catch ex As Exception
            log.Error(ex)
            ' Put the selection back to the format of the text; -1 makes the handler only record the index.
            Dim previousIndex As Integer = _lastIndex
            _lastIndex = -1
            uiType.SelectedIndex = previousIndex
        End Try
    End Sub

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uiCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
