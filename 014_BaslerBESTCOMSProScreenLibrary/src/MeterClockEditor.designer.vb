<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeterClockEditor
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeterClockEditor))
        Me.uiDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiManualSetAndUpdate = New System.Windows.Forms.RadioButton()
        Me.uiManualSet = New System.Windows.Forms.RadioButton()
        Me.uiUsePcTime = New System.Windows.Forms.RadioButton()
        Me.uiTime = New System.Windows.Forms.DateTimePicker()
        Me.uiClose = New System.Windows.Forms.Button()
        Me.uiUploadData = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiDate
        '
        resources.ApplyResources(Me.uiDate, "uiDate")
        Me.uiDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.uiDate.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.uiDate.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.uiDate.Name = "uiDate"
        Me.uiDate.ShowUpDown = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiManualSetAndUpdate)
        Me.GroupBox1.Controls.Add(Me.uiManualSet)
        Me.GroupBox1.Controls.Add(Me.uiUsePcTime)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiManualSetAndUpdate
        '
        resources.ApplyResources(Me.uiManualSetAndUpdate, "uiManualSetAndUpdate")
        Me.uiManualSetAndUpdate.Name = "uiManualSetAndUpdate"
        '
        'uiManualSet
        '
        Me.uiManualSet.Checked = True
        resources.ApplyResources(Me.uiManualSet, "uiManualSet")
        Me.uiManualSet.Name = "uiManualSet"
        Me.uiManualSet.TabStop = True
        '
        'uiUsePcTime
        '
        resources.ApplyResources(Me.uiUsePcTime, "uiUsePcTime")
        Me.uiUsePcTime.Name = "uiUsePcTime"
        '
        'uiTime
        '
        resources.ApplyResources(Me.uiTime, "uiTime")
        Me.uiTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.uiTime.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.uiTime.Name = "uiTime"
        Me.uiTime.ShowUpDown = True
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiClose.Name = "uiClose"
        '
        'uiUploadData
        '
        resources.ApplyResources(Me.uiUploadData, "uiUploadData")
        Me.uiUploadData.Name = "uiUploadData"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiUploadData)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiClose)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'MeterClockEditor
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiClose
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiDate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.uiTime)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MeterClockEditor"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiManualSetAndUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents uiManualSet As System.Windows.Forms.RadioButton
    Friend WithEvents uiUsePcTime As System.Windows.Forms.RadioButton
    Friend WithEvents uiTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents uiClose As System.Windows.Forms.Button
    Friend WithEvents uiUploadData As System.Windows.Forms.Button
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
End Class
