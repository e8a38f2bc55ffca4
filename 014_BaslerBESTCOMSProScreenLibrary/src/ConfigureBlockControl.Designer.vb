<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigureBlockControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigureBlockControl))
        Me.uiInputList = New DevExpress.XtraTreeList.TreeList()
        Me.colInputName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colDataType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortNumber = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.colPortType = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.uiImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiBlockName = New System.Windows.Forms.Label()
        Me.uiConfigureInputControl = New Basler.BESTCOMSPro.MainLibrary.ConfigureInputControl()
        Me.uiTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.uiAssignmentsPage = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.uiApplyToAll = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.uiExStrategyPage = New DevExpress.XtraTab.XtraTabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiExBlockName = New System.Windows.Forms.Label()
        Me.uiExecutionStrategyControl = New Basler.BESTCOMSPro.ScreenLibrary.ExecutionStrategyControl()
        CType(Me.uiInputList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.uiTabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiTabControl.SuspendLayout()
        Me.uiAssignmentsPage.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.uiExStrategyPage.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiInputList
        '
        Me.uiInputList.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colInputName, Me.colDataType, Me.colPortNumber, Me.colPortType})
        Me.uiInputList.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.uiInputList, "uiInputList")
        Me.uiInputList.Name = "uiInputList"
        Me.uiInputList.OptionsBehavior.Editable = False
        Me.uiInputList.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.uiInputList.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.uiInputList.OptionsView.ShowIndicator = False
        Me.uiInputList.StateImageList = Me.uiImageList
        '
        'colInputName
        '
        resources.ApplyResources(Me.colInputName, "colInputName")
        Me.colInputName.FieldName = "Name"
        Me.colInputName.Name = "colInputName"
        '
        'colDataType
        '
        resources.ApplyResources(Me.colDataType, "colDataType")
        Me.colDataType.FieldName = "Type"
        Me.colDataType.Name = "colDataType"
        '
        'colPortNumber
        '
        resources.ApplyResources(Me.colPortNumber, "colPortNumber")
        Me.colPortNumber.FieldName = "Port Number"
        Me.colPortNumber.Name = "colPortNumber"
        '
        'colPortType
        '
        resources.ApplyResources(Me.colPortType, "colPortType")
        Me.colPortType.FieldName = "Port Type"
        Me.colPortType.Name = "colPortType"
        '
        'uiImageList
        '
        Me.uiImageList.ImageStream = CType(resources.GetObject("uiImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.uiImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.uiImageList.Images.SetKeyName(0, "WarningHS.png")
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiBlockName, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiBlockName
        '
        resources.ApplyResources(Me.uiBlockName, "uiBlockName")
        Me.uiBlockName.Name = "uiBlockName"
        '
        'uiConfigureInputControl
        '
        resources.ApplyResources(Me.uiConfigureInputControl, "uiConfigureInputControl")
        Me.uiConfigureInputControl.Name = "uiConfigureInputControl"
        '
        'uiTabControl
        '
        resources.ApplyResources(Me.uiTabControl, "uiTabControl")
        Me.uiTabControl.Images = Me.uiImageList
        Me.uiTabControl.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Style3D
        Me.uiTabControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.uiTabControl.Name = "uiTabControl"
        Me.uiTabControl.SelectedTabPage = Me.uiAssignmentsPage
        Me.uiTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.uiAssignmentsPage, Me.uiExStrategyPage})
        '
        'uiAssignmentsPage
        '
        Me.uiAssignmentsPage.Controls.Add(Me.uiConfigureInputControl)
        Me.uiAssignmentsPage.Controls.Add(Me.Panel2)
        Me.uiAssignmentsPage.Controls.Add(Me.Panel1)
        Me.uiAssignmentsPage.Name = "uiAssignmentsPage"
        resources.ApplyResources(Me.uiAssignmentsPage, "uiAssignmentsPage")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.uiApplyToAll)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'uiApplyToAll
        '
        resources.ApplyResources(Me.uiApplyToAll, "uiApplyToAll")
        Me.uiApplyToAll.Name = "uiApplyToAll"
        Me.uiApplyToAll.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.uiInputList)
        Me.Panel1.Controls.Add(Me.Panel3)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel3.Name = "Panel3"
        '
        'uiExStrategyPage
        '
        Me.uiExStrategyPage.Controls.Add(Me.TableLayoutPanel2)
        Me.uiExStrategyPage.Name = "uiExStrategyPage"
        resources.ApplyResources(Me.uiExStrategyPage, "uiExStrategyPage")
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TableLayoutPanel3, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.uiExecutionStrategyControl, 0, 2)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label3, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.uiExBlockName, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiExBlockName
        '
        resources.ApplyResources(Me.uiExBlockName, "uiExBlockName")
        Me.uiExBlockName.Name = "uiExBlockName"
        '
        'uiExecutionStrategyControl
        '
        Me.uiExecutionStrategyControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.uiExecutionStrategyControl, "uiExecutionStrategyControl")
        Me.uiExecutionStrategyControl.Name = "uiExecutionStrategyControl"
        '
        'ConfigureBlockControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiTabControl)
        Me.Name = "ConfigureBlockControl"
        CType(Me.uiInputList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.uiTabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiTabControl.ResumeLayout(False)
        Me.uiAssignmentsPage.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.uiExStrategyPage.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiTabControl As DevExpress.XtraTab.XtraTabControl
    Private WithEvents uiAssignmentsPage As DevExpress.XtraTab.XtraTabPage
    Private WithEvents uiInputList As DevExpress.XtraTreeList.TreeList
    Private WithEvents colInputName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colDataType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colPortNumber As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents colPortType As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiBlockName As System.Windows.Forms.Label
    Private WithEvents uiConfigureInputControl As MainLibrary.ConfigureInputControl
    Private WithEvents uiExStrategyPage As DevExpress.XtraTab.XtraTabPage
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiExecutionStrategyControl As ExecutionStrategyControl
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents uiExBlockName As System.Windows.Forms.Label
    Private WithEvents uiImageList As System.Windows.Forms.ImageList
    Private WithEvents uiApplyToAll As CheckBox
    Private WithEvents Panel3 As Panel
    Private WithEvents Panel2 As Panel
    Private WithEvents Panel1 As Panel
End Class
