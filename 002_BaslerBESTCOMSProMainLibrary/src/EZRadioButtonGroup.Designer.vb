<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZRadioButtonGroup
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
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZRadioButtonGroup))
        Me.uiGrp = New System.Windows.Forms.GroupBox()
        Me.uiRB = New Basler.BESTCOMSPro.MainLibrary.EZRadioButton()
        Me.uiGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiGrp
        '
        resources.ApplyResources(Me.uiGrp, "uiGrp")
        Me.uiGrp.Controls.Add(Me.uiRB)
        Me.uiGrp.Name = "uiGrp"
        Me.uiGrp.TabStop = False
        '
        'uiRB
        '
        resources.ApplyResources(Me.uiRB, "uiRB")
        Me.uiRB.Name = "uiRB"
        Me.uiRB.Prop_DataTypeFmt = Nothing
        Me.uiRB.RadioFlowDirection = System.Windows.Forms.FlowDirection.LeftToRight
        '
        'EZRadioButtonGroup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGrp)
        Me.Name = "EZRadioButtonGroup"
        Me.uiGrp.ResumeLayout(False)
        Me.uiGrp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Friend WithEvents uiGrp As System.Windows.Forms.GroupBox
    Friend WithEvents uiRB As EZRadioButton
End Class
