<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiSelect
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiSelect))
        Me.uiSplitter = New System.Windows.Forms.SplitContainer()
        Me.uiPanelTransfer = New System.Windows.Forms.Panel()
        Me.uiSplitterTransfer = New System.Windows.Forms.SplitContainer()
        Me.uiBtnToSelected = New System.Windows.Forms.Button()
        Me.uiBtnToAvailable = New System.Windows.Forms.Button()
        Me.uiCaptionAvailable = New System.Windows.Forms.Label()
        Me.uiListAvailable = New System.Windows.Forms.ListBox()
        Me.uiMoveDown = New System.Windows.Forms.Button()
        Me.uiMoveUp = New System.Windows.Forms.Button()
        Me.uiListSelected = New System.Windows.Forms.ListBox()
        Me.uiCaptionSelected = New System.Windows.Forms.Label()
        CType(Me.uiSplitter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiSplitter.Panel1.SuspendLayout()
        Me.uiSplitter.Panel2.SuspendLayout()
        Me.uiSplitter.SuspendLayout()
        Me.uiPanelTransfer.SuspendLayout()
        CType(Me.uiSplitterTransfer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiSplitterTransfer.Panel1.SuspendLayout()
        Me.uiSplitterTransfer.Panel2.SuspendLayout()
        Me.uiSplitterTransfer.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSplitter
        '
        resources.ApplyResources(Me.uiSplitter, "uiSplitter")
        Me.uiSplitter.Name = "uiSplitter"
        '
        'uiSplitter.Panel1
        '
        Me.uiSplitter.Panel1.Controls.Add(Me.uiPanelTransfer)
        Me.uiSplitter.Panel1.Controls.Add(Me.uiCaptionAvailable)
        Me.uiSplitter.Panel1.Controls.Add(Me.uiListAvailable)
        Me.uiSplitter.Panel1.Tag = "LftPnl"
        '
        'uiSplitter.Panel2
        '
        Me.uiSplitter.Panel2.Controls.Add(Me.uiMoveDown)
        Me.uiSplitter.Panel2.Controls.Add(Me.uiMoveUp)
        Me.uiSplitter.Panel2.Controls.Add(Me.uiListSelected)
        Me.uiSplitter.Panel2.Controls.Add(Me.uiCaptionSelected)
        Me.uiSplitter.Panel2.Tag = "RitPnl"
        Me.uiSplitter.Tag = "uiSplt"
        '
        'uiPanelTransfer
        '
        Me.uiPanelTransfer.Controls.Add(Me.uiSplitterTransfer)
        resources.ApplyResources(Me.uiPanelTransfer, "uiPanelTransfer")
        Me.uiPanelTransfer.Name = "uiPanelTransfer"
        '
        'uiSplitterTransfer
        '
        resources.ApplyResources(Me.uiSplitterTransfer, "uiSplitterTransfer")
        Me.uiSplitterTransfer.Name = "uiSplitterTransfer"
        '
        'uiSplitterTransfer.Panel1
        '
        Me.uiSplitterTransfer.Panel1.Controls.Add(Me.uiBtnToSelected)
        Me.uiSplitterTransfer.Panel1.Tag = "TopPnl"
        '
        'uiSplitterTransfer.Panel2
        '
        Me.uiSplitterTransfer.Panel2.Controls.Add(Me.uiBtnToAvailable)
        Me.uiSplitterTransfer.Panel2.Tag = "BotPnl"
        Me.uiSplitterTransfer.Tag = "SpltXfer"
        '
        'uiBtnToSelected
        '
        resources.ApplyResources(Me.uiBtnToSelected, "uiBtnToSelected")
        Me.uiBtnToSelected.Name = "uiBtnToSelected"
        Me.uiBtnToSelected.UseVisualStyleBackColor = True
        '
        'uiBtnToAvailable
        '
        resources.ApplyResources(Me.uiBtnToAvailable, "uiBtnToAvailable")
        Me.uiBtnToAvailable.Name = "uiBtnToAvailable"
        Me.uiBtnToAvailable.UseVisualStyleBackColor = True
        '
        'uiCaptionAvailable
        '
        resources.ApplyResources(Me.uiCaptionAvailable, "uiCaptionAvailable")
        Me.uiCaptionAvailable.Name = "uiCaptionAvailable"
        '
        'uiListAvailable
        '
        resources.ApplyResources(Me.uiListAvailable, "uiListAvailable")
        Me.uiListAvailable.FormattingEnabled = True
        Me.uiListAvailable.Name = "uiListAvailable"
        '
        'uiMoveDown
        '
        resources.ApplyResources(Me.uiMoveDown, "uiMoveDown")
        Me.uiMoveDown.Name = "uiMoveDown"
        Me.uiMoveDown.UseVisualStyleBackColor = True
        '
        'uiMoveUp
        '
        resources.ApplyResources(Me.uiMoveUp, "uiMoveUp")
        Me.uiMoveUp.BackColor = System.Drawing.SystemColors.Control
        Me.uiMoveUp.Name = "uiMoveUp"
        Me.uiMoveUp.UseVisualStyleBackColor = False
        '
        'uiListSelected
        '
        resources.ApplyResources(Me.uiListSelected, "uiListSelected")
        Me.uiListSelected.FormattingEnabled = True
        Me.uiListSelected.Name = "uiListSelected"
        '
        'uiCaptionSelected
        '
        resources.ApplyResources(Me.uiCaptionSelected, "uiCaptionSelected")
        Me.uiCaptionSelected.Name = "uiCaptionSelected"
        '
        'MultiSelect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiSplitter)
        Me.Name = "MultiSelect"
        Me.uiSplitter.Panel1.ResumeLayout(False)
        Me.uiSplitter.Panel1.PerformLayout()
        Me.uiSplitter.Panel2.ResumeLayout(False)
        Me.uiSplitter.Panel2.PerformLayout()
        CType(Me.uiSplitter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiSplitter.ResumeLayout(False)
        Me.uiPanelTransfer.ResumeLayout(False)
        Me.uiSplitterTransfer.Panel1.ResumeLayout(False)
        Me.uiSplitterTransfer.Panel2.ResumeLayout(False)
        CType(Me.uiSplitterTransfer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiSplitterTransfer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiSplitter As System.Windows.Forms.SplitContainer
    Friend WithEvents uiCaptionAvailable As System.Windows.Forms.Label
    Public WithEvents uiListAvailable As System.Windows.Forms.ListBox
    Friend WithEvents uiBtnToAvailable As System.Windows.Forms.Button
    Friend WithEvents uiBtnToSelected As System.Windows.Forms.Button
    Friend WithEvents uiMoveDown As System.Windows.Forms.Button
    Friend WithEvents uiMoveUp As System.Windows.Forms.Button
    Public WithEvents uiListSelected As System.Windows.Forms.ListBox
    Friend WithEvents uiCaptionSelected As System.Windows.Forms.Label
    Friend WithEvents uiPanelTransfer As System.Windows.Forms.Panel
    Friend WithEvents uiSplitterTransfer As System.Windows.Forms.SplitContainer
End Class
