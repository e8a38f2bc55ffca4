<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SyncPanelView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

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
    Private components As System.ComponentModel.IContainer 'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents uiDockManager As DevExpress.XtraBars.Docking.DockManager
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SyncPanelView))
        Me.uiDockManager = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.uiSettingsPanel = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiSettingsPanelScroll = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.uiPlotTypeGroup = New System.Windows.Forms.GroupBox()
        Me.uiPlotTypeRadio = New DevExpress.XtraEditors.RadioGroup()
        Me.uiPlotSettingsGroup = New System.Windows.Forms.GroupBox()
        Me.uiApplyPlotSettings = New DevExpress.XtraEditors.SimpleButton()
        Me.uiNumPointsLabel = New DevExpress.XtraEditors.LabelControl()
        Me.uiPointValueCheck = New DevExpress.XtraEditors.CheckEdit()
        Me.uiNumPoints = New DevExpress.XtraEditors.SpinEdit()
        Me.uiPanelMain = New System.Windows.Forms.Panel()
        Me.uiGauge = New DevExpress.XtraGauges.Win.GaugeControl()
        Me.uiCircularGauge = New DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge()
        Me.uiGaugeLabel1 = New DevExpress.XtraGauges.Win.Base.LabelComponent()
        Me.uiGaugeLabel2 = New DevExpress.XtraGauges.Win.Base.LabelComponent()
        Me.uiArcNeedle = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent()
        Me.uiArcScale1 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent()
        Me.uiArcScale2 = New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiFreqBus = New Basler.BESTCOMSPro.MainLibrary.EZMeterVerticalProgressBar()
        Me.uiFreqGenerator = New Basler.BESTCOMSPro.MainLibrary.EZMeterVerticalProgressBar()
        Me.uiVoltageGrp = New System.Windows.Forms.GroupBox()
        Me.uiVoltageBus = New Basler.BESTCOMSPro.MainLibrary.EZMeterVerticalProgressBar()
        Me.uiVoltageGenerator = New Basler.BESTCOMSPro.MainLibrary.EZMeterVerticalProgressBar()
        Me.uiSyncGph = New Basler.BESTCOMSPro.MainLibrary.EZMeterSyncGraph()
        CType(Me.uiDockManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiSettingsPanel.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.uiSettingsPanelScroll.SuspendLayout()
        Me.uiPlotTypeGroup.SuspendLayout()
        CType(Me.uiPlotTypeRadio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPlotSettingsGroup.SuspendLayout()
        CType(Me.uiPointValueCheck.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiNumPoints.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiPanelMain.SuspendLayout()
        CType(Me.uiCircularGauge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGaugeLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiGaugeLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiArcNeedle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiArcScale1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiArcScale2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.uiVoltageGrp.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiDockManager
        '
        Me.uiDockManager.Form = Me
        Me.uiDockManager.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.uiSettingsPanel})
        Me.uiDockManager.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'uiSettingsPanel
        '
        Me.uiSettingsPanel.Appearance.BackColor = CType(resources.GetObject("uiSettingsPanel.Appearance.BackColor"), System.Drawing.Color)
        Me.uiSettingsPanel.Appearance.Options.UseBackColor = True
        Me.uiSettingsPanel.Controls.Add(Me.DockPanel1_Container)
        Me.uiSettingsPanel.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.uiSettingsPanel.ID = New System.Guid("042d5d1d-4012-41d7-934a-4e249883cf81")
        resources.ApplyResources(Me.uiSettingsPanel, "uiSettingsPanel")
        Me.uiSettingsPanel.Name = "uiSettingsPanel"
        Me.uiSettingsPanel.Options.ShowCloseButton = False
        Me.uiSettingsPanel.OriginalSize = New System.Drawing.Size(200, 200)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.uiSettingsPanelScroll)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'uiSettingsPanelScroll
        '
        Me.uiSettingsPanelScroll.Controls.Add(Me.uiPlotTypeGroup)
        Me.uiSettingsPanelScroll.Controls.Add(Me.uiPlotSettingsGroup)
        resources.ApplyResources(Me.uiSettingsPanelScroll, "uiSettingsPanelScroll")
        Me.uiSettingsPanelScroll.Name = "uiSettingsPanelScroll"
        '
        'uiPlotTypeGroup
        '
        Me.uiPlotTypeGroup.Controls.Add(Me.uiPlotTypeRadio)
        resources.ApplyResources(Me.uiPlotTypeGroup, "uiPlotTypeGroup")
        Me.uiPlotTypeGroup.Name = "uiPlotTypeGroup"
        Me.uiPlotTypeGroup.TabStop = False
        '
        'uiPlotTypeRadio
        '
        resources.ApplyResources(Me.uiPlotTypeRadio, "uiPlotTypeRadio")
        Me.uiPlotTypeRadio.Name = "uiPlotTypeRadio"
        Me.uiPlotTypeRadio.Properties.Appearance.BackColor = CType(resources.GetObject("uiPlotTypeRadio.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiPlotTypeRadio.Properties.Appearance.Options.UseBackColor = True
        Me.uiPlotTypeRadio.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.uiPlotTypeRadio.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiPlotTypeRadio.Properties.Items"), resources.GetString("uiPlotTypeRadio.Properties.Items1")), New DevExpress.XtraEditors.Controls.RadioGroupItem(resources.GetObject("uiPlotTypeRadio.Properties.Items2"), resources.GetString("uiPlotTypeRadio.Properties.Items3"))})
        '
        'uiPlotSettingsGroup
        '
        Me.uiPlotSettingsGroup.Controls.Add(Me.uiApplyPlotSettings)
        Me.uiPlotSettingsGroup.Controls.Add(Me.uiNumPointsLabel)
        Me.uiPlotSettingsGroup.Controls.Add(Me.uiPointValueCheck)
        Me.uiPlotSettingsGroup.Controls.Add(Me.uiNumPoints)
        resources.ApplyResources(Me.uiPlotSettingsGroup, "uiPlotSettingsGroup")
        Me.uiPlotSettingsGroup.Name = "uiPlotSettingsGroup"
        Me.uiPlotSettingsGroup.TabStop = False
        '
        'uiApplyPlotSettings
        '
        resources.ApplyResources(Me.uiApplyPlotSettings, "uiApplyPlotSettings")
        Me.uiApplyPlotSettings.Name = "uiApplyPlotSettings"
        '
        'uiNumPointsLabel
        '
        resources.ApplyResources(Me.uiNumPointsLabel, "uiNumPointsLabel")
        Me.uiNumPointsLabel.Name = "uiNumPointsLabel"
        '
        'uiPointValueCheck
        '
        resources.ApplyResources(Me.uiPointValueCheck, "uiPointValueCheck")
        Me.uiPointValueCheck.Name = "uiPointValueCheck"
        Me.uiPointValueCheck.Properties.Appearance.Options.UseTextOptions = True
        Me.uiPointValueCheck.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.uiPointValueCheck.Properties.AutoHeight = CBool(resources.GetObject("uiPointValueCheck.Properties.AutoHeight"))
        Me.uiPointValueCheck.Properties.Caption = resources.GetString("uiPointValueCheck.Properties.Caption")
        '
        'uiNumPoints
        '
        resources.ApplyResources(Me.uiNumPoints, "uiNumPoints")
        Me.uiNumPoints.Name = "uiNumPoints"
        Me.uiNumPoints.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.uiNumPoints.Properties.Mask.EditMask = resources.GetString("uiNumPoints.Properties.Mask.EditMask")
        Me.uiNumPoints.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'uiPanelMain
        '
        resources.ApplyResources(Me.uiPanelMain, "uiPanelMain")
        Me.uiPanelMain.Controls.Add(Me.uiGauge)
        Me.uiPanelMain.Controls.Add(Me.Panel1)
        Me.uiPanelMain.Controls.Add(Me.uiSyncGph)
        Me.uiPanelMain.Name = "uiPanelMain"
        '
        'uiGauge
        '
        Me.uiGauge.Gauges.AddRange(New DevExpress.XtraGauges.Base.IGauge() {Me.uiCircularGauge})
        resources.ApplyResources(Me.uiGauge, "uiGauge")
        Me.uiGauge.Name = "uiGauge"
        '
        'uiCircularGauge
        '
        Me.uiCircularGauge.Bounds = New System.Drawing.Rectangle(6, 6, 269, 205)
        Me.uiCircularGauge.Labels.AddRange(New DevExpress.XtraGauges.Win.Base.LabelComponent() {Me.uiGaugeLabel1, Me.uiGaugeLabel2})
        Me.uiCircularGauge.Name = "uiCircularGauge"
        Me.uiCircularGauge.Needles.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent() {Me.uiArcNeedle})
        Me.uiCircularGauge.Scales.AddRange(New DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent() {Me.uiArcScale2, Me.uiArcScale1})
        '
        'uiGaugeLabel1
        '
        Me.uiGaugeLabel1.AppearanceText.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.uiGaugeLabel1.AppearanceText.Format = New DevExpress.XtraGauges.Core.Drawing.StringFormatObject(System.Drawing.StringAlignment.Near, System.Drawing.StringAlignment.Center, System.Drawing.StringTrimming.Character, System.Drawing.StringFormatFlags.NoClip)
        Me.uiGaugeLabel1.AppearanceText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Black")
        Me.uiGaugeLabel1.Name = "CircularGauge1_Label1"
        Me.uiGaugeLabel1.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(56.0!, 11.0!)
        resources.ApplyResources(Me.uiGaugeLabel1, "uiGaugeLabel1")
        Me.uiGaugeLabel1.ZOrder = -1001
        '
        'uiGaugeLabel2
        '
        Me.uiGaugeLabel2.AppearanceText.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.uiGaugeLabel2.AppearanceText.Format = New DevExpress.XtraGauges.Core.Drawing.StringFormatObject(System.Drawing.StringAlignment.Near, System.Drawing.StringAlignment.Center, System.Drawing.StringTrimming.Character, System.Drawing.StringFormatFlags.NoClip)
        Me.uiGaugeLabel2.AppearanceText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Black")
        Me.uiGaugeLabel2.Name = "CircularGauge1_Label2"
        Me.uiGaugeLabel2.Position = New DevExpress.XtraGauges.Core.Base.PointF2D(237.0!, 11.0!)
        resources.ApplyResources(Me.uiGaugeLabel2, "uiGaugeLabel2")
        Me.uiGaugeLabel2.ZOrder = -1001
        '
        'uiArcNeedle
        '
        Me.uiArcNeedle.ArcScale = Me.uiArcScale1
        Me.uiArcNeedle.Name = "CircularGauge1_Needle1"
        Me.uiArcNeedle.Shader = New DevExpress.XtraGauges.Core.Drawing.OpacityShader("")
        Me.uiArcNeedle.ShapeType = CType(5, DevExpress.XtraGauges.Core.Model.NeedleShapeType)
        Me.uiArcNeedle.StartOffset = -20.0!
        Me.uiArcNeedle.ZOrder = -50
        '
        'uiArcScale1
        '
        Me.uiArcScale1.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.uiArcScale1.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Black")
        Me.uiArcScale1.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.uiArcScale1.EndAngle = 90.0!
        Me.uiArcScale1.MajorTickCount = 4
        Me.uiArcScale1.MajorTickmark.FormatString = resources.GetString("uiArcScale1.MajorTickmark.FormatString")
        Me.uiArcScale1.MajorTickmark.ShapeOffset = -3.5!
        Me.uiArcScale1.MajorTickmark.ShapeType = CType(11, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.uiArcScale1.MajorTickmark.TextOffset = -15.0!
        Me.uiArcScale1.MajorTickmark.TextOrientation = CType(3, DevExpress.XtraGauges.Core.Model.LabelOrientation)
        Me.uiArcScale1.MaxValue = 180.0!
        Me.uiArcScale1.MinorTickCount = 4
        Me.uiArcScale1.MinorTickmark.ShapeType = CType(10, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.uiArcScale1.Name = "CircularGauge1_Scale3"
        Me.uiArcScale1.StartAngle = -90.0!
        '
        'uiArcScale2
        '
        Me.uiArcScale2.AppearanceTickmarkText.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.uiArcScale2.AppearanceTickmarkText.TextBrush = New DevExpress.XtraGauges.Core.Drawing.SolidBrushObject("Color:Black")
        Me.uiArcScale2.Center = New DevExpress.XtraGauges.Core.Base.PointF2D(125.0!, 125.0!)
        Me.uiArcScale2.EndAngle = -270.0!
        Me.uiArcScale2.MajorTickCount = 4
        Me.uiArcScale2.MajorTickmark.FormatString = resources.GetString("uiArcScale2.MajorTickmark.FormatString")
        Me.uiArcScale2.MajorTickmark.ShapeOffset = -3.5!
        Me.uiArcScale2.MajorTickmark.ShapeType = CType(11, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.uiArcScale2.MajorTickmark.TextOffset = -15.0!
        Me.uiArcScale2.MajorTickmark.TextOrientation = CType(3, DevExpress.XtraGauges.Core.Model.LabelOrientation)
        Me.uiArcScale2.MaxValue = 180.0!
        Me.uiArcScale2.MinorTickCount = 4
        Me.uiArcScale2.MinorTickmark.ShapeType = CType(10, DevExpress.XtraGauges.Core.Model.TickmarkShapeType)
        Me.uiArcScale2.Name = "CircularGauge1_Scale2"
        Me.uiArcScale2.StartAngle = -90.0!
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.uiVoltageGrp)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiFreqBus)
        Me.GroupBox1.Controls.Add(Me.uiFreqGenerator)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiFreqBus
        '
        resources.ApplyResources(Me.uiFreqBus, "uiFreqBus")
        Me.uiFreqBus.DefaultValue = "0"
        Me.uiFreqBus.HideErrorBorders = False
        Me.uiFreqBus.Name = "uiFreqBus"
        Me.uiFreqBus.SimulatedData = False
        Me.uiFreqBus.TabStop = False
        '
        'uiFreqGenerator
        '
        resources.ApplyResources(Me.uiFreqGenerator, "uiFreqGenerator")
        Me.uiFreqGenerator.DefaultValue = "0"
        Me.uiFreqGenerator.HideErrorBorders = False
        Me.uiFreqGenerator.Name = "uiFreqGenerator"
        Me.uiFreqGenerator.SimulatedData = False
        Me.uiFreqGenerator.TabStop = False
        '
        'uiVoltageGrp
        '
        Me.uiVoltageGrp.Controls.Add(Me.uiVoltageBus)
        Me.uiVoltageGrp.Controls.Add(Me.uiVoltageGenerator)
        resources.ApplyResources(Me.uiVoltageGrp, "uiVoltageGrp")
        Me.uiVoltageGrp.Name = "uiVoltageGrp"
        Me.uiVoltageGrp.TabStop = False
        '
        'uiVoltageBus
        '
        resources.ApplyResources(Me.uiVoltageBus, "uiVoltageBus")
        Me.uiVoltageBus.DefaultValue = "0"
        Me.uiVoltageBus.HideErrorBorders = False
        Me.uiVoltageBus.Name = "uiVoltageBus"
        Me.uiVoltageBus.SimulatedData = False
        Me.uiVoltageBus.TabStop = False
        '
        'uiVoltageGenerator
        '
        resources.ApplyResources(Me.uiVoltageGenerator, "uiVoltageGenerator")
        Me.uiVoltageGenerator.DefaultValue = "0"
        Me.uiVoltageGenerator.HideErrorBorders = False
        Me.uiVoltageGenerator.Name = "uiVoltageGenerator"
        Me.uiVoltageGenerator.SimulatedData = False
        Me.uiVoltageGenerator.TabStop = False
        '
        'uiSyncGph
        '
        resources.ApplyResources(Me.uiSyncGph, "uiSyncGph")
        Me.uiSyncGph.HideErrorBorders = False
        Me.uiSyncGph.Name = "uiSyncGph"
        Me.uiSyncGph.NumPoints = 50
        Me.uiSyncGph.ShowCurve = True
        Me.uiSyncGph.ShowLabels = False
        Me.uiSyncGph.SimulatedData = False
        Me.uiSyncGph.TabStop = False
        '
        'SyncPanelView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.uiPanelMain)
        Me.Controls.Add(Me.uiSettingsPanel)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "SyncPanelView"
        Me.ShowIcon = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.uiDockManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiSettingsPanel.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.uiSettingsPanelScroll.ResumeLayout(False)
        Me.uiPlotTypeGroup.ResumeLayout(False)
        CType(Me.uiPlotTypeRadio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPlotSettingsGroup.ResumeLayout(False)
        Me.uiPlotSettingsGroup.PerformLayout()
        CType(Me.uiPointValueCheck.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiNumPoints.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiPanelMain.ResumeLayout(False)
        Me.uiPanelMain.PerformLayout()
        CType(Me.uiCircularGauge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGaugeLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiGaugeLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiArcNeedle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiArcScale1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiArcScale2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uiVoltageGrp.ResumeLayout(False)
        Me.uiVoltageGrp.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents uiSettingsPanel As DevExpress.XtraBars.Docking.DockPanel
    Private WithEvents uiPlotSettingsGroup As System.Windows.Forms.GroupBox
    Private WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents uiSettingsPanelScroll As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents uiPanelMain As System.Windows.Forms.Panel
    Private WithEvents uiNumPoints As DevExpress.XtraEditors.SpinEdit
    Private WithEvents uiPlotTypeGroup As System.Windows.Forms.GroupBox
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiSyncGph As MainLibrary.EZMeterSyncGraph
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiVoltageGrp As System.Windows.Forms.GroupBox
    Private WithEvents uiVoltageGenerator As MainLibrary.EZMeterVerticalProgressBar
    Private WithEvents uiVoltageBus As MainLibrary.EZMeterVerticalProgressBar
    Private WithEvents uiFreqBus As MainLibrary.EZMeterVerticalProgressBar
    Private WithEvents uiFreqGenerator As MainLibrary.EZMeterVerticalProgressBar
    Private WithEvents uiPlotTypeRadio As DevExpress.XtraEditors.RadioGroup
    Private WithEvents uiPointValueCheck As DevExpress.XtraEditors.CheckEdit
    Private WithEvents uiNumPointsLabel As DevExpress.XtraEditors.LabelControl
    Private WithEvents uiApplyPlotSettings As DevExpress.XtraEditors.SimpleButton
    Private WithEvents uiGauge As DevExpress.XtraGauges.Win.GaugeControl
    Private WithEvents uiCircularGauge As DevExpress.XtraGauges.Win.Gauges.Circular.CircularGauge
    Private WithEvents uiGaugeLabel1 As DevExpress.XtraGauges.Win.Base.LabelComponent
    Private WithEvents uiGaugeLabel2 As DevExpress.XtraGauges.Win.Base.LabelComponent
    Private WithEvents uiArcNeedle As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleNeedleComponent
    Private WithEvents uiArcScale1 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
    Private WithEvents uiArcScale2 As DevExpress.XtraGauges.Win.Gauges.Circular.ArcScaleComponent
End Class
