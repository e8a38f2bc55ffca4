<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ClockSetupView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ClockSetupView))
        Me.uiRefresh = New System.Windows.Forms.Button()
        Me.uiSetTime = New System.Windows.Forms.Button()
        Me.uiControllerTimeZone = New System.Windows.Forms.ComboBox()
        Me.lblStatic1 = New System.Windows.Forms.Label()
        Me.lblStatic2 = New System.Windows.Forms.Label()
        Me.lblStatic3 = New System.Windows.Forms.Label()
        Me.lblStatic4 = New System.Windows.Forms.Label()
        Me.uiControllerTime = New System.Windows.Forms.TextBox()
        Me.uiPcTime = New System.Windows.Forms.TextBox()
        Me.uiPcTimeZone = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uiRefresh
        '
        resources.ApplyResources(Me.uiRefresh, "uiRefresh")
        Me.uiRefresh.Name = "uiRefresh"
        '
        'uiSetTime
        '
        resources.ApplyResources(Me.uiSetTime, "uiSetTime")
        Me.uiSetTime.Name = "uiSetTime"
        '
        'uiControllerTimeZone
        '
        resources.ApplyResources(Me.uiControllerTimeZone, "uiControllerTimeZone")
        Me.uiControllerTimeZone.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uiControllerTimeZone.Name = "uiControllerTimeZone"
        '
        'lblStatic1
        '
        resources.ApplyResources(Me.lblStatic1, "lblStatic1")
        Me.lblStatic1.Name = "lblStatic1"
        '
        'lblStatic2
        '
        resources.ApplyResources(Me.lblStatic2, "lblStatic2")
        Me.lblStatic2.Name = "lblStatic2"
        '
        'lblStatic3
        '
        resources.ApplyResources(Me.lblStatic3, "lblStatic3")
        Me.lblStatic3.Name = "lblStatic3"
        '
        'lblStatic4
        '
        resources.ApplyResources(Me.lblStatic4, "lblStatic4")
        Me.lblStatic4.Name = "lblStatic4"
        '
        'uiControllerTime
        '
        resources.ApplyResources(Me.uiControllerTime, "uiControllerTime")
        Me.uiControllerTime.Name = "uiControllerTime"
        Me.uiControllerTime.ReadOnly = True
        '
        'uiPcTime
        '
        resources.ApplyResources(Me.uiPcTime, "uiPcTime")
        Me.uiPcTime.Name = "uiPcTime"
        Me.uiPcTime.ReadOnly = True
        '
        'uiPcTimeZone
        '
        resources.ApplyResources(Me.uiPcTimeZone, "uiPcTimeZone")
        Me.uiPcTimeZone.Name = "uiPcTimeZone"
        Me.uiPcTimeZone.ReadOnly = True
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.uiControllerTime)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblStatic2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'FlowLayoutPanel2
        '
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Controls.Add(Me.uiControllerTimeZone)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblStatic1)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'FlowLayoutPanel3
        '
        resources.ApplyResources(Me.FlowLayoutPanel3, "FlowLayoutPanel3")
        Me.FlowLayoutPanel3.Controls.Add(Me.uiPcTime)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblStatic3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        '
        'FlowLayoutPanel4
        '
        resources.ApplyResources(Me.FlowLayoutPanel4, "FlowLayoutPanel4")
        Me.FlowLayoutPanel4.Controls.Add(Me.uiPcTimeZone)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblStatic4)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        '
        'FlowLayoutPanel5
        '
        resources.ApplyResources(Me.FlowLayoutPanel5, "FlowLayoutPanel5")
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel5.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel5.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.uiSetTime, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.uiRefresh, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'ClockSetupView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel5)
        Me.DockAreas = CType(((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "ClockSetupView"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents lblStatic1 As Label
    Private WithEvents lblStatic2 As Label
    Private WithEvents lblStatic3 As Label
    Private WithEvents lblStatic4 As Label
    Private WithEvents uiRefresh As Button
    Private WithEvents uiSetTime As Button
    Private WithEvents uiControllerTimeZone As ComboBox
    Private WithEvents uiControllerTime As TextBox
    Private WithEvents uiPcTime As TextBox
    Private WithEvents uiPcTimeZone As TextBox
    Private WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Private WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
End Class
