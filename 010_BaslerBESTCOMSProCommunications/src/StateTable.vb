Option Strict On
Option Explicit On

''' <summary>
''' The MAIN STATES table; its first two bytes are the Modbus addresses of controller 1 and
''' controller 2.
''' </summary>
Public Class StateTable : Inherits BaseDeviceTable

    Public Property Controller1Address As Byte
    Public Property Controller2Address As Byte

    Public Overrides Sub Parse(buffer As DeviceReadData)
        MyBase.Parse(buffer)
        If buffer.Count >= 2 Then
            Controller1Address = buffer.ReadByte(0)
            Controller2Address = buffer.ReadByte(1)
        End If
    End Sub

End Class
