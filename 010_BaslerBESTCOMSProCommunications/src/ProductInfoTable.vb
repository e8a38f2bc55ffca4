Option Strict On
Option Explicit On

''' <summary>
''' The PRODUCT INFO table: controller type (4 characters at 0) and the address of the bridge
''' table of tables (4 bytes at 20).
''' </summary>
Public Class ProductInfoTable : Inherits BaseDeviceTable

    Private Const CONTROLLER_TYPE_OFFSET As Integer = 0
    Private Const CONTROLLER_TYPE_LENGTH As Integer = 4
    Private Const BRIDGE_TABLE_ADDRESS_OFFSET As Integer = 20

    Public Property ControllerType As String = String.Empty
    Public Property BridgeAddress As UInteger

    Public Overrides Sub Parse(buffer As DeviceReadData)
        MyBase.Parse(buffer)
        If buffer.Count >= CONTROLLER_TYPE_OFFSET + CONTROLLER_TYPE_LENGTH Then
            ControllerType = buffer.ReadString(CONTROLLER_TYPE_OFFSET, CONTROLLER_TYPE_LENGTH)
        End If
        If buffer.Count >= BRIDGE_TABLE_ADDRESS_OFFSET + 4 Then
            BridgeAddress = buffer.ReadUInt32(BRIDGE_TABLE_ADDRESS_OFFSET)
        End If
    End Sub

End Class
