' Wires up the diagram screen's setup and its menu, toolbar and keyboard handlers. Initialize must
' run first: it stores the controller, its app and the device app, and the handlers read those
' fields later. EnableControls first turns off every optional menu and toolbar item, then turns
' back on the ones that suit the configuration type. It also restores the user's saved view
' settings. The event handlers mostly save a setting or forward the click to the controller, and
' most of them return quietly when no controller has been set.
Imports Basler.ConfigSettings

Partial Class DiagramView
    Inherits Basler.BESTCOMSPro.MainLibrary.BaseSettingsView
    Implements Basler.BESTCOMSPro.MainLibrary.IPrintable

    ''' <summary>
    ''' These controls are declared WithEvents so that the Handles clauses on this form's event
    ''' handlers can bind to them.
    ''' </summary>
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents chkViewPageBreaks As System.Windows.Forms.CheckBox
    Private WithEvents chkShowBlockProperties As System.Windows.Forms.CheckBox
    Private WithEvents chkDisplayRamValues As System.Windows.Forms.CheckBox
    Private WithEvents chkShowEngUnits As System.Windows.Forms.CheckBox
    Private WithEvents uiUserDescriptions As DevExpress.XtraEditors.RadioGroup
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents uiFileName As DevExpress.XtraBars.BarStaticItem
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents DefaultToolTipController1 As DevExpress.Utils.DefaultToolTipController
    Private WithEvents DockPanel2_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents DockPanel3_Container As DevExpress.XtraBars.Docking.ControlContainer
    Private WithEvents Bar1 As DevExpress.XtraBars.Bar
    Private WithEvents XtraScrollableControl1 As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents hideContainerRight As DevExpress.XtraBars.Docking.AutoHideContainer
    Private WithEvents ToolboxDock As DevExpress.XtraBars.Docking.DockPanel

