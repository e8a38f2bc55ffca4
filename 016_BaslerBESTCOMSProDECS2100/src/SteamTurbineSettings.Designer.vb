<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SteamTurbineSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SteamTurbineSettings))
        Me.uiKi = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiSpeedDroop = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFlp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFip = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiFhp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTco = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTrh = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTch = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiMaxIntegrator = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMinIntegrator = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMaxValve = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiMinValve = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTe = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTg = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiKi
        '
        resources.ApplyResources(Me.uiKi, "uiKi")
        Me.uiKi.BackColor = System.Drawing.SystemColors.Control
        Me.uiKi.Name = "uiKi"
        Me.uiKi.Prop_DataTypeFmt = Nothing
        Me.uiKi.ShowCaption = True
        Me.uiKi.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKi.TextBoxWidth = 120
        '
        'uiSpeedDroop
        '
        resources.ApplyResources(Me.uiSpeedDroop, "uiSpeedDroop")
        Me.uiSpeedDroop.BackColor = System.Drawing.SystemColors.Control
        Me.uiSpeedDroop.Name = "uiSpeedDroop"
        Me.uiSpeedDroop.Prop_DataTypeFmt = Nothing
        Me.uiSpeedDroop.ShowCaption = True
        Me.uiSpeedDroop.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiSpeedDroop.TextBoxWidth = 120
        '
        'uiKp
        '
        resources.ApplyResources(Me.uiKp, "uiKp")
        Me.uiKp.BackColor = System.Drawing.SystemColors.Control
        Me.uiKp.Name = "uiKp"
        Me.uiKp.Prop_DataTypeFmt = Nothing
        Me.uiKp.ShowCaption = True
        Me.uiKp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKp.TextBoxWidth = 120
        '
        'uiFlp
        '
        resources.ApplyResources(Me.uiFlp, "uiFlp")
        Me.uiFlp.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlp.Name = "uiFlp"
        Me.uiFlp.Prop_DataTypeFmt = Nothing
        Me.uiFlp.ShowCaption = True
        Me.uiFlp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiFlp.TextBoxWidth = 120
        '
        'uiFip
        '
        resources.ApplyResources(Me.uiFip, "uiFip")
        Me.uiFip.BackColor = System.Drawing.SystemColors.Control
        Me.uiFip.Name = "uiFip"
        Me.uiFip.Prop_DataTypeFmt = Nothing
        Me.uiFip.ShowCaption = True
        Me.uiFip.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiFip.TextBoxWidth = 120
        '
        'uiFhp
        '
        resources.ApplyResources(Me.uiFhp, "uiFhp")
        Me.uiFhp.BackColor = System.Drawing.SystemColors.Control
        Me.uiFhp.Name = "uiFhp"
        Me.uiFhp.Prop_DataTypeFmt = Nothing
        Me.uiFhp.ShowCaption = True
        Me.uiFhp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiFhp.TextBoxWidth = 120
        '
        'uiTco
        '
        resources.ApplyResources(Me.uiTco, "uiTco")
        Me.uiTco.BackColor = System.Drawing.SystemColors.Control
        Me.uiTco.Name = "uiTco"
        Me.uiTco.Prop_DataTypeFmt = Nothing
        Me.uiTco.ShowCaption = True
        Me.uiTco.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.IntegerType
        Me.uiTco.TextBoxWidth = 120
        '
        'uiTrh
        '
        resources.ApplyResources(Me.uiTrh, "uiTrh")
        Me.uiTrh.BackColor = System.Drawing.SystemColors.Control
        Me.uiTrh.Name = "uiTrh"
        Me.uiTrh.Prop_DataTypeFmt = Nothing
        Me.uiTrh.ShowCaption = True
        Me.uiTrh.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.IntegerType
        Me.uiTrh.TextBoxWidth = 120
        '
        'uiTch
        '
        resources.ApplyResources(Me.uiTch, "uiTch")
        Me.uiTch.BackColor = System.Drawing.SystemColors.Control
        Me.uiTch.Name = "uiTch"
        Me.uiTch.Prop_DataTypeFmt = Nothing
        Me.uiTch.ShowCaption = True
        Me.uiTch.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.IntegerType
        Me.uiTch.TextBoxWidth = 120
        '
        'uiTd
        '
        resources.ApplyResources(Me.uiTd, "uiTd")
        Me.uiTd.BackColor = System.Drawing.SystemColors.Control
        Me.uiTd.Name = "uiTd"
        Me.uiTd.Prop_DataTypeFmt = Nothing
        Me.uiTd.ShowCaption = True
        Me.uiTd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTd.TextBoxWidth = 120
        '
        'uiKd
        '
        resources.ApplyResources(Me.uiKd, "uiKd")
        Me.uiKd.BackColor = System.Drawing.SystemColors.Control
        Me.uiKd.Name = "uiKd"
        Me.uiKd.Prop_DataTypeFmt = Nothing
        Me.uiKd.ShowCaption = True
        Me.uiKd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKd.TextBoxWidth = 120
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiFlp, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.uiFip, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiFhp, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTco, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTrh, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTch, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKp, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKi, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMaxIntegrator, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMinIntegrator, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.uiKd, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTd, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSpeedDroop, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMaxValve, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiMinValve, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTe, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.uiTg, 1, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiMaxIntegrator
        '
        resources.ApplyResources(Me.uiMaxIntegrator, "uiMaxIntegrator")
        Me.uiMaxIntegrator.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxIntegrator.Name = "uiMaxIntegrator"
        Me.uiMaxIntegrator.Prop_DataTypeFmt = Nothing
        Me.uiMaxIntegrator.ShowCaption = True
        Me.uiMaxIntegrator.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiMaxIntegrator.TextBoxWidth = 120
        '
        'uiMinIntegrator
        '
        resources.ApplyResources(Me.uiMinIntegrator, "uiMinIntegrator")
        Me.uiMinIntegrator.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinIntegrator.Name = "uiMinIntegrator"
        Me.uiMinIntegrator.Prop_DataTypeFmt = Nothing
        Me.uiMinIntegrator.ShowCaption = True
        Me.uiMinIntegrator.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiMinIntegrator.TextBoxWidth = 120
        '
        'uiMaxValve
        '
        resources.ApplyResources(Me.uiMaxValve, "uiMaxValve")
        Me.uiMaxValve.BackColor = System.Drawing.SystemColors.Control
        Me.uiMaxValve.Name = "uiMaxValve"
        Me.uiMaxValve.Prop_DataTypeFmt = Nothing
        Me.uiMaxValve.ShowCaption = True
        Me.uiMaxValve.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiMaxValve.TextBoxWidth = 120
        '
        'uiMinValve
        '
        resources.ApplyResources(Me.uiMinValve, "uiMinValve")
        Me.uiMinValve.BackColor = System.Drawing.SystemColors.Control
        Me.uiMinValve.Name = "uiMinValve"
        Me.uiMinValve.Prop_DataTypeFmt = Nothing
        Me.uiMinValve.ShowCaption = True
        Me.uiMinValve.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiMinValve.TextBoxWidth = 120
        '
        'uiTe
        '
        resources.ApplyResources(Me.uiTe, "uiTe")
        Me.uiTe.BackColor = System.Drawing.SystemColors.Control
        Me.uiTe.Name = "uiTe"
        Me.uiTe.Prop_DataTypeFmt = Nothing
        Me.uiTe.ShowCaption = True
        Me.uiTe.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTe.TextBoxWidth = 120
        '
        'uiTg
        '
        resources.ApplyResources(Me.uiTg, "uiTg")
        Me.uiTg.BackColor = System.Drawing.SystemColors.Control
        Me.uiTg.Name = "uiTg"
        Me.uiTg.Prop_DataTypeFmt = Nothing
        Me.uiTg.ShowCaption = True
        Me.uiTg.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTg.TextBoxWidth = 120
        '
        'SteamTurbineSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "SteamTurbineSettings"
        Me.Controls.SetChildIndex(Me.TableLayoutPanel1, 0)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiKi As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiSpeedDroop As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiKp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiKd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiFip As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiFhp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTco As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTrh As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTch As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiTd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents uiFlp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents uiMaxIntegrator As MainLibrary.EZTextBoxBasic
    Private WithEvents uiMinIntegrator As MainLibrary.EZTextBoxBasic
    Private WithEvents uiMaxValve As MainLibrary.EZTextBoxBasic
    Private WithEvents uiMinValve As MainLibrary.EZTextBoxBasic
    Private WithEvents uiTe As MainLibrary.EZTextBoxBasic
    Private WithEvents uiTg As MainLibrary.EZTextBoxBasic
End Class
