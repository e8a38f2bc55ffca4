<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TableOfTablesView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TableOfTablesView))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.uiTableList = New System.Windows.Forms.DataGridView()
        Me.TableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StartAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EndAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ByteCount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.uiData = New System.Windows.Forms.DataGridView()
        Me.OffsetBase = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Offset_15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.uiTableList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.uiTableList)
        Me.SplitContainer1.Panel1.Tag = "LftPnl"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.uiData)
        Me.SplitContainer1.Tag = "RitPnl"
        '
        'uiTableList
        '
        Me.uiTableList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.uiTableList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TableName, Me.StartAddress, Me.EndAddress, Me.ByteCount})
        resources.ApplyResources(Me.uiTableList, "uiTableList")
        Me.uiTableList.Name = "uiTableList"
        '
        'TableName
        '
        resources.ApplyResources(Me.TableName, "TableName")
        Me.TableName.Name = "TableName"
        '
        'StartAddress
        '
        resources.ApplyResources(Me.StartAddress, "StartAddress")
        Me.StartAddress.Name = "StartAddress"
        '
        'EndAddress
        '
        resources.ApplyResources(Me.EndAddress, "EndAddress")
        Me.EndAddress.Name = "EndAddress"
        '
        'ByteCount
        '
        resources.ApplyResources(Me.ByteCount, "ByteCount")
        Me.ByteCount.Name = "ByteCount"
        '
        'uiData
        '
        Me.uiData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.uiData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OffsetBase, Me.Offset_0, Me.Offset_1, Me.Offset_2, Me.Offset_3, Me.Offset_4, Me.Offset_5, Me.Offset_6, Me.Offset_7, Me.Offset_8, Me.Offset_9, Me.Offset_10, Me.Offset_11, Me.Offset_12, Me.Offset_13, Me.Offset_14, Me.Offset_15})
        resources.ApplyResources(Me.uiData, "uiData")
        Me.uiData.Name = "uiData"
        '
        'OffsetBase
        '
        resources.ApplyResources(Me.OffsetBase, "OffsetBase")
        Me.OffsetBase.Name = "OffsetBase"
        '
        'Offset_0
        '
        resources.ApplyResources(Me.Offset_0, "Offset_0")
        Me.Offset_0.Name = "Offset_0"
        '
        'Offset_1
        '
        resources.ApplyResources(Me.Offset_1, "Offset_1")
        Me.Offset_1.Name = "Offset_1"
        '
        'Offset_2
        '
        resources.ApplyResources(Me.Offset_2, "Offset_2")
        Me.Offset_2.Name = "Offset_2"
        '
        'Offset_3
        '
        resources.ApplyResources(Me.Offset_3, "Offset_3")
        Me.Offset_3.Name = "Offset_3"
        '
        'Offset_4
        '
        resources.ApplyResources(Me.Offset_4, "Offset_4")
        Me.Offset_4.Name = "Offset_4"
        '
        'Offset_5
        '
        resources.ApplyResources(Me.Offset_5, "Offset_5")
        Me.Offset_5.Name = "Offset_5"
        '
        'Offset_6
        '
        resources.ApplyResources(Me.Offset_6, "Offset_6")
        Me.Offset_6.Name = "Offset_6"
        '
        'Offset_7
        '
        resources.ApplyResources(Me.Offset_7, "Offset_7")
        Me.Offset_7.Name = "Offset_7"
        '
        'Offset_8
        '
        resources.ApplyResources(Me.Offset_8, "Offset_8")
        Me.Offset_8.Name = "Offset_8"
        '
        'Offset_9
        '
        resources.ApplyResources(Me.Offset_9, "Offset_9")
        Me.Offset_9.Name = "Offset_9"
        '
        'Offset_10
        '
        resources.ApplyResources(Me.Offset_10, "Offset_10")
        Me.Offset_10.Name = "Offset_10"
        '
        'Offset_11
        '
        resources.ApplyResources(Me.Offset_11, "Offset_11")
        Me.Offset_11.Name = "Offset_11"
        '
        'Offset_12
        '
        resources.ApplyResources(Me.Offset_12, "Offset_12")
        Me.Offset_12.Name = "Offset_12"
        '
        'Offset_13
        '
        resources.ApplyResources(Me.Offset_13, "Offset_13")
        Me.Offset_13.Name = "Offset_13"
        '
        'Offset_14
        '
        resources.ApplyResources(Me.Offset_14, "Offset_14")
        Me.Offset_14.Name = "Offset_14"
        '
        'Offset_15
        '
        resources.ApplyResources(Me.Offset_15, "Offset_15")
        Me.Offset_15.Name = "Offset_15"
        '
        'TableOfTablesView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "TableOfTablesView"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.uiTableList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableOfTablesDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TableHeaderDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents uiTableList As System.Windows.Forms.DataGridView
    Friend WithEvents TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StartAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EndAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ByteCount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents uiData As System.Windows.Forms.DataGridView
    Friend WithEvents OffsetBase As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Offset_15 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
