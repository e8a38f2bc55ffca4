<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BaseView
    Inherits Global.WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If (disposing) Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
                If _dockManager IsNot Nothing Then
                    RemoveDockpanelHandlers()
                End If
                If _defaultDockState IsNot Nothing Then
                    ' Dispose of Memory Stream
                    _defaultDockState.Close()
                    _defaultDockState.Dispose()
                End If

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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BaseView))
        Me.uiTabPageMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.uiCloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiCloseAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiCloseAllButThisMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.uiTabPageMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTabPageMenu
        '
        Me.uiTabPageMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() { _
        Me.uiCloseMenuItem, _
        Me.uiCloseAllMenuItem, _
        Me.uiCloseAllButThisMenuItem})
        Me.uiTabPageMenu.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.uiTabPageMenu, "uiTabPageMenu")
        '
        'uiCloseMenuItem
        '
        Me.uiCloseMenuItem.Name = "uiCloseMenuItem"
        resources.ApplyResources(Me.uiCloseMenuItem, "uiCloseMenuItem")
        '
        'uiCloseAllMenuItem
        '
        Me.uiCloseAllMenuItem.Name = "uiCloseAllMenuItem"
        resources.ApplyResources(Me.uiCloseAllMenuItem, "uiCloseAllMenuItem")
        '
        'uiCloseAllButThisMenuItem
        '
        Me.uiCloseAllButThisMenuItem.Name = "uiCloseAllButThisMenuItem"
        resources.ApplyResources(Me.uiCloseAllButThisMenuItem, "uiCloseAllButThisMenuItem")
        '
        'BaseView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.KeyPreview = True
        Me.Name = "BaseView"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.Document
        Me.TabPageContextMenuStrip = Me.uiTabPageMenu
        Me.TabText = "BaseView"
        Me.uiTabPageMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents uiTabPageMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents uiCloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiCloseAllMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents uiCloseAllButThisMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
