<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterSyncGraph
    Inherits Basler.BESTCOMSPro.MainLibrary.EZMeterControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterSyncGraph))
        Me.uiGph = New ZedGraph.ZedGraphControl()
        Me.SuspendLayout()
        '
        'uiGph
        '
        resources.ApplyResources(Me.uiGph, "uiGph")
        Me.uiGph.Name = "uiGph"
        Me.uiGph.ScrollGrace = 0.0R
        Me.uiGph.ScrollMaxX = 0.0R
        Me.uiGph.ScrollMaxY = 0.0R
        Me.uiGph.ScrollMaxY2 = 0.0R
        Me.uiGph.ScrollMinX = 0.0R
        Me.uiGph.ScrollMinY = 0.0R
        Me.uiGph.ScrollMinY2 = 0.0R
        '
        'EZMeterSyncGraph
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGph)
        Me.Name = "EZMeterSyncGraph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiGph As ZedGraph.ZedGraphControl

End Class
