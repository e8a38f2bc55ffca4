Partial Public Class EZSelectBlockNodeBase

  ''' <summary>
  ''' Control for a user to select ezblocklist or enter a port name manually
  ''' </summary>
  ''' <remarks></remarks>
  Protected WithEvents uiBaseEzBlockList As EZSelectBlockNodeComboBox

  ''' <summary>
  ''' Panel that holds UI elements for manual port entry
  ''' </summary>
  ''' <remarks></remarks>
  Protected WithEvents uiBaseManualPanel As Panel

  ''' <summary>
  ''' Manual entry for port name
  ''' </summary>
  ''' <remarks></remarks>
  Protected WithEvents uiBaseManual As TextBox

  ''' <summary>
  ''' A toggle for setting the view to manual or EZList
  ''' </summary>
  ''' <remarks></remarks>
  Protected WithEvents uiBaseView As Button
  Protected uiBaseCaption As Label

  ''' <summary>
  ''' A button to bring up the BlockIO dialog
  ''' </summary>
  ''' <remarks></remarks>
  Protected WithEvents uiBaseMoreBlockPort As Button
  Protected uiBasePanelBorder As Panel

  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZSelectBlockNodeBase))
    Me.SuspendLayout()
    '
    'EZSelectBlockNodeBase
    '
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
    Me.Name = "EZSelectBlockNodeBase"
    resources.ApplyResources(Me, "$this")
    Me.ResumeLayout(False)

  End Sub

End Class
