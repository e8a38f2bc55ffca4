Imports Basler.BESTCOMSPro.Device

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ReportViewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportViewer))
        Me.uiPropControl = New Basler.BESTCOMSPro.DeviceLibrary.PropertiesControl()
        Me.SuspendLayout()
        '
        'uiPropControl
        '
        resources.ApplyResources(Me.uiPropControl, "uiPropControl")
        Me.uiPropControl.Name = "uiPropControl"
        '
        'ReportViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPropControl)
        Me.Name = "ReportViewer"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiPropControl As PropertiesControl
End Class
