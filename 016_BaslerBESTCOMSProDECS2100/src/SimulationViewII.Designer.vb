<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SimulationViewII
    Inherits BaseSimView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SimulationViewII))
        Me.uiSpeedReferenceValue = New Basler.BESTCOMSPro.MainLibrary.EZMeterText()
        Me.uiCloseFault = New Basler.BESTCOMSPro.MainLibrary.EZSwitchControlTV()
        Me.ui52B = New Basler.BESTCOMSPro.MainLibrary.EZSwitchControlTV()
        Me.uiCloseMotor = New Basler.BESTCOMSPro.MainLibrary.EZSwitchControlTV()
        Me.uiClosePF = New Basler.BESTCOMSPro.MainLibrary.EZSwitchControlTV()
        Me.ui52G = New Basler.BESTCOMSPro.MainLibrary.EZSwitchControlTV()
        Me.lbl52B = New System.Windows.Forms.Label()
        Me.lbl52G = New System.Windows.Forms.Label()
        Me.uiFaults = New System.Windows.Forms.Button()
        Me.uiSystem = New System.Windows.Forms.Button()
        Me.uiDynamicLoad = New System.Windows.Forms.Button()
        Me.uiStaticLoad = New System.Windows.Forms.Button()
        Me.uiStepUp = New System.Windows.Forms.Button()
        Me.uiStaticExciter = New System.Windows.Forms.Button()
        Me.uiSteam = New System.Windows.Forms.Button()
        Me.uiGenerator = New System.Windows.Forms.Button()
        Me.uiDcExciter = New System.Windows.Forms.Button()
        Me.uiGasEngine = New System.Windows.Forms.Button()
        Me.uiHydro = New System.Windows.Forms.Button()
        Me.uiDieselEngine = New System.Windows.Forms.Button()
        Me.uiAcExciter = New System.Windows.Forms.Button()
        Me.HvLineUC11 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC12 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC1 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC3 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC14 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC13 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC15 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC17 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC16 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC8 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC19 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.HvLineUC10 = New Basler.BESTCOMSPro.CustomControls.HVLineUC()
        Me.uiSimCtrlGrp = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiSimCtrlMode = New Basler.BESTCOMSPro.MainLibrary.EZToggleButtonTMV()
        Me.uiSimCtrlStartStop = New Basler.BESTCOMSPro.MainLibrary.EZToggleButtonTMV()
        Me.uiTurbineCtrlMode = New Basler.BESTCOMSPro.MainLibrary.EZToggleButtonTV()
        Me.uiGrpTurbineControl = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTurCtrlMode = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiRaiseTurbo = New System.Windows.Forms.Button()
        Me.uiLowerTurbo = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uiExcitationControlGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiAutoEnable = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.uiStop = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.uiStart = New Basler.BESTCOMSPro.MainLibrary.EZButtonClick()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiRaiseAuto = New System.Windows.Forms.Button()
        Me.uiLowerAuto = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.uiRaiseManual = New System.Windows.Forms.Button()
        Me.uiLowerManual = New System.Windows.Forms.Button()
        Me.uiManualEnable = New System.Windows.Forms.Button()
        Me.uiDiagramPanel = New System.Windows.Forms.Panel()
        Me.uiShowHelp = New System.Windows.Forms.Button()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.uiSimCtrlGrp.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.uiGrpTurbineControl.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.uiTurCtrlMode.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiExcitationControlGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.uiDiagramPanel.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSpeedReferenceValue
        '
        resources.ApplyResources(Me.uiSpeedReferenceValue, "uiSpeedReferenceValue")
        Me.uiSpeedReferenceValue.BackColor = System.Drawing.Color.Black
        Me.uiSpeedReferenceValue.HideErrorBorders = False
        Me.uiSpeedReferenceValue.Name = "uiSpeedReferenceValue"
        Me.uiSpeedReferenceValue.ShowCaption = False
        Me.uiSpeedReferenceValue.ShowUnits = False
        Me.uiSpeedReferenceValue.SimulatedData = False
        Me.uiSpeedReferenceValue.TabStop = False
        Me.uiSpeedReferenceValue.Units = ""
        '
        'uiCloseFault
        '
        resources.ApplyResources(Me.uiCloseFault, "uiCloseFault")
        Me.uiCloseFault.Name = "uiCloseFault"
        Me.uiCloseFault.Orientation = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.LineOrientation.Vertical
        Me.uiCloseFault.State = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.SwitchState.SwitchOpen
        '
        'ui52B
        '
        resources.ApplyResources(Me.ui52B, "ui52B")
        Me.ui52B.Name = "ui52B"
        Me.ui52B.State = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.SwitchState.SwitchOpen
        '
        'uiCloseMotor
        '
        resources.ApplyResources(Me.uiCloseMotor, "uiCloseMotor")
        Me.uiCloseMotor.Name = "uiCloseMotor"
        Me.uiCloseMotor.Orientation = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.LineOrientation.Vertical
        Me.uiCloseMotor.State = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.SwitchState.SwitchOpen
        '
        'uiClosePF
        '
        resources.ApplyResources(Me.uiClosePF, "uiClosePF")
        Me.uiClosePF.Name = "uiClosePF"
        Me.uiClosePF.Orientation = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.LineOrientation.Vertical
        Me.uiClosePF.State = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.SwitchState.SwitchOpen
        '
        'ui52G
        '
        resources.ApplyResources(Me.ui52G, "ui52G")
        Me.ui52G.Name = "ui52G"
        Me.ui52G.State = Basler.BESTCOMSPro.MainLibrary.EZSwitchControl.SwitchState.SwitchOpen
        '
        'lbl52B
        '
        resources.ApplyResources(Me.lbl52B, "lbl52B")
        Me.lbl52B.Name = "lbl52B"
        '
        'lbl52G
        '
        resources.ApplyResources(Me.lbl52G, "lbl52G")
        Me.lbl52G.Name = "lbl52G"
        '
        'uiFaults
        '
        resources.ApplyResources(Me.uiFaults, "uiFaults")
        Me.uiFaults.Name = "uiFaults"
        Me.uiFaults.UseVisualStyleBackColor = True
        '
        'uiSystem
        '
        resources.ApplyResources(Me.uiSystem, "uiSystem")
        Me.uiSystem.Name = "uiSystem"
        Me.uiSystem.UseVisualStyleBackColor = True
        '
        'uiDynamicLoad
        '
        resources.ApplyResources(Me.uiDynamicLoad, "uiDynamicLoad")
        Me.uiDynamicLoad.Name = "uiDynamicLoad"
        Me.uiDynamicLoad.UseVisualStyleBackColor = True
        '
        'uiStaticLoad
        '
        resources.ApplyResources(Me.uiStaticLoad, "uiStaticLoad")
        Me.uiStaticLoad.Name = "uiStaticLoad"
        Me.uiStaticLoad.UseVisualStyleBackColor = True
        '
        'uiStepUp
        '
        resources.ApplyResources(Me.uiStepUp, "uiStepUp")
        Me.uiStepUp.Name = "uiStepUp"
        Me.uiStepUp.UseVisualStyleBackColor = True
        '
        'uiStaticExciter
        '
        resources.ApplyResources(Me.uiStaticExciter, "uiStaticExciter")
        Me.uiStaticExciter.Name = "uiStaticExciter"
        Me.uiStaticExciter.Tag = "blockName:=ST_EXCITER"
        Me.uiStaticExciter.UseVisualStyleBackColor = True
        '
        'uiSteam
        '
        resources.ApplyResources(Me.uiSteam, "uiSteam")
        Me.uiSteam.Name = "uiSteam"
        Me.uiSteam.Tag = "blockName:=STEAM_TURB"
        Me.uiSteam.UseVisualStyleBackColor = True
        '
        'uiGenerator
        '
        resources.ApplyResources(Me.uiGenerator, "uiGenerator")
        Me.uiGenerator.Name = "uiGenerator"
        Me.uiGenerator.Tag = "blockName:=GENSIM"
        Me.uiGenerator.UseVisualStyleBackColor = True
        '
        'uiDcExciter
        '
        resources.ApplyResources(Me.uiDcExciter, "uiDcExciter")
        Me.uiDcExciter.Name = "uiDcExciter"
        Me.uiDcExciter.Tag = "blockName:=DC_EXCITER"
        Me.uiDcExciter.UseVisualStyleBackColor = True
        '
        'uiGasEngine
        '
        resources.ApplyResources(Me.uiGasEngine, "uiGasEngine")
        Me.uiGasEngine.Name = "uiGasEngine"
        Me.uiGasEngine.Tag = "blockName:=GAS_TURB"
        Me.uiGasEngine.UseVisualStyleBackColor = True
        '
        'uiHydro
        '
        resources.ApplyResources(Me.uiHydro, "uiHydro")
        Me.uiHydro.Name = "uiHydro"
        Me.uiHydro.Tag = "blockName:=HYDRO_TURB"
        Me.uiHydro.UseVisualStyleBackColor = True
        '
        'uiDieselEngine
        '
        resources.ApplyResources(Me.uiDieselEngine, "uiDieselEngine")
        Me.uiDieselEngine.Name = "uiDieselEngine"
        Me.uiDieselEngine.Tag = "blockName:=DIESEL_ENG"
        Me.uiDieselEngine.UseVisualStyleBackColor = True
        '
        'uiAcExciter
        '
        resources.ApplyResources(Me.uiAcExciter, "uiAcExciter")
        Me.uiAcExciter.Name = "uiAcExciter"
        Me.uiAcExciter.Tag = "blockName:=AC_EXCITER"
        Me.uiAcExciter.UseVisualStyleBackColor = True
        '
        'HvLineUC11
        '
        Me.HvLineUC11.LineBorder = False
        Me.HvLineUC11.LineColor = System.Drawing.Color.Black
        Me.HvLineUC11.LineSize = 6
        resources.ApplyResources(Me.HvLineUC11, "HvLineUC11")
        Me.HvLineUC11.Name = "HvLineUC11"
        Me.HvLineUC11.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Horizontal
        '
        'HvLineUC12
        '
        Me.HvLineUC12.LineBorder = False
        Me.HvLineUC12.LineColor = System.Drawing.Color.Black
        Me.HvLineUC12.LineSize = 6
        resources.ApplyResources(Me.HvLineUC12, "HvLineUC12")
        Me.HvLineUC12.Name = "HvLineUC12"
        Me.HvLineUC12.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Horizontal
        '
        'HvLineUC1
        '
        Me.HvLineUC1.LineBorder = False
        Me.HvLineUC1.LineColor = System.Drawing.Color.Black
        Me.HvLineUC1.LineSize = 7
        resources.ApplyResources(Me.HvLineUC1, "HvLineUC1")
        Me.HvLineUC1.Name = "HvLineUC1"
        Me.HvLineUC1.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Horizontal
        '
        'HvLineUC3
        '
        Me.HvLineUC3.LineBorder = False
        Me.HvLineUC3.LineColor = System.Drawing.Color.Black
        Me.HvLineUC3.LineSize = 6
        resources.ApplyResources(Me.HvLineUC3, "HvLineUC3")
        Me.HvLineUC3.Name = "HvLineUC3"
        Me.HvLineUC3.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC14
        '
        Me.HvLineUC14.LineBorder = False
        Me.HvLineUC14.LineColor = System.Drawing.Color.Black
        Me.HvLineUC14.LineSize = 6
        resources.ApplyResources(Me.HvLineUC14, "HvLineUC14")
        Me.HvLineUC14.Name = "HvLineUC14"
        Me.HvLineUC14.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC13
        '
        Me.HvLineUC13.LineBorder = False
        Me.HvLineUC13.LineColor = System.Drawing.Color.Black
        Me.HvLineUC13.LineSize = 6
        resources.ApplyResources(Me.HvLineUC13, "HvLineUC13")
        Me.HvLineUC13.Name = "HvLineUC13"
        Me.HvLineUC13.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC15
        '
        Me.HvLineUC15.LineBorder = False
        Me.HvLineUC15.LineColor = System.Drawing.Color.Black
        Me.HvLineUC15.LineSize = 6
        resources.ApplyResources(Me.HvLineUC15, "HvLineUC15")
        Me.HvLineUC15.Name = "HvLineUC15"
        Me.HvLineUC15.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC17
        '
        Me.HvLineUC17.LineBorder = False
        Me.HvLineUC17.LineColor = System.Drawing.Color.Black
        Me.HvLineUC17.LineSize = 6
        resources.ApplyResources(Me.HvLineUC17, "HvLineUC17")
        Me.HvLineUC17.Name = "HvLineUC17"
        Me.HvLineUC17.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC16
        '
        Me.HvLineUC16.LineBorder = False
        Me.HvLineUC16.LineColor = System.Drawing.Color.Black
        Me.HvLineUC16.LineSize = 6
        resources.ApplyResources(Me.HvLineUC16, "HvLineUC16")
        Me.HvLineUC16.Name = "HvLineUC16"
        Me.HvLineUC16.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC8
        '
        Me.HvLineUC8.LineBorder = False
        Me.HvLineUC8.LineColor = System.Drawing.Color.Black
        Me.HvLineUC8.LineSize = 6
        resources.ApplyResources(Me.HvLineUC8, "HvLineUC8")
        Me.HvLineUC8.Name = "HvLineUC8"
        Me.HvLineUC8.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC19
        '
        Me.HvLineUC19.LineBorder = False
        Me.HvLineUC19.LineColor = System.Drawing.Color.Black
        Me.HvLineUC19.LineSize = 6
        resources.ApplyResources(Me.HvLineUC19, "HvLineUC19")
        Me.HvLineUC19.Name = "HvLineUC19"
        Me.HvLineUC19.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Vertical
        '
        'HvLineUC10
        '
        Me.HvLineUC10.LineBorder = False
        Me.HvLineUC10.LineColor = System.Drawing.Color.Black
        Me.HvLineUC10.LineSize = 7
        resources.ApplyResources(Me.HvLineUC10, "HvLineUC10")
        Me.HvLineUC10.Name = "HvLineUC10"
        Me.HvLineUC10.Orientation = Basler.BESTCOMSPro.CustomControls.HVLineUC.LineOrientation.Horizontal
        '
        'uiSimCtrlGrp
        '
        Me.uiSimCtrlGrp.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.uiSimCtrlGrp, "uiSimCtrlGrp")
        Me.uiSimCtrlGrp.Name = "uiSimCtrlGrp"
        Me.uiSimCtrlGrp.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSimCtrlMode, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSimCtrlStartStop, 1, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiSimCtrlMode
        '
        resources.ApplyResources(Me.uiSimCtrlMode, "uiSimCtrlMode")
        Me.uiSimCtrlMode.CurrentMode = Basler.BESTCOMSPro.MainLibrary.EzToggleButtonMode.Standard
        Me.uiSimCtrlMode.Name = "uiSimCtrlMode"
        '
        'uiSimCtrlStartStop
        '
        resources.ApplyResources(Me.uiSimCtrlStartStop, "uiSimCtrlStartStop")
        Me.uiSimCtrlStartStop.CurrentMode = Basler.BESTCOMSPro.MainLibrary.EzToggleButtonMode.Standard
        Me.uiSimCtrlStartStop.Name = "uiSimCtrlStartStop"
        '
        'uiTurbineCtrlMode
        '
        resources.ApplyResources(Me.uiTurbineCtrlMode, "uiTurbineCtrlMode")
        Me.uiTurbineCtrlMode.CurrentMode = Basler.BESTCOMSPro.MainLibrary.EzToggleButtonMode.Standard
        Me.uiTurbineCtrlMode.Name = "uiTurbineCtrlMode"
        '
        'uiGrpTurbineControl
        '
        Me.uiGrpTurbineControl.Controls.Add(Me.FlowLayoutPanel5)
        resources.ApplyResources(Me.uiGrpTurbineControl, "uiGrpTurbineControl")
        Me.uiGrpTurbineControl.Name = "uiGrpTurbineControl"
        Me.uiGrpTurbineControl.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiTurCtrlMode)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel7)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiTurCtrlMode
        '
        resources.ApplyResources(Me.uiTurCtrlMode, "uiTurCtrlMode")
        Me.uiTurCtrlMode.Controls.Add(Me.Label10)
        Me.uiTurCtrlMode.Controls.Add(Me.uiTurbineCtrlMode)
        Me.uiTurCtrlMode.Name = "uiTurCtrlMode"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.Label4)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiRaiseTurbo)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiLowerTurbo)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiRaiseTurbo
        '
        resources.ApplyResources(Me.uiRaiseTurbo, "uiRaiseTurbo")
        Me.uiRaiseTurbo.Name = "uiRaiseTurbo"
        Me.uiRaiseTurbo.UseVisualStyleBackColor = True
        '
        'uiLowerTurbo
        '
        resources.ApplyResources(Me.uiLowerTurbo, "uiLowerTurbo")
        Me.uiLowerTurbo.Name = "uiLowerTurbo"
        Me.uiLowerTurbo.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.Label7)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiSpeedReferenceValue)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label9)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'uiExcitationControlGroup
        '
        Me.uiExcitationControlGroup.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.uiExcitationControlGroup, "uiExcitationControlGroup")
        Me.uiExcitationControlGroup.Name = "uiExcitationControlGroup"
        Me.uiExcitationControlGroup.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiAutoEnable, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel3, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiManualEnable, 1, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiAutoEnable
        '
        resources.ApplyResources(Me.uiAutoEnable, "uiAutoEnable")
        Me.uiAutoEnable.Name = "uiAutoEnable"
        Me.uiAutoEnable.UseVisualStyleBackColor = True
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.uiStop)
        Me.Panel3.Controls.Add(Me.uiStart)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'uiStop
        '
        resources.ApplyResources(Me.uiStop, "uiStop")
        Me.uiStop.Image = Nothing
        Me.uiStop.Name = "uiStop"
        Me.uiStop.SizeToContents = True
        '
        'uiStart
        '
        resources.ApplyResources(Me.uiStart, "uiStart")
        Me.uiStart.Image = Nothing
        Me.uiStart.Name = "uiStart"
        Me.uiStart.SizeToContents = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiRaiseAuto)
        Me.Panel1.Controls.Add(Me.uiLowerAuto)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'uiRaiseAuto
        '
        resources.ApplyResources(Me.uiRaiseAuto, "uiRaiseAuto")
        Me.uiRaiseAuto.Name = "uiRaiseAuto"
        Me.uiRaiseAuto.UseVisualStyleBackColor = True
        '
        'uiLowerAuto
        '
        resources.ApplyResources(Me.uiLowerAuto, "uiLowerAuto")
        Me.uiLowerAuto.Name = "uiLowerAuto"
        Me.uiLowerAuto.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiRaiseManual)
        Me.Panel2.Controls.Add(Me.uiLowerManual)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'uiRaiseManual
        '
        resources.ApplyResources(Me.uiRaiseManual, "uiRaiseManual")
        Me.uiRaiseManual.Name = "uiRaiseManual"
        Me.uiRaiseManual.UseVisualStyleBackColor = True
        '
        'uiLowerManual
        '
        resources.ApplyResources(Me.uiLowerManual, "uiLowerManual")
        Me.uiLowerManual.Name = "uiLowerManual"
        Me.uiLowerManual.UseVisualStyleBackColor = True
        '
        'uiManualEnable
        '
        resources.ApplyResources(Me.uiManualEnable, "uiManualEnable")
        Me.uiManualEnable.Name = "uiManualEnable"
        Me.uiManualEnable.UseVisualStyleBackColor = True
        '
        'uiDiagramPanel
        '
        Me.uiDiagramPanel.BackColor = System.Drawing.Color.Transparent
        Me.uiDiagramPanel.Controls.Add(Me.uiCloseMotor)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC16)
        Me.uiDiagramPanel.Controls.Add(Me.uiShowHelp)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC15)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC8)
        Me.uiDiagramPanel.Controls.Add(Me.uiStaticExciter)
        Me.uiDiagramPanel.Controls.Add(Me.uiDcExciter)
        Me.uiDiagramPanel.Controls.Add(Me.uiAcExciter)
        Me.uiDiagramPanel.Controls.Add(Me.ui52G)
        Me.uiDiagramPanel.Controls.Add(Me.uiGenerator)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC19)
        Me.uiDiagramPanel.Controls.Add(Me.ui52B)
        Me.uiDiagramPanel.Controls.Add(Me.lbl52G)
        Me.uiDiagramPanel.Controls.Add(Me.uiStepUp)
        Me.uiDiagramPanel.Controls.Add(Me.uiSteam)
        Me.uiDiagramPanel.Controls.Add(Me.lbl52B)
        Me.uiDiagramPanel.Controls.Add(Me.uiHydro)
        Me.uiDiagramPanel.Controls.Add(Me.uiClosePF)
        Me.uiDiagramPanel.Controls.Add(Me.uiSystem)
        Me.uiDiagramPanel.Controls.Add(Me.uiGasEngine)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC17)
        Me.uiDiagramPanel.Controls.Add(Me.uiCloseFault)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC10)
        Me.uiDiagramPanel.Controls.Add(Me.uiDieselEngine)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC14)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC3)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC11)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC1)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC12)
        Me.uiDiagramPanel.Controls.Add(Me.uiDynamicLoad)
        Me.uiDiagramPanel.Controls.Add(Me.uiStaticLoad)
        Me.uiDiagramPanel.Controls.Add(Me.uiFaults)
        Me.uiDiagramPanel.Controls.Add(Me.HvLineUC13)
        resources.ApplyResources(Me.uiDiagramPanel, "uiDiagramPanel")
        Me.uiDiagramPanel.Name = "uiDiagramPanel"
        '
        'uiShowHelp
        '
        resources.ApplyResources(Me.uiShowHelp, "uiShowHelp")
        Me.uiShowHelp.Name = "uiShowHelp"
        Me.uiShowHelp.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.uiGrpTurbineControl)
        Me.Panel4.Controls.Add(Me.uiSimCtrlGrp)
        Me.Panel4.Controls.Add(Me.uiExcitationControlGroup)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'SimulationViewII
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.uiDiagramPanel)
        Me.Name = "SimulationViewII"
        Me.ShowFileRamFlash = False
        Me.ShowHeader = False
        Me.Controls.SetChildIndex(Me.uiDiagramPanel, 0)
        Me.Controls.SetChildIndex(Me.Panel4, 0)
        Me.uiSimCtrlGrp.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.uiGrpTurbineControl.ResumeLayout(False)
        Me.uiGrpTurbineControl.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.uiTurCtrlMode.ResumeLayout(False)
        Me.uiTurCtrlMode.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiExcitationControlGroup.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.uiDiagramPanel.ResumeLayout(False)
        Me.uiDiagramPanel.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents uiCloseFault As MainLibrary.EZSwitchControlTV
    Private WithEvents ui52B As MainLibrary.EZSwitchControlTV
    Private WithEvents uiCloseMotor As MainLibrary.EZSwitchControlTV
    Private WithEvents uiClosePF As MainLibrary.EZSwitchControlTV
    Private WithEvents ui52G As MainLibrary.EZSwitchControlTV
    Private WithEvents lbl52B As System.Windows.Forms.Label
    Private WithEvents lbl52G As System.Windows.Forms.Label
    Private WithEvents uiFaults As System.Windows.Forms.Button
    Private WithEvents uiSystem As System.Windows.Forms.Button
    Private WithEvents uiDynamicLoad As System.Windows.Forms.Button
    Private WithEvents uiStaticLoad As System.Windows.Forms.Button
    Private WithEvents uiStepUp As System.Windows.Forms.Button
    Private WithEvents uiStaticExciter As System.Windows.Forms.Button
    Private WithEvents uiSteam As System.Windows.Forms.Button
    Private WithEvents uiGenerator As System.Windows.Forms.Button
    Private WithEvents uiDcExciter As System.Windows.Forms.Button
    Private WithEvents uiGasEngine As System.Windows.Forms.Button
    Private WithEvents uiHydro As System.Windows.Forms.Button
    Private WithEvents uiDieselEngine As System.Windows.Forms.Button
    Private WithEvents uiAcExciter As System.Windows.Forms.Button
    Private WithEvents HvLineUC11 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC12 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC1 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC3 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC14 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC13 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC15 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC17 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC16 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC8 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC19 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents HvLineUC10 As BESTCOMSPro.CustomControls.HVLineUC
    Private WithEvents uiSimCtrlGrp As System.Windows.Forms.GroupBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiGrpTurbineControl As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiDiagramPanel As System.Windows.Forms.Panel
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents uiSpeedReferenceValue As BESTCOMSPro.MainLibrary.EZMeterText
    Private WithEvents uiTurCtrlMode As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents uiTurbineCtrlMode As BESTCOMSPro.MainLibrary.EZToggleButtonTV
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents uiSimCtrlMode As BESTCOMSPro.MainLibrary.EZToggleButtonTMV
    Private WithEvents uiSimCtrlStartStop As BESTCOMSPro.MainLibrary.EZToggleButtonTMV
    Private WithEvents uiRaiseTurbo As System.Windows.Forms.Button
    Private WithEvents uiLowerTurbo As System.Windows.Forms.Button
    Private WithEvents uiRaiseAuto As System.Windows.Forms.Button
    Private WithEvents uiLowerAuto As System.Windows.Forms.Button
    Private WithEvents uiRaiseManual As System.Windows.Forms.Button
    Private WithEvents uiLowerManual As System.Windows.Forms.Button
    Private WithEvents uiShowHelp As System.Windows.Forms.Button
    Private WithEvents uiExcitationControlGroup As System.Windows.Forms.GroupBox
    Private WithEvents Panel4 As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiStop As BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiStart As BESTCOMSPro.MainLibrary.EZButtonClick
    Private WithEvents uiAutoEnable As System.Windows.Forms.Button
    Private WithEvents uiManualEnable As System.Windows.Forms.Button
End Class
