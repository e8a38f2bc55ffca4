<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterTextUniColumn
    Inherits EZMeterTextBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing AndAlso dictCustom IsNot Nothing Then
                dictCustom.Clear()
                dictCustom = Nothing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterTextUniColumn))
        Me.uiPanelMain = New System.Windows.Forms.Panel()
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.uiValue = New System.Windows.Forms.Label()
        Me.uiPanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiPanelMain
        '
        resources.ApplyResources(Me.uiPanelMain, "uiPanelMain")
        Me.uiPanelMain.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelMain.Controls.Add(Me.uiCaption)
        Me.uiPanelMain.Controls.Add(Me.uiValue)
        Me.uiPanelMain.Name = "uiPanelMain"
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiCaption.Name = "uiCaption"
        '
        'uiValue
        '
        Me.uiValue.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiValue, "uiValue")
        Me.uiValue.ForeColor = System.Drawing.Color.Lime
        Me.uiValue.Name = "uiValue"
        '
        'EZMeterTextUniColumn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiPanelMain)
        Me.Name = "EZMeterTextUniColumn"
        resources.ApplyResources(Me, "$this")
        Me.Controls.SetChildIndex(Me.uiPanelMain, 0)
        Me.uiPanelMain.ResumeLayout(False)
        Me.uiPanelMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiPanelMain As System.Windows.Forms.Panel
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Friend WithEvents uiValue As System.Windows.Forms.Label


End Class
