<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BlankView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    <DebuggerNonUserCode()> _
Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Designer
    'It can be modified using the Windows Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlankView))
        Me.SuspendLayout()
        '
        'BlankView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document) _
                        Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
                        Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
                        Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "BlankView"
        Me.ResumeLayout(False)

    End Sub
End Class
