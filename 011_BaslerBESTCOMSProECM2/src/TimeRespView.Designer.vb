<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimeRespView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimeRespView))
        Me.uiTopPanel = New System.Windows.Forms.Panel()
        Me.uiFlowButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiStart = New System.Windows.Forms.Button()
        Me.uiStop = New System.Windows.Forms.Button()
        Me.uiOptions = New System.Windows.Forms.Button()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiSignalInputGrp = New System.Windows.Forms.GroupBox()
        Me.uiTestSignalLocation = New Basler.BESTCOMSPro.ECM2.TestInjectionControl()
        Me.uiTSGrp = New System.Windows.Forms.GroupBox()
        Me.uiSettingsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiTIMagnitude = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTIFreq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTIStepDuration = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSteps = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFSStartFreq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiFSStopFreq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTIType = New Basler.BESTCOMSPro.MainLibrary.EZComboBox()
        Me.uiTopPanel.SuspendLayout()
        Me.uiFlowButtons.SuspendLayout()
        Me.uiSignalInputGrp.SuspendLayout()
        Me.uiTSGrp.SuspendLayout()
        Me.uiSettingsPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTopPanel
        '
        Me.uiTopPanel.BackColor = System.Drawing.SystemColors.Control
        Me.uiTopPanel.Controls.Add(Me.uiFlowButtons)
        resources.ApplyResources(Me.uiTopPanel, "uiTopPanel")
        Me.uiTopPanel.Name = "uiTopPanel"
        '
        'uiFlowButtons
        '
        resources.ApplyResources(Me.uiFlowButtons, "uiFlowButtons")
        Me.uiFlowButtons.Controls.Add(Me.uiStart)
        Me.uiFlowButtons.Controls.Add(Me.uiStop)
        Me.uiFlowButtons.Controls.Add(Me.uiOptions)
        Me.uiFlowButtons.Controls.Add(Me.uiHelp)
        Me.uiFlowButtons.Name = "uiFlowButtons"
        '
        'uiStart
        '
        resources.ApplyResources(Me.uiStart, "uiStart")
        Me.uiStart.Name = "uiStart"
        Me.uiStart.UseVisualStyleBackColor = True
        '
        'uiStop
        '
        resources.ApplyResources(Me.uiStop, "uiStop")
        Me.uiStop.Name = "uiStop"
        Me.uiStop.UseVisualStyleBackColor = True
        '
        'uiOptions
        '
        resources.ApplyResources(Me.uiOptions, "uiOptions")
        Me.uiOptions.Name = "uiOptions"
        Me.uiOptions.UseVisualStyleBackColor = True
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiSignalInputGrp
        '
        Me.uiSignalInputGrp.Controls.Add(Me.uiTestSignalLocation)
        resources.ApplyResources(Me.uiSignalInputGrp, "uiSignalInputGrp")
        Me.uiSignalInputGrp.Name = "uiSignalInputGrp"
        Me.uiSignalInputGrp.TabStop = False
        '
        'uiTestSignalLocation
        '
        Me.uiTestSignalLocation.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiTestSignalLocation, "uiTestSignalLocation")
        Me.uiTestSignalLocation.ChangeViewOnUpdate = True
        Me.uiTestSignalLocation.Name = "uiTestSignalLocation"
        '
        'uiTSGrp
        '
        resources.ApplyResources(Me.uiTSGrp, "uiTSGrp")
        Me.uiTSGrp.Controls.Add(Me.uiSettingsPanel)
        Me.uiTSGrp.Controls.Add(Me.uiTIType)
        Me.uiTSGrp.Name = "uiTSGrp"
        Me.uiTSGrp.TabStop = False
        '
        'uiSettingsPanel
        '
        resources.ApplyResources(Me.uiSettingsPanel, "uiSettingsPanel")
        Me.uiSettingsPanel.Controls.Add(Me.uiTIMagnitude)
        Me.uiSettingsPanel.Controls.Add(Me.uiTIFreq)
        Me.uiSettingsPanel.Controls.Add(Me.uiTIStepDuration)
        Me.uiSettingsPanel.Controls.Add(Me.uiSteps)
        Me.uiSettingsPanel.Controls.Add(Me.uiFSStartFreq)
        Me.uiSettingsPanel.Controls.Add(Me.uiFSStopFreq)
        Me.uiSettingsPanel.Name = "uiSettingsPanel"
        '
        'uiTIMagnitude
        '
        resources.ApplyResources(Me.uiTIMagnitude, "uiTIMagnitude")
        Me.uiTIMagnitude.BackColor = System.Drawing.SystemColors.Control
        Me.uiTIMagnitude.Name = "uiTIMagnitude"
        Me.uiTIMagnitude.ShowCaption = True
        '
        'uiTIFreq
        '
        resources.ApplyResources(Me.uiTIFreq, "uiTIFreq")
        Me.uiTIFreq.BackColor = System.Drawing.SystemColors.Control
        Me.uiTIFreq.Name = "uiTIFreq"
        Me.uiTIFreq.ShowCaption = True
        '
        'uiTIStepDuration
        '
        resources.ApplyResources(Me.uiTIStepDuration, "uiTIStepDuration")
        Me.uiTIStepDuration.BackColor = System.Drawing.SystemColors.Control
        Me.uiSettingsPanel.SetFlowBreak(Me.uiTIStepDuration, True)
        Me.uiTIStepDuration.Name = "uiTIStepDuration"
        Me.uiTIStepDuration.ShowCaption = True
        '
        'uiSteps
        '
        resources.ApplyResources(Me.uiSteps, "uiSteps")
        Me.uiSteps.BackColor = System.Drawing.SystemColors.Control
        Me.uiSteps.Name = "uiSteps"
        Me.uiSteps.ShowCaption = True
        Me.uiSteps.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.String_1
        '
        'uiFSStartFreq
        '
        resources.ApplyResources(Me.uiFSStartFreq, "uiFSStartFreq")
        Me.uiFSStartFreq.BackColor = System.Drawing.SystemColors.Control
        Me.uiFSStartFreq.Name = "uiFSStartFreq"
        Me.uiFSStartFreq.ShowCaption = True
        '
        'uiFSStopFreq
        '
        resources.ApplyResources(Me.uiFSStopFreq, "uiFSStopFreq")
        Me.uiFSStopFreq.BackColor = System.Drawing.SystemColors.Control
        Me.uiFSStopFreq.Name = "uiFSStopFreq"
        Me.uiFSStopFreq.ShowCaption = True
        '
        'uiTIType
        '
        resources.ApplyResources(Me.uiTIType, "uiTIType")
        Me.uiTIType.BackColor = System.Drawing.SystemColors.Control
        Me.uiTIType.ComboBoxControlEnable = True
        Me.uiTIType.Name = "uiTIType"
        Me.uiTIType.ShowCaption = False
        '
        'TimeRespView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiTSGrp)
        Me.Controls.Add(Me.uiSignalInputGrp)
        Me.Controls.Add(Me.uiTopPanel)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "TimeRespView"
        Me.uiTopPanel.ResumeLayout(False)
        Me.uiTopPanel.PerformLayout()
        Me.uiFlowButtons.ResumeLayout(False)
        Me.uiFlowButtons.PerformLayout()
        Me.uiSignalInputGrp.ResumeLayout(False)
        Me.uiTSGrp.ResumeLayout(False)
        Me.uiTSGrp.PerformLayout()
        Me.uiSettingsPanel.ResumeLayout(False)
        Me.uiSettingsPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents uiTopPanel As System.Windows.Forms.Panel
    Private WithEvents uiStop As Button
    Private WithEvents uiStart As Button
    Private WithEvents uiSignalInputGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiTSGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiTIType As Basler.BESTCOMSPro.MainLibrary.EZComboBox
    Private WithEvents uiOptions As System.Windows.Forms.Button
    Private WithEvents uiFlowButtons As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiTIMagnitude As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents uiTIStepDuration As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents uiTIFreq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents uiFSStopFreq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents uiFSStartFreq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiTestSignalLocation As TestInjectionControl
    Private WithEvents uiSettingsPanel As FlowLayoutPanel
    Friend WithEvents uiSteps As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
