Option Strict On
Option Explicit On

''' <summary>
''' The LOGIN RAM table is Write-Only
''' </summary>
Public Class LoginPasswordTable : Inherits BaseDeviceTable


    Private _writeOnlyErrorMessage As String = MLString.ml_string(149, "The LOGIN RAM table is Write-Only")

    ''' <summary>
    ''' All three Load overloads throw, so the inherited GetRawTableData also throws for this
    ''' table.
    ''' </summary>
    Public Overrides Sub Load()
        Throw New NotImplementedException(_writeOnlyErrorMessage)
    End Sub

    Public Overrides Sub Load(startAddress As UInteger)
        Throw New NotImplementedException(_writeOnlyErrorMessage)
    End Sub

    Public Overrides Sub Load(startAddress As UInteger, byteCount As Integer)
        Throw New NotImplementedException(_writeOnlyErrorMessage)
    End Sub

    ''' <summary>Write Table data to communication buffer for Login RAM Table Only</summary>
    ''' <param name="deviceData">Write Data object</param>
    ''' <returns>True if write succeeded</returns>
    Public Overrides Function Write(deviceData As DeviceWriteData) As Boolean
        Dim written As Boolean = False
        If (Me.Comm IsNot Nothing) Then
            ' This differs from the base Write only in the last WriteMemory argument, which is
            ' True here.
            written = Me.Comm.WriteMemory(Me.StartAddress, deviceData, False, True)
        End If
        Return written
    End Function


End Class
