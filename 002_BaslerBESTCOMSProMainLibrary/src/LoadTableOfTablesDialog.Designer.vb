<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoadTableOfTablesDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoadTableOfTablesDialog))
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblStaticAddresstable = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.lblStaticAlarms = New System.Windows.Forms.Label()
        Me.lblStaticBlockdefinitions = New System.Windows.Forms.Label()
        Me.lblStaticConnecting = New System.Windows.Forms.Label()
        Me.lblStaticDiagraminfo = New System.Windows.Forms.Label()
        Me.lblStaticFlashconfiguration = New System.Windows.Forms.Label()
        Me.lblStaticRamconfiguratin = New System.Windows.Forms.Label()
        Me.lblStaticValidate = New System.Windows.Forms.Label()
        Me.txtBox = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.uiValidating = New System.Windows.Forms.Label()
        Me.uiAlarms = New System.Windows.Forms.Label()
        Me.uiBlockDiagram = New System.Windows.Forms.Label()
        Me.uiFlash = New System.Windows.Forms.Label()
        Me.uiRAM = New System.Windows.Forms.Label()
        Me.uiBlocks = New System.Windows.Forms.Label()
        Me.uiTables = New System.Windows.Forms.Label()
        Me.uiConnecting = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'lblStaticAddresstable
        '
        resources.ApplyResources(Me.lblStaticAddresstable, "lblStaticAddresstable")
        Me.lblStaticAddresstable.ImageList = Me.ImageList1
        Me.lblStaticAddresstable.Name = "lblStaticAddresstable"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "arrowright.ico")
        Me.ImageList1.Images.SetKeyName(1, "check.ico")
        '
        'lblStaticAlarms
        '
        resources.ApplyResources(Me.lblStaticAlarms, "lblStaticAlarms")
        Me.lblStaticAlarms.ImageList = Me.ImageList1
        Me.lblStaticAlarms.Name = "lblStaticAlarms"
        '
        'lblStaticBlockdefinitions
        '
        resources.ApplyResources(Me.lblStaticBlockdefinitions, "lblStaticBlockdefinitions")
        Me.lblStaticBlockdefinitions.ImageList = Me.ImageList1
        Me.lblStaticBlockdefinitions.Name = "lblStaticBlockdefinitions"
        '
        'lblStaticConnecting
        '
        resources.ApplyResources(Me.lblStaticConnecting, "lblStaticConnecting")
        Me.lblStaticConnecting.ImageList = Me.ImageList1
        Me.lblStaticConnecting.Name = "lblStaticConnecting"
        '
        'lblStaticDiagraminfo
        '
        resources.ApplyResources(Me.lblStaticDiagraminfo, "lblStaticDiagraminfo")
        Me.lblStaticDiagraminfo.ImageList = Me.ImageList1
        Me.lblStaticDiagraminfo.Name = "lblStaticDiagraminfo"
        '
        'lblStaticFlashconfiguration
        '
        resources.ApplyResources(Me.lblStaticFlashconfiguration, "lblStaticFlashconfiguration")
        Me.lblStaticFlashconfiguration.ImageList = Me.ImageList1
        Me.lblStaticFlashconfiguration.Name = "lblStaticFlashconfiguration"
        '
        'lblStaticRamconfiguratin
        '
        resources.ApplyResources(Me.lblStaticRamconfiguratin, "lblStaticRamconfiguratin")
        Me.lblStaticRamconfiguratin.ImageList = Me.ImageList1
        Me.lblStaticRamconfiguratin.Name = "lblStaticRamconfiguratin"
        '
        'lblStaticValidate
        '
        resources.ApplyResources(Me.lblStaticValidate, "lblStaticValidate")
        Me.lblStaticValidate.ImageList = Me.ImageList1
        Me.lblStaticValidate.Name = "lblStaticValidate"
        '
        'txtBox
        '
        resources.ApplyResources(Me.txtBox, "txtBox")
        Me.txtBox.Name = "txtBox"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gainsboro
        Me.Panel1.Controls.Add(Me.uiValidating)
        Me.Panel1.Controls.Add(Me.uiAlarms)
        Me.Panel1.Controls.Add(Me.uiBlockDiagram)
        Me.Panel1.Controls.Add(Me.uiFlash)
        Me.Panel1.Controls.Add(Me.uiRAM)
        Me.Panel1.Controls.Add(Me.uiBlocks)
        Me.Panel1.Controls.Add(Me.uiTables)
        Me.Panel1.Controls.Add(Me.uiConnecting)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'uiValidating
        '
        Me.uiValidating.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiValidating, "uiValidating")
        Me.uiValidating.Name = "uiValidating"
        '
        'uiAlarms
        '
        Me.uiAlarms.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiAlarms, "uiAlarms")
        Me.uiAlarms.Name = "uiAlarms"
        '
        'uiBlockDiagram
        '
        Me.uiBlockDiagram.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiBlockDiagram, "uiBlockDiagram")
        Me.uiBlockDiagram.Name = "uiBlockDiagram"
        '
        'uiFlash
        '
        Me.uiFlash.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiFlash, "uiFlash")
        Me.uiFlash.Name = "uiFlash"
        '
        'uiRAM
        '
        Me.uiRAM.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiRAM, "uiRAM")
        Me.uiRAM.Name = "uiRAM"
        '
        'uiBlocks
        '
        Me.uiBlocks.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiBlocks, "uiBlocks")
        Me.uiBlocks.Name = "uiBlocks"
        '
        'uiTables
        '
        Me.uiTables.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiTables, "uiTables")
        Me.uiTables.Name = "uiTables"
        '
        'uiConnecting
        '
        Me.uiConnecting.ImageList = Me.ImageList1
        resources.ApplyResources(Me.uiConnecting, "uiConnecting")
        Me.uiConnecting.Name = "uiConnecting"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.Cancel_Button)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'LoadTableOfTablesDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtBox)
        Me.Controls.Add(Me.lblStaticAddresstable)
        Me.Controls.Add(Me.lblStaticAlarms)
        Me.Controls.Add(Me.lblStaticBlockdefinitions)
        Me.Controls.Add(Me.lblStaticConnecting)
        Me.Controls.Add(Me.lblStaticDiagraminfo)
        Me.Controls.Add(Me.lblStaticFlashconfiguration)
        Me.Controls.Add(Me.lblStaticRamconfiguratin)
        Me.Controls.Add(Me.lblStaticValidate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoadTableOfTablesDialog"
        Me.ShowInTaskbar = False
        Me.Panel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblStaticAddresstable As System.Windows.Forms.Label
    Friend WithEvents lblStaticAlarms As System.Windows.Forms.Label
    Friend WithEvents lblStaticBlockdefinitions As System.Windows.Forms.Label
    Friend WithEvents lblStaticConnecting As System.Windows.Forms.Label
    Friend WithEvents lblStaticDiagraminfo As System.Windows.Forms.Label
    Friend WithEvents lblStaticFlashconfiguration As System.Windows.Forms.Label
    Friend WithEvents lblStaticRamconfiguratin As System.Windows.Forms.Label
    Friend WithEvents lblStaticValidate As System.Windows.Forms.Label
    Friend WithEvents txtBox As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents uiValidating As System.Windows.Forms.Label
    Friend WithEvents uiAlarms As System.Windows.Forms.Label
    Friend WithEvents uiBlockDiagram As System.Windows.Forms.Label
    Friend WithEvents uiFlash As System.Windows.Forms.Label
    Friend WithEvents uiRAM As System.Windows.Forms.Label
    Friend WithEvents uiBlocks As System.Windows.Forms.Label
    Friend WithEvents uiTables As System.Windows.Forms.Label
    Friend WithEvents uiConnecting As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel

End Class
