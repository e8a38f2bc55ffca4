<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZRadioButton
    ''' <summary> 
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                'unhook all the radio button
                RBDestroy()
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZRadioButton))
        Me.uiFlow = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiRBTemplate = New System.Windows.Forms.RadioButton()
        Me.uiFlow.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiFlow
        '
        resources.ApplyResources(Me.uiFlow, "uiFlow")
        Me.uiFlow.Controls.Add(Me.uiRBTemplate)
        Me.uiFlow.Name = "uiFlow"
        '
        'uiRBTemplate
        '
        resources.ApplyResources(Me.uiRBTemplate, "uiRBTemplate")
        Me.uiRBTemplate.Name = "uiRBTemplate"
        Me.uiRBTemplate.TabStop = True
        Me.uiRBTemplate.UseVisualStyleBackColor = True
        '
        'EZRadioButton
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiFlow)
        Me.Name = "EZRadioButton"
        Me.uiFlow.ResumeLayout(False)
        Me.uiFlow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents uiFlow As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents uiRBTemplate As System.Windows.Forms.RadioButton
End Class
