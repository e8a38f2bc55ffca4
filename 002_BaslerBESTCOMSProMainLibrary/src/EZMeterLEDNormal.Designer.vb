<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterLEDNormal
    Inherits Basler.BESTCOMSPro.MainLibrary.EZMeterBaseLED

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterLEDNormal))
        Me.uiLED = New Basler.BESTCOMSPro.MainLibrary.LEDUC()
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'uiLED
        '
        Me.uiLED.BackColor = System.Drawing.SystemColors.Control
        Me.uiLED.LEDColorScheme = Basler.BESTCOMSPro.MainLibrary.LEDUC.EnumColorScheme.Bright
        resources.ApplyResources(Me.uiLED, "uiLED")
        Me.uiLED.Name = "uiLED"
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.BackColor = System.Drawing.SystemColors.Control
        Me.uiCaption.Name = "uiCaption"
        '
        'EZMeterLEDNormal
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.uiCaption)
        Me.Controls.Add(Me.uiLED)
        Me.Name = "EZMeterLEDNormal"
        resources.ApplyResources(Me, "$this")
        Me.Controls.SetChildIndex(Me.uiLED, 0)
        Me.Controls.SetChildIndex(Me.uiCaption, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiLED As Basler.BESTCOMSPro.MainLibrary.LEDUC
    Friend WithEvents uiCaption As System.Windows.Forms.Label
End Class
