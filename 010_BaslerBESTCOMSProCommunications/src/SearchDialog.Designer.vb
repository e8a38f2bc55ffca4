<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SearchDialog))
        Me.uiStartRange = New DevExpress.XtraEditors.TextEdit()
        Me.uiEndRange = New DevExpress.XtraEditors.TextEdit()
        Me.uiTimeout = New DevExpress.XtraEditors.TextEdit()
        Me.BaslerLabel1 = New System.Windows.Forms.Label()
        Me.BaslerLabel2 = New System.Windows.Forms.Label()
        Me.BaslerLabel3 = New System.Windows.Forms.Label()
        Me.BaslerLabel4 = New System.Windows.Forms.Label()
        Me.BaslerLabel5 = New System.Windows.Forms.Label()
        Me.uiProgressBar = New DevExpress.XtraEditors.ProgressBarControl()
        Me.uiSearchbtn = New System.Windows.Forms.Button()
        Me.uiClosebtn = New System.Windows.Forms.Button()
        Me.uiFoundDevices = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        CType(Me.uiStartRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiEndRange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiTimeout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.uiProgressBar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiStartRange
        '
        resources.ApplyResources(Me.uiStartRange, "uiStartRange")
        Me.uiStartRange.Name = "uiStartRange"
        Me.uiStartRange.Properties.Mask.EditMask = resources.GetString("uiStartRange.Properties.Mask.EditMask")
        Me.uiStartRange.Properties.Mask.MaskType = CType(resources.GetObject("uiStartRange.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiStartRange.Properties.Mask.SaveLiteral = CType(resources.GetObject("uiStartRange.Properties.Mask.SaveLiteral"), Boolean)
        Me.uiStartRange.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiStartRange.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiEndRange
        '
        resources.ApplyResources(Me.uiEndRange, "uiEndRange")
        Me.uiEndRange.Name = "uiEndRange"
        Me.uiEndRange.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.uiEndRange.Properties.Mask.EditMask = resources.GetString("uiEndRange.Properties.Mask.EditMask")
        Me.uiEndRange.Properties.Mask.MaskType = CType(resources.GetObject("uiEndRange.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.uiEndRange.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("uiEndRange.Properties.Mask.ShowPlaceHolders"), Boolean)
        '
        'uiTimeout
        '
        resources.ApplyResources(Me.uiTimeout, "uiTimeout")
        Me.uiTimeout.Name = "uiTimeout"
        Me.uiTimeout.Properties.Mask.EditMask = resources.GetString("uiTimeout.Properties.Mask.EditMask")
        Me.uiTimeout.Properties.Mask.MaskType = CType(resources.GetObject("uiTimeout.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        '
        'BaslerLabel1
        '
        resources.ApplyResources(Me.BaslerLabel1, "BaslerLabel1")
        Me.BaslerLabel1.Name = "BaslerLabel1"
        '
        'BaslerLabel2
        '
        resources.ApplyResources(Me.BaslerLabel2, "BaslerLabel2")
        Me.BaslerLabel2.Name = "BaslerLabel2"
        '
        'BaslerLabel3
        '
        resources.ApplyResources(Me.BaslerLabel3, "BaslerLabel3")
        Me.BaslerLabel3.Name = "BaslerLabel3"
        '
        'BaslerLabel4
        '
        resources.ApplyResources(Me.BaslerLabel4, "BaslerLabel4")
        Me.BaslerLabel4.Name = "BaslerLabel4"
        '
        'BaslerLabel5
        '
        resources.ApplyResources(Me.BaslerLabel5, "BaslerLabel5")
        Me.BaslerLabel5.MaximumSize = New System.Drawing.Size(300, 0)
        Me.BaslerLabel5.Name = "BaslerLabel5"
        '
        'uiProgressBar
        '
        resources.ApplyResources(Me.uiProgressBar, "uiProgressBar")
        Me.uiProgressBar.Name = "uiProgressBar"
        Me.uiProgressBar.Properties.EndColor = System.Drawing.SystemColors.Desktop
        Me.uiProgressBar.Properties.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Solid
        Me.uiProgressBar.Properties.StartColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'uiSearchbtn
        '
        resources.ApplyResources(Me.uiSearchbtn, "uiSearchbtn")
        Me.uiSearchbtn.Name = "uiSearchbtn"
        Me.uiSearchbtn.UseVisualStyleBackColor = True
        '
        'uiClosebtn
        '
        resources.ApplyResources(Me.uiClosebtn, "uiClosebtn")
        Me.uiClosebtn.Name = "uiClosebtn"
        Me.uiClosebtn.UseVisualStyleBackColor = True
        '
        'uiFoundDevices
        '
        resources.ApplyResources(Me.uiFoundDevices, "uiFoundDevices")
        Me.uiFoundDevices.Name = "uiFoundDevices"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiSearchbtn, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiClosebtn, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.BaslerLabel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiStartRange)
        Me.FlowLayoutPanel1.Controls.Add(Me.BaslerLabel4)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiEndRange)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.BaslerLabel1)
        Me.FlowLayoutPanel2.Controls.Add(Me.uiTimeout)
        Me.FlowLayoutPanel2.Controls.Add(Me.BaslerLabel2)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'SearchDialog
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ControlBox = False
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uiFoundDevices)
        Me.Controls.Add(Me.uiProgressBar)
        Me.Controls.Add(Me.BaslerLabel5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "SearchDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.uiStartRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiEndRange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiTimeout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.uiProgressBar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents uiStartRange As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiEndRange As DevExpress.XtraEditors.TextEdit
    Private WithEvents uiTimeout As DevExpress.XtraEditors.TextEdit
    Private WithEvents BaslerLabel1 As System.Windows.Forms.Label
    Private WithEvents BaslerLabel2 As System.Windows.Forms.Label
    Private WithEvents BaslerLabel3 As System.Windows.Forms.Label
    Private WithEvents BaslerLabel4 As System.Windows.Forms.Label
    Private WithEvents BaslerLabel5 As System.Windows.Forms.Label
    Private WithEvents uiProgressBar As DevExpress.XtraEditors.ProgressBarControl
    Private WithEvents uiSearchbtn As System.Windows.Forms.Button
    Private WithEvents uiClosebtn As System.Windows.Forms.Button
    Private WithEvents uiFoundDevices As System.Windows.Forms.Label
    Private WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
End Class
