<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AlternatePaths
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AlternatePaths))
        Me.uiLbl1 = New System.Windows.Forms.Label()
        Me.uiLbl2 = New System.Windows.Forms.Label()
        Me.uiAvailable = New Basler.BESTCOMSPro.CustomControls.BaslerListBox()
        Me.uiSelected = New Basler.BESTCOMSPro.CustomControls.BaslerListBox()
        Me.uiControllerAddress = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.uiAddBtn = New System.Windows.Forms.Button()
        Me.uiRemoveBtn = New System.Windows.Forms.Button()
        Me.uiSearchBtn = New System.Windows.Forms.Button()
        Me.uiOKBtn = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.uiCancel = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.uispacer = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiLbl1
        '
        resources.ApplyResources(Me.uiLbl1, "uiLbl1")
        Me.uiLbl1.Name = "uiLbl1"
        '
        'uiLbl2
        '
        resources.ApplyResources(Me.uiLbl2, "uiLbl2")
        Me.uiLbl2.Name = "uiLbl2"
        '
        'uiAvailable
        '
        Me.uiAvailable.FormattingEnabled = True
        resources.ApplyResources(Me.uiAvailable, "uiAvailable")
        Me.uiAvailable.Name = "uiAvailable"
        Me.uiAvailable.OldState = Basler.BESTCOMSPro.PhysicalLayer.ConnectedState.Closed
        Me.uiAvailable.Sorted = True
        '
        'uiSelected
        '
        Me.uiSelected.FormattingEnabled = True
        resources.ApplyResources(Me.uiSelected, "uiSelected")
        Me.uiSelected.Name = "uiSelected"
        Me.uiSelected.OldState = Basler.BESTCOMSPro.PhysicalLayer.ConnectedState.Closed
        Me.uiSelected.Sorted = True
        '
        'uiControllerAddress
        '
        resources.ApplyResources(Me.uiControllerAddress, "uiControllerAddress")
        Me.uiControllerAddress.Name = "uiControllerAddress"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'uiAddBtn
        '
        resources.ApplyResources(Me.uiAddBtn, "uiAddBtn")
        Me.uiAddBtn.Name = "uiAddBtn"
        Me.uiAddBtn.UseVisualStyleBackColor = True
        '
        'uiRemoveBtn
        '
        resources.ApplyResources(Me.uiRemoveBtn, "uiRemoveBtn")
        Me.uiRemoveBtn.Name = "uiRemoveBtn"
        Me.uiRemoveBtn.UseVisualStyleBackColor = True
        '
        'uiSearchBtn
        '
        resources.ApplyResources(Me.uiSearchBtn, "uiSearchBtn")
        Me.uiSearchBtn.Name = "uiSearchBtn"
        Me.uiSearchBtn.UseVisualStyleBackColor = True
        '
        'uiOKBtn
        '
        resources.ApplyResources(Me.uiOKBtn, "uiOKBtn")
        Me.uiOKBtn.Name = "uiOKBtn"
        Me.uiOKBtn.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'uiCancel
        '
        resources.ApplyResources(Me.uiCancel, "uiCancel")
        Me.uiCancel.Name = "uiCancel"
        Me.uiCancel.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLbl1)
        Me.FlowLayoutPanel1.Controls.Add(Me.uispacer)
        Me.FlowLayoutPanel1.Controls.Add(Me.uiLbl2)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'uispacer
        '
        resources.ApplyResources(Me.uispacer, "uispacer")
        Me.uispacer.Name = "uispacer"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiOKBtn, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiCancel, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'AlternatePaths
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.uiSearchBtn)
        Me.Controls.Add(Me.uiRemoveBtn)
        Me.Controls.Add(Me.uiAddBtn)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.uiControllerAddress)
        Me.Controls.Add(Me.uiSelected)
        Me.Controls.Add(Me.uiAvailable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AlternatePaths"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uiLbl1 As System.Windows.Forms.Label
    Friend WithEvents uiLbl2 As System.Windows.Forms.Label
    Friend WithEvents uiAvailable As CustomControls.BaslerListBox
    Friend WithEvents uiSelected As CustomControls.BaslerListBox
    Friend WithEvents uiControllerAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents uiAddBtn As System.Windows.Forms.Button
    Friend WithEvents uiRemoveBtn As System.Windows.Forms.Button
    Friend WithEvents uiSearchBtn As System.Windows.Forms.Button
    Friend WithEvents uiOKBtn As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents uiCancel As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents uispacer As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
