<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseMeterView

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTView))
        Me.uiTop = New System.Windows.Forms.Panel()
        Me.uiFlowTop = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiFileOpen = New System.Windows.Forms.Button()
        Me.uiCloseFile = New System.Windows.Forms.Button()
        Me.uiSaveFile = New System.Windows.Forms.Button()
        Me.uiStart = New System.Windows.Forms.Button()
        Me.uiStop = New System.Windows.Forms.Button()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.uiTimeDiv = New System.Windows.Forms.ComboBox()
        Me.uiLoadingPanel = New System.Windows.Forms.Panel()
        Me.uiPicLoading = New System.Windows.Forms.PictureBox()
        Me.uiLabelLoading = New System.Windows.Forms.Label()
        Me.uiMenuOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.uiMenuDisplayOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMenuImportGraphs = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMenuSaveGraphs = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMenuPrintGraphs = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMenuPauseParamRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiMnuExportComtrade = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiExportCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiFormLoaded = New System.Windows.Forms.Timer(Me.components)
        Me.uiLayout = New Basler.BESTCOMSPro.CustomControls.ControlLayoutUC()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiTop.SuspendLayout()
        Me.uiFlowTop.SuspendLayout()
        Me.uiLoadingPanel.SuspendLayout()
        CType(Me.uiPicLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiMenuOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTop
        '
        Me.uiTop.BackColor = System.Drawing.Color.Silver
        Me.uiTop.Controls.Add(Me.uiFlowTop)
        resources.ApplyResources(Me.uiTop, "uiTop")
        Me.uiTop.Name = "uiTop"
        '
        'uiFlowTop
        '
        Me.uiFlowTop.BackColor = System.Drawing.SystemColors.Control
        Me.uiFlowTop.Controls.Add(Me.uiFileOpen)
        Me.uiFlowTop.Controls.Add(Me.uiCloseFile)
        Me.uiFlowTop.Controls.Add(Me.uiSaveFile)
        Me.uiFlowTop.Controls.Add(Me.uiStart)
        Me.uiFlowTop.Controls.Add(Me.uiStop)
        Me.uiFlowTop.Controls.Add(Me.btnOptions)
        Me.uiFlowTop.Controls.Add(Me.uiTimeDiv)
        Me.uiFlowTop.Controls.Add(Me.uiLoadingPanel)
        resources.ApplyResources(Me.uiFlowTop, "uiFlowTop")
        Me.uiFlowTop.Name = "uiFlowTop"
        '
        'uiFileOpen
        '
        resources.ApplyResources(Me.uiFileOpen, "uiFileOpen")
        Me.uiFileOpen.BackColor = System.Drawing.Color.Silver
        Me.uiFileOpen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiFileOpen.Image = My.Resources.Resources.OpenFile
        Me.uiFileOpen.Name = "uiFileOpen"
        Me.uiFileOpen.UseVisualStyleBackColor = True
        '
        'uiCloseFile
        '
        Me.uiCloseFile.Image = My.Resources.Resources.close_16x16
        resources.ApplyResources(Me.uiCloseFile, "uiCloseFile")
        Me.uiCloseFile.Name = "uiCloseFile"
        Me.uiCloseFile.UseVisualStyleBackColor = True
        '
        'uiSaveFile
        '
        resources.ApplyResources(Me.uiSaveFile, "uiSaveFile")
        Me.uiSaveFile.BackColor = System.Drawing.Color.Silver
        Me.uiSaveFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiSaveFile.Image = My.Resources.Resources.SaveFile
        Me.uiSaveFile.Name = "uiSaveFile"
        Me.uiSaveFile.UseVisualStyleBackColor = True
        '
        'uiStart
        '
        resources.ApplyResources(Me.uiStart, "uiStart")
        Me.uiStart.BackColor = System.Drawing.Color.Silver
        Me.uiStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiStart.Name = "uiStart"
        Me.uiStart.UseVisualStyleBackColor = True
        '
        'uiStop
        '
        resources.ApplyResources(Me.uiStop, "uiStop")
        Me.uiStop.BackColor = System.Drawing.SystemColors.Control
        Me.uiStop.Name = "uiStop"
        Me.uiStop.UseVisualStyleBackColor = True
        '
        'btnOptions
        '
        resources.ApplyResources(Me.btnOptions, "btnOptions")
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'uiTimeDiv
        '
        Me.uiTimeDiv.FormattingEnabled = True
        resources.ApplyResources(Me.uiTimeDiv, "uiTimeDiv")
        Me.uiTimeDiv.Name = "uiTimeDiv"
        '
        'uiLoadingPanel
        '
        Me.uiLoadingPanel.BackColor = System.Drawing.SystemColors.Control
        Me.uiLoadingPanel.Controls.Add(Me.uiPicLoading)
        Me.uiLoadingPanel.Controls.Add(Me.uiLabelLoading)
        resources.ApplyResources(Me.uiLoadingPanel, "uiLoadingPanel")
        Me.uiLoadingPanel.Name = "uiLoadingPanel"
        '
        'uiPicLoading
        '
        Me.uiPicLoading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.uiPicLoading, "uiPicLoading")
        Me.uiPicLoading.Name = "uiPicLoading"
        Me.uiPicLoading.TabStop = False
        '
        'uiLabelLoading
        '
        resources.ApplyResources(Me.uiLabelLoading, "uiLabelLoading")
        Me.uiLabelLoading.ForeColor = System.Drawing.Color.Black
        Me.uiLabelLoading.Name = "uiLabelLoading"
        '
        'uiMenuOptions
        '
        Me.uiMenuOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMenuDisplayOptions, Me.uiMenuImportGraphs, Me.uiMenuSaveGraphs, Me.uiMenuPrintGraphs, Me.uiMenuPauseParamRefresh, Me.ToolStripMenuItem1, Me.ExportToolStripMenuItem})
        Me.uiMenuOptions.Name = "uiMenuOptions"
        resources.ApplyResources(Me.uiMenuOptions, "uiMenuOptions")
        '
        'uiMenuDisplayOptions
        '
        Me.uiMenuDisplayOptions.Name = "uiMenuDisplayOptions"
        resources.ApplyResources(Me.uiMenuDisplayOptions, "uiMenuDisplayOptions")
        '
        'uiMenuImportGraphs
        '
        Me.uiMenuImportGraphs.Name = "uiMenuImportGraphs"
        resources.ApplyResources(Me.uiMenuImportGraphs, "uiMenuImportGraphs")
        '
        'uiMenuSaveGraphs
        '
        Me.uiMenuSaveGraphs.Name = "uiMenuSaveGraphs"
        resources.ApplyResources(Me.uiMenuSaveGraphs, "uiMenuSaveGraphs")
        '
        'uiMenuPrintGraphs
        '
        Me.uiMenuPrintGraphs.Name = "uiMenuPrintGraphs"
        resources.ApplyResources(Me.uiMenuPrintGraphs, "uiMenuPrintGraphs")
        '
        'uiMenuPauseParamRefresh
        '
        Me.uiMenuPauseParamRefresh.CheckOnClick = True
        Me.uiMenuPauseParamRefresh.Name = "uiMenuPauseParamRefresh"
        resources.ApplyResources(Me.uiMenuPauseParamRefresh, "uiMenuPauseParamRefresh")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.uiMnuExportComtrade, Me.uiExportCSV})
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        resources.ApplyResources(Me.ExportToolStripMenuItem, "ExportToolStripMenuItem")
        '
        'uiMnuExportComtrade
        '
        Me.uiMnuExportComtrade.Name = "uiMnuExportComtrade"
        resources.ApplyResources(Me.uiMnuExportComtrade, "uiMnuExportComtrade")
        '
        'uiExportCSV
        '
        Me.uiExportCSV.Name = "uiExportCSV"
        resources.ApplyResources(Me.uiExportCSV, "uiExportCSV")
        '
        'uiFormLoaded
        '
        Me.uiFormLoaded.Interval = 250
        '
        'uiLayout
        '
        resources.ApplyResources(Me.uiLayout, "uiLayout")
        Me.uiLayout.ControlHeight = 100
        Me.uiLayout.DisplayCount = 1
        Me.uiLayout.LayoutType = Basler.BESTCOMSPro.CustomControls.ControlLayoutUC.EnumLayoutType.OnePerRow
        Me.uiLayout.Name = "uiLayout"
        '
        'RTView
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.uiLayout)
        Me.Controls.Add(Me.uiTop)
        Me.Name = "RTView"
        Me.uiTop.ResumeLayout(False)
        Me.uiFlowTop.ResumeLayout(False)
        Me.uiFlowTop.PerformLayout()
        Me.uiLoadingPanel.ResumeLayout(False)
        Me.uiLoadingPanel.PerformLayout()
        CType(Me.uiPicLoading, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiMenuOptions.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiTop As System.Windows.Forms.Panel
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents uiStart As System.Windows.Forms.Button
    Friend WithEvents uiStop As System.Windows.Forms.Button
    Friend WithEvents uiMenuOptions As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents uiMenuDisplayOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMenuPrintGraphs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiFormLoaded As System.Windows.Forms.Timer
    Friend WithEvents uiLabelLoading As System.Windows.Forms.Label
    Friend WithEvents uiLoadingPanel As System.Windows.Forms.Panel
    Friend WithEvents uiPicLoading As System.Windows.Forms.PictureBox
    Friend WithEvents uiFlowTop As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiMenuPauseParamRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiMnuExportComtrade As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiExportCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiLayout As CustomControls.ControlLayoutUC
    Friend WithEvents uiTimeDiv As System.Windows.Forms.ComboBox
    Private WithEvents uiMenuImportGraphs As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents uiMenuSaveGraphs As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents uiFileOpen As System.Windows.Forms.Button
    Private WithEvents uiSaveFile As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents uiCloseFile As System.Windows.Forms.Button
End Class
