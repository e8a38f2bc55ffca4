<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZMultiselect
    ''' <summary> 
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary> 
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
            components.Dispose()
        End If

        MyBase.Dispose(disposing)
    End Sub

#Region "Windows Form Designer generated code"

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EZMultiselect))
        Me.uiMultiSelect = New Basler.BESTCOMSPro.MainLibrary.MultiSelect()
        Me.SuspendLayout()
        '
        'uiMultiSelect
        '
        resources.ApplyResources(Me.uiMultiSelect, "uiMultiSelect")
        Me.uiMultiSelect.Name = "uiMultiSelect"
        '
        'EZMultiselect
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiMultiSelect)
        Me.Name = "EZMultiselect"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents uiMultiSelect As MultiSelect
End Class
