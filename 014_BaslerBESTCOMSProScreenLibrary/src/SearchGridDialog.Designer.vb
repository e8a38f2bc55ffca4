<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchGridDialog
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchGridDialog))
        Me.cboSearchTerms = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnFindNext = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.rdoCurrentColumn = New System.Windows.Forms.RadioButton()
        Me.rdoEntireGrid = New System.Windows.Forms.RadioButton()
        Me.pnlSearchOrder = New System.Windows.Forms.GroupBox()
        Me.rdoLeftToRight = New System.Windows.Forms.RadioButton()
        Me.rdoTopToBottom = New System.Windows.Forms.RadioButton()
        Me.lblNumberOfOccurances = New System.Windows.Forms.Label()
        Me.chkMatchCase = New System.Windows.Forms.CheckBox()
        Me.pnlSearchOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboSearchTerms
        '
        Me.cboSearchTerms.FormattingEnabled = True
        resources.ApplyResources(Me.cboSearchTerms, "cboSearchTerms")
        Me.cboSearchTerms.Name = "cboSearchTerms"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnFindNext
        '
        resources.ApplyResources(Me.btnFindNext, "btnFindNext")
        Me.btnFindNext.Name = "btnFindNext"
        Me.btnFindNext.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'rdoCurrentColumn
        '
        resources.ApplyResources(Me.rdoCurrentColumn, "rdoCurrentColumn")
        Me.rdoCurrentColumn.Checked = True
        Me.rdoCurrentColumn.Name = "rdoCurrentColumn"
        Me.rdoCurrentColumn.TabStop = True
        Me.rdoCurrentColumn.UseVisualStyleBackColor = True
        '
        'rdoEntireGrid
        '
        resources.ApplyResources(Me.rdoEntireGrid, "rdoEntireGrid")
        Me.rdoEntireGrid.Name = "rdoEntireGrid"
        Me.rdoEntireGrid.UseVisualStyleBackColor = True
        '
        'pnlSearchOrder
        '
        Me.pnlSearchOrder.Controls.Add(Me.rdoLeftToRight)
        Me.pnlSearchOrder.Controls.Add(Me.rdoTopToBottom)
        resources.ApplyResources(Me.pnlSearchOrder, "pnlSearchOrder")
        Me.pnlSearchOrder.Name = "pnlSearchOrder"
        Me.pnlSearchOrder.TabStop = False
        '
        'rdoLeftToRight
        '
        resources.ApplyResources(Me.rdoLeftToRight, "rdoLeftToRight")
        Me.rdoLeftToRight.Name = "rdoLeftToRight"
        Me.rdoLeftToRight.UseVisualStyleBackColor = True
        '
        'rdoTopToBottom
        '
        resources.ApplyResources(Me.rdoTopToBottom, "rdoTopToBottom")
        Me.rdoTopToBottom.Checked = True
        Me.rdoTopToBottom.Name = "rdoTopToBottom"
        Me.rdoTopToBottom.TabStop = True
        Me.rdoTopToBottom.UseVisualStyleBackColor = True
        '
        'lblNumberOfOccurances
        '
        resources.ApplyResources(Me.lblNumberOfOccurances, "lblNumberOfOccurances")
        Me.lblNumberOfOccurances.Name = "lblNumberOfOccurances"
        '
        'chkMatchCase
        '
        resources.ApplyResources(Me.chkMatchCase, "chkMatchCase")
        Me.chkMatchCase.Name = "chkMatchCase"
        Me.chkMatchCase.UseVisualStyleBackColor = True
        '
        'SearchGridDialog
        '
        Me.AcceptButton = Me.btnFindNext
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.chkMatchCase)
        Me.Controls.Add(Me.lblNumberOfOccurances)
        Me.Controls.Add(Me.pnlSearchOrder)
        Me.Controls.Add(Me.rdoEntireGrid)
        Me.Controls.Add(Me.rdoCurrentColumn)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnFindNext)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboSearchTerms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Name = "SearchGridDialog"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.pnlSearchOrder.ResumeLayout(False)
        Me.pnlSearchOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboSearchTerms As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnFindNext As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents rdoCurrentColumn As RadioButton
    Friend WithEvents rdoEntireGrid As RadioButton
    Friend WithEvents pnlSearchOrder As GroupBox
    Friend WithEvents rdoLeftToRight As RadioButton
    Friend WithEvents rdoTopToBottom As RadioButton
    Friend WithEvents lblNumberOfOccurances As Label
    Friend WithEvents chkMatchCase As CheckBox
End Class
