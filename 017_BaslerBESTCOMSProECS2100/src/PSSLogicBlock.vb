''' <summary>
''' Reads and writes one integer setting through the inherited GetValue and UpdateInt, using key
''' "PSS" with index 7.
''' </summary>
Friend Class PSSLogicBlock
    Inherits MainLibrary.DXBlock

    Private Const PSS_KEY As String = "PSS"

    Friend Enum PSS_LogicBlockKeys As Integer
        CONFIG = 7
    End Enum

    Public Sub New(app As MainLibrary.IApplication, Config As Utilities.ConfigType)
        MyBase.New(app, Config)
    End Sub

    Private Function GetConfigValue() As Integer
        Try
            Return CInt(GetValue(PSS_KEY, PSS_LogicBlockKeys.CONFIG, False))
        Catch ex As Exception
        End Try
        ' Reached only when GetValue or CInt throws, so an unreadable or non-numeric value reads
        ' as 0.
        Return 0
    End Function

    Private Sub SetConfigValue(val As Integer)
        UpdateInt(PSS_KEY, PSS_LogicBlockKeys.CONFIG, val.ToString(), Nothing)
    End Sub

End Class
