<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMeterTextTriColumn
    Inherits Basler.BESTCOMSPro.MainLibrary.EZMeterTextBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            'Not in designer
            If disposing AndAlso dictCustom IsNot Nothing Then
                Me.dictCustom.Clear()
                Me.dictCustom = Nothing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMeterTextTriColumn))
        Me.uiUnit = New System.Windows.Forms.Label()
        Me.uiValue = New System.Windows.Forms.Label()
        Me.uiCaption = New System.Windows.Forms.Label()
        Me.uiCalculated = New System.Windows.Forms.Label()
        Me.uiPanelMain = New System.Windows.Forms.Panel()
        Me.uiPanelMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiUnit
        '
        Me.uiUnit.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiUnit, "uiUnit")
        Me.uiUnit.ForeColor = System.Drawing.Color.Lime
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
        Me.uiCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiCaption.Name = "uiCaption"
        '
        'uiCalculated
        '
        Me.uiCalculated.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.uiCalculated, "uiCalculated")
        Me.uiCalculated.ForeColor = System.Drawing.Color.Lime
        Me.uiCalculated.Name = "uiCalculated"
        '
        'uiPanelMain
        '
        resources.ApplyResources(Me.uiPanelMain, "uiPanelMain")
        Me.uiPanelMain.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelMain.Controls.Add(Me.uiCaption)
        Me.uiPanelMain.Controls.Add(Me.uiUnit)
        Me.uiPanelMain.Controls.Add(Me.uiCalculated)
        Me.uiPanelMain.Controls.Add(Me.uiValue)
        Me.uiPanelMain.Name = "uiPanelMain"
        '
        'EZMeterTextTriColumn
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiPanelMain)
        Me.Name = "EZMeterTextTriColumn"
        resources.ApplyResources(Me, "$this")
        Me.Controls.SetChildIndex(Me.uiPanelMain, 0)
        Me.uiPanelMain.ResumeLayout(False)
        Me.uiPanelMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiUnit As System.Windows.Forms.Label
    Friend WithEvents uiValue As System.Windows.Forms.Label
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Friend WithEvents uiCalculated As System.Windows.Forms.Label
    Friend WithEvents uiPanelMain As System.Windows.Forms.Panel

End Class
