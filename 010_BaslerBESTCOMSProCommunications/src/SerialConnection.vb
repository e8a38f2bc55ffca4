Imports System.IO.Ports

''' <summary>
''' Serial port settings of a connection; 9600 baud, 8 data bits, no parity and one stop bit
''' until they are assigned.
''' </summary>
Friend Class SerialConnection
    Implements ISerialConnection

    Public Property ComPort As String Implements ISerialConnection.ComPort
    Public Property BaudRate As Integer = 9600 Implements ISerialConnection.BaudRate
    Public Property DataBits As Integer = 8 Implements ISerialConnection.DataBits
    Public Property Parity As Parity = Parity.None Implements ISerialConnection.Parity
    Public Property StopBits As StopBits = StopBits.One Implements ISerialConnection.StopBits

End Class
