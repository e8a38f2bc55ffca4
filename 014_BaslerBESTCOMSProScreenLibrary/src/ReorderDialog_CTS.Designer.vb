<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReorderDialog_CTS
    Inherits Basler.BESTCOMSPro.ScreenLibrary.ReorderDialog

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReorderDialog_CTS))
        Me.uiAutoSort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'colBlock
        '
        Me.colBlock.OptionsColumn.AllowEdit = False
        Me.colBlock.OptionsColumn.ReadOnly = True
        '
        'colOrder
        '
        Me.colOrder.AppearanceCell.Options.UseTextOptions = True
        Me.colOrder.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        '
        'uiAutoSort
        '
        resources.ApplyResources(Me.uiAutoSort, "uiAutoSort")
        Me.uiAutoSort.Name = "uiAutoSort"
        Me.uiAutoSort.UseVisualStyleBackColor = True
        '
        'ReorderDialog_CTS
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiAutoSort)
        Me.Name = "ReorderDialog_CTS"
        Me.Controls.SetChildIndex(Me.uiAutoSort, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiAutoSort As Button
End Class
