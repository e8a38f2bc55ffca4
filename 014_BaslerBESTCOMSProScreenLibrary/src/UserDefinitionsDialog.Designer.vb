<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserDefinitionsDialog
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserDefinitionsDialog))
        Me.uiListDefinitions = New System.Windows.Forms.ListBox()
        Me.uiName = New System.Windows.Forms.TextBox()
        Me.uilblName = New System.Windows.Forms.Label()
        Me.uiDescription = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiAdd = New System.Windows.Forms.Button()
        Me.uiRemove = New System.Windows.Forms.Button()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiErrorProvider = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.uiErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiListDefinitions
        '
        Me.uiListDefinitions.FormattingEnabled = True
        resources.ApplyResources(Me.uiListDefinitions, "uiListDefinitions")
        Me.uiListDefinitions.Name = "uiListDefinitions"
        Me.uiListDefinitions.Sorted = True
        '
        'uiName
        '
        resources.ApplyResources(Me.uiName, "uiName")
        Me.uiName.Name = "uiName"
        '
        'uilblName
        '
        resources.ApplyResources(Me.uilblName, "uilblName")
        Me.uilblName.Name = "uilblName"
        '
        'uiDescription
        '
        resources.ApplyResources(Me.uiDescription, "uiDescription")
        Me.uiDescription.Name = "uiDescription"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiAdd
        '
        resources.ApplyResources(Me.uiAdd, "uiAdd")
        Me.uiAdd.Name = "uiAdd"
        Me.uiAdd.UseVisualStyleBackColor = True
        '
        'uiRemove
        '
        resources.ApplyResources(Me.uiRemove, "uiRemove")
        Me.uiRemove.Name = "uiRemove"
        Me.uiRemove.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.CausesValidation = False
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiErrorProvider
        '
        Me.uiErrorProvider.ContainerControl = Me
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCancel)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOK)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'UserDefinitionsDialog
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiRemove)
        Me.Controls.Add(Me.uiAdd)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.uiDescription)
        Me.Controls.Add(Me.uilblName)
        Me.Controls.Add(Me.uiName)
        Me.Controls.Add(Me.uiListDefinitions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "UserDefinitionsDialog"
        Me.ShowInTaskbar = False
        CType(Me.uiErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiListDefinitions As ListBox
    Friend WithEvents uiName As TextBox
    Friend WithEvents uilblName As Label
    Friend WithEvents uiDescription As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents uiAdd As Button
    Friend WithEvents uiRemove As Button
    Friend WithEvents uiOK As Button
    Friend WithEvents uiCancel As Button
    Friend WithEvents uiErrorProvider As ErrorProvider
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
End Class
