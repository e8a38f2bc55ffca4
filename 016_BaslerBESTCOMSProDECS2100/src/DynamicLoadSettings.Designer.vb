<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DynamicLoadSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DynamicLoadSettings))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiDynamicRotorLeakRr2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicRotorLeakRr1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicRotorLeakXr2 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicRotorLeakXr1 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.uiDynamicSatISat = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.uiDynamicInertiaConstantH = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicLoadGroup = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.uiDynamicStatorResRs = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.uiDynamicMagXm = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.uiTo = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicStatorLeakXsu = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiOpParams = New System.Windows.Forms.GroupBox()
        Me.uiDynamicRatio = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiDynamicMotorType = New Basler.BESTCOMSPro.MainLibrary.EZComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout
        Me.GroupBox8.SuspendLayout
        Me.GroupBox7.SuspendLayout
        Me.uiDynamicLoadGroup.SuspendLayout
        Me.GroupBox6.SuspendLayout
        Me.GroupBox5.SuspendLayout
        Me.GroupBox4.SuspendLayout
        Me.uiOpParams.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uiDynamicRotorLeakRr2)
        Me.GroupBox2.Controls.Add(Me.uiDynamicRotorLeakRr1)
        Me.GroupBox2.Controls.Add(Me.uiDynamicRotorLeakXr2)
        Me.GroupBox2.Controls.Add(Me.uiDynamicRotorLeakXr1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = false
        '
        'uiDynamicRotorLeakRr2
        '
        resources.ApplyResources(Me.uiDynamicRotorLeakRr2, "uiDynamicRotorLeakRr2")
        Me.uiDynamicRotorLeakRr2.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicRotorLeakRr2.Name = "uiDynamicRotorLeakRr2"
        Me.uiDynamicRotorLeakRr2.Prop_DataTypeFmt = Nothing
        Me.uiDynamicRotorLeakRr2.ShowCaption = true
        Me.uiDynamicRotorLeakRr2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicRotorLeakRr1
        '
        resources.ApplyResources(Me.uiDynamicRotorLeakRr1, "uiDynamicRotorLeakRr1")
        Me.uiDynamicRotorLeakRr1.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicRotorLeakRr1.Name = "uiDynamicRotorLeakRr1"
        Me.uiDynamicRotorLeakRr1.Prop_DataTypeFmt = Nothing
        Me.uiDynamicRotorLeakRr1.ShowCaption = true
        Me.uiDynamicRotorLeakRr1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicRotorLeakXr2
        '
        resources.ApplyResources(Me.uiDynamicRotorLeakXr2, "uiDynamicRotorLeakXr2")
        Me.uiDynamicRotorLeakXr2.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicRotorLeakXr2.Name = "uiDynamicRotorLeakXr2"
        Me.uiDynamicRotorLeakXr2.Prop_DataTypeFmt = Nothing
        Me.uiDynamicRotorLeakXr2.ShowCaption = true
        Me.uiDynamicRotorLeakXr2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicRotorLeakXr1
        '
        resources.ApplyResources(Me.uiDynamicRotorLeakXr1, "uiDynamicRotorLeakXr1")
        Me.uiDynamicRotorLeakXr1.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicRotorLeakXr1.Name = "uiDynamicRotorLeakXr1"
        Me.uiDynamicRotorLeakXr1.Prop_DataTypeFmt = Nothing
        Me.uiDynamicRotorLeakXr1.ShowCaption = true
        Me.uiDynamicRotorLeakXr1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.uiDynamicSatISat)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = false
        '
        'uiDynamicSatISat
        '
        resources.ApplyResources(Me.uiDynamicSatISat, "uiDynamicSatISat")
        Me.uiDynamicSatISat.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicSatISat.Name = "uiDynamicSatISat"
        Me.uiDynamicSatISat.Prop_DataTypeFmt = Nothing
        Me.uiDynamicSatISat.ShowCaption = true
        Me.uiDynamicSatISat.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.uiDynamicInertiaConstantH)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = false
        '
        'uiDynamicInertiaConstantH
        '
        resources.ApplyResources(Me.uiDynamicInertiaConstantH, "uiDynamicInertiaConstantH")
        Me.uiDynamicInertiaConstantH.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicInertiaConstantH.Name = "uiDynamicInertiaConstantH"
        Me.uiDynamicInertiaConstantH.Prop_DataTypeFmt = Nothing
        Me.uiDynamicInertiaConstantH.ShowCaption = true
        Me.uiDynamicInertiaConstantH.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicLoadGroup
        '
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox7)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox8)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox6)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox5)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox1)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox4)
        Me.uiDynamicLoadGroup.Controls.Add(Me.uiOpParams)
        Me.uiDynamicLoadGroup.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.uiDynamicLoadGroup, "uiDynamicLoadGroup")
        Me.uiDynamicLoadGroup.Name = "uiDynamicLoadGroup"
        Me.uiDynamicLoadGroup.TabStop = false
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.uiDynamicStatorResRs)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = false
        '
        'uiDynamicStatorResRs
        '
        resources.ApplyResources(Me.uiDynamicStatorResRs, "uiDynamicStatorResRs")
        Me.uiDynamicStatorResRs.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicStatorResRs.Name = "uiDynamicStatorResRs"
        Me.uiDynamicStatorResRs.Prop_DataTypeFmt = Nothing
        Me.uiDynamicStatorResRs.ShowCaption = true
        Me.uiDynamicStatorResRs.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.uiDynamicMagXm)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = false
        '
        'uiDynamicMagXm
        '
        resources.ApplyResources(Me.uiDynamicMagXm, "uiDynamicMagXm")
        Me.uiDynamicMagXm.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicMagXm.Name = "uiDynamicMagXm"
        Me.uiDynamicMagXm.Prop_DataTypeFmt = Nothing
        Me.uiDynamicMagXm.ShowCaption = true
        Me.uiDynamicMagXm.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.uiDynamicStatorLeakXsu)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = false
        '
        'uiTo
        '
        resources.ApplyResources(Me.uiTo, "uiTo")
        Me.uiTo.BackColor = System.Drawing.SystemColors.Control
        Me.uiTo.Name = "uiTo"
        Me.uiTo.Prop_DataTypeFmt = Nothing
        Me.uiTo.ShowCaption = true
        Me.uiTo.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicStatorLeakXsu
        '
        resources.ApplyResources(Me.uiDynamicStatorLeakXsu, "uiDynamicStatorLeakXsu")
        Me.uiDynamicStatorLeakXsu.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicStatorLeakXsu.Name = "uiDynamicStatorLeakXsu"
        Me.uiDynamicStatorLeakXsu.Prop_DataTypeFmt = Nothing
        Me.uiDynamicStatorLeakXsu.ShowCaption = true
        Me.uiDynamicStatorLeakXsu.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiOpParams
        '
        Me.uiOpParams.Controls.Add(Me.uiDynamicRatio)
        Me.uiOpParams.Controls.Add(Me.uiDynamicMotorType)
        resources.ApplyResources(Me.uiOpParams, "uiOpParams")
        Me.uiOpParams.Name = "uiOpParams"
        Me.uiOpParams.TabStop = false
        '
        'uiDynamicRatio
        '
        resources.ApplyResources(Me.uiDynamicRatio, "uiDynamicRatio")
        Me.uiDynamicRatio.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicRatio.Name = "uiDynamicRatio"
        Me.uiDynamicRatio.Prop_DataTypeFmt = Nothing
        Me.uiDynamicRatio.ShowCaption = true
        Me.uiDynamicRatio.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FltPtSinglePrecision
        '
        'uiDynamicMotorType
        '
        resources.ApplyResources(Me.uiDynamicMotorType, "uiDynamicMotorType")
        Me.uiDynamicMotorType.BackColor = System.Drawing.SystemColors.Control
        Me.uiDynamicMotorType.ComboBoxControlEnable = true
        Me.uiDynamicMotorType.Name = "uiDynamicMotorType"
        Me.uiDynamicMotorType.Prop_DataTypeFmt = Nothing
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiTo)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        '
        'DynamicLoadSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiDynamicLoadGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DynamicLoadSettings"
        Me.Controls.SetChildIndex(Me.uiDynamicLoadGroup, 0)
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.GroupBox8.ResumeLayout(false)
        Me.GroupBox8.PerformLayout
        Me.GroupBox7.ResumeLayout(false)
        Me.GroupBox7.PerformLayout
        Me.uiDynamicLoadGroup.ResumeLayout(false)
        Me.GroupBox6.ResumeLayout(false)
        Me.GroupBox6.PerformLayout
        Me.GroupBox5.ResumeLayout(false)
        Me.GroupBox5.PerformLayout
        Me.GroupBox4.ResumeLayout(false)
        Me.GroupBox4.PerformLayout
        Me.uiOpParams.ResumeLayout(false)
        Me.uiOpParams.PerformLayout
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents uiDynamicLoadGroup As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents uiOpParams As System.Windows.Forms.GroupBox
    Friend WithEvents uiDynamicInertiaConstantH As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicRotorLeakRr2 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicRotorLeakRr1 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicRotorLeakXr2 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicRotorLeakXr1 As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicSatISat As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicStatorResRs As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicMagXm As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicStatorLeakXsu As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicRatio As MainLibrary.EZTextBoxBasic
    Friend WithEvents uiDynamicMotorType As MainLibrary.EZComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiTo As MainLibrary.EZTextBoxBasic
End Class
