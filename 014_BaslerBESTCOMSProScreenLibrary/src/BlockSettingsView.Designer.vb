Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockSettingsView
    Inherits BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockSettingsView))
        Me.uiTbPgFlash = New System.Windows.Forms.TabPage()
        Me.uiCtrlFlash = New Basler.BESTCOMSPro.ScreenLibrary.BlockSettingControl()
        Me.uiTbPgRam = New System.Windows.Forms.TabPage()
        Me.uiCtrlRam = New Basler.BESTCOMSPro.ScreenLibrary.BlockSettingControl()
        Me.tbMain = New System.Windows.Forms.TabControl()
        Me.uiTbPgFile = New System.Windows.Forms.TabPage()
        Me.uiCtrlFile = New Basler.BESTCOMSPro.ScreenLibrary.BlockSettingControl()
        Me.uiTbPgSummaryHelp = New System.Windows.Forms.TabPage()
        Me.wbSummary = New System.Windows.Forms.WebBrowser()
        Me.uiTbPgPDF = New System.Windows.Forms.TabPage()
        Me.PdfViewer1 = New Basler.BESTCOMSPro.CustomControls.BaslerPdfViewer()
        Me.uiTbPgProperties = New System.Windows.Forms.TabPage()
        Me.uiBlockProperties = New Basler.BESTCOMSPro.ScreenLibrary.PropertiesControl()
        Me.uiTbPgFlash.SuspendLayout()
        Me.uiTbPgRam.SuspendLayout()
        Me.tbMain.SuspendLayout()
        Me.uiTbPgFile.SuspendLayout()
        Me.uiTbPgSummaryHelp.SuspendLayout()
        Me.uiTbPgPDF.SuspendLayout()
        Me.uiTbPgProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTbPgFlash
        '
        Me.uiTbPgFlash.BackColor = System.Drawing.Color.Transparent
        Me.uiTbPgFlash.Controls.Add(Me.uiCtrlFlash)
        resources.ApplyResources(Me.uiTbPgFlash, "uiTbPgFlash")
        Me.uiTbPgFlash.Name = "uiTbPgFlash"
        Me.uiTbPgFlash.UseVisualStyleBackColor = True
        '
        'uiCtrlFlash
        '
        resources.ApplyResources(Me.uiCtrlFlash, "uiCtrlFlash")
        Me.uiCtrlFlash.Name = "uiCtrlFlash"
        '
        'uiTbPgRam
        '
        Me.uiTbPgRam.BackColor = System.Drawing.Color.Transparent
        Me.uiTbPgRam.Controls.Add(Me.uiCtrlRam)
        resources.ApplyResources(Me.uiTbPgRam, "uiTbPgRam")
        Me.uiTbPgRam.Name = "uiTbPgRam"
        Me.uiTbPgRam.UseVisualStyleBackColor = True
        '
        'uiCtrlRam
        '
        resources.ApplyResources(Me.uiCtrlRam, "uiCtrlRam")
        Me.uiCtrlRam.Name = "uiCtrlRam"
        '
        'tbMain
        '
        Me.tbMain.Controls.Add(Me.uiTbPgRam)
        Me.tbMain.Controls.Add(Me.uiTbPgFlash)
        Me.tbMain.Controls.Add(Me.uiTbPgFile)
        Me.tbMain.Controls.Add(Me.uiTbPgSummaryHelp)
        Me.tbMain.Controls.Add(Me.uiTbPgPDF)
        Me.tbMain.Controls.Add(Me.uiTbPgProperties)
        resources.ApplyResources(Me.tbMain, "tbMain")
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        '
        'uiTbPgFile
        '
        Me.uiTbPgFile.Controls.Add(Me.uiCtrlFile)
        resources.ApplyResources(Me.uiTbPgFile, "uiTbPgFile")
        Me.uiTbPgFile.Name = "uiTbPgFile"
        Me.uiTbPgFile.UseVisualStyleBackColor = True
        '
        'uiCtrlFile
        '
        resources.ApplyResources(Me.uiCtrlFile, "uiCtrlFile")
        Me.uiCtrlFile.Name = "uiCtrlFile"
        '
        'uiTbPgSummaryHelp
        '
        Me.uiTbPgSummaryHelp.Controls.Add(Me.wbSummary)
        resources.ApplyResources(Me.uiTbPgSummaryHelp, "uiTbPgSummaryHelp")
        Me.uiTbPgSummaryHelp.Name = "uiTbPgSummaryHelp"
        Me.uiTbPgSummaryHelp.UseVisualStyleBackColor = True
        '
        'wbSummary
        '
        resources.ApplyResources(Me.wbSummary, "wbSummary")
        Me.wbSummary.Name = "wbSummary"
        '
        'uiTbPgPDF
        '
        Me.uiTbPgPDF.Controls.Add(Me.PdfViewer1)
        resources.ApplyResources(Me.uiTbPgPDF, "uiTbPgPDF")
        Me.uiTbPgPDF.Name = "uiTbPgPDF"
        Me.uiTbPgPDF.UseVisualStyleBackColor = True
        '
        'PdfViewer1
        '
        resources.ApplyResources(Me.PdfViewer1, "PdfViewer1")
        Me.PdfViewer1.FileName = ""
        Me.PdfViewer1.Name = "PdfViewer1"
        '
        'uiTbPgProperties
        '
        Me.uiTbPgProperties.Controls.Add(Me.uiBlockProperties)
        resources.ApplyResources(Me.uiTbPgProperties, "uiTbPgProperties")
        Me.uiTbPgProperties.Name = "uiTbPgProperties"
        Me.uiTbPgProperties.UseVisualStyleBackColor = True
        '
        'uiBlockProperties
        '
        resources.ApplyResources(Me.uiBlockProperties, "uiBlockProperties")
        Me.uiBlockProperties.Name = "uiBlockProperties"
        '
        'BlockSettingsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbMain)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "BlockSettingsView"
        Me.uiTbPgFlash.ResumeLayout(False)
        Me.uiTbPgRam.ResumeLayout(False)
        Me.tbMain.ResumeLayout(False)
        Me.uiTbPgFile.ResumeLayout(False)
        Me.uiTbPgSummaryHelp.ResumeLayout(False)
        Me.uiTbPgPDF.ResumeLayout(False)
        Me.uiTbPgProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiTbPgFlash As System.Windows.Forms.TabPage
    Friend WithEvents uiCtrlFlash As BlockSettingControl
    Friend WithEvents uiTbPgRam As System.Windows.Forms.TabPage
    Friend WithEvents uiCtrlRam As BlockSettingControl
    Friend WithEvents uiTbPgFile As System.Windows.Forms.TabPage
    Friend WithEvents uiCtrlFile As BlockSettingControl
    Friend WithEvents uiTbPgSummaryHelp As System.Windows.Forms.TabPage
    Friend WithEvents wbSummary As System.Windows.Forms.WebBrowser
    Friend WithEvents uiTbPgProperties As System.Windows.Forms.TabPage
    Friend WithEvents uiBlockProperties As PropertiesControl
    Friend WithEvents uiTbPgPDF As System.Windows.Forms.TabPage
    Friend WithEvents PdfViewer1 As BaslerPdfViewer
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
End Class
