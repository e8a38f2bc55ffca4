<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeterBlockTemplate
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeterBlockTemplate))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.uiMenuBar = New DevExpress.XtraBars.Bar()
        Me.uiHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RootArea = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.uiMenuBar})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.uiHelp})
        Me.BarManager1.MainMenu = Me.uiMenuBar
        Me.BarManager1.MaxItemId = 2
        '
        'uiMenuBar
        '
        Me.uiMenuBar.BarName = "Main menu"
        Me.uiMenuBar.DockCol = 0
        Me.uiMenuBar.DockRow = 0
        Me.uiMenuBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.uiMenuBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.uiHelp)})
        Me.uiMenuBar.OptionsBar.AllowQuickCustomization = False
        Me.uiMenuBar.OptionsBar.DrawDragBorder = False
        Me.uiMenuBar.OptionsBar.MultiLine = True
        Me.uiMenuBar.OptionsBar.RotateWhenVertical = False
        Me.uiMenuBar.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.uiMenuBar, "uiMenuBar")
        '
        'uiHelp
        '
        resources.ApplyResources(Me.uiHelp, "uiHelp")
        Me.uiHelp.Id = 1
        Me.uiHelp.Name = "uiHelp"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'RootArea
        '
        resources.ApplyResources(Me.RootArea, "RootArea")
        Me.RootArea.Name = "RootArea"
        '
        'MeterBlockTemplate
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.RootArea)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "MeterBlockTemplate"
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents uiMenuBar As DevExpress.XtraBars.Bar
    Protected WithEvents uiHelp As DevExpress.XtraBars.BarButtonItem
    Protected Friend WithEvents RootArea As System.Windows.Forms.FlowLayoutPanel
End Class
