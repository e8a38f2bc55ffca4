<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModbusConfigurationView
	Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ModbusConfigurationView))
        Me.uiSave = New System.Windows.Forms.Button()
        Me.uiModBusList = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiEnableUpdate = New System.Windows.Forms.CheckBox()
        Me.uiReload = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiModBusList.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSave
        '
        resources.ApplyResources(Me.uiSave, "uiSave")
        Me.uiSave.Name = "uiSave"
        Me.uiSave.UseVisualStyleBackColor = True
        '
        'uiModBusList
        '
        resources.ApplyResources(Me.uiModBusList, "uiModBusList")
        Me.uiModBusList.Controls.Add(Me.Label1, 1, 0)
        Me.uiModBusList.Controls.Add(Me.Label2, 0, 0)
        Me.uiModBusList.Controls.Add(Me.Label3, 2, 0)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.uiModBusList, True)
        Me.uiModBusList.Name = "uiModBusList"
        Me.uiModBusList.Tag = "TblLayPan"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.Label1.Tag = "CurAddr"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.Label2.Tag = "Cntrl"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.Label3.Tag = "NewAddr"
        '
        'uiEnableUpdate
        '
        resources.ApplyResources(Me.uiEnableUpdate, "uiEnableUpdate")
        Me.uiEnableUpdate.Name = "uiEnableUpdate"
        Me.uiEnableUpdate.UseVisualStyleBackColor = True
        '
        'uiReload
        '
        resources.ApplyResources(Me.uiReload, "uiReload")
        Me.uiReload.Name = "uiReload"
        Me.uiReload.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiModBusList)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiEnableUpdate)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSave)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiReload)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'ModbusConfigurationView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ModbusConfigurationView"
        Me.uiModBusList.ResumeLayout(False)
        Me.uiModBusList.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiSave As System.Windows.Forms.Button
    Private WithEvents uiModBusList As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiEnableUpdate As System.Windows.Forms.CheckBox
    Private WithEvents uiReload As System.Windows.Forms.Button
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
