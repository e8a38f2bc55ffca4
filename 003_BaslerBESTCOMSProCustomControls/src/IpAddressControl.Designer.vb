<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IpAddressControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IpAddressControl))
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.uiIP1 = New Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
        Me.uiIP2 = New Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
        Me.uiIP3 = New Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
        Me.uiIP4 = New Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
        Me.SuspendLayout()
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label23
        '
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
        '
        'Label24
        '
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'uiIP1
        '
        Me.uiIP1.ConvertMinMaxValues = False
        Me.uiIP1.DeviceData = Nothing
        Me.uiIP1.DeviceFormat = Nothing
        Me.uiIP1.DeviceNumIncrement = Nothing
        Me.uiIP1.DeviceNumMax = Nothing
        Me.uiIP1.DeviceNumMin = Nothing
        Me.uiIP1.DeviceNumZeroAllowed = False
        Me.uiIP1.DeviceScalingFactor = 0
        Me.uiIP1.DisplayUnitCollection = Nothing
        Me.uiIP1.GetErrorType = ControlHelpers.NumericErrorType.NoErrors
        Me.uiIP1.IsValidObject = False
        resources.ApplyResources(Me.uiIP1, "uiIP1")
        Me.uiIP1.Name = "uiIP1"
        Me.uiIP1.RangeAttributeCollection = Nothing
        Me.uiIP1.SelectedDisplayUnitIndex = 0
        Me.uiIP1.SelectedRangeAttributesIndex = 0
        Me.uiIP1.SpecialConversion = Nothing
        Me.uiIP1.Unit = Nothing
        '
        'uiIP2
        '
        Me.uiIP2.ConvertMinMaxValues = False
        Me.uiIP2.DeviceData = Nothing
        Me.uiIP2.DeviceFormat = Nothing
        Me.uiIP2.DeviceNumIncrement = Nothing
        Me.uiIP2.DeviceNumMax = Nothing
        Me.uiIP2.DeviceNumMin = Nothing
        Me.uiIP2.DeviceNumZeroAllowed = False
        Me.uiIP2.DeviceScalingFactor = 0
        Me.uiIP2.DisplayUnitCollection = Nothing
        Me.uiIP2.GetErrorType = ControlHelpers.NumericErrorType.NoErrors
        Me.uiIP2.IsValidObject = False
        resources.ApplyResources(Me.uiIP2, "uiIP2")
        Me.uiIP2.Name = "uiIP2"
        Me.uiIP2.RangeAttributeCollection = Nothing
        Me.uiIP2.SelectedDisplayUnitIndex = 0
        Me.uiIP2.SelectedRangeAttributesIndex = 0
        Me.uiIP2.SpecialConversion = Nothing
        Me.uiIP2.Unit = Nothing
        '
        'uiIP3
        '
        Me.uiIP3.ConvertMinMaxValues = False
        Me.uiIP3.DeviceData = Nothing
        Me.uiIP3.DeviceFormat = Nothing
        Me.uiIP3.DeviceNumIncrement = Nothing
        Me.uiIP3.DeviceNumMax = Nothing
        Me.uiIP3.DeviceNumMin = Nothing
        Me.uiIP3.DeviceNumZeroAllowed = False
        Me.uiIP3.DeviceScalingFactor = 0
        Me.uiIP3.DisplayUnitCollection = Nothing
        Me.uiIP3.GetErrorType = ControlHelpers.NumericErrorType.NoErrors
        Me.uiIP3.IsValidObject = False
        resources.ApplyResources(Me.uiIP3, "uiIP3")
        Me.uiIP3.Name = "uiIP3"
        Me.uiIP3.RangeAttributeCollection = Nothing
        Me.uiIP3.SelectedDisplayUnitIndex = 0
        Me.uiIP3.SelectedRangeAttributesIndex = 0
        Me.uiIP3.SpecialConversion = Nothing
        Me.uiIP3.Unit = Nothing
        '
        'uiIP4
        '
        Me.uiIP4.ConvertMinMaxValues = False
        Me.uiIP4.DeviceData = Nothing
        Me.uiIP4.DeviceFormat = Nothing
        Me.uiIP4.DeviceNumIncrement = Nothing
        Me.uiIP4.DeviceNumMax = Nothing
        Me.uiIP4.DeviceNumMin = Nothing
        Me.uiIP4.DeviceNumZeroAllowed = False
        Me.uiIP4.DeviceScalingFactor = 0
        Me.uiIP4.DisplayUnitCollection = Nothing
        Me.uiIP4.GetErrorType = ControlHelpers.NumericErrorType.NoErrors
        Me.uiIP4.IsValidObject = False
        resources.ApplyResources(Me.uiIP4, "uiIP4")
        Me.uiIP4.Name = "uiIP4"
        Me.uiIP4.RangeAttributeCollection = Nothing
        Me.uiIP4.SelectedDisplayUnitIndex = 0
        Me.uiIP4.SelectedRangeAttributesIndex = 0
        Me.uiIP4.SpecialConversion = Nothing
        Me.uiIP4.Unit = Nothing
        '
        'IpAddressControl
        '
        Me.Controls.Add(Me.uiIP4)
        Me.Controls.Add(Me.uiIP3)
        Me.Controls.Add(Me.uiIP2)
        Me.Controls.Add(Me.uiIP1)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label24)
        Me.Name = "IpAddressControl"
        resources.ApplyResources(Me, "$this")
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label22 As System.Windows.Forms.Label
    Private WithEvents Label23 As System.Windows.Forms.Label
    Private WithEvents Label24 As System.Windows.Forms.Label
    Private WithEvents uiIP1 As Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
    Private WithEvents uiIP2 As Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
    Private WithEvents uiIP3 As Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox
    Private WithEvents uiIP4 As Basler.BESTCOMSPro.CustomControls.IpAddressControl.IpNumericTextBox

End Class
