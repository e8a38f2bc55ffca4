<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZToggleButton
    Inherits EZSettingsControl

    'Control overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
            LocalDispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the control designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZToggleButton))
        Me.uiMainLayout = New System.Windows.Forms.TableLayoutPanel()
        Me.uiOn = New System.Windows.Forms.Button()
        Me.uiImages = New System.Windows.Forms.ImageList(Me.components)
        Me.uiOff = New System.Windows.Forms.Button()
        Me.uiOnToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiOffToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiTmr = New System.Windows.Forms.Timer(Me.components)
        Me.uiMainLayout.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiMainLayout
        '
        resources.ApplyResources(Me.uiMainLayout, "uiMainLayout")
        Me.uiMainLayout.Controls.Add(Me.uiOn, 0, 0)
        Me.uiMainLayout.Controls.Add(Me.uiOff, 1, 0)
        Me.uiMainLayout.Name = "uiMainLayout"
        '
        'uiOn
        '
        resources.ApplyResources(Me.uiOn, "uiOn")
        Me.uiOn.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uiOn.ImageList = Me.uiImages
        Me.uiOn.Name = "uiOn"
        Me.uiOn.UseVisualStyleBackColor = False
        '
        'uiImages
        '
        Me.uiImages.ImageStream = CType(resources.GetObject("uiImages.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.uiImages.TransparentColor = System.Drawing.Color.Transparent
        Me.uiImages.Images.SetKeyName(0, "ui_check_box.ico")
        '
        'uiOff
        '
        resources.ApplyResources(Me.uiOff, "uiOff")
        Me.uiOff.BackColor = System.Drawing.Color.WhiteSmoke
        Me.uiOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.uiOff.Name = "uiOff"
        Me.uiOff.UseVisualStyleBackColor = False
        '
        'uiTmr
        '
        Me.uiTmr.Interval = 250
        '
        'EZToggleButton
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiMainLayout)
        Me.Name = "EZToggleButton"
        Me.Controls.SetChildIndex(Me.uiMainLayout, 0)
        Me.uiMainLayout.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiMainLayout As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents uiOnToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiOffToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents uiTmr As System.Windows.Forms.Timer
    Friend WithEvents uiImages As System.Windows.Forms.ImageList
    Private WithEvents uiOn As System.Windows.Forms.Button
    Private WithEvents uiOff As System.Windows.Forms.Button

End Class
