<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DownloadTester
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
      Me.components = New System.ComponentModel.Container()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DownloadTester))
      Me.uiRunTest = New System.Windows.Forms.Button()
      Me.uiContinuousMode = New System.Windows.Forms.RadioButton()
      Me.uiFixedMode = New System.Windows.Forms.RadioButton()
      Me.Panel1 = New System.Windows.Forms.Panel()
      Me.uiCount = New System.Windows.Forms.TextBox()
      Me.uiStopTest = New System.Windows.Forms.CheckBox()
      Me.uiTestCount = New System.Windows.Forms.Label()
      Me.uiTimer = New System.Windows.Forms.Timer(Me.components)
      Me.Panel1.SuspendLayout()
      Me.SuspendLayout()
      '
      'uiRunTest
      '
      resources.ApplyResources(Me.uiRunTest, "uiRunTest")
      Me.uiRunTest.Name = "uiRunTest"
      Me.uiRunTest.UseVisualStyleBackColor = True
      '
      'uiContinuousMode
      '
      resources.ApplyResources(Me.uiContinuousMode, "uiContinuousMode")
      Me.uiContinuousMode.Name = "uiContinuousMode"
      Me.uiContinuousMode.TabStop = True
      Me.uiContinuousMode.UseVisualStyleBackColor = True
      '
      'uiFixedMode
      '
      resources.ApplyResources(Me.uiFixedMode, "uiFixedMode")
      Me.uiFixedMode.Name = "uiFixedMode"
      Me.uiFixedMode.TabStop = True
      Me.uiFixedMode.UseVisualStyleBackColor = True
      '
      'Panel1
      '
      Me.Panel1.Controls.Add(Me.uiCount)
      Me.Panel1.Controls.Add(Me.uiFixedMode)
      Me.Panel1.Controls.Add(Me.uiContinuousMode)
      resources.ApplyResources(Me.Panel1, "Panel1")
      Me.Panel1.Name = "Panel1"
      '
      'uiCount
      '
      resources.ApplyResources(Me.uiCount, "uiCount")
      Me.uiCount.Name = "uiCount"
      '
      'uiStopTest
      '
      resources.ApplyResources(Me.uiStopTest, "uiStopTest")
      Me.uiStopTest.Name = "uiStopTest"
      Me.uiStopTest.UseVisualStyleBackColor = True
      '
      'uiTestCount
      '
      resources.ApplyResources(Me.uiTestCount, "uiTestCount")
      Me.uiTestCount.Name = "uiTestCount"
      '
      'uiTimer
      '
      Me.uiTimer.Interval = 3000
      '
      'DownloadTester
      '
      resources.ApplyResources(Me, "$this")
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.Controls.Add(Me.uiTestCount)
      Me.Controls.Add(Me.uiStopTest)
      Me.Controls.Add(Me.Panel1)
      Me.Controls.Add(Me.uiRunTest)
      Me.Name = "DownloadTester"
      Me.Panel1.ResumeLayout(False)
      Me.Panel1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents uiRunTest As System.Windows.Forms.Button
   Friend WithEvents uiContinuousMode As System.Windows.Forms.RadioButton
   Friend WithEvents uiFixedMode As System.Windows.Forms.RadioButton
   Friend WithEvents Panel1 As System.Windows.Forms.Panel
   Private WithEvents uiCount As System.Windows.Forms.TextBox
   Friend WithEvents uiStopTest As System.Windows.Forms.CheckBox
   Friend WithEvents uiTestCount As System.Windows.Forms.Label
   Friend WithEvents uiTimer As System.Windows.Forms.Timer
End Class
