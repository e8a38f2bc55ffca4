<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseBlockDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseBlockDialog))
        Me.uiActivationKey = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.uiPurchase = New System.Windows.Forms.Button()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.uiController = New System.Windows.Forms.TextBox()
        Me.uiPurchaseBlockInstructions = New System.Windows.Forms.Label()
        Me.uiBlockNumber = New System.Windows.Forms.TextBox()
        Me.uiBlockList = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiActivationKey
        '
        resources.ApplyResources(Me.uiActivationKey, "uiActivationKey")
        Me.uiActivationKey.Name = "uiActivationKey"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'uiPurchase
        '
        resources.ApplyResources(Me.uiPurchase, "uiPurchase")
        Me.uiPurchase.Name = "uiPurchase"
        Me.uiPurchase.UseVisualStyleBackColor = True
        '
        'uiClose
        '
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.UseVisualStyleBackColor = True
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
        'uiController
        '
        resources.ApplyResources(Me.uiController, "uiController")
        Me.uiController.Name = "uiController"
        Me.uiController.ReadOnly = True
        '
        'uiPurchaseBlockInstructions
        '
        resources.ApplyResources(Me.uiPurchaseBlockInstructions, "uiPurchaseBlockInstructions")
        Me.uiPurchaseBlockInstructions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiPurchaseBlockInstructions.Name = "uiPurchaseBlockInstructions"
        '
        'uiBlockNumber
        '
        resources.ApplyResources(Me.uiBlockNumber, "uiBlockNumber")
        Me.uiBlockNumber.Name = "uiBlockNumber"
        Me.uiBlockNumber.ReadOnly = True
        '
        'uiBlockList
        '
        Me.uiBlockList.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.uiBlockList.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.uiBlockList.FormattingEnabled = True
        resources.ApplyResources(Me.uiBlockList, "uiBlockList")
        Me.uiBlockList.Name = "uiBlockList"
        Me.uiBlockList.Sorted = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label2)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiController)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiBlockList)
        Me.FlowLayoutPanel2.Controls.Add(Me.Label3)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiBlockNumber)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'PurchaseBlockDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiClose
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel3)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiPurchaseBlockInstructions)
        Me.Controls.Add(Me.uiActivationKey)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.uiPurchase)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "PurchaseBlockDialog"
        Me.ShowInTaskbar = False
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents uiClose As System.Windows.Forms.Button
    Private WithEvents uiActivationKey As System.Windows.Forms.TextBox
    Private WithEvents uiPurchase As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents uiController As System.Windows.Forms.TextBox
    Friend WithEvents uiBlockNumber As System.Windows.Forms.TextBox
    Friend WithEvents uiBlockList As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents uiPurchaseBlockInstructions As System.Windows.Forms.Label
End Class
