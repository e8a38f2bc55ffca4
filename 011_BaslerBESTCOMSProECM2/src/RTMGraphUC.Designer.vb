<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTMGraphUC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTMGraphUC))
        Me.uiTitleBar = New System.Windows.Forms.Panel()
        Me.uiCollapse = New System.Windows.Forms.PictureBox()
        Me.uiExpand = New System.Windows.Forms.PictureBox()
        Me.uiClose = New System.Windows.Forms.PictureBox()
        Me.uiTitle = New System.Windows.Forms.Label()
        Me.uiEditParam = New System.Windows.Forms.Panel()
        Me.uiParam = New Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeThin()
        Me.uiShowCursors = New System.Windows.Forms.CheckBox()
        Me.uiAutoSizeY = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiGphUC = New Basler.BESTCOMSPro.CustomControls.ZGraph()
        Me.uiTitleBar.SuspendLayout()
        CType(Me.uiCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiExpand, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiEditParam.SuspendLayout()
        CType(Me.uiAutoSizeY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'uiTitleBar
        '
        Me.uiTitleBar.BackColor = System.Drawing.Color.DodgerBlue
        Me.uiTitleBar.Controls.Add(Me.uiCollapse)
        Me.uiTitleBar.Controls.Add(Me.uiExpand)
        Me.uiTitleBar.Controls.Add(Me.uiClose)
        Me.uiTitleBar.Controls.Add(Me.uiTitle)
        resources.ApplyResources(Me.uiTitleBar, "uiTitleBar")
        Me.uiTitleBar.Name = "uiTitleBar"
        '
        'uiCollapse
        '
        resources.ApplyResources(Me.uiCollapse, "uiCollapse")
        Me.uiCollapse.Name = "uiCollapse"
        Me.uiCollapse.TabStop = False
        Me.ToolTip1.SetToolTip(Me.uiCollapse, resources.GetString("uiCollapse.ToolTip"))
        '
        'uiExpand
        '
        resources.ApplyResources(Me.uiExpand, "uiExpand")
        Me.uiExpand.Name = "uiExpand"
        Me.uiExpand.TabStop = False
        Me.ToolTip1.SetToolTip(Me.uiExpand, resources.GetString("uiExpand.ToolTip"))
        '
        'uiClose
        '
        resources.ApplyResources(Me.uiClose, "uiClose")
        Me.uiClose.Name = "uiClose"
        Me.uiClose.TabStop = False
        '
        'uiTitle
        '
        resources.ApplyResources(Me.uiTitle, "uiTitle")
        Me.uiTitle.ForeColor = System.Drawing.Color.White
        Me.uiTitle.Name = "uiTitle"
        '
        'uiEditParam
        '
        Me.uiEditParam.BackColor = System.Drawing.Color.Gainsboro
        Me.uiEditParam.Controls.Add(Me.uiParam)
        Me.uiEditParam.Controls.Add(Me.uiShowCursors)
        Me.uiEditParam.Controls.Add(Me.uiAutoSizeY)
        resources.ApplyResources(Me.uiEditParam, "uiEditParam")
        Me.uiEditParam.Name = "uiEditParam"
        '
        'uiParam
        '
        resources.ApplyResources(Me.uiParam, "uiParam")
        Me.uiParam.BackColor = System.Drawing.Color.Gainsboro
        Me.uiParam.ChangeViewOnUpdate = False
        Me.uiParam.Name = "uiParam"
        Me.uiParam.View = Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeBase.SelectBlockNode.GenericStatusView
        '
        'uiShowCursors
        '
        resources.ApplyResources(Me.uiShowCursors, "uiShowCursors")
        Me.uiShowCursors.ForeColor = System.Drawing.Color.Black
        Me.uiShowCursors.Name = "uiShowCursors"
        Me.uiShowCursors.UseVisualStyleBackColor = False
        '
        'uiAutoSizeY
        '
        resources.ApplyResources(Me.uiAutoSizeY, "uiAutoSizeY")
        Me.uiAutoSizeY.Name = "uiAutoSizeY"
        Me.uiAutoSizeY.TabStop = False
        Me.ToolTip1.SetToolTip(Me.uiAutoSizeY, resources.GetString("uiAutoSizeY.ToolTip"))
        '
        'uiGphUC
        '
        Me.uiGphUC.ActiveCurveName = "curve"
        Me.uiGphUC.Cursor1Color = System.Drawing.Color.Blue
        Me.uiGphUC.Cursor2Color = System.Drawing.Color.OrangeRed
        Me.uiGphUC.DefaultWindowSize = 100.0!
        Me.uiGphUC.DELTACURSORFORMAT = "{0:0.0000}"
        Me.uiGphUC.DisplayDataPoints = False
        resources.ApplyResources(Me.uiGphUC, "uiGphUC")
        Me.uiGphUC.ExportXfmt = ""
        Me.uiGphUC.ExportYfmt = ""
        Me.uiGphUC.LineType = Basler.BESTCOMSPro.Utilities.ZGphUtils.Line.LineType.Linear
        Me.uiGphUC.MaxXValidation = 10000000000.0R
        Me.uiGphUC.MaxYValidation = 10000000000.0R
        Me.uiGphUC.MenuAllowGraphFomatting = True
        Me.uiGphUC.MenuSetXScaleEnabled = True
        Me.uiGphUC.MenuSetYScaleEnabled = False
        Me.uiGphUC.MinXValidation = -10000000000.0R
        Me.uiGphUC.MinYValidation = -10000000000.0R
        Me.uiGphUC.Name = "uiGphUC"
        Me.uiGphUC.ShowCursors = True
        Me.uiGphUC.ShowGridLines = False
        Me.uiGphUC.ShowPointValues = False
        Me.uiGphUC.SnapToDataPoint = False
        Me.uiGphUC.XCURSORFORMAT = "{0:0.000}"
        Me.uiGphUC.YCURSORFORMAT = "{0:0.000}"
        Me.uiGphUC.ZoomXMax = 1000
        '
        'RTMGraphUC
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.uiGphUC)
        Me.Controls.Add(Me.uiEditParam)
        Me.Controls.Add(Me.uiTitleBar)
        Me.Name = "RTMGraphUC"
        Me.uiTitleBar.ResumeLayout(False)
        Me.uiTitleBar.PerformLayout()
        CType(Me.uiCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiExpand, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiEditParam.ResumeLayout(False)
        CType(Me.uiAutoSizeY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents uiTitleBar As System.Windows.Forms.Panel
    Friend WithEvents uiClose As System.Windows.Forms.PictureBox
    Friend WithEvents uiTitle As System.Windows.Forms.Label
    Friend WithEvents uiEditParam As System.Windows.Forms.Panel
    Friend WithEvents uiGphUC As Basler.BESTCOMSPro.CustomControls.ZGraph
    Friend WithEvents uiExpand As System.Windows.Forms.PictureBox
    Friend WithEvents uiCollapse As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents uiAutoSizeY As System.Windows.Forms.PictureBox
    Friend WithEvents uiShowCursors As System.Windows.Forms.CheckBox
    Friend WithEvents uiParam As MainLibrary.EZSelectBlockNodeThin
End Class
