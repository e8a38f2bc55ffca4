<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplashScreen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplashScreen))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.uiProduct = New System.Windows.Forms.RichTextBox
        Me.uiVersion = New System.Windows.Forms.Label
        Me.uiCopyright = New System.Windows.Forms.Label
        Me.uiWebsite = New System.Windows.Forms.Label
        Me.uiCompany = New System.Windows.Forms.Label
        Me.uiCompanyImage = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.uiCompanyImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel2)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Blue
        Me.Panel2.Controls.Add(Me.uiProduct)
        Me.Panel2.Controls.Add(Me.uiVersion)
        Me.Panel2.Controls.Add(Me.uiCopyright)
        Me.Panel2.Controls.Add(Me.uiWebsite)
        Me.Panel2.Controls.Add(Me.uiCompany)
        Me.Panel2.Controls.Add(Me.uiCompanyImage)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'uiProduct
        '
        resources.ApplyResources(Me.uiProduct, "uiProduct")
        Me.uiProduct.BackColor = System.Drawing.Color.Blue
        Me.uiProduct.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiProduct.ForeColor = System.Drawing.Color.White
        Me.uiProduct.Name = "uiProduct"
        Me.uiProduct.ReadOnly = True
        Me.uiProduct.TabStop = False
        '
        'uiVersion
        '
        resources.ApplyResources(Me.uiVersion, "uiVersion")
        Me.uiVersion.ForeColor = System.Drawing.Color.White
        Me.uiVersion.Name = "uiVersion"
        '
        'uiCopyright
        '
        resources.ApplyResources(Me.uiCopyright, "uiCopyright")
        Me.uiCopyright.ForeColor = System.Drawing.Color.White
        Me.uiCopyright.Name = "uiCopyright"
        '
        'uiWebsite
        '
        resources.ApplyResources(Me.uiWebsite, "uiWebsite")
        Me.uiWebsite.ForeColor = System.Drawing.Color.White
        Me.uiWebsite.Name = "uiWebsite"
        '
        'uiCompany
        '
        resources.ApplyResources(Me.uiCompany, "uiCompany")
        Me.uiCompany.ForeColor = System.Drawing.Color.White
        Me.uiCompany.Name = "uiCompany"
        '
        'uiCompanyImage
        '
        Me.uiCompanyImage.BackColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.uiCompanyImage, "uiCompanyImage")
        Me.uiCompanyImage.Name = "uiCompanyImage"
        Me.uiCompanyImage.TabStop = False
        '
        'SplashScreen
        '
        resources.ApplyResources(Me, "$this")
        Me.BackColor = System.Drawing.Color.Blue
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "SplashScreen"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.uiCompanyImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents uiCopyright As System.Windows.Forms.Label
    Private WithEvents uiProduct As System.Windows.Forms.RichTextBox
    Private WithEvents uiVersion As System.Windows.Forms.Label
    Private WithEvents uiWebsite As System.Windows.Forms.Label
    Private WithEvents uiCompany As System.Windows.Forms.Label
    Private WithEvents uiCompanyImage As System.Windows.Forms.PictureBox

End Class
