<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PhaseCompensationControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PhaseCompensationControl))
        Me.uiPhaseCompPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.BaslerTitle1 = New Basler.BESTCOMSPro.CustomControls.BaslerTitle()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiOpenFile = New System.Windows.Forms.Button()
        Me.uiSaveFile = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiPhs1Lead = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiT1Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiPhs1Lag = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs2Lead = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs2Lag = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs3Lead = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs3Lag = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs4Lead = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiPhs4Lag = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiT2Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiT4Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTCLabel = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiT11Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiT3Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiTBLabel = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiT10Label = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.uiPlot = New System.Windows.Forms.Button()
        Me.uiLoadDefaults = New System.Windows.Forms.Button()
        Me.uiLoadFromPSS = New System.Windows.Forms.Button()
        Me.uiSaveToPSS = New System.Windows.Forms.Button()
        Me.uiEnable = New System.Windows.Forms.CheckBox()
        Me.uiPhaseCompPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiPhaseCompPanel
        '
        resources.ApplyResources(Me.uiPhaseCompPanel, "uiPhaseCompPanel")
        Me.uiPhaseCompPanel.Controls.Add(Me.BaslerTitle1)
        Me.uiPhaseCompPanel.Controls.Add(Me.FlowLayoutPanel1)
        Me.uiPhaseCompPanel.Controls.Add(Me.TableLayoutPanel1)
        Me.uiPhaseCompPanel.Controls.Add(Me.uiPlot)
        Me.uiPhaseCompPanel.Controls.Add(Me.uiLoadDefaults)
        Me.uiPhaseCompPanel.Controls.Add(Me.uiLoadFromPSS)
        Me.uiPhaseCompPanel.Controls.Add(Me.uiSaveToPSS)
        Me.uiPhaseCompPanel.Name = "uiPhaseCompPanel"
        '
        'BaslerTitle1
        '
        resources.ApplyResources(Me.BaslerTitle1, "BaslerTitle1")
        Me.BaslerTitle1.Name = "BaslerTitle1"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOpenFile)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSaveFile)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiOpenFile
        '
        resources.ApplyResources(Me.uiOpenFile, "uiOpenFile")
        Me.uiOpenFile.Name = "uiOpenFile"
        Me.uiOpenFile.UseVisualStyleBackColor = True
        '
        'uiSaveFile
        '
        resources.ApplyResources(Me.uiSaveFile, "uiSaveFile")
        Me.uiSaveFile.Name = "uiSaveFile"
        Me.uiSaveFile.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs1Lead, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT1Label, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs1Lag, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs2Lead, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs2Lag, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs3Lead, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs3Lag, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs4Lead, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPhs4Lag, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT2Label, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT4Label, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTCLabel, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT11Label, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT3Label, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTBLabel, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiT10Label, 1, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiPhs1Lead
        '
        Me.uiPhs1Lead.AllowDecimalPoint = True
        Me.uiPhs1Lead.AllowNegativeSign = True
        Me.uiPhs1Lead.AllowUpDownArrows = True
        Me.uiPhs1Lead.ConversionAdder = 0!
        Me.uiPhs1Lead.ConversionMultiplier = 1.0!
        Me.uiPhs1Lead.ConvertMinMaxValues = False
        Me.uiPhs1Lead.DeviceData = Nothing
        Me.uiPhs1Lead.DeviceFormat = "0.000"
        Me.uiPhs1Lead.DeviceNumIncrement = "0.001"
        Me.uiPhs1Lead.DeviceNumMax = "65535"
        Me.uiPhs1Lead.DeviceNumMin = "-65535"
        Me.uiPhs1Lead.DeviceNumZeroAllowed = False
        Me.uiPhs1Lead.DisplayUnitCollection = Nothing
        Me.uiPhs1Lead.IsValidObject = False
        resources.ApplyResources(Me.uiPhs1Lead, "uiPhs1Lead")
        Me.uiPhs1Lead.Name = "uiPhs1Lead"
        Me.uiPhs1Lead.RangeAttributeCollection = Nothing
        Me.uiPhs1Lead.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs1Lead.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs1Lead.SpecialConversion = Nothing
        Me.uiPhs1Lead.Unit = Nothing
        '
        'uiT1Label
        '
        resources.ApplyResources(Me.uiT1Label, "uiT1Label")
        Me.uiT1Label.Name = "uiT1Label"
        '
        'uiPhs1Lag
        '
        Me.uiPhs1Lag.AllowDecimalPoint = True
        Me.uiPhs1Lag.AllowNegativeSign = True
        Me.uiPhs1Lag.AllowUpDownArrows = True
        Me.uiPhs1Lag.ConversionAdder = 0!
        Me.uiPhs1Lag.ConversionMultiplier = 1.0!
        Me.uiPhs1Lag.ConvertMinMaxValues = False
        Me.uiPhs1Lag.DeviceData = Nothing
        Me.uiPhs1Lag.DeviceFormat = "0.000"
        Me.uiPhs1Lag.DeviceNumIncrement = "0.001"
        Me.uiPhs1Lag.DeviceNumMax = "65535"
        Me.uiPhs1Lag.DeviceNumMin = "-65535"
        Me.uiPhs1Lag.DeviceNumZeroAllowed = False
        Me.uiPhs1Lag.DisplayUnitCollection = Nothing
        Me.uiPhs1Lag.IsValidObject = False
        resources.ApplyResources(Me.uiPhs1Lag, "uiPhs1Lag")
        Me.uiPhs1Lag.Name = "uiPhs1Lag"
        Me.uiPhs1Lag.RangeAttributeCollection = Nothing
        Me.uiPhs1Lag.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs1Lag.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs1Lag.SpecialConversion = Nothing
        Me.uiPhs1Lag.Unit = Nothing
        '
        'uiPhs2Lead
        '
        Me.uiPhs2Lead.AllowDecimalPoint = True
        Me.uiPhs2Lead.AllowNegativeSign = True
        Me.uiPhs2Lead.AllowUpDownArrows = True
        Me.uiPhs2Lead.ConversionAdder = 0!
        Me.uiPhs2Lead.ConversionMultiplier = 1.0!
        Me.uiPhs2Lead.ConvertMinMaxValues = False
        Me.uiPhs2Lead.DeviceData = Nothing
        Me.uiPhs2Lead.DeviceFormat = "0.000"
        Me.uiPhs2Lead.DeviceNumIncrement = "0.001"
        Me.uiPhs2Lead.DeviceNumMax = "65535"
        Me.uiPhs2Lead.DeviceNumMin = "-65535"
        Me.uiPhs2Lead.DeviceNumZeroAllowed = False
        Me.uiPhs2Lead.DisplayUnitCollection = Nothing
        Me.uiPhs2Lead.IsValidObject = False
        resources.ApplyResources(Me.uiPhs2Lead, "uiPhs2Lead")
        Me.uiPhs2Lead.Name = "uiPhs2Lead"
        Me.uiPhs2Lead.RangeAttributeCollection = Nothing
        Me.uiPhs2Lead.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs2Lead.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs2Lead.SpecialConversion = Nothing
        Me.uiPhs2Lead.Unit = Nothing
        '
        'uiPhs2Lag
        '
        Me.uiPhs2Lag.AllowDecimalPoint = True
        Me.uiPhs2Lag.AllowNegativeSign = True
        Me.uiPhs2Lag.AllowUpDownArrows = True
        Me.uiPhs2Lag.ConversionAdder = 0!
        Me.uiPhs2Lag.ConversionMultiplier = 1.0!
        Me.uiPhs2Lag.ConvertMinMaxValues = False
        Me.uiPhs2Lag.DeviceData = Nothing
        Me.uiPhs2Lag.DeviceFormat = "0.000"
        Me.uiPhs2Lag.DeviceNumIncrement = "0.001"
        Me.uiPhs2Lag.DeviceNumMax = "65535"
        Me.uiPhs2Lag.DeviceNumMin = "-65535"
        Me.uiPhs2Lag.DeviceNumZeroAllowed = False
        Me.uiPhs2Lag.DisplayUnitCollection = Nothing
        Me.uiPhs2Lag.IsValidObject = False
        resources.ApplyResources(Me.uiPhs2Lag, "uiPhs2Lag")
        Me.uiPhs2Lag.Name = "uiPhs2Lag"
        Me.uiPhs2Lag.RangeAttributeCollection = Nothing
        Me.uiPhs2Lag.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs2Lag.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs2Lag.SpecialConversion = Nothing
        Me.uiPhs2Lag.Unit = Nothing
        '
        'uiPhs3Lead
        '
        Me.uiPhs3Lead.AllowDecimalPoint = True
        Me.uiPhs3Lead.AllowNegativeSign = True
        Me.uiPhs3Lead.AllowUpDownArrows = True
        Me.uiPhs3Lead.ConversionAdder = 0!
        Me.uiPhs3Lead.ConversionMultiplier = 1.0!
        Me.uiPhs3Lead.ConvertMinMaxValues = False
        Me.uiPhs3Lead.DeviceData = Nothing
        Me.uiPhs3Lead.DeviceFormat = "0.000"
        Me.uiPhs3Lead.DeviceNumIncrement = "0.001"
        Me.uiPhs3Lead.DeviceNumMax = "65535"
        Me.uiPhs3Lead.DeviceNumMin = "-65535"
        Me.uiPhs3Lead.DeviceNumZeroAllowed = False
        Me.uiPhs3Lead.DisplayUnitCollection = Nothing
        Me.uiPhs3Lead.IsValidObject = False
        resources.ApplyResources(Me.uiPhs3Lead, "uiPhs3Lead")
        Me.uiPhs3Lead.Name = "uiPhs3Lead"
        Me.uiPhs3Lead.RangeAttributeCollection = Nothing
        Me.uiPhs3Lead.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs3Lead.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs3Lead.SpecialConversion = Nothing
        Me.uiPhs3Lead.Unit = Nothing
        '
        'uiPhs3Lag
        '
        Me.uiPhs3Lag.AllowDecimalPoint = True
        Me.uiPhs3Lag.AllowNegativeSign = True
        Me.uiPhs3Lag.AllowUpDownArrows = True
        Me.uiPhs3Lag.ConversionAdder = 0!
        Me.uiPhs3Lag.ConversionMultiplier = 1.0!
        Me.uiPhs3Lag.ConvertMinMaxValues = False
        Me.uiPhs3Lag.DeviceData = Nothing
        Me.uiPhs3Lag.DeviceFormat = "0.000"
        Me.uiPhs3Lag.DeviceNumIncrement = "0.001"
        Me.uiPhs3Lag.DeviceNumMax = "65535"
        Me.uiPhs3Lag.DeviceNumMin = "-65535"
        Me.uiPhs3Lag.DeviceNumZeroAllowed = False
        Me.uiPhs3Lag.DisplayUnitCollection = Nothing
        Me.uiPhs3Lag.IsValidObject = False
        resources.ApplyResources(Me.uiPhs3Lag, "uiPhs3Lag")
        Me.uiPhs3Lag.Name = "uiPhs3Lag"
        Me.uiPhs3Lag.RangeAttributeCollection = Nothing
        Me.uiPhs3Lag.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs3Lag.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs3Lag.SpecialConversion = Nothing
        Me.uiPhs3Lag.Unit = Nothing
        '
        'uiPhs4Lead
        '
        Me.uiPhs4Lead.AllowDecimalPoint = True
        Me.uiPhs4Lead.AllowNegativeSign = True
        Me.uiPhs4Lead.AllowUpDownArrows = True
        Me.uiPhs4Lead.ConversionAdder = 0!
        Me.uiPhs4Lead.ConversionMultiplier = 1.0!
        Me.uiPhs4Lead.ConvertMinMaxValues = False
        Me.uiPhs4Lead.DeviceData = Nothing
        Me.uiPhs4Lead.DeviceFormat = "0.000"
        Me.uiPhs4Lead.DeviceNumIncrement = "0.001"
        Me.uiPhs4Lead.DeviceNumMax = "65535"
        Me.uiPhs4Lead.DeviceNumMin = "-65535"
        Me.uiPhs4Lead.DeviceNumZeroAllowed = False
        Me.uiPhs4Lead.DisplayUnitCollection = Nothing
        Me.uiPhs4Lead.IsValidObject = False
        resources.ApplyResources(Me.uiPhs4Lead, "uiPhs4Lead")
        Me.uiPhs4Lead.Name = "uiPhs4Lead"
        Me.uiPhs4Lead.RangeAttributeCollection = Nothing
        Me.uiPhs4Lead.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs4Lead.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs4Lead.SpecialConversion = Nothing
        Me.uiPhs4Lead.Unit = Nothing
        '
        'uiPhs4Lag
        '
        Me.uiPhs4Lag.AllowDecimalPoint = True
        Me.uiPhs4Lag.AllowNegativeSign = True
        Me.uiPhs4Lag.AllowUpDownArrows = True
        Me.uiPhs4Lag.ConversionAdder = 0!
        Me.uiPhs4Lag.ConversionMultiplier = 1.0!
        Me.uiPhs4Lag.ConvertMinMaxValues = False
        Me.uiPhs4Lag.DeviceData = Nothing
        Me.uiPhs4Lag.DeviceFormat = "0.000"
        Me.uiPhs4Lag.DeviceNumIncrement = "0.001"
        Me.uiPhs4Lag.DeviceNumMax = "65535"
        Me.uiPhs4Lag.DeviceNumMin = "-65535"
        Me.uiPhs4Lag.DeviceNumZeroAllowed = False
        Me.uiPhs4Lag.DisplayUnitCollection = Nothing
        Me.uiPhs4Lag.IsValidObject = False
        resources.ApplyResources(Me.uiPhs4Lag, "uiPhs4Lag")
        Me.uiPhs4Lag.Name = "uiPhs4Lag"
        Me.uiPhs4Lag.RangeAttributeCollection = Nothing
        Me.uiPhs4Lag.SelectedDisplayUnitIndex = CType(-1, Short)
        Me.uiPhs4Lag.SelectedRangeAttributesIndex = CType(-1, Short)
        Me.uiPhs4Lag.SpecialConversion = Nothing
        Me.uiPhs4Lag.Unit = Nothing
        '
        'uiT2Label
        '
        resources.ApplyResources(Me.uiT2Label, "uiT2Label")
        Me.uiT2Label.Name = "uiT2Label"
        '
        'uiT4Label
        '
        resources.ApplyResources(Me.uiT4Label, "uiT4Label")
        Me.uiT4Label.Name = "uiT4Label"
        '
        'uiTCLabel
        '
        resources.ApplyResources(Me.uiTCLabel, "uiTCLabel")
        Me.uiTCLabel.Name = "uiTCLabel"
        '
        'uiT11Label
        '
        resources.ApplyResources(Me.uiT11Label, "uiT11Label")
        Me.uiT11Label.Name = "uiT11Label"
        '
        'uiT3Label
        '
        resources.ApplyResources(Me.uiT3Label, "uiT3Label")
        Me.uiT3Label.Name = "uiT3Label"
        '
        'uiTBLabel
        '
        resources.ApplyResources(Me.uiTBLabel, "uiTBLabel")
        Me.uiTBLabel.Name = "uiTBLabel"
        '
        'uiT10Label
        '
        resources.ApplyResources(Me.uiT10Label, "uiT10Label")
        Me.uiT10Label.Name = "uiT10Label"
        '
        'uiPlot
        '
        resources.ApplyResources(Me.uiPlot, "uiPlot")
        Me.uiPlot.Name = "uiPlot"
        Me.uiPlot.UseVisualStyleBackColor = True
        '
        'uiLoadDefaults
        '
        resources.ApplyResources(Me.uiLoadDefaults, "uiLoadDefaults")
        Me.uiLoadDefaults.Name = "uiLoadDefaults"
        Me.uiLoadDefaults.UseVisualStyleBackColor = True
        '
        'uiLoadFromPSS
        '
        resources.ApplyResources(Me.uiLoadFromPSS, "uiLoadFromPSS")
        Me.uiLoadFromPSS.Name = "uiLoadFromPSS"
        Me.uiLoadFromPSS.UseVisualStyleBackColor = True
        '
        'uiSaveToPSS
        '
        resources.ApplyResources(Me.uiSaveToPSS, "uiSaveToPSS")
        Me.uiSaveToPSS.Name = "uiSaveToPSS"
        Me.uiSaveToPSS.UseVisualStyleBackColor = True
        '
        'uiEnable
        '
        resources.ApplyResources(Me.uiEnable, "uiEnable")
        Me.uiEnable.Name = "uiEnable"
        Me.uiEnable.UseVisualStyleBackColor = True
        '
        'PhaseCompensationControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiEnable)
        Me.Controls.Add(Me.uiPhaseCompPanel)
        Me.Name = "PhaseCompensationControl"
        Me.uiPhaseCompPanel.ResumeLayout(False)
        Me.uiPhaseCompPanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiPhaseCompPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents BaslerTitle1 As Basler.BESTCOMSPro.CustomControls.BaslerTitle
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiPhs1Lead As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiT1Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiPhs1Lag As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs2Lead As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs2Lag As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs3Lead As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs3Lag As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs4Lead As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiPhs4Lag As Basler.BESTCOMSPro.CustomControls.NumericTextBox
    Private WithEvents uiT2Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiT4Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiTCLabel As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiT11Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiT3Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiTBLabel As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiT10Label As Basler.BESTCOMSPro.CustomControls.BaslerLabel
    Private WithEvents uiLoadDefaults As System.Windows.Forms.Button
    Private WithEvents uiOpenFile As System.Windows.Forms.Button
    Private WithEvents uiLoadFromPSS As System.Windows.Forms.Button
    Private WithEvents uiSaveFile As System.Windows.Forms.Button
    Private WithEvents uiSaveToPSS As System.Windows.Forms.Button
    Private WithEvents uiPlot As System.Windows.Forms.Button
    Private WithEvents uiEnable As System.Windows.Forms.CheckBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
