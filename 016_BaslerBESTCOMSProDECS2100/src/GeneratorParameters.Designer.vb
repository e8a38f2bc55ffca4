<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GeneratorParameters
    Inherits BaseSimView


    'Control overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GeneratorParameters))
        Me.uiSynchronousReactanceGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSyncReactanceXd = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSyncReactanceXq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransientReactanceGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiTransReactanceXd = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransReactanceXq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSubTransientReactanceGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSubtransReactanceXd = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSubtransReactanceXq = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransientOCReactanceGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiTransOCReactanceTdo = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiTransOCReactanceTqo = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSubTransientOCReactanceGroup = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel6 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSubtransOCReactanceTdo = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSubtransOCReactanceTqo = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.uiStatorRa = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.uiStatorLeakXl = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiASat = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiPSiT1 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiPSiT2 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSE1_2 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSE1_0 = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiBSat = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.grpFreqency = New System.Windows.Forms.GroupBox()
        Me.lblWs = New System.Windows.Forms.Label()
        Me.uiWs = New Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel7 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel8 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiKd = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.uiInteria = New Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits()
        Me.uiSynchronousReactanceGroup.SuspendLayout
        Me.TableLayoutPanel2.SuspendLayout
        Me.uiTransientReactanceGroup.SuspendLayout
        Me.TableLayoutPanel3.SuspendLayout
        Me.uiSubTransientReactanceGroup.SuspendLayout
        Me.TableLayoutPanel4.SuspendLayout
        Me.uiTransientOCReactanceGroup.SuspendLayout
        Me.TableLayoutPanel5.SuspendLayout
        Me.uiSubTransientOCReactanceGroup.SuspendLayout
        Me.TableLayoutPanel6.SuspendLayout
        Me.GroupBox8.SuspendLayout
        Me.GroupBox9.SuspendLayout
        Me.GroupBox10.SuspendLayout
        Me.TableLayoutPanel1.SuspendLayout
        Me.grpFreqency.SuspendLayout
        Me.FlowLayoutPanel1.SuspendLayout
        Me.TableLayoutPanel7.SuspendLayout
        Me.TableLayoutPanel8.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.GroupBox2.SuspendLayout
        Me.SuspendLayout
        '
        'uiSynchronousReactanceGroup
        '
        resources.ApplyResources(Me.uiSynchronousReactanceGroup, "uiSynchronousReactanceGroup")
        Me.uiSynchronousReactanceGroup.Controls.Add(Me.TableLayoutPanel2)
        Me.uiSynchronousReactanceGroup.Name = "uiSynchronousReactanceGroup"
        Me.uiSynchronousReactanceGroup.TabStop = false
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiSyncReactanceXd, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSyncReactanceXq, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiSyncReactanceXd
        '
        resources.ApplyResources(Me.uiSyncReactanceXd, "uiSyncReactanceXd")
        Me.uiSyncReactanceXd.Name = "uiSyncReactanceXd"
        Me.uiSyncReactanceXd.ShowCaption = true
        Me.uiSyncReactanceXd.ShowUnits = false
        Me.uiSyncReactanceXd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSyncReactanceXq
        '
        resources.ApplyResources(Me.uiSyncReactanceXq, "uiSyncReactanceXq")
        Me.uiSyncReactanceXq.Name = "uiSyncReactanceXq"
        Me.uiSyncReactanceXq.ShowCaption = true
        Me.uiSyncReactanceXq.ShowUnits = false
        Me.uiSyncReactanceXq.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiTransientReactanceGroup
        '
        resources.ApplyResources(Me.uiTransientReactanceGroup, "uiTransientReactanceGroup")
        Me.uiTransientReactanceGroup.Controls.Add(Me.TableLayoutPanel3)
        Me.uiTransientReactanceGroup.Name = "uiTransientReactanceGroup"
        Me.uiTransientReactanceGroup.TabStop = false
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.uiTransReactanceXd, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiTransReactanceXq, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'uiTransReactanceXd
        '
        resources.ApplyResources(Me.uiTransReactanceXd, "uiTransReactanceXd")
        Me.uiTransReactanceXd.Name = "uiTransReactanceXd"
        Me.uiTransReactanceXd.ShowCaption = true
        Me.uiTransReactanceXd.ShowUnits = false
        Me.uiTransReactanceXd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiTransReactanceXq
        '
        resources.ApplyResources(Me.uiTransReactanceXq, "uiTransReactanceXq")
        Me.uiTransReactanceXq.Name = "uiTransReactanceXq"
        Me.uiTransReactanceXq.ShowCaption = true
        Me.uiTransReactanceXq.ShowUnits = false
        Me.uiTransReactanceXq.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSubTransientReactanceGroup
        '
        resources.ApplyResources(Me.uiSubTransientReactanceGroup, "uiSubTransientReactanceGroup")
        Me.uiSubTransientReactanceGroup.Controls.Add(Me.TableLayoutPanel4)
        Me.uiSubTransientReactanceGroup.Name = "uiSubTransientReactanceGroup"
        Me.uiSubTransientReactanceGroup.TabStop = false
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.uiSubtransReactanceXd, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.uiSubtransReactanceXq, 1, 0)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'uiSubtransReactanceXd
        '
        resources.ApplyResources(Me.uiSubtransReactanceXd, "uiSubtransReactanceXd")
        Me.uiSubtransReactanceXd.Name = "uiSubtransReactanceXd"
        Me.uiSubtransReactanceXd.ShowCaption = true
        Me.uiSubtransReactanceXd.ShowUnits = false
        Me.uiSubtransReactanceXd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSubtransReactanceXq
        '
        resources.ApplyResources(Me.uiSubtransReactanceXq, "uiSubtransReactanceXq")
        Me.uiSubtransReactanceXq.Name = "uiSubtransReactanceXq"
        Me.uiSubtransReactanceXq.ShowCaption = true
        Me.uiSubtransReactanceXq.ShowUnits = false
        Me.uiSubtransReactanceXq.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiTransientOCReactanceGroup
        '
        resources.ApplyResources(Me.uiTransientOCReactanceGroup, "uiTransientOCReactanceGroup")
        Me.uiTransientOCReactanceGroup.Controls.Add(Me.TableLayoutPanel5)
        Me.uiTransientOCReactanceGroup.Name = "uiTransientOCReactanceGroup"
        Me.uiTransientOCReactanceGroup.TabStop = false
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Controls.Add(Me.uiTransOCReactanceTdo, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.uiTransOCReactanceTqo, 1, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'uiTransOCReactanceTdo
        '
        resources.ApplyResources(Me.uiTransOCReactanceTdo, "uiTransOCReactanceTdo")
        Me.uiTransOCReactanceTdo.Name = "uiTransOCReactanceTdo"
        Me.uiTransOCReactanceTdo.ShowCaption = true
        Me.uiTransOCReactanceTdo.ShowUnits = false
        Me.uiTransOCReactanceTdo.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiTransOCReactanceTqo
        '
        resources.ApplyResources(Me.uiTransOCReactanceTqo, "uiTransOCReactanceTqo")
        Me.uiTransOCReactanceTqo.Name = "uiTransOCReactanceTqo"
        Me.uiTransOCReactanceTqo.ShowCaption = true
        Me.uiTransOCReactanceTqo.ShowUnits = false
        Me.uiTransOCReactanceTqo.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSubTransientOCReactanceGroup
        '
        resources.ApplyResources(Me.uiSubTransientOCReactanceGroup, "uiSubTransientOCReactanceGroup")
        Me.uiSubTransientOCReactanceGroup.Controls.Add(Me.TableLayoutPanel6)
        Me.uiSubTransientOCReactanceGroup.Name = "uiSubTransientOCReactanceGroup"
        Me.uiSubTransientOCReactanceGroup.TabStop = false
        '
        'TableLayoutPanel6
        '
        resources.ApplyResources(Me.TableLayoutPanel6, "TableLayoutPanel6")
        Me.TableLayoutPanel6.Controls.Add(Me.uiSubtransOCReactanceTdo, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.uiSubtransOCReactanceTqo, 1, 0)
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        '
        'uiSubtransOCReactanceTdo
        '
        resources.ApplyResources(Me.uiSubtransOCReactanceTdo, "uiSubtransOCReactanceTdo")
        Me.uiSubtransOCReactanceTdo.Name = "uiSubtransOCReactanceTdo"
        Me.uiSubtransOCReactanceTdo.ShowCaption = true
        Me.uiSubtransOCReactanceTdo.ShowUnits = false
        Me.uiSubtransOCReactanceTdo.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSubtransOCReactanceTqo
        '
        resources.ApplyResources(Me.uiSubtransOCReactanceTqo, "uiSubtransOCReactanceTqo")
        Me.uiSubtransOCReactanceTqo.Name = "uiSubtransOCReactanceTqo"
        Me.uiSubtransOCReactanceTqo.ShowCaption = true
        Me.uiSubtransOCReactanceTqo.ShowUnits = false
        Me.uiSubtransOCReactanceTqo.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.uiStatorRa)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = false
        '
        'uiStatorRa
        '
        resources.ApplyResources(Me.uiStatorRa, "uiStatorRa")
        Me.uiStatorRa.Name = "uiStatorRa"
        Me.uiStatorRa.ShowCaption = true
        Me.uiStatorRa.ShowUnits = false
        Me.uiStatorRa.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.uiStatorLeakXl)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = false
        '
        'uiStatorLeakXl
        '
        resources.ApplyResources(Me.uiStatorLeakXl, "uiStatorLeakXl")
        Me.uiStatorLeakXl.Name = "uiStatorLeakXl"
        Me.uiStatorLeakXl.ShowCaption = true
        Me.uiStatorLeakXl.ShowUnits = false
        Me.uiStatorLeakXl.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'GroupBox10
        '
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = false
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiASat, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPSiT1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiPSiT2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSE1_2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiSE1_0, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiBSat, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiASat
        '
        resources.ApplyResources(Me.uiASat, "uiASat")
        Me.uiASat.Name = "uiASat"
        Me.uiASat.ShowCaption = true
        Me.uiASat.ShowUnits = false
        Me.uiASat.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiPSiT1
        '
        resources.ApplyResources(Me.uiPSiT1, "uiPSiT1")
        Me.uiPSiT1.Name = "uiPSiT1"
        Me.uiPSiT1.ShowCaption = true
        Me.uiPSiT1.ShowUnits = false
        Me.uiPSiT1.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiPSiT2
        '
        resources.ApplyResources(Me.uiPSiT2, "uiPSiT2")
        Me.uiPSiT2.Name = "uiPSiT2"
        Me.uiPSiT2.ShowCaption = true
        Me.uiPSiT2.ShowUnits = false
        Me.uiPSiT2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSE1_2
        '
        resources.ApplyResources(Me.uiSE1_2, "uiSE1_2")
        Me.uiSE1_2.Name = "uiSE1_2"
        Me.uiSE1_2.ShowCaption = true
        Me.uiSE1_2.ShowUnits = false
        Me.uiSE1_2.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiSE1_0
        '
        resources.ApplyResources(Me.uiSE1_0, "uiSE1_0")
        Me.uiSE1_0.Name = "uiSE1_0"
        Me.uiSE1_0.ShowCaption = true
        Me.uiSE1_0.ShowUnits = false
        Me.uiSE1_0.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'uiBSat
        '
        resources.ApplyResources(Me.uiBSat, "uiBSat")
        Me.uiBSat.Name = "uiBSat"
        Me.uiBSat.ShowCaption = true
        Me.uiBSat.ShowUnits = false
        Me.uiBSat.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'grpFreqency
        '
        Me.grpFreqency.Controls.Add(Me.lblWs)
        Me.grpFreqency.Controls.Add(Me.uiWs)
        resources.ApplyResources(Me.grpFreqency, "grpFreqency")
        Me.grpFreqency.Name = "grpFreqency"
        Me.grpFreqency.TabStop = false
        '
        'lblWs
        '
        resources.ApplyResources(Me.lblWs, "lblWs")
        Me.lblWs.Name = "lblWs"
        '
        'uiWs
        '
        resources.ApplyResources(Me.uiWs, "uiWs")
        Me.uiWs.BackColor = System.Drawing.SystemColors.Control
        Me.uiWs.Name = "uiWs"
        Me.uiWs.ShowCaption = false
        Me.uiWs.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSynchronousReactanceGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTransientReactanceGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSubTransientReactanceGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiTransientOCReactanceGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiSubTransientOCReactanceGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.TableLayoutPanel7)
        Me.FlowLayoutPanel1.Controls.Add(Me.TableLayoutPanel8)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox10)
        Me.FlowLayoutPanel1.Controls.Add(Me.grpFreqency)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'TableLayoutPanel7
        '
        resources.ApplyResources(Me.TableLayoutPanel7, "TableLayoutPanel7")
        Me.TableLayoutPanel7.Controls.Add(Me.GroupBox8, 1, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.GroupBox9, 0, 0)
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        '
        'TableLayoutPanel8
        '
        resources.ApplyResources(Me.TableLayoutPanel8, "TableLayoutPanel8")
        Me.TableLayoutPanel8.Controls.Add(Me.GroupBox1, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.GroupBox2, 0, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiKd)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        '
        'uiKd
        '
        resources.ApplyResources(Me.uiKd, "uiKd")
        Me.uiKd.Name = "uiKd"
        Me.uiKd.ShowCaption = true
        Me.uiKd.ShowUnits = false
        Me.uiKd.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.uiInteria)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = false
        '
        'uiInteria
        '
        resources.ApplyResources(Me.uiInteria, "uiInteria")
        Me.uiInteria.Name = "uiInteria"
        Me.uiInteria.ShowCaption = true
        Me.uiInteria.ShowUnits = false
        Me.uiInteria.TextBoxDataType = Basler.BESTCOMSPro.MainLibrary.EZTextBoxBase.TextBoxDataTypeEnum.Real
        '
        'GeneratorParameters
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "GeneratorParameters"
        Me.Controls.SetChildIndex(Me.FlowLayoutPanel1, 0)
        Me.uiSynchronousReactanceGroup.ResumeLayout(false)
        Me.uiSynchronousReactanceGroup.PerformLayout
        Me.TableLayoutPanel2.ResumeLayout(false)
        Me.TableLayoutPanel2.PerformLayout
        Me.uiTransientReactanceGroup.ResumeLayout(false)
        Me.uiTransientReactanceGroup.PerformLayout
        Me.TableLayoutPanel3.ResumeLayout(false)
        Me.TableLayoutPanel3.PerformLayout
        Me.uiSubTransientReactanceGroup.ResumeLayout(false)
        Me.uiSubTransientReactanceGroup.PerformLayout
        Me.TableLayoutPanel4.ResumeLayout(false)
        Me.TableLayoutPanel4.PerformLayout
        Me.uiTransientOCReactanceGroup.ResumeLayout(false)
        Me.uiTransientOCReactanceGroup.PerformLayout
        Me.TableLayoutPanel5.ResumeLayout(false)
        Me.TableLayoutPanel5.PerformLayout
        Me.uiSubTransientOCReactanceGroup.ResumeLayout(false)
        Me.uiSubTransientOCReactanceGroup.PerformLayout
        Me.TableLayoutPanel6.ResumeLayout(false)
        Me.TableLayoutPanel6.PerformLayout
        Me.GroupBox8.ResumeLayout(false)
        Me.GroupBox8.PerformLayout
        Me.GroupBox9.ResumeLayout(false)
        Me.GroupBox9.PerformLayout
        Me.GroupBox10.ResumeLayout(false)
        Me.GroupBox10.PerformLayout
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.TableLayoutPanel1.PerformLayout
        Me.grpFreqency.ResumeLayout(false)
        Me.grpFreqency.PerformLayout
        Me.FlowLayoutPanel1.ResumeLayout(false)
        Me.FlowLayoutPanel1.PerformLayout
        Me.TableLayoutPanel7.ResumeLayout(false)
        Me.TableLayoutPanel8.ResumeLayout(false)
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.GroupBox2.ResumeLayout(false)
        Me.GroupBox2.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Private WithEvents uiSynchronousReactanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiTransientReactanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiSubTransientReactanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiTransientOCReactanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents uiSubTransientOCReactanceGroup As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Private WithEvents grpFreqency As System.Windows.Forms.GroupBox
    Private WithEvents lblWs As System.Windows.Forms.Label
    Private WithEvents uiWs As Basler.BESTCOMSPro.MainLibrary.EZTextBoxBasic
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiASat As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiPSiT1 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiPSiT2 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSE1_2 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSE1_0 As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiBSat As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiSyncReactanceXd As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSyncReactanceXq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiTransReactanceXd As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransReactanceXq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiSubtransReactanceXd As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSubtransReactanceXq As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiTransOCReactanceTdo As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiTransOCReactanceTqo As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents TableLayoutPanel6 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiSubtransOCReactanceTdo As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiSubtransOCReactanceTqo As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiStatorRa As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents uiStatorLeakXl As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Friend WithEvents TableLayoutPanel7 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel8 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiKd As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents uiInteria As Basler.BESTCOMSPro.MainLibrary.BaslerTextBoxWithUnits

End Class
