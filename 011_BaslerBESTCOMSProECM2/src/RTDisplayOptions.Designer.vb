<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTDisplayOptions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RTDisplayOptions))
        Me.uiMainTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.uiGphCount = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.uiDTMix = New System.Windows.Forms.RadioButton()
        Me.uiDTTile3 = New System.Windows.Forms.RadioButton()
        Me.uiDTTile2 = New System.Windows.Forms.RadioButton()
        Me.uiDTStack = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.uiCaptureDuration = New System.Windows.Forms.ComboBox()
        Me.uiXMax = New System.Windows.Forms.TextBox()
        Me.uiXMin = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiShowGraphGridlines = New System.Windows.Forms.CheckBox()
        Me.uiBlackBackgrounds = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.uiGphHeight = New System.Windows.Forms.TextBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.uiResetGraph = New System.Windows.Forms.CheckBox()
        Me.uiShowXAxis = New System.Windows.Forms.CheckBox()
        Me.uiSyncGraphScrolling = New System.Windows.Forms.CheckBox()
        Me.uiOK = New System.Windows.Forms.Button()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.uiMainTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiMainTab
        '
        Me.uiMainTab.Controls.Add(Me.TabPage1)
        Me.uiMainTab.Controls.Add(Me.TabPage3)
        Me.uiMainTab.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.uiMainTab, "uiMainTab")
        Me.uiMainTab.Name = "uiMainTab"
        Me.uiMainTab.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.uiGphCount)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'uiGphCount
        '
        Me.uiGphCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiGphCount.FormattingEnabled = True
        Me.uiGphCount.Items.AddRange(New Object() {resources.GetString("uiGphCount.Items"), resources.GetString("uiGphCount.Items1"), resources.GetString("uiGphCount.Items2"), resources.GetString("uiGphCount.Items3"), resources.GetString("uiGphCount.Items4"), resources.GetString("uiGphCount.Items5")})
        resources.ApplyResources(Me.uiGphCount, "uiGphCount")
        Me.uiGphCount.Name = "uiGphCount"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.uiDTMix)
        Me.GroupBox1.Controls.Add(Me.uiDTTile3)
        Me.GroupBox1.Controls.Add(Me.uiDTTile2)
        Me.GroupBox1.Controls.Add(Me.uiDTStack)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'uiDTMix
        '
        resources.ApplyResources(Me.uiDTMix, "uiDTMix")
        Me.uiDTMix.Name = "uiDTMix"
        Me.uiDTMix.TabStop = True
        Me.uiDTMix.Tag = "3"
        Me.uiDTMix.UseVisualStyleBackColor = True
        '
        'uiDTTile3
        '
        resources.ApplyResources(Me.uiDTTile3, "uiDTTile3")
        Me.uiDTTile3.Name = "uiDTTile3"
        Me.uiDTTile3.TabStop = True
        Me.uiDTTile3.Tag = "2"
        Me.uiDTTile3.UseVisualStyleBackColor = True
        '
        'uiDTTile2
        '
        resources.ApplyResources(Me.uiDTTile2, "uiDTTile2")
        Me.uiDTTile2.Name = "uiDTTile2"
        Me.uiDTTile2.TabStop = True
        Me.uiDTTile2.Tag = "1"
        Me.uiDTTile2.UseVisualStyleBackColor = True
        '
        'uiDTStack
        '
        resources.ApplyResources(Me.uiDTStack, "uiDTStack")
        Me.uiDTStack.Name = "uiDTStack"
        Me.uiDTStack.TabStop = True
        Me.uiDTStack.Tag = "0"
        Me.uiDTStack.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.uiCaptureDuration)
        Me.TabPage3.Controls.Add(Me.uiXMax)
        Me.TabPage3.Controls.Add(Me.uiXMin)
        Me.TabPage3.Controls.Add(Me.Label4)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.uiShowGraphGridlines)
        Me.TabPage3.Controls.Add(Me.uiBlackBackgrounds)
        Me.TabPage3.Controls.Add(Me.Label1)
        Me.TabPage3.Controls.Add(Me.uiGphHeight)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'uiCaptureDuration
        '
        Me.uiCaptureDuration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiCaptureDuration.FormattingEnabled = True
        Me.uiCaptureDuration.Items.AddRange(New Object() {resources.GetString("uiCaptureDuration.Items"), resources.GetString("uiCaptureDuration.Items1"), resources.GetString("uiCaptureDuration.Items2"), resources.GetString("uiCaptureDuration.Items3"), resources.GetString("uiCaptureDuration.Items4"), resources.GetString("uiCaptureDuration.Items5")})
        resources.ApplyResources(Me.uiCaptureDuration, "uiCaptureDuration")
        Me.uiCaptureDuration.Name = "uiCaptureDuration"
        '
        'uiXMax
        '
        resources.ApplyResources(Me.uiXMax, "uiXMax")
        Me.uiXMax.Name = "uiXMax"
        '
        'uiXMin
        '
        resources.ApplyResources(Me.uiXMin, "uiXMin")
        Me.uiXMin.Name = "uiXMin"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiShowGraphGridlines
        '
        resources.ApplyResources(Me.uiShowGraphGridlines, "uiShowGraphGridlines")
        Me.uiShowGraphGridlines.Checked = True
        Me.uiShowGraphGridlines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowGraphGridlines.Name = "uiShowGraphGridlines"
        Me.uiShowGraphGridlines.UseVisualStyleBackColor = True
        '
        'uiBlackBackgrounds
        '
        resources.ApplyResources(Me.uiBlackBackgrounds, "uiBlackBackgrounds")
        Me.uiBlackBackgrounds.Checked = True
        Me.uiBlackBackgrounds.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.uiBlackBackgrounds.Name = "uiBlackBackgrounds"
        Me.uiBlackBackgrounds.ThreeState = True
        Me.uiBlackBackgrounds.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'uiGphHeight
        '
        resources.ApplyResources(Me.uiGphHeight, "uiGphHeight")
        Me.uiGphHeight.Name = "uiGphHeight"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.uiResetGraph)
        Me.TabPage2.Controls.Add(Me.uiShowXAxis)
        Me.TabPage2.Controls.Add(Me.uiSyncGraphScrolling)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'uiResetGraph
        '
        resources.ApplyResources(Me.uiResetGraph, "uiResetGraph")
        Me.uiResetGraph.Checked = True
        Me.uiResetGraph.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiResetGraph.Name = "uiResetGraph"
        Me.ToolTip1.SetToolTip(Me.uiResetGraph, resources.GetString("uiResetGraph.ToolTip"))
        Me.uiResetGraph.UseVisualStyleBackColor = True
        '
        'uiShowXAxis
        '
        resources.ApplyResources(Me.uiShowXAxis, "uiShowXAxis")
        Me.uiShowXAxis.Checked = True
        Me.uiShowXAxis.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiShowXAxis.Name = "uiShowXAxis"
        Me.uiShowXAxis.UseVisualStyleBackColor = True
        '
        'uiSyncGraphScrolling
        '
        resources.ApplyResources(Me.uiSyncGraphScrolling, "uiSyncGraphScrolling")
        Me.uiSyncGraphScrolling.Checked = True
        Me.uiSyncGraphScrolling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.uiSyncGraphScrolling.Name = "uiSyncGraphScrolling"
        Me.uiSyncGraphScrolling.UseVisualStyleBackColor = True
        '
        'uiOK
        '
        resources.ApplyResources(Me.uiOK, "uiOK")
        Me.uiOK.Name = "uiOK"
        Me.uiOK.UseVisualStyleBackColor = True
        '
        'uiCancel
        '
        Me.uiCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'RTDisplayOptions
        '
        Me.AcceptButton = Me.uiOK
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.uiCancel
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiMainTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "RTDisplayOptions"
        Me.ShowInTaskbar = False
        Me.uiMainTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents TabPage2 As System.Windows.Forms.TabPage
    Private WithEvents uiShowXAxis As System.Windows.Forms.CheckBox
    Private WithEvents uiMainTab As System.Windows.Forms.TabControl
    Private WithEvents TabPage1 As System.Windows.Forms.TabPage
    Private WithEvents uiOK As System.Windows.Forms.Button
    Private WithEvents uiCancel As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiDTTile2 As System.Windows.Forms.RadioButton
    Private WithEvents uiDTStack As System.Windows.Forms.RadioButton
    Private WithEvents uiDTMix As System.Windows.Forms.RadioButton
    Private WithEvents uiDTTile3 As System.Windows.Forms.RadioButton
    Private WithEvents TabPage3 As System.Windows.Forms.TabPage
    Private WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents uiBlackBackgrounds As System.Windows.Forms.CheckBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents uiGphHeight As System.Windows.Forms.TextBox
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel

    Private WithEvents uiGphCount As System.Windows.Forms.ComboBox
    Private WithEvents uiXMax As System.Windows.Forms.TextBox
    Private WithEvents uiXMin As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents uiCaptureDuration As System.Windows.Forms.ComboBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents uiShowGraphGridlines As System.Windows.Forms.CheckBox
    Private WithEvents uiSyncGraphScrolling As System.Windows.Forms.CheckBox
    Private WithEvents uiResetGraph As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As ToolTip
End Class
