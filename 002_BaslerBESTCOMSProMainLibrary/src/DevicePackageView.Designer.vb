<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DevicePackageView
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DevicePackageView))
        Me.uiFileName = New Basler.BESTCOMSPro.CustomControls.BaslerTextBox()
        Me.uiFileNameLabel = New DevExpress.XtraEditors.LabelControl()
        Me.uiOpenPackage = New DevExpress.XtraEditors.SimpleButton()
        Me.uiPackageGroup = New System.Windows.Forms.GroupBox()
        Me.uiPackageFiles = New System.Windows.Forms.CheckedListBox()
        Me.uiMoveup = New System.Windows.Forms.Button()
        Me.uiMoveDown = New System.Windows.Forms.Button()
        Me.uiFileDetailsGroup = New System.Windows.Forms.GroupBox()
        Me.uiFileDetails = New System.Windows.Forms.TreeView()
        Me.uiStatusGroup = New System.Windows.Forms.GroupBox()
        Me.uiStatusList = New System.Windows.Forms.ListBox()
        Me.uiUploadButton = New DevExpress.XtraEditors.SimpleButton()
        Me.uiClose = New DevExpress.XtraEditors.SimpleButton()
        Me.uiPackageGroup.SuspendLayout()
        Me.uiFileDetailsGroup.SuspendLayout()
        Me.uiStatusGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFileName
        '
        resources.ApplyResources(Me.uiFileName, "uiFileName")
        Me.uiFileName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.uiFileName.DeviceData = ""
        Me.uiFileName.IsValidObject = False
        Me.uiFileName.Name = "uiFileName"
        Me.uiFileName.ReadOnly = True
        '
        'uiFileNameLabel
        '
        Me.uiFileNameLabel.Appearance.Font = CType(resources.GetObject("uiFileNameLabel.Appearance.Font"), System.Drawing.Font)
        resources.ApplyResources(Me.uiFileNameLabel, "uiFileNameLabel")
        Me.uiFileNameLabel.Name = "uiFileNameLabel"
        '
        'uiOpenPackage
        '
        resources.ApplyResources(Me.uiOpenPackage, "uiOpenPackage")
        Me.uiOpenPackage.Name = "uiOpenPackage"
        '
        'uiPackageGroup
        '
        resources.ApplyResources(Me.uiPackageGroup, "uiPackageGroup")
        Me.uiPackageGroup.Controls.Add(Me.uiPackageFiles)
        Me.uiPackageGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiPackageGroup.Name = "uiPackageGroup"
        Me.uiPackageGroup.TabStop = False
        '
        'uiPackageFiles
        '
        Me.uiPackageFiles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiPackageFiles.CheckOnClick = True
        resources.ApplyResources(Me.uiPackageFiles, "uiPackageFiles")
        Me.uiPackageFiles.Name = "uiPackageFiles"
        Me.uiPackageFiles.ThreeDCheckBoxes = True
        '
        'uiMoveup
        '
        resources.ApplyResources(Me.uiMoveup, "uiMoveup")
        Me.uiMoveup.Name = "uiMoveup"
        '
        'uiMoveDown
        '
        resources.ApplyResources(Me.uiMoveDown, "uiMoveDown")
        Me.uiMoveDown.Name = "uiMoveDown"
        '
        'uiFileDetailsGroup
        '
        resources.ApplyResources(Me.uiFileDetailsGroup, "uiFileDetailsGroup")
        Me.uiFileDetailsGroup.Controls.Add(Me.uiFileDetails)
        Me.uiFileDetailsGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiFileDetailsGroup.Name = "uiFileDetailsGroup"
        Me.uiFileDetailsGroup.TabStop = False
        '
        'uiFileDetails
        '
        Me.uiFileDetails.BackColor = System.Drawing.SystemColors.Window
        Me.uiFileDetails.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.uiFileDetails, "uiFileDetails")
        Me.uiFileDetails.ItemHeight = 16
        Me.uiFileDetails.Name = "uiFileDetails"
        Me.uiFileDetails.PathSeparator = "."
        '
        'uiStatusGroup
        '
        resources.ApplyResources(Me.uiStatusGroup, "uiStatusGroup")
        Me.uiStatusGroup.Controls.Add(Me.uiStatusList)
        Me.uiStatusGroup.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiStatusGroup.Name = "uiStatusGroup"
        Me.uiStatusGroup.TabStop = False
        '
        'uiStatusList
        '
        Me.uiStatusList.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.uiStatusList, "uiStatusList")
        Me.uiStatusList.Name = "uiStatusList"
        '
        'uiUploadButton
        '
        resources.ApplyResources(Me.uiUploadButton, "uiUploadButton")
        Me.uiUploadButton.Name = "uiUploadButton"
        '
        'uiClose
        '
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        '
        'DevicePackageView
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.uiClose
        Me.ControlBox = False
        Me.Controls.Add(Me.uiClose)
        Me.Controls.Add(Me.uiUploadButton)
        Me.Controls.Add(Me.uiStatusGroup)
        Me.Controls.Add(Me.uiFileDetailsGroup)
        Me.Controls.Add(Me.uiMoveup)
        Me.Controls.Add(Me.uiMoveDown)
        Me.Controls.Add(Me.uiPackageGroup)
        Me.Controls.Add(Me.uiOpenPackage)
        Me.Controls.Add(Me.uiFileName)
        Me.Controls.Add(Me.uiFileNameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "DevicePackageView"
        Me.ShowInTaskbar = False
        Me.uiPackageGroup.ResumeLayout(False)
        Me.uiFileDetailsGroup.ResumeLayout(False)
        Me.uiStatusGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiFileName As Basler.BESTCOMSPro.CustomControls.BaslerTextBox
    Friend WithEvents uiFileNameLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents uiOpenPackage As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiPackageGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiMoveup As System.Windows.Forms.Button
    Friend WithEvents uiMoveDown As System.Windows.Forms.Button
    Friend WithEvents uiFileDetailsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiPackageFiles As System.Windows.Forms.CheckedListBox
    Friend WithEvents uiStatusGroup As System.Windows.Forms.GroupBox
    Friend WithEvents uiStatusList As System.Windows.Forms.ListBox
    Friend WithEvents uiUploadButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents uiFileDetails As System.Windows.Forms.TreeView

End Class
