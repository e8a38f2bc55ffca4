<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProductInfoView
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProductInfoView))
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.uiControllerName = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.uiControllerID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.uiDock = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.uiHelpText = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uiExciterName = New DevExpress.XtraEditors.ButtonEdit()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiCommVersionDate = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiCommVersion = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSoftwareVersionDate = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiSoftwareVersion = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.uiUserAreaUsedSize = New System.Windows.Forms.TextBox()
        Me.uiUserAreaSize = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiFlashReleaseDate = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.uiFlashName = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.uiFlashComputer = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.uiFlashReleaseTime = New System.Windows.Forms.TextBox()
        Me.uiFlashInitials = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiFlashPath = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.uiSerialNumber = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.uiDock.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.uiExciterName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiControllerName
        '
        resources.ApplyResources(Me.uiControllerName, "uiControllerName")
        Me.uiControllerName.Name = "uiControllerName"
        Me.uiControllerName.ReadOnly = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'uiControllerID
        '
        resources.ApplyResources(Me.uiControllerID, "uiControllerID")
        Me.uiControllerID.Name = "uiControllerID"
        Me.uiControllerID.ReadOnly = True
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.uiDock})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'uiDock
        '
        Me.uiDock.Appearance.BackColor = CType(resources.GetObject("uiDock.Appearance.BackColor"), System.Drawing.Color)
        Me.uiDock.Appearance.Options.UseBackColor = True
        Me.uiDock.Controls.Add(Me.DockPanel1_Container)
        Me.uiDock.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.uiDock.ID = New System.Guid("cc8b4a3c-4f56-4b87-bd0f-b729e0251157")
        resources.ApplyResources(Me.uiDock, "uiDock")
        Me.uiDock.Name = "uiDock"
        Me.uiDock.Options.AllowDockBottom = False
        Me.uiDock.Options.AllowDockFill = False
        Me.uiDock.Options.AllowDockLeft = False
        Me.uiDock.Options.AllowDockTop = False
        Me.uiDock.Options.AllowFloating = False
        Me.uiDock.Options.FloatOnDblClick = False
        Me.uiDock.Options.ShowCloseButton = False
        Me.uiDock.Options.ShowMaximizeButton = False
        Me.uiDock.OriginalSize = New System.Drawing.Size(200, 200)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.uiHelpText)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'uiHelpText
        '
        Me.uiHelpText.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.uiHelpText, "uiHelpText")
        Me.uiHelpText.Name = "uiHelpText"
        Me.uiHelpText.ReadOnly = True
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Label9)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiControllerName)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label10)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiControllerID)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label11)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiExciterName)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uiExciterName
        '
        resources.ApplyResources(Me.uiExciterName, "uiExciterName")
        Me.uiExciterName.Name = "uiExciterName"
        Me.uiExciterName.Properties.Appearance.BackColor = CType(resources.GetObject("uiExciterName.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.uiExciterName.Properties.Appearance.BackColor2 = CType(resources.GetObject("uiExciterName.Properties.Appearance.BackColor2"), System.Drawing.Color)
        Me.uiExciterName.Properties.Appearance.Options.UseBackColor = True
        resources.ApplyResources(SerializableAppearanceObject1, "SerializableAppearanceObject1")
        SerializableAppearanceObject1.Options.UseBackColor = True
        Me.uiExciterName.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("uiExciterName.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("uiExciterName.Properties.Buttons1"), CType(resources.GetObject("uiExciterName.Properties.Buttons2"), Integer), CType(resources.GetObject("uiExciterName.Properties.Buttons3"), Boolean), CType(resources.GetObject("uiExciterName.Properties.Buttons4"), Boolean), CType(resources.GetObject("uiExciterName.Properties.Buttons5"), Boolean), CType(resources.GetObject("uiExciterName.Properties.Buttons6"), DevExpress.XtraEditors.ImageLocation), CType(resources.GetObject("uiExciterName.Properties.Buttons7"), System.Drawing.Image), New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, resources.GetString("uiExciterName.Properties.Buttons8"), resources.GetObject("uiExciterName.Properties.Buttons9"), CType(resources.GetObject("uiExciterName.Properties.Buttons10"), DevExpress.Utils.SuperToolTip), CType(resources.GetObject("uiExciterName.Properties.Buttons11"), Boolean))})
        Me.uiExciterName.Properties.ButtonsStyle = DevExpress.XtraEditors.Controls.BorderStyles.Style3D
        Me.uiExciterName.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel2.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel2.Controls.Add(Me.TableLayoutPanel5)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox1)
        Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel3.Controls.Add(Me.GroupBox3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiCommVersionDate, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCommVersion, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'uiCommVersionDate
        '
        resources.ApplyResources(Me.uiCommVersionDate, "uiCommVersionDate")
        Me.uiCommVersionDate.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiCommVersionDate.Name = "uiCommVersionDate"
        Me.uiCommVersionDate.ReadOnly = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiCommVersion
        '
        Me.uiCommVersion.AllowDrop = True
        resources.ApplyResources(Me.uiCommVersion, "uiCommVersion")
        Me.uiCommVersion.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiCommVersion.Name = "uiCommVersion"
        Me.uiCommVersion.ReadOnly = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.TableLayoutPanel2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.uiSoftwareVersionDate, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.uiSoftwareVersion, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'uiSoftwareVersionDate
        '
        resources.ApplyResources(Me.uiSoftwareVersionDate, "uiSoftwareVersionDate")
        Me.uiSoftwareVersionDate.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiSoftwareVersionDate.Name = "uiSoftwareVersionDate"
        Me.uiSoftwareVersionDate.ReadOnly = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiSoftwareVersion
        '
        Me.uiSoftwareVersion.AllowDrop = True
        resources.ApplyResources(Me.uiSoftwareVersion, "uiSoftwareVersion")
        Me.uiSoftwareVersion.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiSoftwareVersion.Name = "uiSoftwareVersion"
        Me.uiSoftwareVersion.ReadOnly = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label6, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label7, 2, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiUserAreaUsedSize, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.uiUserAreaSize, 1, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'uiUserAreaUsedSize
        '
        resources.ApplyResources(Me.uiUserAreaUsedSize, "uiUserAreaUsedSize")
        Me.uiUserAreaUsedSize.MinimumSize = New System.Drawing.Size(75, 4)
        Me.uiUserAreaUsedSize.Name = "uiUserAreaUsedSize"
        Me.uiUserAreaUsedSize.ReadOnly = True
        '
        'uiUserAreaSize
        '
        resources.ApplyResources(Me.uiUserAreaSize, "uiUserAreaSize")
        Me.uiUserAreaSize.MinimumSize = New System.Drawing.Size(75, 4)
        Me.uiUserAreaSize.Name = "uiUserAreaSize"
        Me.uiUserAreaSize.ReadOnly = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.TableLayoutPanel4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.Controls.Add(Me.uiFlashReleaseDate, 1, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label12, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Label16, 0, 5)
        Me.TableLayoutPanel4.Controls.Add(Me.Label13, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.uiFlashName, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.Label14, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.uiFlashComputer, 1, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.Label15, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.uiFlashReleaseTime, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.uiFlashInitials, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.Panel1, 0, 4)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        '
        'uiFlashReleaseDate
        '
        resources.ApplyResources(Me.uiFlashReleaseDate, "uiFlashReleaseDate")
        Me.uiFlashReleaseDate.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiFlashReleaseDate.Name = "uiFlashReleaseDate"
        Me.uiFlashReleaseDate.ReadOnly = True
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.MaximumSize = New System.Drawing.Size(75, 0)
        Me.Label16.Name = "Label16"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'uiFlashName
        '
        resources.ApplyResources(Me.uiFlashName, "uiFlashName")
        Me.uiFlashName.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiFlashName.Name = "uiFlashName"
        Me.uiFlashName.ReadOnly = True
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'uiFlashComputer
        '
        resources.ApplyResources(Me.uiFlashComputer, "uiFlashComputer")
        Me.uiFlashComputer.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiFlashComputer.Name = "uiFlashComputer"
        Me.uiFlashComputer.ReadOnly = True
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'uiFlashReleaseTime
        '
        resources.ApplyResources(Me.uiFlashReleaseTime, "uiFlashReleaseTime")
        Me.uiFlashReleaseTime.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiFlashReleaseTime.Name = "uiFlashReleaseTime"
        Me.uiFlashReleaseTime.ReadOnly = True
        '
        'uiFlashInitials
        '
        resources.ApplyResources(Me.uiFlashInitials, "uiFlashInitials")
        Me.uiFlashInitials.MinimumSize = New System.Drawing.Size(125, 4)
        Me.uiFlashInitials.Name = "uiFlashInitials"
        Me.uiFlashInitials.ReadOnly = True
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.TableLayoutPanel4.SetColumnSpan(Me.Panel1, 2)
        Me.Panel1.Controls.Add(Me.uiFlashPath)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Name = "Panel1"
        '
        'uiFlashPath
        '
        resources.ApplyResources(Me.uiFlashPath, "uiFlashPath")
        Me.uiFlashPath.Name = "uiFlashPath"
        Me.uiFlashPath.ReadOnly = True
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'TableLayoutPanel5
        '
        resources.ApplyResources(Me.TableLayoutPanel5, "TableLayoutPanel5")
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        '
        'uiSerialNumber
        '
        resources.ApplyResources(Me.uiSerialNumber, "uiSerialNumber")
        Me.uiSerialNumber.Name = "uiSerialNumber"
        Me.uiSerialNumber.ReadOnly = True
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.Label18)
        Me.FlowLayoutPanel4.Controls.Add(Me.uiSerialNumber)
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'ProductInfoView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel4)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.uiDock)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Document Or WeifenLuo.WinFormsUI.Docking.DockAreas.Float) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ProductInfoView"
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.uiDock.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.DockPanel1_Container.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.uiExciterName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiControllerName As System.Windows.Forms.TextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents uiControllerID As System.Windows.Forms.TextBox
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Private WithEvents uiDock As DevExpress.XtraBars.Docking.DockPanel
    Private WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents uiHelpText As System.Windows.Forms.TextBox
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiCommVersionDate As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiCommVersion As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiSoftwareVersionDate As System.Windows.Forms.TextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents uiSoftwareVersion As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents uiUserAreaUsedSize As System.Windows.Forms.TextBox
    Private WithEvents uiUserAreaSize As System.Windows.Forms.TextBox
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents TableLayoutPanel5 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents uiFlashReleaseDate As System.Windows.Forms.TextBox
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel4 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents uiFlashName As System.Windows.Forms.TextBox
    Private WithEvents Label14 As System.Windows.Forms.Label
    Private WithEvents uiFlashComputer As System.Windows.Forms.TextBox
    Private WithEvents Label15 As System.Windows.Forms.Label
    Private WithEvents uiFlashReleaseTime As System.Windows.Forms.TextBox
    Private WithEvents uiFlashInitials As System.Windows.Forms.TextBox
    Private WithEvents uiFlashPath As System.Windows.Forms.TextBox
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents uiSerialNumber As System.Windows.Forms.TextBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents uiExciterName As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents FlowLayoutPanel4 As System.Windows.Forms.FlowLayoutPanel

End Class
