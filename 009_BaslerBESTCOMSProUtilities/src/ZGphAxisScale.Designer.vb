<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZGphAxisScale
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ZGphAxisScale))
        Me.uiScalingOptions = New System.Windows.Forms.ComboBox()
        Me.uiScalingOptionsLabel = New System.Windows.Forms.Label()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiMinLabel = New System.Windows.Forms.Label()
        Me.uiMaxLabel = New System.Windows.Forms.Label()
        Me.uiMinVal = New System.Windows.Forms.TextBox()
        Me.uiMaxVal = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me._errP = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me._errP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiScalingOptions
        '
        Me.uiScalingOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiScalingOptions.FormattingEnabled = True
        resources.ApplyResources(Me.uiScalingOptions, "uiScalingOptions")
        Me.uiScalingOptions.Name = "uiScalingOptions"
        '
        'uiScalingOptionsLabel
        '
        resources.ApplyResources(Me.uiScalingOptionsLabel, "uiScalingOptionsLabel")
        Me.uiScalingOptionsLabel.Name = "uiScalingOptionsLabel"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiMinLabel
        '
        resources.ApplyResources(Me.uiMinLabel, "uiMinLabel")
        Me.uiMinLabel.Name = "uiMinLabel"
        '
        'uiMaxLabel
        '
        resources.ApplyResources(Me.uiMaxLabel, "uiMaxLabel")
        Me.uiMaxLabel.Name = "uiMaxLabel"
        '
        'uiMinVal
        '
        resources.ApplyResources(Me.uiMinVal, "uiMinVal")
        Me.uiMinVal.Name = "uiMinVal"
        '
        'uiMaxVal
        '
        resources.ApplyResources(Me.uiMaxVal, "uiMaxVal")
        Me.uiMaxVal.Name = "uiMaxVal"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiOK)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiCancel)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        '_errP
        '
        Me._errP.ContainerControl = Me
        '
        'ZGphAxisScale
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiMaxVal)
        Me.Controls.Add(Me.uiMinVal)
        Me.Controls.Add(Me.uiMaxLabel)
        Me.Controls.Add(Me.uiMinLabel)
        Me.Controls.Add(Me.uiScalingOptionsLabel)
        Me.Controls.Add(Me.uiScalingOptions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ZGphAxisScale"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me._errP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiScalingOptions As ComboBox
    Friend WithEvents uiScalingOptionsLabel As Label
    Friend WithEvents uiCancel As Button
    Friend WithEvents uiOK As Button
    Friend WithEvents uiMinLabel As Label
    Friend WithEvents uiMaxLabel As Label
    Friend WithEvents uiMinVal As TextBox
    Friend WithEvents uiMaxVal As TextBox
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents _errP As ErrorProvider
End Class
