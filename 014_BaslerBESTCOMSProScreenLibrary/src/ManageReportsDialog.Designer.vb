<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ManageReportsDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageReportsDialog))
        Me.uiReportSelection = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiReportsList = New DevExpress.XtraEditors.ListBoxControl()
        Me.uiAdd = New System.Windows.Forms.Button()
        Me.uiEdit = New System.Windows.Forms.Button()
        Me.uiRemove = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiApply = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiReportProperties = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSetupControl = New Basler.BESTCOMSPro.ScreenLibrary.SettingsReportSetupControl()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiReportName = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiCancelChanges = New System.Windows.Forms.Button()
        Me.uiSaveChanges = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiReportPanel = New DevExpress.Utils.FlyoutPanel()
        Me.uiReportSelection.SuspendLayout()
        CType(Me.uiReportsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.uiReportProperties.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiReportPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiReportPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiReportSelection
        '
        resources.ApplyResources(Me.uiReportSelection, "uiReportSelection")
        Me.uiReportSelection.Controls.Add(Me.Label1)
        Me.uiReportSelection.Controls.Add(Me.uiReportsList)
        Me.uiReportSelection.Controls.Add(Me.uiAdd)
        Me.uiReportSelection.Controls.Add(Me.uiEdit)
        Me.uiReportSelection.Controls.Add(Me.uiRemove)
        Me.uiReportSelection.Name = "uiReportSelection"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiReportsList
        '
        Me.uiReportSelection.SetFlowBreak(Me.uiReportsList, True)
        resources.ApplyResources(Me.uiReportsList, "uiReportsList")
        Me.uiReportsList.Name = "uiReportsList"
        '
        'uiAdd
        '
        resources.ApplyResources(Me.uiAdd, "uiAdd")
        Me.uiAdd.Name = "uiAdd"
        Me.uiAdd.UseVisualStyleBackColor = True
        '
        'uiEdit
        '
        resources.ApplyResources(Me.uiEdit, "uiEdit")
        Me.uiEdit.Name = "uiEdit"
        Me.uiEdit.UseVisualStyleBackColor = True
        '
        'uiRemove
        '
        Me.uiReportSelection.SetFlowBreak(Me.uiRemove, True)
        resources.ApplyResources(Me.uiRemove, "uiRemove")
        Me.uiRemove.Name = "uiRemove"
        Me.uiRemove.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiApply)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiCancel)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'uiApply
        '
        resources.ApplyResources(Me.uiApply, "uiApply")
        Me.uiApply.Name = "uiApply"
        Me.uiApply.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiReportProperties
        '
        resources.ApplyResources(Me.uiReportProperties, "uiReportProperties")
        Me.uiReportProperties.Controls.Add(Me.uiSetupControl, 0, 1)
        Me.uiReportProperties.Controls.Add(Me.FlowLayoutPanel3, 0, 0)
        Me.uiReportProperties.Controls.Add(Me.FlowLayoutPanel4, 1, 0)
        Me.uiReportProperties.Name = "uiReportProperties"
        '
        'uiSetupControl
        '
        resources.ApplyResources(Me.uiSetupControl, "uiSetupControl")
        Me.uiReportProperties.SetColumnSpan(Me.uiSetupControl, 2)
        Me.uiSetupControl.Name = "uiSetupControl"
        Me.uiSetupControl.ScreenOrientation = Basler.BESTCOMSPro.ScreenLibrary.SettingsReportSetupControl.Orientation.Vertical
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel3.Controls.Add(Me.uiReportName)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'uiReportName
        '
        resources.ApplyResources(Me.uiReportName, "uiReportName")
        Me.uiReportName.Name = "uiReportName"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiCancelChanges)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiSaveChanges)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'uiCancelChanges
        '
        resources.ApplyResources(Me.uiCancelChanges, "uiCancelChanges")
        Me.uiCancelChanges.Name = "uiCancelChanges"
        Me.uiCancelChanges.UseVisualStyleBackColor = True
        '
        'uiSaveChanges
        '
        resources.ApplyResources(Me.uiSaveChanges, "uiSaveChanges")
        Me.uiSaveChanges.Name = "uiSaveChanges"
        Me.uiSaveChanges.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiReportSelection)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiReportPanel
        '
        resources.ApplyResources(Me.uiReportPanel, "uiReportPanel")
        Me.uiReportPanel.Controls.Add(Me.uiReportProperties)
        Me.uiReportPanel.Name = "uiReportPanel"
        Me.uiReportPanel.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Top
        Me.uiReportPanel.Options.HorzIndent = 250
        Me.uiReportPanel.OwnerControl = Me
        '
        'ManageReportsDialog
        '
        Me.AcceptButton = Me.uiClose
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.uiReportPanel)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ManageReportsDialog"
        Me.uiReportSelection.ResumeLayout(False)
        Me.uiReportSelection.PerformLayout()
        CType(Me.uiReportsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.uiReportProperties.ResumeLayout(False)
        Me.uiReportProperties.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.uiReportPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiReportPanel.ResumeLayout(False)
        Me.uiReportPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiSetupControl As Basler.BESTCOMSPro.ScreenLibrary.SettingsReportSetupControl
    Private WithEvents uiReportSelection As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label1 As Label
    Private WithEvents uiAdd As Button
    Private WithEvents uiEdit As Button
    Private WithEvents uiRemove As Button
    Private WithEvents uiClose As Button
    Friend WithEvents uiReportsList As DevExpress.XtraEditors.ListBoxControl
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents uiApply As Button
    Private WithEvents uiCancel As Button
    Private WithEvents Label2 As Label
    Private WithEvents uiReportName As TextBox
    Private WithEvents uiReportProperties As TableLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents uiCancelChanges As Button
    Friend WithEvents uiSaveChanges As Button
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents uiReportPanel As DevExpress.Utils.FlyoutPanel
End Class
