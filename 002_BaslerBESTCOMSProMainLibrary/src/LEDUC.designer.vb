<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LEDUC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LEDUC))
        Me.uiLEDBrightGray = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedGreen = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBrightGreen = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedRed = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBrightRed = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBrightBlue = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBlue = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedYellow = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedGray = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedOrange = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBrightOrange = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.uiLedBrightYellow = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.uiLedBrightAmber = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.SuspendLayout()
        '
        'uiLEDBrightGray
        '
        Me.uiLEDBrightGray.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLEDBrightGray, "uiLEDBrightGray")
        Me.uiLEDBrightGray.Name = "uiLEDBrightGray"
        '
        'uiLedGreen
        '
        Me.uiLedGreen.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedGreen, "uiLedGreen")
        Me.uiLedGreen.Name = "uiLedGreen"
        '
        'uiLedBrightGreen
        '
        Me.uiLedBrightGreen.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBrightGreen, "uiLedBrightGreen")
        Me.uiLedBrightGreen.Cursor = System.Windows.Forms.Cursors.Default
        Me.uiLedBrightGreen.Name = "uiLedBrightGreen"
        '
        'uiLedRed
        '
        Me.uiLedRed.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedRed, "uiLedRed")
        Me.uiLedRed.Name = "uiLedRed"
        '
        'uiLedBrightRed
        '
        Me.uiLedBrightRed.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBrightRed, "uiLedBrightRed")
        Me.uiLedBrightRed.Cursor = System.Windows.Forms.Cursors.Default
        Me.uiLedBrightRed.Name = "uiLedBrightRed"
        '
        'uiLedBrightBlue
        '
        Me.uiLedBrightBlue.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBrightBlue, "uiLedBrightBlue")
        Me.uiLedBrightBlue.Cursor = System.Windows.Forms.Cursors.Default
        Me.uiLedBrightBlue.Name = "uiLedBrightBlue"
        '
        'uiLedBlue
        '
        Me.uiLedBlue.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBlue, "uiLedBlue")
        Me.uiLedBlue.Name = "uiLedBlue"
        '
        'uiLedYellow
        '
        Me.uiLedYellow.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedYellow, "uiLedYellow")
        Me.uiLedYellow.Name = "uiLedYellow"
        '
        'uiLedGray
        '
        Me.uiLedGray.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedGray, "uiLedGray")
        Me.uiLedGray.Name = "uiLedGray"
        '
        'uiLedOrange
        '
        Me.uiLedOrange.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedOrange, "uiLedOrange")
        Me.uiLedOrange.Name = "uiLedOrange"
        '
        'uiLedBrightOrange
        '
        Me.uiLedBrightOrange.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBrightOrange, "uiLedBrightOrange")
        Me.uiLedBrightOrange.Cursor = System.Windows.Forms.Cursors.Default
        Me.uiLedBrightOrange.Name = "uiLedBrightOrange"
        '
        'uiLedBrightYellow
        '
        Me.uiLedBrightYellow.BackColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.uiLedBrightYellow, "uiLedBrightYellow")
        Me.uiLedBrightYellow.Cursor = System.Windows.Forms.Cursors.Default
        Me.uiLedBrightYellow.Name = "uiLedBrightYellow"
        '
        'ShapeContainer1
        '
        resources.ApplyResources(Me.ShapeContainer1, "ShapeContainer1")
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.uiLedBrightAmber, Me.uiLedBrightYellow, Me.uiLedBrightOrange, Me.uiLedOrange, Me.uiLedGray, Me.uiLedYellow, Me.uiLedBlue, Me.uiLedBrightBlue, Me.uiLedBrightRed, Me.uiLedRed, Me.uiLedBrightGreen, Me.uiLedGreen, Me.uiLEDBrightGray})
        Me.ShapeContainer1.TabStop = False
        '
        'uiLedBrightAmber
        '
        resources.ApplyResources(Me.uiLedBrightAmber, "uiLedBrightAmber")
        Me.uiLedBrightAmber.Name = "uiLedBrightAmber"
        '
        'LEDUC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Name = "LEDUC"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiLEDBrightGray As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedGreen As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBrightGreen As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedRed As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBrightRed As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBrightBlue As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBlue As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedYellow As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedGray As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedOrange As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBrightOrange As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents uiLedBrightYellow As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents uiLedBrightAmber As Microsoft.VisualBasic.PowerPacks.OvalShape

End Class
