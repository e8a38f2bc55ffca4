<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeterClock
    Inherits MainLibrary.BaseMeterView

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeterClock))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiEdit = New DevExpress.XtraEditors.SimpleButton()
        Me.uiDate = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue()
        Me.uiTime = New Basler.BESTCOMSPro.CustomControls.BaslerMeterValue()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiEdit)
        Me.GroupBox1.Controls.Add(Me.uiDate)
        Me.GroupBox1.Controls.Add(Me.uiTime)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiEdit
        '
        Me.uiEdit.Appearance.Font = CType(resources.GetObject("uiEdit.Appearance.Font"), System.Drawing.Font)
        Me.uiEdit.Appearance.Options.UseFont = True
        resources.ApplyResources(Me.uiEdit, "uiEdit")
        Me.uiEdit.Name = "uiEdit"
        '
        'uiDate
        '
        resources.ApplyResources(Me.uiDate, "uiDate")
        Me.uiDate.DisplayRangesCollection = Nothing
        Me.uiDate.Name = "uiDate"
        Me.uiDate.Strings = Nothing
        Me.uiDate.Units = ""
        Me.uiDate.UseDescription = True
        Me.uiDate.Value = ""
        Me.uiDate.ValueLength = 150
        '
        'uiTime
        '
        resources.ApplyResources(Me.uiTime, "uiTime")
        Me.uiTime.DisplayRangesCollection = Nothing
        Me.uiTime.Name = "uiTime"
        Me.uiTime.Strings = Nothing
        Me.uiTime.Units = ""
        Me.uiTime.UseDescription = True
        Me.uiTime.Value = ""
        Me.uiTime.ValueLength = 150
        '
        'MeterClock
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "MeterClock"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents uiDate As Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
    Friend WithEvents uiTime As Basler.BESTCOMSPro.CustomControls.BaslerMeterValue
    Friend WithEvents uiEdit As DevExpress.XtraEditors.SimpleButton
End Class
