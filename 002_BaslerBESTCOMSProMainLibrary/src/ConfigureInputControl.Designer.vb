<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigureInputControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigureInputControl))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiBlockName = New System.Windows.Forms.Label()
        Me.uiInputName = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiDataType = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblStateRestrictions = New DevExpress.XtraEditors.LabelControl()
        Me.lblReadOnly = New DevExpress.XtraEditors.LabelControl()
        Me.uiTabPages = New System.Windows.Forms.TabControl()
        Me.uiPortsTab = New System.Windows.Forms.TabPage()
        Me.uiHelp = New System.Windows.Forms.Button()
        Me.uiPortList = New System.Windows.Forms.ListView()
        Me.colPortName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colPortDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.uiBlockList = New System.Windows.Forms.ComboBox()
        Me.uiParameterTab = New System.Windows.Forms.TabPage()
        Me.uiHexValueControl = New Basler.BESTCOMSPro.MainLibrary.HexValueControl()
        Me.uiAssignmentGroup = New System.Windows.Forms.GroupBox()
        Me.uiAssignmentValue = New System.Windows.Forms.Label()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.uiTabPages.SuspendLayout()
        Me.uiPortsTab.SuspendLayout()
        Me.uiParameterTab.SuspendLayout()
        Me.uiAssignmentGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.SplitContainer1.Panel1.Tag = "TopPnl"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiTabPages)
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiAssignmentGroup)
        Me.SplitContainer1.Panel2.Tag = "BotPnl"
        Me.SplitContainer1.Tag = "SpltCntr1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.uiBlockName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiInputName, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.uiDataType, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiBlockName
        '
        resources.ApplyResources(Me.uiBlockName, "uiBlockName")
        Me.uiBlockName.Name = "uiBlockName"
        '
        'uiInputName
        '
        resources.ApplyResources(Me.uiInputName, "uiInputName")
        Me.uiInputName.Name = "uiInputName"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiDataType
        '
        resources.ApplyResources(Me.uiDataType, "uiDataType")
        Me.uiDataType.Name = "uiDataType"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.lblStateRestrictions)
        Me.Panel1.Controls.Add(Me.lblReadOnly)
        Me.Panel1.Name = "Panel1"
        Me.TableLayoutPanel1.SetRowSpan(Me.Panel1, 3)
        '
        'lblStateRestrictions
        '
        Me.lblStateRestrictions.Appearance.Font = CType(resources.GetObject("lblStateRestrictions.Appearance.Font"), System.Drawing.Font)
        Me.lblStateRestrictions.Appearance.ForeColor = CType(resources.GetObject("lblStateRestrictions.Appearance.ForeColor"), System.Drawing.Color)
        Me.lblStateRestrictions.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.lblStateRestrictions, "lblStateRestrictions")
        Me.lblStateRestrictions.Name = "lblStateRestrictions"
        '
        'lblReadOnly
        '
        Me.lblReadOnly.Appearance.Font = CType(resources.GetObject("lblReadOnly.Appearance.Font"), System.Drawing.Font)
        Me.lblReadOnly.Appearance.ForeColor = CType(resources.GetObject("lblReadOnly.Appearance.ForeColor"), System.Drawing.Color)
        Me.lblReadOnly.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        resources.ApplyResources(Me.lblReadOnly, "lblReadOnly")
        Me.lblReadOnly.Name = "lblReadOnly"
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
        Me.uiPortsTab.Controls.Add(Me.uiHelp)
        Me.uiPortsTab.Controls.Add(Me.uiPortList)
        Me.uiPortsTab.Controls.Add(Me.uiBlockList)
        resources.ApplyResources(Me.uiPortsTab, "uiPortsTab")
        Me.uiPortsTab.Name = "uiPortsTab"
        Me.uiPortsTab.UseVisualStyleBackColor = True
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiHelp.Name = "uiHelp"
        Me.uiHelp.UseVisualStyleBackColor = True
        '
        'uiPortList
        '
        resources.ApplyResources(Me.uiPortList, "uiPortList")
        Me.uiPortList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPortName, Me.colPortDescription})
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
        'uiAssignmentGroup
        '
        resources.ApplyResources(Me.uiAssignmentGroup, "uiAssignmentGroup")
        Me.uiAssignmentGroup.Controls.Add(Me.uiAssignmentValue)
        Me.uiAssignmentGroup.Name = "uiAssignmentGroup"
        Me.uiAssignmentGroup.TabStop = False
        '
        'uiAssignmentValue
        '
        resources.ApplyResources(Me.uiAssignmentValue, "uiAssignmentValue")
        Me.uiAssignmentValue.Name = "uiAssignmentValue"
        '
        'ConfigureInputControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "ConfigureInputControl"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.uiTabPages.ResumeLayout(False)
        Me.uiPortsTab.ResumeLayout(False)
        Me.uiParameterTab.ResumeLayout(False)
        Me.uiAssignmentGroup.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiBlockList As ComboBox
    Private WithEvents uiPortList As ListView
    Private WithEvents uiTabPages As TabControl
    Private WithEvents uiPortsTab As TabPage
    Private WithEvents uiParameterTab As TabPage
    Private WithEvents uiHexValueControl As HexValueControl
    Private WithEvents SplitContainer1 As SplitContainer
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents Label1 As Label
    Private WithEvents Label2 As Label
    Private WithEvents uiBlockName As Label
    Private WithEvents uiInputName As Label
    Private WithEvents Label3 As Label
    Private WithEvents uiDataType As Label
    Private WithEvents colPortName As ColumnHeader
    Private WithEvents colPortDescription As ColumnHeader
    Friend WithEvents lblReadOnly As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblStateRestrictions As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiAssignmentValue As System.Windows.Forms.Label
    Private WithEvents uiAssignmentGroup As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiHelp As Button
End Class
