<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialingProperties
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialingProperties))
        Me.BaslerGroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiFlowWhereAmI2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.BaslerLabel2 = New System.Windows.Forms.Label()
        Me.uiCountryCode = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.BaslerLabel3 = New System.Windows.Forms.Label()
        Me.uiAreaCode = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiFlowWhereAmI1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.BaslerLabel1 = New System.Windows.Forms.Label()
        Me.uiLocation = New Basler.BESTCOMSPro.CustomControls.BaslerComboBox()
        Me.uiNew = New System.Windows.Forms.Button()
        Me.uiRemove = New System.Windows.Forms.Button()
        Me.BaslerGroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.BaslerLabel4 = New System.Windows.Forms.Label()
        Me.BaslerLabel5 = New System.Windows.Forms.Label()
        Me.BaslerLabel6 = New System.Windows.Forms.Label()
        Me.uiLocalOutside = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiLongOutside = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiFlowHowIDial2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiHasCallWait = New System.Windows.Forms.CheckBox()
        Me.uiCallWaitNum = New Basler.BESTCOMSPro.CustomControls.NumericTextBox()
        Me.uiDialAsLong = New System.Windows.Forms.CheckBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiFlowBottom = New System.Windows.Forms.FlowLayoutPanel()
        Me.BaslerGroupBox1.SuspendLayout()
        Me.uiFlowWhereAmI2.SuspendLayout()
        Me.uiFlowWhereAmI1.SuspendLayout()
        Me.BaslerGroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.uiFlowHowIDial2.SuspendLayout()
        Me.uiFlowBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'BaslerGroupBox1
        '
        Me.BaslerGroupBox1.Controls.Add(Me.uiFlowWhereAmI2)
        Me.BaslerGroupBox1.Controls.Add(Me.uiFlowWhereAmI1)
        Me.BaslerGroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.BaslerGroupBox1, "BaslerGroupBox1")
        Me.BaslerGroupBox1.Name = "BaslerGroupBox1"
        Me.BaslerGroupBox1.TabStop = False
        '
        'uiFlowWhereAmI2
        '
        Me.uiFlowWhereAmI2.Controls.Add(Me.BaslerLabel2)
        Me.uiFlowWhereAmI2.Controls.Add(Me.uiCountryCode)
        Me.uiFlowWhereAmI2.Controls.Add(Me.BaslerLabel3)
        Me.uiFlowWhereAmI2.Controls.Add(Me.uiAreaCode)
        resources.ApplyResources(Me.uiFlowWhereAmI2, "uiFlowWhereAmI2")
        Me.uiFlowWhereAmI2.Name = "uiFlowWhereAmI2"
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'uiCountryCode
        '
        Me.uiCountryCode.ConvertMinMaxValues = False
        Me.uiCountryCode.DeviceData = Nothing
        Me.uiCountryCode.DeviceFormat = Nothing
        Me.uiCountryCode.DeviceNumIncrement = Nothing
        Me.uiCountryCode.DeviceNumMax = Nothing
        Me.uiCountryCode.DeviceNumMin = Nothing
        Me.uiCountryCode.DeviceNumZeroAllowed = False
        Me.uiCountryCode.DeviceScalingFactor = 0
        Me.uiCountryCode.DisplayUnitCollection = Nothing
        Me.uiCountryCode.IsValidObject = False
        resources.ApplyResources(Me.uiCountryCode, "uiCountryCode")
        Me.uiCountryCode.Name = "uiCountryCode"
        Me.uiCountryCode.RangeAttributeCollection = Nothing
        Me.uiCountryCode.SelectedDisplayUnitIndex = -1
        Me.uiCountryCode.SelectedRangeAttributesIndex = -1
        Me.uiCountryCode.SpecialConversion = Nothing
        Me.uiCountryCode.Unit = Nothing
        '
        'BaslerLabel3
        '
        resources.ApplyResources(Me.BaslerLabel3, "BaslerLabel3")
        Me.BaslerLabel3.Name = "BaslerLabel3"
        '
        'uiAreaCode
        '
        Me.uiAreaCode.ConvertMinMaxValues = False
        Me.uiAreaCode.DeviceData = Nothing
        Me.uiAreaCode.DeviceFormat = Nothing
        Me.uiAreaCode.DeviceNumIncrement = Nothing
        Me.uiAreaCode.DeviceNumMax = Nothing
        Me.uiAreaCode.DeviceNumMin = Nothing
        Me.uiAreaCode.DeviceNumZeroAllowed = False
        Me.uiAreaCode.DeviceScalingFactor = 0
        Me.uiAreaCode.DisplayUnitCollection = Nothing
        Me.uiAreaCode.IsValidObject = False
        resources.ApplyResources(Me.uiAreaCode, "uiAreaCode")
        Me.uiAreaCode.Name = "uiAreaCode"
        Me.uiAreaCode.RangeAttributeCollection = Nothing
        Me.uiAreaCode.SelectedDisplayUnitIndex = -1
        Me.uiAreaCode.SelectedRangeAttributesIndex = -1
        Me.uiAreaCode.SpecialConversion = Nothing
        Me.uiAreaCode.Unit = Nothing
        '
        'uiFlowWhereAmI1
        '
        Me.uiFlowWhereAmI1.Controls.Add(Me.BaslerLabel1)
        Me.uiFlowWhereAmI1.Controls.Add(Me.uiLocation)
        Me.uiFlowWhereAmI1.Controls.Add(Me.uiNew)
        Me.uiFlowWhereAmI1.Controls.Add(Me.uiRemove)
        resources.ApplyResources(Me.uiFlowWhereAmI1, "uiFlowWhereAmI1")
        Me.uiFlowWhereAmI1.Name = "uiFlowWhereAmI1"
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'uiLocation
        '
        Me.uiLocation.DisableMouseWheelScrool = True
        Me.uiLocation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.uiLocation, "uiLocation")
        Me.uiLocation.FormattingEnabled = True
        Me.uiLocation.Name = "uiLocation"
        Me.uiLocation.OldState = 0
        Me.uiLocation.Tag = Nothing
        '
        'uiNew
        '
        resources.ApplyResources(Me.uiNew, "uiNew")
        Me.uiNew.Name = "uiNew"
        Me.uiNew.UseVisualStyleBackColor = True
        '
        'uiRemove
        '
        resources.ApplyResources(Me.uiRemove, "uiRemove")
        Me.uiRemove.Name = "uiRemove"
        Me.uiRemove.UseVisualStyleBackColor = True
        '
        'BaslerGroupBox2
        '
        Me.BaslerGroupBox2.Controls.Add(Me.Panel1)
        Me.BaslerGroupBox2.Controls.Add(Me.uiFlowHowIDial2)
        Me.BaslerGroupBox2.Controls.Add(Me.uiDialAsLong)
        Me.BaslerGroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        resources.ApplyResources(Me.BaslerGroupBox2, "BaslerGroupBox2")
        Me.BaslerGroupBox2.Name = "BaslerGroupBox2"
        Me.BaslerGroupBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.BaslerLabel4, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BaslerLabel5, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.BaslerLabel6, 3, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLocalOutside, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiLongOutside, 2, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'BaslerLabel4
        '
        resources.ApplyResources(Me.BaslerLabel4, "BaslerLabel4")
        Me.BaslerLabel4.Name = "BaslerLabel4"
        '
        'BaslerLabel5
        '
        resources.ApplyResources(Me.BaslerLabel5, "BaslerLabel5")
        Me.BaslerLabel5.Name = "BaslerLabel5"
        '
        'BaslerLabel6
        '
        resources.ApplyResources(Me.BaslerLabel6, "BaslerLabel6")
        Me.BaslerLabel6.Name = "BaslerLabel6"
        '
        'uiLocalOutside
        '
        Me.uiLocalOutside.ConvertMinMaxValues = False
        Me.uiLocalOutside.DeviceData = Nothing
        Me.uiLocalOutside.DeviceFormat = Nothing
        Me.uiLocalOutside.DeviceNumIncrement = Nothing
        Me.uiLocalOutside.DeviceNumMax = Nothing
        Me.uiLocalOutside.DeviceNumMin = Nothing
        Me.uiLocalOutside.DeviceNumZeroAllowed = False
        Me.uiLocalOutside.DeviceScalingFactor = 0
        Me.uiLocalOutside.DisplayUnitCollection = Nothing
        Me.uiLocalOutside.IsValidObject = False
        resources.ApplyResources(Me.uiLocalOutside, "uiLocalOutside")
        Me.uiLocalOutside.Name = "uiLocalOutside"
        Me.uiLocalOutside.RangeAttributeCollection = Nothing
        Me.uiLocalOutside.SelectedDisplayUnitIndex = -1
        Me.uiLocalOutside.SelectedRangeAttributesIndex = -1
        Me.uiLocalOutside.SpecialConversion = Nothing
        Me.uiLocalOutside.Unit = Nothing
        '
        'uiLongOutside
        '
        Me.uiLongOutside.ConvertMinMaxValues = False
        Me.uiLongOutside.DeviceData = Nothing
        Me.uiLongOutside.DeviceFormat = Nothing
        Me.uiLongOutside.DeviceNumIncrement = Nothing
        Me.uiLongOutside.DeviceNumMax = Nothing
        Me.uiLongOutside.DeviceNumMin = Nothing
        Me.uiLongOutside.DeviceNumZeroAllowed = False
        Me.uiLongOutside.DeviceScalingFactor = 0
        Me.uiLongOutside.DisplayUnitCollection = Nothing
        Me.uiLongOutside.IsValidObject = False
        resources.ApplyResources(Me.uiLongOutside, "uiLongOutside")
        Me.uiLongOutside.Name = "uiLongOutside"
        Me.uiLongOutside.RangeAttributeCollection = Nothing
        Me.uiLongOutside.SelectedDisplayUnitIndex = -1
        Me.uiLongOutside.SelectedRangeAttributesIndex = -1
        Me.uiLongOutside.SpecialConversion = Nothing
        Me.uiLongOutside.Unit = Nothing
        '
        'uiFlowHowIDial2
        '
        Me.uiFlowHowIDial2.Controls.Add(Me.uiHasCallWait)
        Me.uiFlowHowIDial2.Controls.Add(Me.uiCallWaitNum)
        resources.ApplyResources(Me.uiFlowHowIDial2, "uiFlowHowIDial2")
        Me.uiFlowHowIDial2.Name = "uiFlowHowIDial2"
        '
        'uiHasCallWait
        '
        resources.ApplyResources(Me.uiHasCallWait, "uiHasCallWait")
        Me.uiHasCallWait.Name = "uiHasCallWait"
        Me.uiHasCallWait.UseVisualStyleBackColor = True
        '
        'uiCallWaitNum
        '
        Me.uiCallWaitNum.ConvertMinMaxValues = False
        Me.uiCallWaitNum.DeviceData = Nothing
        Me.uiCallWaitNum.DeviceFormat = Nothing
        Me.uiCallWaitNum.DeviceNumIncrement = Nothing
        Me.uiCallWaitNum.DeviceNumMax = Nothing
        Me.uiCallWaitNum.DeviceNumMin = Nothing
        Me.uiCallWaitNum.DeviceNumZeroAllowed = False
        Me.uiCallWaitNum.DeviceScalingFactor = 0
        Me.uiCallWaitNum.DisplayUnitCollection = Nothing
        Me.uiCallWaitNum.IsValidObject = False
        resources.ApplyResources(Me.uiCallWaitNum, "uiCallWaitNum")
        Me.uiCallWaitNum.Name = "uiCallWaitNum"
        Me.uiCallWaitNum.RangeAttributeCollection = Nothing
        Me.uiCallWaitNum.SelectedDisplayUnitIndex = -1
        Me.uiCallWaitNum.SelectedRangeAttributesIndex = -1
        Me.uiCallWaitNum.SpecialConversion = Nothing
        Me.uiCallWaitNum.Unit = Nothing
        '
        'uiDialAsLong
        '
        resources.ApplyResources(Me.uiDialAsLong, "uiDialAsLong")
        Me.uiDialAsLong.Name = "uiDialAsLong"
        Me.uiDialAsLong.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiFlowBottom
        '
        Me.uiFlowBottom.Controls.Add(Me.uiOK)
        resources.ApplyResources(Me.uiFlowBottom, "uiFlowBottom")
        Me.uiFlowBottom.Name = "uiFlowBottom"
        '
        'DialingProperties
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiOK
        Me.ControlBox = False
        Me.Controls.Add(Me.uiFlowBottom)
        Me.Controls.Add(Me.BaslerGroupBox2)
        Me.Controls.Add(Me.BaslerGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "DialingProperties"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.BaslerGroupBox1.ResumeLayout(False)
        Me.uiFlowWhereAmI2.ResumeLayout(False)
        Me.uiFlowWhereAmI2.PerformLayout()
        Me.uiFlowWhereAmI1.ResumeLayout(False)
        Me.uiFlowWhereAmI1.PerformLayout()
        Me.BaslerGroupBox2.ResumeLayout(False)
        Me.BaslerGroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.uiFlowHowIDial2.ResumeLayout(False)
        Me.uiFlowHowIDial2.PerformLayout()
        Me.uiFlowBottom.ResumeLayout(False)
        Me.uiFlowBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BaslerGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiLocation As CustomControls.BaslerComboBox
    Friend WithEvents BaslerGroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents uiAreaCode As CustomControls.NumericTextBox
    Friend WithEvents BaslerLabel3 As System.Windows.Forms.Label
    Friend WithEvents BaslerLabel2 As System.Windows.Forms.Label
    Friend WithEvents uiCountryCode As CustomControls.NumericTextBox
    Friend WithEvents uiRemove As System.Windows.Forms.Button
    Friend WithEvents uiNew As System.Windows.Forms.Button
    Friend WithEvents BaslerLabel1 As System.Windows.Forms.Label
    Friend WithEvents uiLocalOutside As CustomControls.NumericTextBox
    Friend WithEvents BaslerLabel4 As System.Windows.Forms.Label
    Friend WithEvents uiDialAsLong As System.Windows.Forms.CheckBox
    Friend WithEvents uiCallWaitNum As CustomControls.NumericTextBox
    Friend WithEvents uiHasCallWait As System.Windows.Forms.CheckBox
    Friend WithEvents BaslerLabel6 As System.Windows.Forms.Label
    Friend WithEvents uiLongOutside As CustomControls.NumericTextBox
    Friend WithEvents BaslerLabel5 As System.Windows.Forms.Label
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiFlowWhereAmI2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiFlowWhereAmI1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiFlowHowIDial2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiFlowBottom As FlowLayoutPanel
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Panel1 As Panel
End Class
