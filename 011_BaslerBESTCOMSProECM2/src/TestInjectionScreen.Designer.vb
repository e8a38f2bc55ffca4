<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestInjectionScreen
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TestInjectionScreen))
        Me.uiTestInjection = New Basler.BESTCOMSPro.ECM2.TestInjectionControl()
        Me.uiList = New Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeTall()
        Me.SuspendLayout()
        '
        'uiTestInjection
        '
        Me.uiTestInjection.BackColor = System.Drawing.SystemColors.Control
        Me.uiTestInjection.ChangeViewOnUpdate = True
        resources.ApplyResources(Me.uiTestInjection, "uiTestInjection")
        Me.uiTestInjection.MinimumSize = New System.Drawing.Size(200, 0)
        Me.uiTestInjection.Name = "uiTestInjection"
        Me.uiTestInjection.View = Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeBase.SelectBlockNode.BlockItem
        '
        'uiList
        '
        Me.uiList.BackColor = System.Drawing.SystemColors.Control
        Me.uiList.ChangeViewOnUpdate = False
        resources.ApplyResources(Me.uiList, "uiList")
        Me.uiList.MinimumSize = New System.Drawing.Size(200, 0)
        Me.uiList.Name = "uiList"
        Me.uiList.View = Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeBase.SelectBlockNode.BlockItem
        '
        'TestInjectionScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiList)
        Me.Controls.Add(Me.uiTestInjection)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "TestInjectionScreen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiTestInjection As Basler.BESTCOMSPro.ECM2.TestInjectionControl
    Friend WithEvents uiList As Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeTall
End Class
