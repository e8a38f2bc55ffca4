<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HexViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HexViewer))
        Me.uiGridControl = New DevExpress.XtraGrid.GridControl()
        Me.uiGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.uiGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiGridControl
        '
        resources.ApplyResources(Me.uiGridControl, "uiGridControl")
        Me.uiGridControl.MainView = Me.uiGridView
        Me.uiGridControl.Name = "uiGridControl"
        Me.uiGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.uiGridView})
        '
        'uiGridView
        '
        Me.uiGridView.GridControl = Me.uiGridControl
        Me.uiGridView.Name = "uiGridView"
        Me.uiGridView.OptionsView.ShowGroupPanel = False
        '
        'HexViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGridControl)
        Me.Name = "HexViewer"
        CType(Me.uiGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiGridControl As DevExpress.XtraGrid.GridControl
    Private WithEvents uiGridView As DevExpress.XtraGrid.Views.Grid.GridView
End Class
