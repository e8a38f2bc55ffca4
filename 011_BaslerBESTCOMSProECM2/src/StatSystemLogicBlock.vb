' Reports whether the STAT_SYSTEM block's STATSTATUS outputs show automatic or manual mode,
' reading each output as a cached boolean.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Public Class StatSystemLogicBlock
    Inherits BaseLogicBlock

    Private Const BLOCK_NAME As String = "STAT_SYSTEM"
    Private Const KEY As String = "STATSTATUS"

    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
        MyBase.New(app, configuration, BLOCK_NAME, KEY)
    End Sub

    Public Function IsAutoMode() As Boolean
        Return ValueToBool(GetValue(KEY, StatSystemSubKeys.AutoOutput))
    End Function

    Public Function IsManualMode() As Boolean
        Return ValueToBool(GetValue(KEY, StatSystemSubKeys.ManualOutput))
    End Function

    ''' <summary>
    ''' ManualOutput takes the next value, 3, after AutoOutput's 2.
    ''' </summary>
    Friend Enum StatSystemSubKeys
        AutoOutput = 2
        ManualOutput
    End Enum
End Class
