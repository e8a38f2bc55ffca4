<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DieselEngineSettings
    Inherits Basler.BESTCOMSPro.DECS_2100.BaseSimView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DieselEngineSettings))
        Me.uiTa = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSpeedDroop = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKi = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMinIntegrator = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMaxValve = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMinValve = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMaxIntegrator = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTa
        '
        resources.ApplyResources(Me.uiTa, "uiTa")
        Me.uiTa.BackColor = System.Drawing.SystemColors.Control
        Me.uiTa.Name = "uiTa"
        Me.uiTa.Prop_DataTypeFmt = Nothing
        Me.uiTa.ShowCaption = True
        Me.uiTa.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiTa.TextBoxWidth = 120
        '
        'uiSpeedDroop
        '
        resources.ApplyResources(Me.uiSpeedDroop, "uiSpeedDroop")
        Me.uiSpeedDroop.BackColor = System.Drawing.SystemColors.Control
        Me.uiSpeedDroop.Name = "uiSpeedDroop"
        Me.uiSpeedDroop.Prop_DataTypeFmt = Nothing
        Me.uiSpeedDroop.ShowCaption = True
        Me.uiSpeedDroop.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiSpeedDroop.TextBoxWidth = 120
        '
        'uiKp
        '
        resources.ApplyResources(Me.uiKp, "uiKp")
        Me.uiKp.BackColor = System.Drawing.SystemColors.Control
        Me.uiKp.Name = "uiKp"
        Me.uiKp.Prop_DataTypeFmt = Nothing
        Me.uiKp.ShowCaption = True
        Me.uiKp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiKp.TextBoxWidth = 120
        '
        'uiKd
        '
        resources.ApplyResources(Me.uiKd, "uiKd")
        Me.uiKd.BackColor = System.Drawing.SystemColors.Control
        Me.uiKd.Name = "uiKd"
        Me.uiKd.Prop_DataTypeFmt = Nothing
        Me.uiKd.ShowCaption = True
        Me.uiKd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiKd.TextBoxWidth = 120
        '
        'uiKi
        '
        resources.ApplyResources(Me.uiKi, "uiKi")
        Me.uiKi.BackColor = System.Drawing.SystemColors.Control
        Me.uiKi.Name = "uiKi"
        Me.uiKi.Prop_DataTypeFmt = Nothing
        Me.uiKi.ShowCaption = True
        Me.uiKi.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiKi.TextBoxWidth = 120
        '
        'uiTd
        '
        resources.ApplyResources(Me.uiTd, "uiTd")
        Me.uiTd.BackColor = System.Drawing.SystemColors.Control
        Me.uiTd.Name = "uiTd"
        Me.uiTd.Prop_DataTypeFmt = Nothing
        Me.uiTd.ShowCaption = True
        Me.uiTd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiTd.TextBoxWidth = 120
        '
        'uiTe
        '
        resources.ApplyResources(Me.uiTe, "uiTe")
        Me.uiTe.BackColor = System.Drawing.SystemColors.Control
        Me.uiTe.Name = "uiTe"
        Me.uiTe.Prop_DataTypeFmt = Nothing
        Me.uiTe.ShowCaption = True
        Me.uiTe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiTe.TextBoxWidth = 120
        '
        'uiMinIntegrator
        '
        resources.ApplyResources(Me.uiMinIntegrator, "uiMinIntegrator")
        Me.uiMinIntegrator.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinIntegrator.Name = "uiMinIntegrator"
        Me.uiMinIntegrator.Prop_DataTypeFmt = Nothing
        Me.uiMinIntegrator.ShowCaption = True
        Me.uiMinIntegrator.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiMinIntegrator.TextBoxWidth = 120
        '
        'uiMaxValve
        '
        resources.ApplyResources(Me.uiMaxValve, "uiMaxValve")
        Me.uiMaxValve.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxValve.Name = "uiMaxValve"
        Me.uiMaxValve.Prop_DataTypeFmt = Nothing
        Me.uiMaxValve.ShowCaption = True
        Me.uiMaxValve.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiMaxValve.TextBoxWidth = 120
        '
        'uiMinValve
        '
        resources.ApplyResources(Me.uiMinValve, "uiMinValve")
        Me.uiMinValve.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinValve.Name = "uiMinValve"
        Me.uiMinValve.Prop_DataTypeFmt = Nothing
        Me.uiMinValve.ShowCaption = True
        Me.uiMinValve.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiMinValve.TextBoxWidth = 120
        '
        'uiMaxIntegrator
        '
        resources.ApplyResources(Me.uiMaxIntegrator, "uiMaxIntegrator")
        Me.uiMaxIntegrator.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxIntegrator.Name = "uiMaxIntegrator"
        Me.uiMaxIntegrator.Prop_DataTypeFmt = Nothing
        Me.uiMaxIntegrator.ShowCaption = True
        Me.uiMaxIntegrator.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.FloatType
        Me.uiMaxIntegrator.TextBoxWidth = 120
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiTa, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSpeedDroop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTd, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKp, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMaxValve, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMinIntegrator, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMaxIntegrator, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKi, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMinValve, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKd, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTe, 0, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'DieselEngineSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DieselEngineSettings"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiTa As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSpeedDroop As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKi As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTe As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiMaxIntegrator As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiMinIntegrator As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiMaxValve As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiMinValve As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
