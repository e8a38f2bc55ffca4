Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Control panel screen: start/stop of the excitation controller (PCCONTROL) and raise/lower of
''' the AVR (ACVLTADJ), manual (MANADJ), VAR (VARCONTR) and PF (PFCONTR) set points. A raise or
''' lower input is held True while its button is held and set False on release.
''' </summary>
Public Class ControlPanelController
    Inherits BaseEZSettingsMeterController

    ''' <summary>
    ''' The set points are changed only while the screen may be edited (enabled, not read-only).
    ''' </summary>
    Friend Shadows ReadOnly Property IsEditable As Boolean
        Get
            Return Me.IsScreenEditable
        End Get
    End Property

    ''' <summary>
    ''' Its meters follow the device: the screen refreshes itself, as the other settings-and-meter screens do.
    ''' </summary>
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        AutoRefreshEnabled = True
    End Sub

    Friend Sub FireStartEvent()
        Using block As New ECM2.PcControlLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.PcControlLogicBlock.PcControlSubKeys.StartPC, True)
        End Using
    End Sub

    Friend Sub FireStopEvent()
        Using block As New ECM2.PcControlLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.PcControlLogicBlock.PcControlSubKeys.StopPC, True)
        End Using
    End Sub

    Friend Sub RaiseAutoSetPt(ByVal enable As Boolean)
        Using block As New ECM2.AcVltAdjLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.AcVltAdjLogicBlock.ACVLTADJ_SubKeys.Param_PC_Raise, enable)
        End Using
    End Sub

    Friend Sub LowerAutoSetPt(ByVal enable As Boolean)
        Using block As New ECM2.AcVltAdjLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.AcVltAdjLogicBlock.ACVLTADJ_SubKeys.Param_PC_Lower, enable)
        End Using
    End Sub

    Friend Sub RaiseManualSetPt(ByVal enable As Boolean)
        Using block As New ECM2.ManAdjLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.ManAdjLogicBlock.MANADJ_SubKeys.Param_PC_Raise, enable)
        End Using
    End Sub

    Friend Sub LowerManualSetPt(ByVal enable As Boolean)
        Using block As New ECM2.ManAdjLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.ManAdjLogicBlock.MANADJ_SubKeys.Param_PC_Lower, enable)
        End Using
    End Sub

    Friend Sub RaiseVARSetPt(ByVal enable As Boolean)
        Using block As New ECM2.VarContrLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.VarContrLogicBlock.VARCONTR_SubKeys.Param_PC_Raise, enable)
        End Using
    End Sub

    Friend Sub LowerVARSetPt(ByVal enable As Boolean)
        Using block As New ECM2.VarContrLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.VarContrLogicBlock.VARCONTR_SubKeys.Param_PC_Lower, enable)
        End Using
    End Sub

    Friend Sub RaisePFSetPt(ByVal enable As Boolean)
        Using block As New ECM2.PfContrLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.PfContrLogicBlock.PFCONTR_SubKeys.Param_PC_Raise, enable)
        End Using
    End Sub

    Friend Sub LowerPFSetPt(ByVal enable As Boolean)
        Using block As New ECM2.PfContrLogicBlock(App, ConfigurationType)
            block.UpdateBooleanValue(ECM2.PfContrLogicBlock.PFCONTR_SubKeys.Param_PC_Lower, enable)
        End Using
    End Sub

End Class
