<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectBlockIO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectBlockIO))
        Me.uiPortList = New System.Windows.Forms.ListView()
        Me.colPortName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPortDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.uiBlockList = New System.Windows.Forms.ComboBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiPortList
        '
        resources.ApplyResources(Me.uiPortList, "uiPortList")
        Me.uiPortList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPortName, Me.colPortDescription})
        Me.uiPortList.FullRowSelect = True
        Me.uiPortList.HideSelection = False
        Me.uiPortList.MultiSelect = False
        Me.uiPortList.Name = "uiPortList"
        Me.uiPortList.ShowGroups = False
        Me.uiPortList.UseCompatibleStateImageBehavior = False
        Me.uiPortList.View = System.Windows.Forms.View.Details
        '
        'colPortName
        '
        resources.ApplyResources(Me.colPortName, "colPortName")
        '
        'colPortDescription
        '
        resources.ApplyResources(Me.colPortDescription, "colPortDescription")
        '
        'uiBlockList
        '
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.uiBlockList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.uiBlockList.FormattingEnabled = True
        Me.uiBlockList.Name = "uiBlockList"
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
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'SelectBlockIO
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiPortList)
        Me.Controls.Add(Me.uiBlockList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "SelectBlockIO"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents uiPortList As System.Windows.Forms.ListView
    Private WithEvents colPortName As System.Windows.Forms.ColumnHeader
    Private WithEvents colPortDescription As System.Windows.Forms.ColumnHeader
    Private WithEvents uiBlockList As System.Windows.Forms.ComboBox
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

End Class
