<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NoTranslationsView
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

    Friend WithEvents uiNoTranslationsMessage As System.Windows.Forms.Label
    Friend WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiCloseTrans As System.Windows.Forms.Button
    Friend WithEvents uiEnglishMessage As System.Windows.Forms.Button
    Friend WithEvents uiTransMessage As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NoTranslationsView))
        Me.uiNoTranslationsMessage = New System.Windows.Forms.Label()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiCloseTrans = New System.Windows.Forms.Button()
        Me.uiEnglishMessage = New System.Windows.Forms.Button()
        Me.uiTransMessage = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'uiNoTranslationsMessage
        '
        resources.ApplyResources(Me.uiNoTranslationsMessage, "uiNoTranslationsMessage")
        Me.uiNoTranslationsMessage.Name = "uiNoTranslationsMessage"
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        '
        'uiCloseTrans
        '
        resources.ApplyResources(Me.uiCloseTrans, "uiCloseTrans")
        Me.uiCloseTrans.Name = "uiCloseTrans"
        '
        'uiEnglishMessage
        '
        resources.ApplyResources(Me.uiEnglishMessage, "uiEnglishMessage")
        Me.uiEnglishMessage.Name = "uiEnglishMessage"
        '
        'uiTransMessage
        '
        resources.ApplyResources(Me.uiTransMessage, "uiTransMessage")
        Me.uiTransMessage.Name = "uiTransMessage"
        '
        'NoTranslationsView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.uiCloseTrans)
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiEnglishMessage)
        Me.Controls.Add(Me.uiTransMessage)
        Me.Controls.Add(Me.uiNoTranslationsMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "NoTranslationsView"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
