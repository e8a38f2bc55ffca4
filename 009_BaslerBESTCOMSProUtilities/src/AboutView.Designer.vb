<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AboutView))
        Me.uiCompanyImageBox = New System.Windows.Forms.PictureBox()
        Me.btnSystemInfo = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.uiBuildInfoButton = New System.Windows.Forms.Button()
        Me.uiContactInfo = New System.Windows.Forms.RichTextBox()
        Me.uiInfo = New System.Windows.Forms.RichTextBox()
        Me.uiWebsite = New System.Windows.Forms.LinkLabel()
        Me.uiGeneralInfoButton = New System.Windows.Forms.Button()
        CType(Me.uiCompanyImageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiCompanyImageBox
        '
        resources.ApplyResources(Me.uiCompanyImageBox, "uiCompanyImageBox")
        Me.uiCompanyImageBox.Name = "uiCompanyImageBox"
        Me.uiCompanyImageBox.TabStop = False
        '
        'btnSystemInfo
        '
        resources.ApplyResources(Me.btnSystemInfo, "btnSystemInfo")
        Me.btnSystemInfo.Name = "btnSystemInfo"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnOK.Name = "btnOK"
        '
        'uiBuildInfoButton
        '
        resources.ApplyResources(Me.uiBuildInfoButton, "uiBuildInfoButton")
        Me.uiBuildInfoButton.Name = "uiBuildInfoButton"
        '
        'uiContactInfo
        '
        resources.ApplyResources(Me.uiContactInfo, "uiContactInfo")
        Me.uiContactInfo.BackColor = System.Drawing.SystemColors.Control
        Me.uiContactInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiContactInfo.Name = "uiContactInfo"
        Me.uiContactInfo.ReadOnly = True
        Me.uiContactInfo.TabStop = False
        '
        'uiInfo
        '
        Me.uiInfo.AllowDrop = True
        resources.ApplyResources(Me.uiInfo, "uiInfo")
        Me.uiInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(15, Byte), Integer), CType(CType(55, Byte), Integer), CType(CType(168, Byte), Integer))
        Me.uiInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.uiInfo.ForeColor = System.Drawing.Color.White
        Me.uiInfo.Name = "uiInfo"
        Me.uiInfo.ReadOnly = True
        Me.uiInfo.TabStop = False
        '
        'uiWebsite
        '
        resources.ApplyResources(Me.uiWebsite, "uiWebsite")
        Me.uiWebsite.BackColor = System.Drawing.SystemColors.Control
        Me.uiWebsite.DisabledLinkColor = System.Drawing.Color.LightGray
        Me.uiWebsite.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.uiWebsite.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.uiWebsite.LinkColor = System.Drawing.SystemColors.ControlText
        Me.uiWebsite.Name = "uiWebsite"
        '
        'uiGeneralInfoButton
        '
        resources.ApplyResources(Me.uiGeneralInfoButton, "uiGeneralInfoButton")
        Me.uiGeneralInfoButton.Name = "uiGeneralInfoButton"
        '
        'AboutView
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnOK
        Me.ControlBox = False
        Me.Controls.Add(Me.uiGeneralInfoButton)
        Me.Controls.Add(Me.uiWebsite)
        Me.Controls.Add(Me.uiInfo)
        Me.Controls.Add(Me.uiContactInfo)
        Me.Controls.Add(Me.uiBuildInfoButton)
        Me.Controls.Add(Me.btnSystemInfo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.uiCompanyImageBox)
        Me.Name = "AboutView"
        Me.ShowInTaskbar = False
        CType(Me.uiCompanyImageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents btnSystemInfo As System.Windows.Forms.Button
    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents uiContactInfo As System.Windows.Forms.RichTextBox
    Private WithEvents uiInfo As System.Windows.Forms.RichTextBox
    Private WithEvents uiGeneralInfoButton As System.Windows.Forms.Button
    Private WithEvents uiBuildInfoButton As System.Windows.Forms.Button
    Private WithEvents uiWebsite As System.Windows.Forms.LinkLabel
    Private WithEvents uiCompanyImageBox As System.Windows.Forms.PictureBox
End Class
