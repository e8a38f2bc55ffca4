<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterVerticalProgressBar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterVerticalProgressBar))
        Me.uiCaption = New VerticalLabel()
        Me.uiBar = New VerticalProgressBar()
        Me.uiValue = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.Name = "uiCaption"
        Me.uiCaption.RenderingMode = System.Drawing.Text.TextRenderingHint.ClearTypeGridFit
        Me.uiCaption.TextDrawMode = DrawMode.BottomUp
        Me.uiCaption.TransparentBackground = False
        '
        'uiBar
        '
        resources.ApplyResources(Me.uiBar, "uiBar")
        Me.uiBar.Name = "uiBar"
        '
        'uiValue
        '
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.Name = "uiValue"
        '
        'EZMeterVerticalProgressBar
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiValue)
        Me.Controls.Add(Me.uiBar)
        Me.Controls.Add(Me.uiCaption)
        Me.Name = "EZMeterVerticalProgressBar"
        resources.ApplyResources(Me, "$this")

        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiCaption As VerticalLabel
    Friend WithEvents uiBar As VerticalProgressBar
    Friend WithEvents uiValue As System.Windows.Forms.Label

End Class
