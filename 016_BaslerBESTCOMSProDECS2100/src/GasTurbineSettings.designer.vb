<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GasTurbineSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GasTurbineSettings))
        Me.grpFuel = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiVcemax = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiVcemin = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK3 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiWmin = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTf = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKf = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.grpValve = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiA = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiB = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiC = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.grpSpeed = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiKdroop = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTtd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.grpRad = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiK4 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiK5 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT3 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.grpPID = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel13 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiKp = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiKd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiKi = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiImax = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiImin = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.tbcGasTurb = New System.Windows.Forms.TabControl()
        Me.tbpPFS = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.tbpTTR = New System.Windows.Forms.TabPage()
        Me.flpTTR = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpTemp = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiT5 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTt = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTcmax = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTcmin = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiT4 = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTr = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.grpCompress = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiEcr = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiEtd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.uiTcd = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.grpFuel.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.grpValve.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.grpSpeed.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.grpRad.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.grpPID.SuspendLayout()
        Me.FlowLayoutPanel13.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.tbcGasTurb.SuspendLayout()
        Me.tbpPFS.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.tbpTTR.SuspendLayout()
        Me.flpTTR.SuspendLayout()
        Me.grpTemp.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.grpCompress.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFuel
        '
        resources.ApplyResources(Me.grpFuel, "grpFuel")
        Me.grpFuel.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel9.SetFlowBreak(Me.grpFuel, True)
        Me.grpFuel.Name = "grpFuel"
        Me.grpFuel.TabStop = False
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel10)
        Me.FlowLayoutPanel3.Controls.Add(Me.grpValve)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiVcemax)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiVcemin)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiK3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiVcemax
        '
        resources.ApplyResources(Me.uiVcemax, "uiVcemax")
        Me.uiVcemax.BackColor = System.Drawing.SystemColors.Control
        Me.uiVcemax.Name = "uiVcemax"
        Me.uiVcemax.ShowCaption = True
        Me.uiVcemax.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiVcemax.TextBoxWidth = 120
        '
        'uiVcemin
        '
        resources.ApplyResources(Me.uiVcemin, "uiVcemin")
        Me.uiVcemin.BackColor = System.Drawing.SystemColors.Control
        Me.uiVcemin.Name = "uiVcemin"
        Me.uiVcemin.ShowCaption = True
        Me.uiVcemin.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiVcemin.TextBoxWidth = 120
        '
        'uiK3
        '
        resources.ApplyResources(Me.uiK3, "uiK3")
        Me.uiK3.BackColor = System.Drawing.SystemColors.Control
        Me.uiK3.Name = "uiK3"
        Me.uiK3.ShowCaption = True
        Me.uiK3.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiK3.TextBoxWidth = 120
        '
        'FlowLayoutPanel10
        '
        resources.ApplyResources(Me.FlowLayoutPanel10, "FlowLayoutPanel10")
        Me.FlowLayoutPanel10.Controls.Add(Me.uiWmin)
        Me.FlowLayoutPanel10.Controls.Add(Me.uiTf)
        Me.FlowLayoutPanel10.Controls.Add(Me.uiKf)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        '
        'uiWmin
        '
        resources.ApplyResources(Me.uiWmin, "uiWmin")
        Me.uiWmin.BackColor = System.Drawing.SystemColors.Control
        Me.uiWmin.Name = "uiWmin"
        Me.uiWmin.ShowCaption = True
        Me.uiWmin.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiWmin.TextBoxWidth = 120
        '
        'uiTf
        '
        resources.ApplyResources(Me.uiTf, "uiTf")
        Me.uiTf.BackColor = System.Drawing.SystemColors.Control
        Me.uiTf.Name = "uiTf"
        Me.uiTf.ShowCaption = True
        Me.uiTf.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTf.TextBoxWidth = 120
        '
        'uiKf
        '
        resources.ApplyResources(Me.uiKf, "uiKf")
        Me.uiKf.BackColor = System.Drawing.SystemColors.Control
        Me.uiKf.Name = "uiKf"
        Me.uiKf.ShowCaption = True
        Me.uiKf.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKf.TextBoxWidth = 120
        '
        'grpValve
        '
        resources.ApplyResources(Me.grpValve, "grpValve")
        Me.grpValve.Controls.Add(Me.FlowLayoutPanel8)
        Me.grpValve.MinimumSize = New System.Drawing.Size(0, 180)
        Me.grpValve.Name = "grpValve"
        Me.grpValve.TabStop = False
        '
        'FlowLayoutPanel8
        '
        resources.ApplyResources(Me.FlowLayoutPanel8, "FlowLayoutPanel8")
        Me.FlowLayoutPanel8.Controls.Add(Me.uiA)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiB)
        Me.FlowLayoutPanel8.Controls.Add(Me.uiC)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        '
        'uiA
        '
        resources.ApplyResources(Me.uiA, "uiA")
        Me.uiA.BackColor = System.Drawing.SystemColors.Control
        Me.uiA.Name = "uiA"
        Me.uiA.ShowCaption = True
        Me.uiA.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiA.TextBoxWidth = 120
        '
        'uiB
        '
        resources.ApplyResources(Me.uiB, "uiB")
        Me.uiB.BackColor = System.Drawing.SystemColors.Control
        Me.uiB.Name = "uiB"
        Me.uiB.ShowCaption = True
        Me.uiB.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiB.TextBoxWidth = 120
        '
        'uiC
        '
        resources.ApplyResources(Me.uiC, "uiC")
        Me.uiC.BackColor = System.Drawing.SystemColors.Control
        Me.uiC.Name = "uiC"
        Me.uiC.ShowCaption = True
        Me.uiC.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiC.TextBoxWidth = 120
        '
        'grpSpeed
        '
        resources.ApplyResources(Me.grpSpeed, "grpSpeed")
        Me.grpSpeed.Controls.Add(Me.FlowLayoutPanel2)
        Me.grpSpeed.MinimumSize = New System.Drawing.Size(145, 150)
        Me.grpSpeed.Name = "grpSpeed"
        Me.grpSpeed.TabStop = False
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiKdroop)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTtd)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiKdroop
        '
        resources.ApplyResources(Me.uiKdroop, "uiKdroop")
        Me.uiKdroop.BackColor = System.Drawing.SystemColors.Control
        Me.uiKdroop.Name = "uiKdroop"
        Me.uiKdroop.ShowCaption = True
        Me.uiKdroop.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKdroop.TextBoxWidth = 120
        '
        'uiTtd
        '
        resources.ApplyResources(Me.uiTtd, "uiTtd")
        Me.uiTtd.BackColor = System.Drawing.SystemColors.Control
        Me.uiTtd.Name = "uiTtd"
        Me.uiTtd.ShowCaption = True
        Me.uiTtd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTtd.TextBoxWidth = 120
        '
        'grpRad
        '
        resources.ApplyResources(Me.grpRad, "grpRad")
        Me.grpRad.Controls.Add(Me.FlowLayoutPanel7)
        Me.grpRad.MinimumSize = New System.Drawing.Size(145, 200)
        Me.grpRad.Name = "grpRad"
        Me.grpRad.TabStop = False
        '
        'FlowLayoutPanel7
        '
        resources.ApplyResources(Me.FlowLayoutPanel7, "FlowLayoutPanel7")
        Me.FlowLayoutPanel7.Controls.Add(Me.uiK4)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiK5)
        Me.FlowLayoutPanel7.Controls.Add(Me.uiT3)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        '
        'uiK4
        '
        resources.ApplyResources(Me.uiK4, "uiK4")
        Me.uiK4.BackColor = System.Drawing.SystemColors.Control
        Me.uiK4.Name = "uiK4"
        Me.uiK4.ShowCaption = True
        Me.uiK4.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiK4.TextBoxWidth = 120
        '
        'uiK5
        '
        resources.ApplyResources(Me.uiK5, "uiK5")
        Me.uiK5.BackColor = System.Drawing.SystemColors.Control
        Me.uiK5.Name = "uiK5"
        Me.uiK5.ShowCaption = True
        Me.uiK5.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiK5.TextBoxWidth = 120
        '
        'uiT3
        '
        resources.ApplyResources(Me.uiT3, "uiT3")
        Me.uiT3.BackColor = System.Drawing.SystemColors.Control
        Me.uiT3.Name = "uiT3"
        Me.uiT3.ShowCaption = True
        Me.uiT3.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiT3.TextBoxWidth = 120
        '
        'grpPID
        '
        resources.ApplyResources(Me.grpPID, "grpPID")
        Me.grpPID.Controls.Add(Me.FlowLayoutPanel13)
        Me.grpPID.MinimumSize = New System.Drawing.Size(0, 150)
        Me.grpPID.Name = "grpPID"
        Me.grpPID.TabStop = False
        '
        'FlowLayoutPanel13
        '
        resources.ApplyResources(Me.FlowLayoutPanel13, "FlowLayoutPanel13")
        Me.FlowLayoutPanel13.Controls.Add(Me.FlowLayoutPanel11)
        Me.FlowLayoutPanel13.Controls.Add(Me.FlowLayoutPanel12)
        Me.FlowLayoutPanel13.Name = "FlowLayoutPanel13"
        '
        'FlowLayoutPanel11
        '
        resources.ApplyResources(Me.FlowLayoutPanel11, "FlowLayoutPanel11")
        Me.FlowLayoutPanel11.Controls.Add(Me.uiKp)
        Me.FlowLayoutPanel11.Controls.Add(Me.uiKd)
        Me.FlowLayoutPanel11.Controls.Add(Me.uiTd)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        '
        'uiKp
        '
        resources.ApplyResources(Me.uiKp, "uiKp")
        Me.uiKp.BackColor = System.Drawing.SystemColors.Control
        Me.uiKp.Name = "uiKp"
        Me.uiKp.ShowCaption = True
        Me.uiKp.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKp.TextBoxWidth = 120
        '
        'uiKd
        '
        resources.ApplyResources(Me.uiKd, "uiKd")
        Me.uiKd.BackColor = System.Drawing.SystemColors.Control
        Me.uiKd.Name = "uiKd"
        Me.uiKd.ShowCaption = True
        Me.uiKd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKd.TextBoxWidth = 120
        '
        'uiTd
        '
        resources.ApplyResources(Me.uiTd, "uiTd")
        Me.uiTd.BackColor = System.Drawing.SystemColors.Control
        Me.uiTd.Name = "uiTd"
        Me.uiTd.ShowCaption = True
        Me.uiTd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTd.TextBoxWidth = 120
        '
        'FlowLayoutPanel12
        '
        resources.ApplyResources(Me.FlowLayoutPanel12, "FlowLayoutPanel12")
        Me.FlowLayoutPanel12.Controls.Add(Me.uiKi)
        Me.FlowLayoutPanel12.Controls.Add(Me.uiImax)
        Me.FlowLayoutPanel12.Controls.Add(Me.uiImin)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        '
        'uiKi
        '
        resources.ApplyResources(Me.uiKi, "uiKi")
        Me.uiKi.BackColor = System.Drawing.SystemColors.Control
        Me.uiKi.Name = "uiKi"
        Me.uiKi.ShowCaption = True
        Me.uiKi.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiKi.TextBoxWidth = 120
        '
        'uiImax
        '
        resources.ApplyResources(Me.uiImax, "uiImax")
        Me.uiImax.BackColor = System.Drawing.SystemColors.Control
        Me.uiImax.Name = "uiImax"
        Me.uiImax.ShowCaption = True
        Me.uiImax.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiImax.TextBoxWidth = 120
        '
        'uiImin
        '
        resources.ApplyResources(Me.uiImin, "uiImin")
        Me.uiImin.BackColor = System.Drawing.SystemColors.Control
        Me.uiImin.Name = "uiImin"
        Me.uiImin.ShowCaption = True
        Me.uiImin.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiImin.TextBoxWidth = 120
        '
        'tbcGasTurb
        '
        resources.ApplyResources(Me.tbcGasTurb, "tbcGasTurb")
        Me.tbcGasTurb.Controls.Add(Me.tbpPFS)
        Me.tbcGasTurb.Controls.Add(Me.tbpTTR)
        Me.tbcGasTurb.Name = "tbcGasTurb"
        Me.tbcGasTurb.SelectedIndex = 0
        '
        'tbpPFS
        '
        Me.tbpPFS.BackColor = System.Drawing.SystemColors.Control
        Me.tbpPFS.Controls.Add(Me.FlowLayoutPanel9)
        resources.ApplyResources(Me.tbpPFS, "tbpPFS")
        Me.tbpPFS.Name = "tbpPFS"
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.Controls.Add(Me.grpFuel)
        Me.FlowLayoutPanel9.Controls.Add(Me.grpSpeed)
        Me.FlowLayoutPanel9.Controls.Add(Me.grpPID)
        resources.ApplyResources(Me.FlowLayoutPanel9, "FlowLayoutPanel9")
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        '
        'tbpTTR
        '
        Me.tbpTTR.BackColor = System.Drawing.SystemColors.Control
        Me.tbpTTR.Controls.Add(Me.flpTTR)
        resources.ApplyResources(Me.tbpTTR, "tbpTTR")
        Me.tbpTTR.Name = "tbpTTR"
        '
        'flpTTR
        '
        Me.flpTTR.Controls.Add(Me.grpTemp)
        Me.flpTTR.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.flpTTR, "flpTTR")
        Me.flpTTR.Name = "flpTTR"
        '
        'grpTemp
        '
        resources.ApplyResources(Me.grpTemp, "grpTemp")
        Me.grpTemp.Controls.Add(Me.FlowLayoutPanel6)
        Me.grpTemp.MinimumSize = New System.Drawing.Size(160, 403)
        Me.grpTemp.Name = "grpTemp"
        Me.grpTemp.TabStop = False
        '
        'FlowLayoutPanel6
        '
        resources.ApplyResources(Me.FlowLayoutPanel6, "FlowLayoutPanel6")
        Me.FlowLayoutPanel6.Controls.Add(Me.uiT5)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiTt)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiTcmax)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiTcmin)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiT4)
        Me.FlowLayoutPanel6.Controls.Add(Me.uiTr)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        '
        'uiT5
        '
        resources.ApplyResources(Me.uiT5, "uiT5")
        Me.uiT5.BackColor = System.Drawing.SystemColors.Control
        Me.uiT5.Name = "uiT5"
        Me.uiT5.ShowCaption = True
        Me.uiT5.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiT5.TextBoxWidth = 120
        '
        'uiTt
        '
        resources.ApplyResources(Me.uiTt, "uiTt")
        Me.uiTt.BackColor = System.Drawing.SystemColors.Control
        Me.uiTt.Name = "uiTt"
        Me.uiTt.ShowCaption = True
        Me.uiTt.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTt.TextBoxWidth = 120
        '
        'uiTcmax
        '
        resources.ApplyResources(Me.uiTcmax, "uiTcmax")
        Me.uiTcmax.BackColor = System.Drawing.SystemColors.Control
        Me.uiTcmax.Name = "uiTcmax"
        Me.uiTcmax.ShowCaption = True
        Me.uiTcmax.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTcmax.TextBoxWidth = 120
        '
        'uiTcmin
        '
        resources.ApplyResources(Me.uiTcmin, "uiTcmin")
        Me.uiTcmin.BackColor = System.Drawing.SystemColors.Control
        Me.uiTcmin.Name = "uiTcmin"
        Me.uiTcmin.ShowCaption = True
        Me.uiTcmin.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTcmin.TextBoxWidth = 120
        '
        'uiT4
        '
        resources.ApplyResources(Me.uiT4, "uiT4")
        Me.uiT4.BackColor = System.Drawing.SystemColors.Control
        Me.uiT4.Name = "uiT4"
        Me.uiT4.ShowCaption = True
        Me.uiT4.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiT4.TextBoxWidth = 120
        '
        'uiTr
        '
        resources.ApplyResources(Me.uiTr, "uiTr")
        Me.uiTr.BackColor = System.Drawing.SystemColors.Control
        Me.uiTr.Name = "uiTr"
        Me.uiTr.ShowCaption = True
        Me.uiTr.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTr.TextBoxWidth = 120
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.grpCompress)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpRad)
        Me.FlowLayoutPanel1.MaximumSize = New System.Drawing.Size(425, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'grpCompress
        '
        resources.ApplyResources(Me.grpCompress, "grpCompress")
        Me.grpCompress.Controls.Add(Me.FlowLayoutPanel5)
        Me.grpCompress.MinimumSize = New System.Drawing.Size(145, 200)
        Me.grpCompress.Name = "grpCompress"
        Me.grpCompress.TabStop = False
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.uiEcr)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiEtd)
        Me.FlowLayoutPanel5.Controls.Add(Me.uiTcd)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'uiEcr
        '
        resources.ApplyResources(Me.uiEcr, "uiEcr")
        Me.uiEcr.BackColor = System.Drawing.SystemColors.Control
        Me.uiEcr.Name = "uiEcr"
        Me.uiEcr.ShowCaption = True
        Me.uiEcr.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiEcr.TextBoxWidth = 120
        '
        'uiEtd
        '
        resources.ApplyResources(Me.uiEtd, "uiEtd")
        Me.uiEtd.BackColor = System.Drawing.SystemColors.Control
        Me.uiEtd.Name = "uiEtd"
        Me.uiEtd.ShowCaption = True
        Me.uiEtd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiEtd.TextBoxWidth = 120
        '
        'uiTcd
        '
        resources.ApplyResources(Me.uiTcd, "uiTcd")
        Me.uiTcd.BackColor = System.Drawing.SystemColors.Control
        Me.uiTcd.Name = "uiTcd"
        Me.uiTcd.ShowCaption = True
        Me.uiTcd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.DoubleType
        Me.uiTcd.TextBoxWidth = 120
        '
        'GasTurbineSettings
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tbcGasTurb)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "GasTurbineSettings"
        Me.Controls.SetChildIndex(Me.tbcGasTurb, 0)
        Me.grpFuel.ResumeLayout(False)
        Me.grpFuel.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.grpValve.ResumeLayout(False)
        Me.grpValve.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.grpSpeed.ResumeLayout(False)
        Me.grpSpeed.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.grpRad.ResumeLayout(False)
        Me.grpRad.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.grpPID.ResumeLayout(False)
        Me.grpPID.PerformLayout()
        Me.FlowLayoutPanel13.ResumeLayout(False)
        Me.FlowLayoutPanel13.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.tbcGasTurb.ResumeLayout(False)
        Me.tbpPFS.ResumeLayout(False)
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.tbpTTR.ResumeLayout(False)
        Me.flpTTR.ResumeLayout(False)
        Me.flpTTR.PerformLayout()
        Me.grpTemp.ResumeLayout(False)
        Me.grpTemp.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.grpCompress.ResumeLayout(False)
        Me.grpCompress.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents grpSpeed As System.Windows.Forms.GroupBox
    Private WithEvents grpPID As System.Windows.Forms.GroupBox
    Private WithEvents grpFuel As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiKdroop As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTtd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents grpRad As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel7 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents grpValve As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel8 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiA As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiB As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiC As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiVcemax As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiK3 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiWmin As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTf As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKf As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKi As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiVcemin As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT3 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiK4 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiK5 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiKp As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents tbcGasTurb As System.Windows.Forms.TabControl
    Private WithEvents tbpPFS As System.Windows.Forms.TabPage
    Private WithEvents tbpTTR As System.Windows.Forms.TabPage
    Private WithEvents FlowLayoutPanel9 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents flpTTR As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents grpTemp As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel6 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiTr As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTcmax As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTt As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTcmin As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT5 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiT4 As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents grpCompress As System.Windows.Forms.GroupBox
    Private WithEvents FlowLayoutPanel5 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiEcr As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiEtd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiTcd As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel10 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel13 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel11 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel12 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiImax As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents uiImin As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
End Class
