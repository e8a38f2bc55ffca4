Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZComboBox
    Inherits Basler.BESTCOMSPro.MainLibrary.EZSettingsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZComboBox))
        Me.uiList = New System.Windows.Forms.ComboBox
        Me.uiCaption = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'uiList
        '
        resources.ApplyResources(Me.uiList, "uiList")
        Me.uiList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiList.FormattingEnabled = True
        Me.uiList.Name = "uiList"
        '
        'uiCaption
        '
        resources.ApplyResources(Me.uiCaption, "uiCaption")
        Me.uiCaption.Name = "uiCaption"
        '
        'EZComboBox
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.uiList)
        Me.Controls.Add(Me.uiCaption)
        Me.Name = "EZComboBox"
        Me.Controls.SetChildIndex(Me.uiCaption, 0)
        Me.Controls.SetChildIndex(Me.uiList, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiCaption As System.Windows.Forms.Label
    Public WithEvents uiList As System.Windows.Forms.ComboBox

End Class
