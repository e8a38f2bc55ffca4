Imports System.ComponentModel

''' <summary>
''' Interface for controls that can have text entered by the user.
''' </summary>
Public Interface ITextBoxControl

    Event EnterKeyPressed(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Determine or set maximum length of control data.
    ''' </summary>
    Property MaxLength() As Integer
    ''' <summary>
    ''' Determine or set data for the device.
    ''' </summary>
    Property DeviceData() As String
    ''' <summary>
    ''' Specifies whether the control is valid and has been properly
    ''' connected to the device.
    ''' </summary>
    Property IsValidObject() As Boolean
    ''' <summary>
    ''' Validate the control's data.
    ''' </summary>
    Sub ValidateData(e As CancelEventArgs)

End Interface
