<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WhiteNoiseAnalysisOptionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WhiteNoiseAnalysisOptionControl))
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFourierGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiWindow = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiTransformSize = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiTransformStep = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiFFTCount = New System.Windows.Forms.Label()
        Me.uiLowPassGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnableFrequencyRange = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiMinFrequency = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiMaxFrequency = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiMedianGroup = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEnableMedianFilter = New System.Windows.Forms.CheckBox()
        Me.uiLocation = New DevExpress.XtraEditors.RadioGroup()
        Me.uiMedianFilterWindowSize = New Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.uiFourierGroup.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiLowPassGroup.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.uiMedianGroup.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        CType(Me.uiLocation.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiFourierGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLowPassGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiMedianGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiApply)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiFourierGroup
        '
        resources.ApplyResources(Me.uiFourierGroup, "uiFourierGroup")
        Me.uiFourierGroup.Controls.Add(Me.FlowLayoutPanel2)
        Me.uiFourierGroup.Name = "uiFourierGroup"
        Me.uiFourierGroup.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiWindow)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTransformSize)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTransformStep)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiFFTCount)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiWindow
        '
        Me.uiWindow.BackColor = System.Drawing.SystemColors.Window
        Me.uiWindow.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiWindow, "uiWindow")
        Me.uiWindow.Name = "uiWindow"
        Me.uiWindow.OldState = 0
        Me.uiWindow.SelectedIndex = -1
        Me.uiWindow.SelectedItem = Nothing
        Me.uiWindow.Tag = Nothing
        '
        'uiTransformSize
        '
        Me.uiTransformSize.BackColor = System.Drawing.SystemColors.Window
        Me.uiTransformSize.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiTransformSize, "uiTransformSize")
        Me.uiTransformSize.Name = "uiTransformSize"
        Me.uiTransformSize.OldState = 0
        Me.uiTransformSize.SelectedIndex = -1
        Me.uiTransformSize.SelectedItem = Nothing
        Me.uiTransformSize.Tag = Nothing
        '
        'uiTransformStep
        '
        Me.uiTransformStep.BackColor = System.Drawing.SystemColors.Window
        Me.uiTransformStep.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiTransformStep, "uiTransformStep")
        Me.uiTransformStep.Name = "uiTransformStep"
        Me.uiTransformStep.OldState = 0
        Me.uiTransformStep.SelectedIndex = -1
        Me.uiTransformStep.SelectedItem = Nothing
        Me.uiTransformStep.Tag = Nothing
        '
        'uiFFTCount
        '
        resources.ApplyResources(Me.uiFFTCount, "uiFFTCount")
        Me.uiFFTCount.Name = "uiFFTCount"
        '
        'uiLowPassGroup
        '
        resources.ApplyResources(Me.uiLowPassGroup, "uiLowPassGroup")
        Me.uiLowPassGroup.Controls.Add(Me.FlowLayoutPanel3)
        Me.uiLowPassGroup.Name = "uiLowPassGroup"
        Me.uiLowPassGroup.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiEnableFrequencyRange)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMinFrequency)
        Me.FlowLayoutPanel3.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiMaxFrequency)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'uiEnableFrequencyRange
        '
        resources.ApplyResources(Me.uiEnableFrequencyRange, "uiEnableFrequencyRange")
        Me.uiEnableFrequencyRange.Checked = True
        Me.uiEnableFrequencyRange.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiEnableFrequencyRange.Name = "uiEnableFrequencyRange"
        Me.uiEnableFrequencyRange.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiMinFrequency
        '
        Me.uiMinFrequency.AllowDecimalPoint = True
        Me.uiMinFrequency.ConversionAdder = 0.0R
        Me.uiMinFrequency.ConversionMultiplier = 1.0R
        Me.uiMinFrequency.ConvertMinMaxValues = False
        Me.uiMinFrequency.DeviceData = Nothing
        Me.uiMinFrequency.DeviceFormat = Nothing
        Me.uiMinFrequency.DeviceNumIncrement = Nothing
        Me.uiMinFrequency.DeviceNumMax = Nothing
        Me.uiMinFrequency.DeviceNumMin = Nothing
        Me.uiMinFrequency.DeviceNumZeroAllowed = False
        Me.uiMinFrequency.DisplayUnitCollection = Nothing
        Me.uiMinFrequency.IsValidObject = False
        resources.ApplyResources(Me.uiMinFrequency, "uiMinFrequency")
        Me.uiMinFrequency.Name = "uiMinFrequency"
        Me.uiMinFrequency.RangeAttributeCollection = Nothing
        Me.uiMinFrequency.SelectedDisplayUnitIndex = -1
        Me.uiMinFrequency.SelectedRangeAttributesIndex = -1
        Me.uiMinFrequency.SpecialConversion = Nothing
        Me.uiMinFrequency.Unit = Nothing
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiMaxFrequency
        '
        Me.uiMaxFrequency.ConversionAdder = 0.0R
        Me.uiMaxFrequency.ConversionMultiplier = 1.0R
        Me.uiMaxFrequency.ConvertMinMaxValues = False
        Me.uiMaxFrequency.DeviceData = Nothing
        Me.uiMaxFrequency.DeviceFormat = Nothing
        Me.uiMaxFrequency.DeviceNumIncrement = Nothing
        Me.uiMaxFrequency.DeviceNumMax = Nothing
        Me.uiMaxFrequency.DeviceNumMin = Nothing
        Me.uiMaxFrequency.DeviceNumZeroAllowed = False
        Me.uiMaxFrequency.DisplayUnitCollection = Nothing
        Me.uiMaxFrequency.IsValidObject = False
        resources.ApplyResources(Me.uiMaxFrequency, "uiMaxFrequency")
        Me.uiMaxFrequency.Name = "uiMaxFrequency"
        Me.uiMaxFrequency.RangeAttributeCollection = Nothing
        Me.uiMaxFrequency.SelectedDisplayUnitIndex = -1
        Me.uiMaxFrequency.SelectedRangeAttributesIndex = -1
        Me.uiMaxFrequency.SpecialConversion = Nothing
        Me.uiMaxFrequency.Unit = Nothing
        '
        'uiMedianGroup
        '
        resources.ApplyResources(Me.uiMedianGroup, "uiMedianGroup")
        Me.uiMedianGroup.Controls.Add(Me.FlowLayoutPanel4)
        Me.uiMedianGroup.Name = "uiMedianGroup"
        Me.uiMedianGroup.TabStop = False
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiEnableMedianFilter)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiLocation)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiMedianFilterWindowSize)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiEnableMedianFilter
        '
        resources.ApplyResources(Me.uiEnableMedianFilter, "uiEnableMedianFilter")
        Me.uiEnableMedianFilter.Checked = True
        Me.uiEnableMedianFilter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiEnableMedianFilter.Name = "uiEnableMedianFilter"
        Me.uiEnableMedianFilter.UseVisualStyleBackColor = True
        '
        'uiLocation
        '
        resources.ApplyResources(Me.uiLocation, "uiLocation")
        Me.uiLocation.Name = "uiLocation"
        Me.uiLocation.Properties.Appearance.BackColor = CType(resources.GetObject("uiLocation.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiLocation.Properties.Appearance.Options.UseBackColor = True
        Me.uiLocation.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiLocation.Properties.Items"), resources.GetString("uiLocation.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiLocation.Properties.Items2"), resources.GetString("uiLocation.Properties.Items3"))})
        '
        'uiMedianFilterWindowSize
        '
        Me.uiMedianFilterWindowSize.BackColor = System.Drawing.SystemColors.Window
        Me.uiMedianFilterWindowSize.ControlSize = New System.Drawing.Size(120, 21)
        resources.ApplyResources(Me.uiMedianFilterWindowSize, "uiMedianFilterWindowSize")
        Me.uiMedianFilterWindowSize.Name = "uiMedianFilterWindowSize"
        Me.uiMedianFilterWindowSize.OldState = 0
        Me.uiMedianFilterWindowSize.SelectedIndex = -1
        Me.uiMedianFilterWindowSize.SelectedItem = Nothing
        Me.uiMedianFilterWindowSize.Tag = Nothing
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'WhiteNoiseAnalysisOptionControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Name = "WhiteNoiseAnalysisOptionControl"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.uiFourierGroup.ResumeLayout(False)
        Me.uiFourierGroup.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiLowPassGroup.ResumeLayout(False)
        Me.uiLowPassGroup.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.uiMedianGroup.ResumeLayout(False)
        Me.uiMedianGroup.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        CType(Me.uiLocation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTransformSize As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Private WithEvents uiTransformStep As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiEnableFrequencyRange As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiMaxFrequency As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiEnableMedianFilter As System.Windows.Forms.CheckBox
    Private WithEvents uiMedianFilterWindowSize As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Private WithEvents uiApply As System.Windows.Forms.Button
    Private WithEvents uiFFTCount As System.Windows.Forms.Label
    Private WithEvents uiLowPassGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiMedianGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiFourierGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiMinFrequency As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents uiWindow As Basler.BESTCOMSPro.CustomControls.BaslerComboBoxAndLabel
    Private WithEvents uiLocation As DevExpress.XtraEditors.RadioGroup
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
