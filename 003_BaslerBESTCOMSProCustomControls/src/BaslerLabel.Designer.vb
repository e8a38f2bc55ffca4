Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel.Design
Imports Basler.BESTCOMSPro.CustomControls.SmartTagDesigners
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.ComponentModel.Designer(GetType(SmartTagScrollableControlDesigner(Of BaslerLabelActionList)))> _
Partial Public Class BaslerLabel
    Inherits Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AutoSize = True
        Me.Size = New System.Drawing.Size(67, 16)
        Me.Text = "Basler Label"

    End Sub

End Class
