<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ParamGraphUC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ParamGraphUC))
        Me.uiPanelHeader = New System.Windows.Forms.Panel()
        Me.uiPanelParams = New System.Windows.Forms.Panel()
        Me.uiPanelYMinMax = New System.Windows.Forms.Panel()
        Me.uiAutoSizeVertical = New System.Windows.Forms.PictureBox()
        Me.uiYMax = New System.Windows.Forms.TextBox()
        Me.uiYMin = New System.Windows.Forms.TextBox()
        Me.uiYMaxLabel = New System.Windows.Forms.Label()
        Me.uiYMinLabel = New System.Windows.Forms.Label()
        Me.uiFilter = New System.Windows.Forms.TextBox()
        Me.uiPicFilter = New System.Windows.Forms.PictureBox()
        Me.uiPicGph = New System.Windows.Forms.PictureBox()
        Me.uiParameter = New System.Windows.Forms.ComboBox()
        Me.uiShowHide = New System.Windows.Forms.Button()
        Me.imgList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ucZGph = New Basler.BESTCOMSPro.CustomControls.ZGraph()
        Me.uiPanelHeader.SuspendLayout()
        Me.uiPanelParams.SuspendLayout()
        Me.uiPanelYMinMax.SuspendLayout()
        CType(Me.uiAutoSizeVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPicFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiPicGph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiPanelHeader
        '
        Me.uiPanelHeader.Controls.Add(Me.uiPanelParams)
        Me.uiPanelHeader.Controls.Add(Me.uiShowHide)
        resources.ApplyResources(Me.uiPanelHeader, "uiPanelHeader")
        Me.uiPanelHeader.Name = "uiPanelHeader"
        '
        'uiPanelParams
        '
        resources.ApplyResources(Me.uiPanelParams, "uiPanelParams")
        Me.uiPanelParams.Controls.Add(Me.uiPanelYMinMax)
        Me.uiPanelParams.Controls.Add(Me.uiFilter)
        Me.uiPanelParams.Controls.Add(Me.uiPicFilter)
        Me.uiPanelParams.Controls.Add(Me.uiPicGph)
        Me.uiPanelParams.Controls.Add(Me.uiParameter)
        Me.uiPanelParams.Name = "uiPanelParams"
        '
        'uiPanelYMinMax
        '
        resources.ApplyResources(Me.uiPanelYMinMax, "uiPanelYMinMax")
        Me.uiPanelYMinMax.BackColor = System.Drawing.SystemColors.Control
        Me.uiPanelYMinMax.Controls.Add(Me.uiAutoSizeVertical)
        Me.uiPanelYMinMax.Controls.Add(Me.uiYMax)
        Me.uiPanelYMinMax.Controls.Add(Me.uiYMin)
        Me.uiPanelYMinMax.Controls.Add(Me.uiYMaxLabel)
        Me.uiPanelYMinMax.Controls.Add(Me.uiYMinLabel)
        Me.uiPanelYMinMax.Name = "uiPanelYMinMax"
        '
        'uiAutoSizeVertical
        '
        resources.ApplyResources(Me.uiAutoSizeVertical, "uiAutoSizeVertical")
        Me.uiAutoSizeVertical.Name = "uiAutoSizeVertical"
        Me.uiAutoSizeVertical.TabStop = False
        Me.uiToolTip.SetToolTip(Me.uiAutoSizeVertical, resources.GetString("uiAutoSizeVertical.ToolTip"))
        '
        'uiYMax
        '
        resources.ApplyResources(Me.uiYMax, "uiYMax")
        Me.uiYMax.Name = "uiYMax"
        '
        'uiYMin
        '
        resources.ApplyResources(Me.uiYMin, "uiYMin")
        Me.uiYMin.Name = "uiYMin"
        '
        'uiYMaxLabel
        '
        resources.ApplyResources(Me.uiYMaxLabel, "uiYMaxLabel")
        Me.uiYMaxLabel.Name = "uiYMaxLabel"
        '
        'uiYMinLabel
        '
        resources.ApplyResources(Me.uiYMinLabel, "uiYMinLabel")
        Me.uiYMinLabel.Name = "uiYMinLabel"
        '
        'uiFilter
        '
        resources.ApplyResources(Me.uiFilter, "uiFilter")
        Me.uiFilter.Name = "uiFilter"
        '
        'uiPicFilter
        '
        resources.ApplyResources(Me.uiPicFilter, "uiPicFilter")
        Me.uiPicFilter.Name = "uiPicFilter"
        Me.uiPicFilter.TabStop = False
        Me.uiToolTip.SetToolTip(Me.uiPicFilter, resources.GetString("uiPicFilter.ToolTip"))
        '
        'uiPicGph
        '
        resources.ApplyResources(Me.uiPicGph, "uiPicGph")
        Me.uiPicGph.Name = "uiPicGph"
        Me.uiPicGph.TabStop = False
        Me.uiToolTip.SetToolTip(Me.uiPicGph, resources.GetString("uiPicGph.ToolTip"))
        '
        'uiParameter
        '
        Me.uiParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiParameter.FormattingEnabled = True
        resources.ApplyResources(Me.uiParameter, "uiParameter")
        Me.uiParameter.Name = "uiParameter"
        '
        'uiShowHide
        '
        resources.ApplyResources(Me.uiShowHide, "uiShowHide")
        Me.uiShowHide.FlatAppearance.BorderSize = 0
        Me.uiShowHide.ImageList = Me.imgList
        Me.uiShowHide.Name = "uiShowHide"
        Me.uiShowHide.UseVisualStyleBackColor = False
        '
        'imgList
        '
        Me.imgList.ImageStream = CType(resources.GetObject("imgList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgList.TransparentColor = System.Drawing.Color.Transparent
        Me.imgList.Images.SetKeyName(0, "popup-close.png")
        Me.imgList.Images.SetKeyName(1, "closewin.png")
        '
        'ucZGph
        '
        Me.ucZGph.Cursor1Color = System.Drawing.Color.Blue
        Me.ucZGph.Cursor2Color = System.Drawing.Color.OrangeRed
        Me.ucZGph.DisplayDataPoints = False
        resources.ApplyResources(Me.ucZGph, "ucZGph")
        Me.ucZGph.Name = "ucZGph"
        Me.ucZGph.ShowCursors = True
        Me.ucZGph.ShowGridLines = True
        '
        'ParamGraphUC
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ucZGph)
        Me.Controls.Add(Me.uiPanelHeader)
        Me.Name = "ParamGraphUC"
        Me.uiPanelHeader.ResumeLayout(False)
        Me.uiPanelParams.ResumeLayout(False)
        Me.uiPanelParams.PerformLayout()
        Me.uiPanelYMinMax.ResumeLayout(False)
        Me.uiPanelYMinMax.PerformLayout()
        CType(Me.uiAutoSizeVertical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPicFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiPicGph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiPanelHeader As System.Windows.Forms.Panel
    Friend WithEvents uiShowHide As System.Windows.Forms.Button
    Friend WithEvents imgList As System.Windows.Forms.ImageList
    Friend WithEvents uiPanelParams As System.Windows.Forms.Panel
    Friend WithEvents uiPicFilter As System.Windows.Forms.PictureBox
    Friend WithEvents uiPicGph As System.Windows.Forms.PictureBox
    Public WithEvents ucZGph As Basler.BESTCOMSPro.CustomControls.ZGraph
    Friend WithEvents uiPanelYMinMax As System.Windows.Forms.Panel
    Friend WithEvents uiYMaxLabel As System.Windows.Forms.Label
    Friend WithEvents uiYMinLabel As System.Windows.Forms.Label
    Public WithEvents uiParameter As System.Windows.Forms.ComboBox
    Public WithEvents uiYMax As System.Windows.Forms.TextBox
    Public WithEvents uiYMin As System.Windows.Forms.TextBox
    Public WithEvents uiFilter As System.Windows.Forms.TextBox
    Friend WithEvents uiAutoSizeVertical As System.Windows.Forms.PictureBox
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip

End Class
