' Drives the "PCCONTROL" command inputs. UpdateBooleanValue sets a command sub key. ResetPorts
' clears each command back to False once its monitor sub key reports True while the command is
' still True. Each monitor sub key is its command plus 106.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.UTILITIES

Public Class PcControlLogicBlock
    Inherits BaseLogicBlock

#Region "Enums"

    ''' <summary>
    ''' Pairs follow command plus 106: StartPC 1 to 107, and so on up to ManualEnable 6 to 112.
    ''' ToAutomatic and ToManual alias AutoEnable and ManualEnable.
    ''' </summary>
    Public Enum PcControlSubKeys As Integer
        StartPC = 1
        StartPC_Monitor = 107
        StopPC = 2
        StopPC_Monitor = 108
        ClearAlarm = 3
        ClearAlarm_Monitor = 109
        ClearTrip = 4
        ClearTrip_Monitor = 110
        AutoEnable = 5
        AutoEnable_Monitor = 111
        ManualEnable = 6
        ManualEnable_Monitor = 112
        ToAutomatic = AutoEnable
        ToManual = ManualEnable
    End Enum

#End Region

#Region "Constants"

    Private Const BLOCK_NAME As String = "PCCONTROL"

#End Region

#Region "Constructors"
    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE)
        MyBase.New(app, configuration, BLOCK_NAME)
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' The six pairs are checked one by one and independently; a pair whose monitor is not yet True
    ''' is left for a later call.
    ''' </summary>
    Public Sub ResetPorts()
        ToggleKey(BLOCK_NAME, PcControlSubKeys.StartPC, PcControlSubKeys.StartPC_Monitor)
        ToggleKey(BLOCK_NAME, PcControlSubKeys.StopPC, PcControlSubKeys.StopPC_Monitor)
        ToggleKey(BLOCK_NAME, PcControlSubKeys.AutoEnable, PcControlSubKeys.AutoEnable_Monitor)
        ToggleKey(BLOCK_NAME, PcControlSubKeys.ManualEnable, PcControlSubKeys.ManualEnable_Monitor)
        ToggleKey(BLOCK_NAME, PcControlSubKeys.ClearAlarm, PcControlSubKeys.ClearAlarm_Monitor)
        ToggleKey(BLOCK_NAME, PcControlSubKeys.ClearTrip, PcControlSubKeys.ClearTrip_Monitor)
    End Sub

    Public Sub UpdateBooleanValue(ByVal subKey As PcControlSubKeys, ByVal value As Boolean)
        UpdateBoolean(BLOCK_NAME, subKey, value.ToString())
    End Sub

    Private Sub ToggleKey(ByVal BlockName As String, ByVal resetKey As Integer, ByVal monitorkey As Integer)
        ' AndAlso skips reading the command when the monitor is False; with monitor True and
        ' command already False, nothing is written.
        If CBool(GetValueBool(BlockName, monitorkey, False)) AndAlso CBool(GetValueBool(BlockName, resetKey, False)) Then
            ' The generic Update call writes the text "False" rather than going through
            ' UpdateBoolean.
            Update(BlockName, resetKey, Boolean.FalseString)
        End If
    End Sub

#End Region

End Class
