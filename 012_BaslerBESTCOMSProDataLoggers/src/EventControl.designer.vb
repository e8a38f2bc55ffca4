<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EventControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EventControl))
        Me.uiGphChannelUC = New Basler.BESTCOMSPro.DataLoggers.GphChannelUC()
        Me.uiGphPanel = New System.Windows.Forms.Panel()
        Me.uiHeaderUC = New Basler.BESTCOMSPro.DataLoggers.GphChannelHeaderUC()
        Me.uiGphHeaderPanel = New System.Windows.Forms.Panel()
        Me.uiRefreshGraph = New System.Windows.Forms.Timer(Me.components)
        Me.uiToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.uiGphPanel.SuspendLayout()
        Me.uiGphHeaderPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiGphChannelUC
        '
        resources.ApplyResources(Me.uiGphChannelUC, "uiGphChannelUC")
        Me.uiGphChannelUC.IgnoreResize = False
        Me.uiGphChannelUC.Name = "uiGphChannelUC"
        Me.uiGphChannelUC.RealTimeMode = False
        Me.uiGphChannelUC.RealTimeSampleSize = 1
        Me.uiGphChannelUC.SuspendEventProcessing = False
        '
        'uiGphPanel
        '
        Me.uiGphPanel.Controls.Add(Me.uiGphChannelUC)
        resources.ApplyResources(Me.uiGphPanel, "uiGphPanel")
        Me.uiGphPanel.Name = "uiGphPanel"
        '
        'uiHeaderUC
        '
        resources.ApplyResources(Me.uiHeaderUC, "uiHeaderUC")
        Me.uiHeaderUC.Name = "uiHeaderUC"
        '
        'uiGphHeaderPanel
        '
        Me.uiGphHeaderPanel.Controls.Add(Me.uiHeaderUC)
        resources.ApplyResources(Me.uiGphHeaderPanel, "uiGphHeaderPanel")
        Me.uiGphHeaderPanel.Name = "uiGphHeaderPanel"
        '
        'uiRefreshGraph
        '
        Me.uiRefreshGraph.Interval = 500
        '
        'MenuImageList
        '
        Me.MenuImageList.ImageStream = CType(resources.GetObject("MenuImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.MenuImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.MenuImageList.Images.SetKeyName(0, "SaveFile.png")
        Me.MenuImageList.Images.SetKeyName(1, "save-as-icon.png")
        Me.MenuImageList.Images.SetKeyName(2, "folder-close.png")
        '
        'EventControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiGphPanel)
        Me.Controls.Add(Me.uiGphHeaderPanel)
        Me.Name = "EventControl"
        Me.uiGphPanel.ResumeLayout(False)
        Me.uiGphHeaderPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiGphChannelUC As GphChannelUC
    Friend WithEvents uiGphPanel As System.Windows.Forms.Panel
    Friend WithEvents uiHeaderUC As GphChannelHeaderUC
    Friend WithEvents uiGphHeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents uiRefreshGraph As System.Windows.Forms.Timer
    Friend WithEvents uiToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MenuImageList As System.Windows.Forms.ImageList

End Class