#Region " Constructor / Public Initialization "

    ''' <summary>
    ''' Hands DockManager1 to the base view and then casts the controller. DirectCast raises an
    ''' InvalidCastException for any other controller type. _controller and _app are assigned before
    ''' the device check, so they stay set even when that check throws.
    ''' </summary>
    Public Overloads Overrides Sub Initialize(ByVal controller As Basler.BESTCOMSPro.MainLibrary.BaseController)
        MyBase.Initialize(controller, DockManager1)
        _controller = DirectCast(controller, DiagramViewController)
        _app = DirectCast(_controller, DiagramViewController).App

        ' The view works only with an app that implements IDeviceApp. Any other app gets a
        ' localized "not valid for this device" exception, and _deviceApp is not assigned.
        If TypeOf controller.App Is MainLibrary.IDeviceApp = False Then
            Throw New Exception(MLString.ml_string(991, "Operation not valid for this device."))
        Else
            ' The TypeOf test has just passed, so TryCast returns a non-null reference here.
            _deviceApp = TryCast(controller.App, MainLibrary.IDeviceApp)
        End If

        ' Set up the screen names for the panel change request/approval
        SplitContainerControl1.Panel1.Tag = "LftPnl"
        SplitContainerControl1.Panel2.Tag = "RitPnl"
    End Sub

    ''' <summary>
    ''' Turns every optional item off and then re-enables items case by case, so each call starts
    ''' from the same baseline whatever an earlier call left behind. For example, a RAM
    ''' configuration shows and enables Display RAM Values, enables dynamic edit and all five RAM
    ''' refresh items, and disables the RAM diagram items. A configuration type that matches no case
    ''' keeps the baseline. Items that no case touches keep whatever state they had before.
    ''' </summary>
    Public Sub EnableControls(ByVal configType As Basler.BESTCOMSPro.Utilities.ConfigType)
        uiDisplayRAMValues.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        uiDisplayRAMValues.Enabled = False
        uiViewDisplayRamValues.Enabled = False
        chkDisplayRamValues.Enabled = False

        uiShowInvisblePorts.Checked = UserSettings.Get.DiagramView.ShowInvisiblePorts
        uiHideBlockParms.Checked = UserSettings.Get.DiagramView.HideParameters
        chkViewPageBreaks.Checked = UserSettings.Get.DiagramView.ShowPageBreaks

        ' The radio index is stored as a plain integer. The SelectedIndexChanged handler later
        ' casts it to UserDescriptionActions, so the radio items must stay in that enum's order.
        uiUserDescriptions.SelectedIndex = UserSettings.Get.DiagramView.UserDescriptionsDisplay

        uiToolsAllowDynamicEdit.Enabled = False
        uiDynamicEdit.Enabled = False
        chkDynamicEdit.Enabled = False

        Me.uiSelectRectangleMode.Enabled = False

        tsInputMenuRefreshRam.Enabled = False
        tsOutputMenuRefreshRam.Enabled = False
        tsBlockMenuRefreshRam.Enabled = False
        tsFormMenuRefreshRam.Enabled = False
        uiRefreshRamValues.Enabled = False

        uiAssignFalse.Enabled = False
        uiAssignTrue.Enabled = False
        uiAssignZero.Enabled = False

        ' The BestConfiguration case only disables the flash diagram items. The Device and RAM
        ' cases also enable the dynamic edit controls that the baseline turned off.
        Select Case configType
            Case Basler.BESTCOMSPro.Utilities.ConfigType.BestConfiguration
                'Everything off by default
                tsDiagramFlash_B.Enabled = False
                tsDiagramFlash_I.Enabled = False
                tsDiagramFlash_O.Enabled = False

            Case Basler.BESTCOMSPro.Utilities.ConfigType.Device
                uiToolsAllowDynamicEdit.Enabled = True
                uiDynamicEdit.Enabled = True
                chkDynamicEdit.Enabled = True

                tsDiagramFile_B.Enabled = False
                tsDiagramFile_I.Enabled = False
                tsDiagramFile_O.Enabled = False

                'Check for 'no connection'
                If _app.ConfigFileOnly Then
                    tsDiagramFlash_B.Enabled = False
                    tsDiagramFlash_I.Enabled = False
                    tsDiagramFlash_O.Enabled = False
                    tsDiagramRAM_B.Enabled = False
                    tsDiagramRAM_I.Enabled = False
                    tsDiagramRam_O.Enabled = False

                    tsExecutionFlash_B.Enabled = False
                    tsExecutionFlash_I.Enabled = False
                    tsExecutionFlash_O.Enabled = False
                    tsExecutionRAM_B.Enabled = False
                    tsExecutionRAM_I.Enabled = False
                    tsExecutionRAM_O.Enabled = False
                End If

            Case Basler.BESTCOMSPro.Utilities.ConfigType.RAM
                uiDisplayRAMValues.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
                uiDisplayRAMValues.Enabled = True
                uiViewDisplayRamValues.Enabled = True
                chkDisplayRamValues.Enabled = True

                uiToolsAllowDynamicEdit.Enabled = True
                uiDynamicEdit.Enabled = True
                chkDynamicEdit.Enabled = True

                'Enable the RAM refresh buttons and menus
                tsInputMenuRefreshRam.Enabled = True
                tsOutputMenuRefreshRam.Enabled = True
                tsBlockMenuRefreshRam.Enabled = True
                tsFormMenuRefreshRam.Enabled = True
                uiRefreshRamValues.Enabled = True

                tsDiagramRAM_B.Enabled = False
                tsDiagramRAM_I.Enabled = False
                tsDiagramRam_O.Enabled = False
        End Select

        ' These steps run after the switch for every configuration type. Dynamic edit depends only
        ' on the app's security level, not on whether its menu items were enabled. A level of 5 or
        ' higher turns it on, and a level of 4 or lower turns it off.
        ShowEngUnits(UserSettings.Get.DiagramView.ShowEngineerUnits)
        ShowPageBreaks(UserSettings.Get.DiagramView.ShowPageBreaks)
        If _controller.App.SecurityLevel > 4 Then
            SetDynamicEdit(True)
        Else
            SetDynamicEdit(False)
        End If

    End Sub

    ''' <summary>
    ''' Builds the caption from a localized format string with the name in slot {0}.
    ''' </summary>
    Public Sub SetFileName(ByVal fileName As String, Optional ByVal toolTip As String = "")
        Me.uiFileName.Caption = String.Format(MLString.ml_string(1287, "Config Name: {0}"), fileName)

        ' The SuperTip is replaced only when a tooltip is given. An empty or omitted tooltip
        ' leaves any earlier SuperTip on the item.
        If Not String.IsNullOrEmpty(toolTip) Then
            Dim tti As New DevExpress.Utils.ToolTipItem With {.Text = toolTip}
            Dim stt As New DevExpress.Utils.SuperToolTip()
            stt.Items.Add(tti)
            ' The tip sizes to its text up to 500 pixels wide, with 3 pixels of padding on every
            ' side.
            stt.FixedTooltipWidth = False
            stt.MaxWidth = 500
            stt.Padding = New Padding With {.All = 3}
            Me.uiFileName.SuperTip = stt
        End If
    End Sub

#End Region

#Region "Keyboard and Form Event Handling"

    ''' <summary>
    ''' Stops the controller's RAM refresh when the screen closes. The null check covers a form that
    ''' closes before Initialize has run.
    ''' </summary>
    Private Sub DiagramView_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If _controller IsNot Nothing Then
            _controller.UpdateRAMRefresh(False)
        End If
    End Sub

    ''' <summary>
    ''' F3 clicks the Find tool. F5 clicks Refresh RAM Values only when that item is enabled, so F5
    ''' does nothing outside a RAM configuration.
    ''' </summary>
    Private Sub DiagramView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.F3
                'find
                uiToolsFind.PerformClick()
            Case Keys.F5
                'refresh ram values
                If uiRefreshRamValues.Enabled Then
                    uiRefreshRamValues.PerformClick()
                End If
        End Select
    End Sub

#End Region

#Region " View Menu Events"
    ''' <summary>
    ''' Invalidate(True) also marks child controls for repainting. The repaint is queued rather than
    ''' done at once, unlike the Refresh calls in the handlers below.
    ''' </summary>
    Private Sub redraw_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiViewRedraw.ItemClick, tsBlockMenuRedraw.Click, tsFormMenuRedraw.Click, tsInputMenuRedraw.Click, tsOutputMenuRedraw.Click
        Me.Invalidate(True)
    End Sub

    'Handles refresh ram menu items
    Private Sub refreshRam_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiRefreshRamValues.ItemClick, tsBlockMenuRefreshRam.Click, tsFormMenuRefreshRam.Click, tsInputMenuRefreshRam.Click, tsOutputMenuRefreshRam.Click
        ' The check is on _controller, but the call goes through _deviceApp. Both are set by
        ' Initialize, and RunOnce asks for a single refresh pass.
        If Not _controller Is Nothing Then
            _deviceApp.RamRefreshTask.RunOnce()
        End If
    End Sub

    Private Sub uiExportToMetafile_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiExportToMetafile.ItemClick
        If Not _controller Is Nothing Then
            _controller.ExportToMetafile()
        End If
    End Sub

    Private Sub uiNavWindow_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiNavWindow.ItemClick
        If Not _controller Is Nothing Then
            _controller.ShowNavigationWindow()
        End If
    End Sub

    Private Sub uiResizeCanvas_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiResizeCanvas.ItemClick
        If Not _controller Is Nothing Then
            _controller.ResizeCanvas()
        End If
    End Sub

    ''' <summary>
    ''' The setting is saved even when no controller is attached, so it carries over to the next
    ''' session. It reaches the live diagram only once Initialize has run.
    ''' </summary>
    Private Sub uiUserDescriptions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiUserDescriptions.SelectedIndexChanged
        'Save this setting for next time
        UserSettings.Get.DiagramView.UserDescriptionsDisplay = uiUserDescriptions.SelectedIndex

        'Only change if executing
        If Not _controller Is Nothing Then
            _controller.DiagramView.DisplayUserDescriptions = CType(uiUserDescriptions.SelectedIndex, ccTool.App.UserDescriptionActions)
        End If
    End Sub

    ''' <summary>
    ''' The new value is saved first. When a controller exists, the diagram is updated and Refresh
    ''' then repaints it at once so the ports appear or disappear immediately.
    ''' </summary>
    Private Sub uiShowInvisblePorts_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiShowInvisblePorts.CheckedChanged
        'Save this setting for next time
        UserSettings.Get.DiagramView.ShowInvisiblePorts = uiShowInvisblePorts.Checked

        'Only change if executing
        If Not _controller Is Nothing Then
            _controller.DiagramView.ShowInvisiblePorts = uiShowInvisblePorts.Checked

            'Refresh the screen
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same save-then-apply pattern as the invisible-ports handler. The Refresh redraws
    ''' the blocks with or without their parameters.
    ''' </summary>
    Private Sub uiHideBlockParms_CheckedChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiHideBlockParms.CheckedChanged
        UserSettings.Get.DiagramView.HideParameters = uiHideBlockParms.Checked
        If Not _controller Is Nothing Then
            _controller.DiagramView.HideParameters = uiHideBlockParms.Checked
            'Refresh the screen
            Me.Refresh()
        End If
    End Sub

#End Region

#Region " Connection Point Menu Items Events "
    'Allows users to label connection points 1-5
    Private Sub tsAddPoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsAddPoint.Click
        ' The plain Add Point item adds point 1, the same as the Point 1 item. These connection
        ' point handlers do not check _controller, so they need Initialize to have run.
        _controller.AddConnectionPoint(1)
    End Sub

    Private Sub tsPoint1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPoint1.Click
        _controller.AddConnectionPoint(1)
    End Sub

    Private Sub tsPoint2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPoint2.Click
        _controller.AddConnectionPoint(2)
    End Sub

    Private Sub tsPoint3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPoint3.Click
        _controller.AddConnectionPoint(3)
    End Sub

    Private Sub tsPoint4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPoint4.Click
        _controller.AddConnectionPoint(4)
    End Sub

    Private Sub tsPoint5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPoint5.Click
        _controller.AddConnectionPoint(5)
    End Sub

    Private Sub tsRemoveAllPoints_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRemoveAllPoints.Click
        ' The flag chooses between removing all connection points (True) and removing a single one
        ' (False), which is what the item below passes.
        _controller.RemoveConnectionPoint(True)
    End Sub

    Private Sub tsRemovePoint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRemovePoint.Click
        _controller.RemoveConnectionPoint(False)
    End Sub

#End Region

    Private Sub tsInputHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInputHelp.Click
        _controller.ShowInputHelp()
    End Sub
    Private Sub tsDisplayInputConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsDisplayInputConnection.Click
        ' The check mark is read before the call and flipped after it, so it always shows the
        ' state just requested. For example, an unchecked item calls DisplayConnection(True) and
        ' ends up checked.
        If tsDisplayInputConnection.Checked Then
            _controller.DisplayConnection(False)
        Else
            _controller.DisplayConnection(True)
        End If
        tsDisplayInputConnection.Checked = Not tsDisplayInputConnection.Checked
    End Sub
    Private Sub tsInputDisplayProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInputDisplayProperties.Click
        _controller.SetInputDisplayProperties()
    End Sub
    Private Sub tsInputProperties_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInputProperties.Click
        _controller.ShowProperties()
    End Sub
    Private Sub tsInputMenuAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsInputMenuAssign.Click
        _controller.UpdateInputAssignment()
    End Sub
    Private Sub tsRedrawInputConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRedrawInputConnection.Click
        ' Passes the current display state so that the redraw keeps the connection shown or hidden
        ' as it already is.
        _controller.RedrawConnection(tsDisplayInputConnection.Checked)
    End Sub


#Region "Fixed Input Assignments"
    Private Sub uiAssignFalse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiAssignFalse.Click
        ' Each fixed-value item passes its own FixedInputAssignments member to the controller's
        ' single AssignFixedValue method.
        _controller.AssignFixedValue(DiagramViewController.FixedInputAssignments.AssignFalse)
    End Sub

    Private Sub uiAssignTrue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiAssignTrue.Click
        _controller.AssignFixedValue(DiagramViewController.FixedInputAssignments.AssignTrue)
    End Sub
#End Region ' Fixed Input Assignments
End Class
