<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HydroTurbineSettings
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HydroTurbineSettings))
		Me.uiRt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiSpeedDroop = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiKs = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiH0 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiUnl = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiAt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiTw = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiDb = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiRmaxClose = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiRmaxOpen = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiTr = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiTg = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiTp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.uiGrp = New System.Windows.Forms.GroupBox()
		Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
		Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
		Me.uiDTurb = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
		Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
		Me.uiGrp.SuspendLayout()
		Me.FlowLayoutPanel3.SuspendLayout()
		Me.FlowLayoutPanel1.SuspendLayout()
		Me.FlowLayoutPanel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'uiRt
		'
		resources.ApplyResources(Me.uiRt, "uiRt")
		Me.uiRt.BackColor = System.Drawing.SystemColors.Control
		Me.uiRt.Name = "uiRt"
		Me.uiRt.Prop_DataTypeFmt = Nothing
		Me.uiRt.ShowCaption = True
		Me.uiRt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiRt.TextBoxWidth = 120
		'
		'uiSpeedDroop
		'
		resources.ApplyResources(Me.uiSpeedDroop, "uiSpeedDroop")
		Me.uiSpeedDroop.BackColor = System.Drawing.SystemColors.Control
		Me.uiSpeedDroop.Name = "uiSpeedDroop"
		Me.uiSpeedDroop.Prop_DataTypeFmt = Nothing
		Me.uiSpeedDroop.ShowCaption = True
		Me.uiSpeedDroop.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiSpeedDroop.TextBoxWidth = 120
		'
		'uiKs
		'
		resources.ApplyResources(Me.uiKs, "uiKs")
		Me.uiKs.BackColor = System.Drawing.SystemColors.Control
		Me.uiKs.Name = "uiKs"
		Me.uiKs.Prop_DataTypeFmt = Nothing
		Me.uiKs.ShowCaption = True
		Me.uiKs.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiKs.TextBoxWidth = 120
		'
		'uiH0
		'
		resources.ApplyResources(Me.uiH0, "uiH0")
		Me.uiH0.BackColor = System.Drawing.SystemColors.Control
		Me.uiH0.Name = "uiH0"
		Me.uiH0.Prop_DataTypeFmt = Nothing
		Me.uiH0.ShowCaption = True
		Me.uiH0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiH0.TextBoxWidth = 120
		'
		'uiUnl
		'
		resources.ApplyResources(Me.uiUnl, "uiUnl")
		Me.uiUnl.BackColor = System.Drawing.SystemColors.Control
		Me.uiUnl.Name = "uiUnl"
		Me.uiUnl.Prop_DataTypeFmt = Nothing
		Me.uiUnl.ShowCaption = True
		Me.uiUnl.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiUnl.TextBoxWidth = 120
		'
		'uiAt
		'
		resources.ApplyResources(Me.uiAt, "uiAt")
		Me.uiAt.BackColor = System.Drawing.SystemColors.Control
		Me.uiAt.Name = "uiAt"
		Me.uiAt.Prop_DataTypeFmt = Nothing
		Me.uiAt.ShowCaption = True
		Me.uiAt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiAt.TextBoxWidth = 120
		'
		'uiTw
		'
		resources.ApplyResources(Me.uiTw, "uiTw")
		Me.uiTw.BackColor = System.Drawing.SystemColors.Control
		Me.uiTw.Name = "uiTw"
		Me.uiTw.Prop_DataTypeFmt = Nothing
		Me.uiTw.ShowCaption = True
		Me.uiTw.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiTw.TextBoxWidth = 120
		'
		'uiDb
		'
		resources.ApplyResources(Me.uiDb, "uiDb")
		Me.uiDb.BackColor = System.Drawing.SystemColors.Control
		Me.uiDb.Name = "uiDb"
		Me.uiDb.Prop_DataTypeFmt = Nothing
		Me.uiDb.ShowCaption = True
		Me.uiDb.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiDb.TextBoxWidth = 120
		'
		'uiRmaxClose
		'
		resources.ApplyResources(Me.uiRmaxClose, "uiRmaxClose")
		Me.uiRmaxClose.BackColor = System.Drawing.SystemColors.Control
		Me.uiRmaxClose.Name = "uiRmaxClose"
		Me.uiRmaxClose.Prop_DataTypeFmt = Nothing
		Me.uiRmaxClose.ShowCaption = True
		Me.uiRmaxClose.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiRmaxClose.TextBoxWidth = 120
		'
		'uiRmaxOpen
		'
		resources.ApplyResources(Me.uiRmaxOpen, "uiRmaxOpen")
		Me.uiRmaxOpen.BackColor = System.Drawing.SystemColors.Control
		Me.uiRmaxOpen.Name = "uiRmaxOpen"
		Me.uiRmaxOpen.Prop_DataTypeFmt = Nothing
		Me.uiRmaxOpen.ShowCaption = True
		Me.uiRmaxOpen.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiRmaxOpen.TextBoxWidth = 120
		'
		'uiTr
		'
		resources.ApplyResources(Me.uiTr, "uiTr")
		Me.uiTr.BackColor = System.Drawing.SystemColors.Control
		Me.uiTr.Name = "uiTr"
		Me.uiTr.Prop_DataTypeFmt = Nothing
		Me.uiTr.ShowCaption = True
		Me.uiTr.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiTr.TextBoxWidth = 120
		'
		'uiTg
		'
		resources.ApplyResources(Me.uiTg, "uiTg")
		Me.uiTg.BackColor = System.Drawing.SystemColors.Control
		Me.uiTg.Name = "uiTg"
		Me.uiTg.Prop_DataTypeFmt = Nothing
		Me.uiTg.ShowCaption = True
		Me.uiTg.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiTg.TextBoxWidth = 120
		'
		'uiTp
		'
		resources.ApplyResources(Me.uiTp, "uiTp")
		Me.uiTp.BackColor = System.Drawing.SystemColors.Control
		Me.uiTp.Name = "uiTp"
		Me.uiTp.Prop_DataTypeFmt = Nothing
		Me.uiTp.ShowCaption = True
		Me.uiTp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiTp.TextBoxWidth = 120
		'
		'uiGrp
		'
		resources.ApplyResources(Me.uiGrp, "uiGrp")
		Me.uiGrp.Controls.Add(Me.FlowLayoutPanel3)
		Me.uiGrp.Name = "uiGrp"
		Me.uiGrp.TabStop = False
		'
		'FlowLayoutPanel3
		'
		resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
		Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel1)
		Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel2)
		Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
		'
		'FlowLayoutPanel1
		'
		resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
		Me.FlowLayoutPanel1.Controls.Add(Me.uiSpeedDroop)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiRt)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiKs)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiTp)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiTg)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiTr)
		Me.FlowLayoutPanel1.Controls.Add(Me.uiDTurb)
		Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
		'
		'uiDTurb
		'
		resources.ApplyResources(Me.uiDTurb, "uiDTurb")
		Me.uiDTurb.BackColor = System.Drawing.SystemColors.Control
		Me.uiDTurb.Name = "uiDTurb"
		Me.uiDTurb.Prop_DataTypeFmt = Nothing
		Me.uiDTurb.ShowCaption = True
		Me.uiDTurb.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.eNumeric
		Me.uiDTurb.TextBoxWidth = 120
		'
		'FlowLayoutPanel2
		'
		resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
		Me.FlowLayoutPanel2.Controls.Add(Me.uiRmaxOpen)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiRmaxClose)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiDb)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiTw)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiAt)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiUnl)
		Me.FlowLayoutPanel2.Controls.Add(Me.uiH0)
		Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
		'
		'HydroTurbineSettings
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.uiGrp)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "HydroTurbineSettings"
		Me.Controls.SetChildIndex(Me.uiGrp, 0)
		Me.uiGrp.ResumeLayout(False)
		Me.uiGrp.PerformLayout()
		Me.FlowLayoutPanel3.ResumeLayout(False)
		Me.FlowLayoutPanel3.PerformLayout()
		Me.FlowLayoutPanel1.ResumeLayout(False)
		Me.FlowLayoutPanel1.PerformLayout()
		Me.FlowLayoutPanel2.ResumeLayout(False)
		Me.FlowLayoutPanel2.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents uiRt As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiSpeedDroop As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiKs As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiUnl As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiAt As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiTw As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiDb As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiRmaxOpen As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiTg As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiTp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiTr As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiRmaxClose As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiH0 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
	Friend WithEvents uiGrp As System.Windows.Forms.GroupBox
	Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
	Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
	Private WithEvents uiDTurb As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
