<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MacAddressControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MacAddressControl))
        Me.uiAddrByte5 = New DevExpress.XtraEditors.TextEdit()
        Me.uiAddrByte4 = New DevExpress.XtraEditors.TextEdit()
        Me.uiAddrByte3 = New DevExpress.XtraEditors.TextEdit()
        Me.uiAddrByte2 = New DevExpress.XtraEditors.TextEdit()
        Me.uiAddrByte1 = New DevExpress.XtraEditors.TextEdit()
        Me.uiAddrByte0 = New DevExpress.XtraEditors.TextEdit()
        CType(Me.uiAddrByte5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAddrByte4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAddrByte3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAddrByte2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAddrByte1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiAddrByte0.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiAddrByte5
        '
        resources.ApplyResources(Me.uiAddrByte5, "uiAddrByte5")
        Me.uiAddrByte5.Name = "uiAddrByte5"
        Me.uiAddrByte5.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte5.Properties.Mask.EditMask = resources.GetString("uiAddrByte5.Properties.Mask.EditMask")
        Me.uiAddrByte5.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte5.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte5.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte5.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiAddrByte4
        '
        resources.ApplyResources(Me.uiAddrByte4, "uiAddrByte4")
        Me.uiAddrByte4.Name = "uiAddrByte4"
        Me.uiAddrByte4.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte4.Properties.Mask.EditMask = resources.GetString("uiAddrByte4.Properties.Mask.EditMask")
        Me.uiAddrByte4.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte4.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte4.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte4.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiAddrByte3
        '
        resources.ApplyResources(Me.uiAddrByte3, "uiAddrByte3")
        Me.uiAddrByte3.Name = "uiAddrByte3"
        Me.uiAddrByte3.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte3.Properties.Mask.EditMask = resources.GetString("uiAddrByte3.Properties.Mask.EditMask")
        Me.uiAddrByte3.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte3.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte3.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte3.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiAddrByte2
        '
        resources.ApplyResources(Me.uiAddrByte2, "uiAddrByte2")
        Me.uiAddrByte2.Name = "uiAddrByte2"
        Me.uiAddrByte2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte2.Properties.Mask.EditMask = resources.GetString("uiAddrByte2.Properties.Mask.EditMask")
        Me.uiAddrByte2.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte2.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte2.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte2.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiAddrByte1
        '
        resources.ApplyResources(Me.uiAddrByte1, "uiAddrByte1")
        Me.uiAddrByte1.Name = "uiAddrByte1"
        Me.uiAddrByte1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte1.Properties.Mask.EditMask = resources.GetString("uiAddrByte1.Properties.Mask.EditMask")
        Me.uiAddrByte1.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte1.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte1.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte1.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiAddrByte0
        '
        resources.ApplyResources(Me.uiAddrByte0, "uiAddrByte0")
        Me.uiAddrByte0.Name = "uiAddrByte0"
        Me.uiAddrByte0.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Office2003
        Me.uiAddrByte0.Properties.Mask.EditMask = resources.GetString("uiAddrByte0.Properties.Mask.EditMask")
        Me.uiAddrByte0.Properties.Mask.MaskType = CType(resources.GetObject("uiAddrByte0.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiAddrByte0.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiAddrByte0.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'MacAddressControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.Controls.Add(Me.uiAddrByte5)
        Me.Controls.Add(Me.uiAddrByte4)
        Me.Controls.Add(Me.uiAddrByte3)
        Me.Controls.Add(Me.uiAddrByte2)
        Me.Controls.Add(Me.uiAddrByte1)
        Me.Controls.Add(Me.uiAddrByte0)
        Me.Name = "MacAddressControl"
        resources.ApplyResources(Me, "$this")
        CType(Me.uiAddrByte5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAddrByte4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAddrByte3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAddrByte2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAddrByte1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiAddrByte0.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiAddrByte5 As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAddrByte4 As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAddrByte3 As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAddrByte2 As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAddrByte1 As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiAddrByte0 As DevExpress.XtraEditors.TextEdit

End Class
