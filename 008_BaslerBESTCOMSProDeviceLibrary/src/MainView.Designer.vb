<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainView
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainView))
        Me.uiSettings = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiLoadFile = New System.Windows.Forms.Button()
        Me.uiValidationReport = New System.Windows.Forms.Button()
        Me.uiDetailReport = New System.Windows.Forms.Button()
        Me.uiSaveFile = New System.Windows.Forms.Button()
        Me.uiUseFileDefs = New System.Windows.Forms.CheckBox()
        Me.uiSpecialTest = New System.Windows.Forms.Button()
        Me.uiConnect = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiBridge = New System.Windows.Forms.Button()
        Me.uiUseCCTools = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSettings
        '
        resources.ApplyResources(Me.uiSettings, "uiSettings")
        Me.uiSettings.Name = "uiSettings"
        Me.uiSettings.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'uiLoadFile
        '
        resources.ApplyResources(Me.uiLoadFile, "uiLoadFile")
        Me.uiLoadFile.Name = "uiLoadFile"
        Me.uiLoadFile.UseVisualStyleBackColor = True
        '
        'uiValidationReport
        '
        resources.ApplyResources(Me.uiValidationReport, "uiValidationReport")
        Me.uiValidationReport.Name = "uiValidationReport"
        Me.uiValidationReport.UseVisualStyleBackColor = True
        '
        'uiDetailReport
        '
        resources.ApplyResources(Me.uiDetailReport, "uiDetailReport")
        Me.uiDetailReport.Name = "uiDetailReport"
        Me.uiDetailReport.UseVisualStyleBackColor = True
        '
        'uiSaveFile
        '
        resources.ApplyResources(Me.uiSaveFile, "uiSaveFile")
        Me.uiSaveFile.Name = "uiSaveFile"
        Me.uiSaveFile.UseVisualStyleBackColor = True
        '
        'uiUseFileDefs
        '
        resources.ApplyResources(Me.uiUseFileDefs, "uiUseFileDefs")
        Me.uiUseFileDefs.Checked = True
        Me.uiUseFileDefs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiUseFileDefs.Name = "uiUseFileDefs"
        Me.uiUseFileDefs.UseVisualStyleBackColor = True
        '
        'uiSpecialTest
        '
        resources.ApplyResources(Me.uiSpecialTest, "uiSpecialTest")
        Me.uiSpecialTest.Name = "uiSpecialTest"
        Me.uiSpecialTest.UseVisualStyleBackColor = True
        '
        'uiConnect
        '
        resources.ApplyResources(Me.uiConnect, "uiConnect")
        Me.uiConnect.Name = "uiConnect"
        Me.uiConnect.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiBridge)
        Me.GroupBox1.Controls.Add(Me.uiUseCCTools)
        Me.GroupBox1.Controls.Add(Me.uiConnect)
        Me.GroupBox1.Controls.Add(Me.uiLoadFile)
        Me.GroupBox1.Controls.Add(Me.uiSaveFile)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiBridge
        '
        resources.ApplyResources(Me.uiBridge, "uiBridge")
        Me.uiBridge.Name = "uiBridge"
        Me.uiBridge.UseVisualStyleBackColor = True
        '
        'uiUseCCTools
        '
        resources.ApplyResources(Me.uiUseCCTools, "uiUseCCTools")
        Me.uiUseCCTools.Name = "uiUseCCTools"
        Me.uiUseCCTools.UseVisualStyleBackColor = True
        '
        'MainView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiSpecialTest)
        Me.Controls.Add(Me.uiUseFileDefs)
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiDetailReport)
        Me.Controls.Add(Me.uiValidationReport)
        Me.Controls.Add(Me.uiSettings)
        Me.Name = "MainView"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiSettings As System.Windows.Forms.Button
    Friend WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiLoadFile As System.Windows.Forms.Button
    Friend WithEvents uiValidationReport As System.Windows.Forms.Button
    Friend WithEvents uiDetailReport As System.Windows.Forms.Button
    Friend WithEvents uiSaveFile As System.Windows.Forms.Button
    Friend WithEvents uiUseFileDefs As System.Windows.Forms.CheckBox
    Friend WithEvents uiSpecialTest As System.Windows.Forms.Button
    Friend WithEvents uiConnect As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiUseCCTools As System.Windows.Forms.CheckBox
    Friend WithEvents uiBridge As System.Windows.Forms.Button

End Class
