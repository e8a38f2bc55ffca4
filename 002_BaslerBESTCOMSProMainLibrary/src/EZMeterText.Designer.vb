<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterText
    Inherits Basler.BESTCOMSPro.MainLibrary.EZMeterTextBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterText))
        Me.uiMainPanel = New System.Windows.Forms.Panel()
        Me.uiUnit = New System.Windows.Forms.Label()
        Me.uiValue = New System.Windows.Forms.Label()
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.uiMainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiMainPanel
        '
        Me.uiMainPanel.BackColor = System.Drawing.Color.Black
        Me.uiMainPanel.Controls.Add(Me.uiUnit)
        Me.uiMainPanel.Controls.Add(Me.uiValue)
        Me.uiMainPanel.Controls.Add(Me.uiCaption)
        resources.ApplyResources(Me.uiMainPanel, "uiMainPanel")
        Me.uiMainPanel.Name = "uiMainPanel"
        '
        'uiUnit
        '
        Me.uiUnit.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiUnit, "uiUnit")
        Me.uiUnit.ForeColor = System.Drawing.Color.White
        Me.uiUnit.Name = "uiUnit"
        '
        'uiValue
        '
        Me.uiValue.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.ForeColor = System.Drawing.Color.Lime
        Me.uiValue.Name = "uiValue"
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.ForeColor = System.Drawing.Color.White
        Me.uiCaption.Name = "uiCaption"
        '
        'EZMeterText
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.Controls.Add(Me.uiMainPanel)
        Me.Name = "EZMeterText"
        Me.Controls.SetChildIndex(Me.uiMainPanel, 0)
        Me.uiMainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiMainPanel As System.Windows.Forms.Panel
    Private WithEvents uiValue As System.Windows.Forms.Label
    Private WithEvents uiUnit As System.Windows.Forms.Label
    Private WithEvents uiCaption As System.Windows.Forms.Label

End Class
