<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BaslerLEDControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaslerLEDControl))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.uiBaslerLED = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiDescription = New Basler.BESTCOMSPro.CustomControls.BaslerLabel()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        resources.ApplyResources(Me.ShapeContainer1, "ShapeContainer1")
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.uiBaslerLED})
        Me.ShapeContainer1.TabStop = False
        '
        'uiBaslerLED
        '
        resources.ApplyResources(Me.uiBaslerLED, "uiBaslerLED")
        Me.uiBaslerLED.Name = "OvalShape1"
        '
        'uiDescription
        '
        resources.ApplyResources(Me.uiDescription, "uiDescription")
        Me.uiDescription.Name = "uiDescription"
        '
        'BaslerLEDControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiDescription)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.MinimumSize = New System.Drawing.Size(22, 22)
        Me.Name = "BaslerLEDControl"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiDescription As BaslerLabel
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents uiBaslerLED As Microsoft.VisualBasic.PowerPacks.OvalShape

End Class
