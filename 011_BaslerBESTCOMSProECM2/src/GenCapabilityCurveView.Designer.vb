<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenCapabilityCurveView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseMeterView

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenCapabilityCurveView))
        Me.uiZedGraphControl = New ZedGraph.ZedGraphControl()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOptionsGroup = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiShowOperatingPoint = New System.Windows.Forms.CheckBox()
        Me.uiMELGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiMelSG0 = New System.Windows.Forms.CheckBox()
        Me.uiMelSG1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiMelSG0Active = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiMelSG1Active = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiUELGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiUelSG0 = New System.Windows.Forms.CheckBox()
        Me.uiUelSG1 = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiUelSG0Active = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.uiUelSG1Active = New Basler.BESTCOMSPro.CustomControls.BaslerLEDControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRealPowerOnX = New System.Windows.Forms.RadioButton()
        Me.uiRealPowerOnY = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiOptionsGroup.SuspendLayout()
        Me.uiMELGroup.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiUELGroup.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiZedGraphControl
        '
        resources.ApplyResources(Me.uiZedGraphControl, "uiZedGraphControl")
        Me.uiZedGraphControl.Name = "uiZedGraphControl"
        Me.uiZedGraphControl.ScrollGrace = 0.0R
        Me.uiZedGraphControl.ScrollMaxX = 0.0R
        Me.uiZedGraphControl.ScrollMaxY = 0.0R
        Me.uiZedGraphControl.ScrollMaxY2 = 0.0R
        Me.uiZedGraphControl.ScrollMinX = 0.0R
        Me.uiZedGraphControl.ScrollMinY = 0.0R
        Me.uiZedGraphControl.ScrollMinY2 = 0.0R
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiZedGraphControl)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOptionsGroup)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiOptionsGroup
        '
        resources.ApplyResources(Me.uiOptionsGroup, "uiOptionsGroup")
        Me.uiOptionsGroup.Controls.Add(Me.uiShowOperatingPoint)
        Me.uiOptionsGroup.Controls.Add(Me.uiMELGroup)
        Me.uiOptionsGroup.Controls.Add(Me.uiUELGroup)
        Me.uiOptionsGroup.Controls.Add(Me.GroupBox1)
        Me.uiOptionsGroup.Name = "uiOptionsGroup"
        '
        'uiShowOperatingPoint
        '
        resources.ApplyResources(Me.uiShowOperatingPoint, "uiShowOperatingPoint")
        Me.uiShowOperatingPoint.Checked = True
        Me.uiShowOperatingPoint.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowOperatingPoint.Name = "uiShowOperatingPoint"
        Me.uiShowOperatingPoint.UseVisualStyleBackColor = True
        '
        'uiMELGroup
        '
        resources.ApplyResources(Me.uiMELGroup, "uiMELGroup")
        Me.uiMELGroup.Controls.Add(Me.TableLayoutPanel1)
        Me.uiMELGroup.Name = "uiMELGroup"
        Me.uiMELGroup.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiMelSG0, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMelSG1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMelSG0Active, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMelSG1Active, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiMelSG0
        '
        resources.ApplyResources(Me.uiMelSG0, "uiMelSG0")
        Me.uiMelSG0.Checked = True
        Me.uiMelSG0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiMelSG0.Name = "uiMelSG0"
        Me.uiMelSG0.UseVisualStyleBackColor = True
        '
        'uiMelSG1
        '
        resources.ApplyResources(Me.uiMelSG1, "uiMelSG1")
        Me.uiMelSG1.Checked = True
        Me.uiMelSG1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiMelSG1.Name = "uiMelSG1"
        Me.uiMelSG1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiMelSG0Active
        '
        resources.ApplyResources(Me.uiMelSG0Active, "uiMelSG0Active")
        Me.uiMelSG0Active.Bit = 0
        Me.uiMelSG0Active.DisableUpdates = False
        Me.uiMelSG0Active.LEDState = 0
        Me.uiMelSG0Active.LEDState1ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG0Active.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiMelSG0Active.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiMelSG0Active.LEDState2ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG0Active.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiMelSG0Active.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiMelSG0Active.LEDState3ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG0Active.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiMelSG0Active.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiMelSG0Active.Name = "uiMelSG0Active"
        Me.uiMelSG0Active.ShowDescription = False
        '
        'uiMelSG1Active
        '
        resources.ApplyResources(Me.uiMelSG1Active, "uiMelSG1Active")
        Me.uiMelSG1Active.Bit = 0
        Me.uiMelSG1Active.DisableUpdates = False
        Me.uiMelSG1Active.LEDState = 0
        Me.uiMelSG1Active.LEDState1ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG1Active.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiMelSG1Active.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiMelSG1Active.LEDState2ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG1Active.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiMelSG1Active.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiMelSG1Active.LEDState3ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiMelSG1Active.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiMelSG1Active.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiMelSG1Active.Name = "uiMelSG1Active"
        Me.uiMelSG1Active.ShowDescription = False
        '
        'uiUELGroup
        '
        resources.ApplyResources(Me.uiUELGroup, "uiUELGroup")
        Me.uiUELGroup.Controls.Add(Me.TableLayoutPanel2)
        Me.uiUELGroup.Name = "uiUELGroup"
        Me.uiUELGroup.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiUelSG0, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiUelSG1, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiUelSG0Active, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiUelSG1Active, 0, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiUelSG0
        '
        resources.ApplyResources(Me.uiUelSG0, "uiUelSG0")
        Me.uiUelSG0.Checked = True
        Me.uiUelSG0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiUelSG0.Name = "uiUelSG0"
        Me.uiUelSG0.UseVisualStyleBackColor = True
        '
        'uiUelSG1
        '
        resources.ApplyResources(Me.uiUelSG1, "uiUelSG1")
        Me.uiUelSG1.Checked = True
        Me.uiUelSG1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiUelSG1.Name = "uiUelSG1"
        Me.uiUelSG1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiUelSG0Active
        '
        resources.ApplyResources(Me.uiUelSG0Active, "uiUelSG0Active")
        Me.uiUelSG0Active.Bit = 0
        Me.uiUelSG0Active.DisableUpdates = False
        Me.uiUelSG0Active.LEDState = 0
        Me.uiUelSG0Active.LEDState1ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG0Active.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiUelSG0Active.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiUelSG0Active.LEDState2ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG0Active.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiUelSG0Active.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiUelSG0Active.LEDState3ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG0Active.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiUelSG0Active.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiUelSG0Active.Name = "uiUelSG0Active"
        Me.uiUelSG0Active.ShowDescription = False
        '
        'uiUelSG1Active
        '
        resources.ApplyResources(Me.uiUelSG1Active, "uiUelSG1Active")
        Me.uiUelSG1Active.Bit = 0
        Me.uiUelSG1Active.DisableUpdates = False
        Me.uiUelSG1Active.LEDState = 0
        Me.uiUelSG1Active.LEDState1ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG1Active.LEDState1EndColor = System.Drawing.Color.Silver
        Me.uiUelSG1Active.LEDState1StartColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.uiUelSG1Active.LEDState2ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG1Active.LEDState2EndColor = System.Drawing.Color.Lime
        Me.uiUelSG1Active.LEDState2StartColor = System.Drawing.Color.GreenYellow
        Me.uiUelSG1Active.LEDState3ColorScheme = Basler.BESTCOMSPro.CustomControls.LEDState.ColorScheme.LEDBlue
        Me.uiUelSG1Active.LEDState3EndColor = System.Drawing.Color.Red
        Me.uiUelSG1Active.LEDState3StartColor = System.Drawing.Color.LightSalmon
        Me.uiUelSG1Active.Name = "uiUelSG1Active"
        Me.uiUelSG1Active.ShowDescription = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FlowLayoutPanel3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRealPowerOnX)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiRealPowerOnY)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiRealPowerOnX
        '
        resources.ApplyResources(Me.uiRealPowerOnX, "uiRealPowerOnX")
        Me.uiRealPowerOnX.Checked = True
        Me.uiRealPowerOnX.Name = "uiRealPowerOnX"
        Me.uiRealPowerOnX.TabStop = True
        Me.uiRealPowerOnX.UseVisualStyleBackColor = True
        '
        'uiRealPowerOnY
        '
        resources.ApplyResources(Me.uiRealPowerOnY, "uiRealPowerOnY")
        Me.uiRealPowerOnY.Name = "uiRealPowerOnY"
        Me.uiRealPowerOnY.UseVisualStyleBackColor = True
        '
        'GenCapabilityCurveView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "GenCapabilityCurveView"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiOptionsGroup.ResumeLayout(False)
        Me.uiOptionsGroup.PerformLayout()
        Me.uiMELGroup.ResumeLayout(False)
        Me.uiMELGroup.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiUELGroup.ResumeLayout(False)
        Me.uiUELGroup.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents uiZedGraphControl As ZedGraph.ZedGraphControl
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiOptionsGroup As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiShowOperatingPoint As System.Windows.Forms.CheckBox
    Private WithEvents uiMELGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiMelSG0 As System.Windows.Forms.CheckBox
    Private WithEvents uiMelSG1 As System.Windows.Forms.CheckBox
    Private WithEvents uiUELGroup As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiMelSG0Active As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiMelSG1Active As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiUelSG0 As System.Windows.Forms.CheckBox
    Private WithEvents uiUelSG1 As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiUelSG0Active As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents uiUelSG1Active As Basler.BESTCOMSPro.CustomControls.BaslerLEDControl
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiRealPowerOnX As System.Windows.Forms.RadioButton
    Private WithEvents uiRealPowerOnY As System.Windows.Forms.RadioButton
End Class
