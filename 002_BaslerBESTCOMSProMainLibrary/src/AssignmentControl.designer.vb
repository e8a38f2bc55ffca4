<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssignmentControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            If disposing Then
                LocalDispose()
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AssignmentControl))
        Me.uiTabPages = New System.Windows.Forms.TabControl()
        Me.uiPortsTab = New System.Windows.Forms.TabPage()
        Me.uiPortList = New System.Windows.Forms.ListView()
        Me.colPortName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiBlockList = New System.Windows.Forms.ComboBox()
        Me.uiParameterTab = New System.Windows.Forms.TabPage()
        Me.uiHexValueControl = New Basler.BESTCOMSPro.MainLibrary.HexValueControl()
        Me.uiTabPages.SuspendLayout()
        Me.uiPortsTab.SuspendLayout()
        Me.uiParameterTab.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiTabPages
        '
        Me.uiTabPages.Controls.Add(Me.uiPortsTab)
        Me.uiTabPages.Controls.Add(Me.uiParameterTab)
        resources.ApplyResources(Me.uiTabPages, "uiTabPages")
        Me.uiTabPages.Name = "uiTabPages"
        Me.uiTabPages.SelectedIndex = 0
        '
        'uiPortsTab
        '
        Me.uiPortsTab.Controls.Add(Me.uiPortList)
        Me.uiPortsTab.Controls.Add(Me.uiHelp)
        Me.uiPortsTab.Controls.Add(Me.uiBlockList)
        resources.ApplyResources(Me.uiPortsTab, "uiPortsTab")
        Me.uiPortsTab.Name = "uiPortsTab"
        Me.uiPortsTab.UseVisualStyleBackColor = True
        '
        'uiPortList
        '
        resources.ApplyResources(Me.uiPortList, "uiPortList")
        Me.uiPortList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPortName, Me.colDescription})
        Me.uiPortList.FullRowSelect = True
        Me.uiPortList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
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
        'colDescription
        '
        resources.ApplyResources(Me.colDescription, "colDescription")
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiBlockList
        '
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.uiBlockList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.uiBlockList.FormattingEnabled = True
        Me.uiBlockList.Name = "uiBlockList"
        '
        'uiParameterTab
        '
        Me.uiParameterTab.Controls.Add(Me.uiHexValueControl)
        resources.ApplyResources(Me.uiParameterTab, "uiParameterTab")
        Me.uiParameterTab.Name = "uiParameterTab"
        Me.uiParameterTab.UseVisualStyleBackColor = True
        '
        'uiHexValueControl
        '
        resources.ApplyResources(Me.uiHexValueControl, "uiHexValueControl")
        Me.uiHexValueControl.Name = "uiHexValueControl"
        '
        'AssignmentControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiTabPages)
        Me.MinimumSize = New System.Drawing.Size(370, 275)
        Me.Name = "AssignmentControl"
        Me.uiTabPages.ResumeLayout(False)
        Me.uiPortsTab.ResumeLayout(False)
        Me.uiParameterTab.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiBlockList As System.Windows.Forms.ComboBox
    Private WithEvents uiTabPages As System.Windows.Forms.TabControl
    Private WithEvents uiPortsTab As System.Windows.Forms.TabPage
    Private WithEvents uiParameterTab As System.Windows.Forms.TabPage
    Private WithEvents uiHexValueControl As HexValueControl
    Private WithEvents uiHelp As System.Windows.Forms.Button
    Private WithEvents uiPortList As System.Windows.Forms.ListView
    Private WithEvents colPortName As System.Windows.Forms.ColumnHeader
    Private WithEvents colDescription As System.Windows.Forms.ColumnHeader
End Class
