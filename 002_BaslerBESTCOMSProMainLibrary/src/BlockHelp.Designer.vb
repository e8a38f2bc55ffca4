<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockHelp
 Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockHelp))
        Me.uiTabControl = New System.Windows.Forms.TabControl
        Me.uiSummaryPage = New System.Windows.Forms.TabPage
        Me.uiWebSummary = New System.Windows.Forms.WebBrowser
        Me.uiPDFpage = New System.Windows.Forms.TabPage
        Me.uiPdfViewer = New Basler.BESTCOMSPro.CustomControls.BaslerPdfViewer
        Me.uiTabControl.SuspendLayout()
        Me.uiSummaryPage.SuspendLayout()
        Me.uiPDFpage.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTabControl
        '
        Me.uiTabControl.Controls.Add(Me.uiSummaryPage)
        Me.uiTabControl.Controls.Add(Me.uiPDFpage)
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedIndex = 0
        '
        'uiSummaryPage
        '
        Me.uiSummaryPage.Controls.Add(Me.uiWebSummary)
        resources.ApplyResources(Me.uiSummaryPage, "uiSummaryPage")
        Me.uiSummaryPage.Name = "uiSummaryPage"
        Me.uiSummaryPage.UseVisualStyleBackColor = True
        '
        'uiWebSummary
        '
        resources.ApplyResources(Me.uiWebSummary, "uiWebSummary")
        Me.uiWebSummary.MinimumSize = New System.Drawing.Size(20, 20)
        Me.uiWebSummary.Name = "uiWebSummary"
        '
        'uiPDFpage
        '
        Me.uiPDFpage.Controls.Add(Me.uiPdfViewer)
        resources.ApplyResources(Me.uiPDFpage, "uiPDFpage")
        Me.uiPDFpage.Name = "uiPDFpage"
        Me.uiPDFpage.UseVisualStyleBackColor = True
        '
        'uiPdfViewer
        '
        resources.ApplyResources(Me.uiPdfViewer, "uiPdfViewer")
        Me.uiPdfViewer.FileName = ""
        Me.uiPdfViewer.Name = "uiPdfViewer"
        '
        'BlockHelp
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiTabControl)
        Me.Name = "BlockHelp"
        Me.uiTabControl.ResumeLayout(False)
        Me.uiSummaryPage.ResumeLayout(False)
        Me.uiPDFpage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiSummaryPage As System.Windows.Forms.TabPage
    Friend WithEvents uiWebSummary As System.Windows.Forms.WebBrowser
    Private WithEvents uiTabControl As System.Windows.Forms.TabControl
    Private WithEvents uiPdfViewer As CustomControls.BaslerPdfViewer
    Private WithEvents uiPDFpage As System.Windows.Forms.TabPage

End Class
