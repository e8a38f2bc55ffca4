<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DiagramSymbols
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DiagramSymbols))
        Me.uiSymbolsList = New System.Windows.Forms.ListBox()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiSymbolPane = New System.Windows.Forms.Panel()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiAssignAllInputs = New System.Windows.Forms.CheckBox()
        Me.uiAssignAllOutputs = New System.Windows.Forms.CheckBox()
        Me.lblObject = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiName = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiSymbolsList
        '
        Me.uiSymbolsList.FormattingEnabled = True
        Me.uiSymbolsList.Items.AddRange(New Object() {resources.GetString("uiSymbolsList.Items"), resources.GetString("uiSymbolsList.Items1"), resources.GetString("uiSymbolsList.Items2"), resources.GetString("uiSymbolsList.Items3"), resources.GetString("uiSymbolsList.Items4"), resources.GetString("uiSymbolsList.Items5"), resources.GetString("uiSymbolsList.Items6"), resources.GetString("uiSymbolsList.Items7")})
        resources.ApplyResources(Me.uiSymbolsList, "uiSymbolsList")
        Me.uiSymbolsList.Name = "uiSymbolsList"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Items.AddRange(New Object() {resources.GetString("ListBox1.Items")})
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiSymbolPane)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiSymbolPane
        '
        resources.ApplyResources(Me.uiSymbolPane, "uiSymbolPane")
        Me.uiSymbolPane.Name = "uiSymbolPane"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiAssignAllInputs
        '
        resources.ApplyResources(Me.uiAssignAllInputs, "uiAssignAllInputs")
        Me.uiAssignAllInputs.Name = "uiAssignAllInputs"
        Me.uiAssignAllInputs.UseVisualStyleBackColor = True
        '
        'uiAssignAllOutputs
        '
        resources.ApplyResources(Me.uiAssignAllOutputs, "uiAssignAllOutputs")
        Me.uiAssignAllOutputs.Name = "uiAssignAllOutputs"
        Me.uiAssignAllOutputs.UseVisualStyleBackColor = True
        '
        'lblObject
        '
        resources.ApplyResources(Me.lblObject, "lblObject")
        Me.lblObject.Name = "lblObject"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiName
        '
        Me.uiName.BackColor = System.Drawing.SystemColors.Control
        Me.uiName.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.uiName, "uiName")
        Me.uiName.Name = "uiName"
        Me.uiName.ReadOnly = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'DiagramSymbols
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblObject)
        Me.Controls.Add(Me.uiAssignAllOutputs)
        Me.Controls.Add(Me.uiAssignAllInputs)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.uiSymbolsList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "DiagramSymbols"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiSymbolsList As System.Windows.Forms.ListBox
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents uiOK As System.Windows.Forms.Button
    Friend WithEvents uiAssignAllInputs As System.Windows.Forms.CheckBox
    Friend WithEvents uiAssignAllOutputs As System.Windows.Forms.CheckBox
    Friend WithEvents lblObject As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiName As System.Windows.Forms.TextBox
    Friend WithEvents uiSymbolPane As System.Windows.Forms.Panel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
