Imports Basler.BESTCOMSPro.MainLibrary
Public Class ClockView : Inherits BaseSettingsView

#Region "Private Attributes"
  Private _controller As ClockController
  Private _app As IApplication
#End Region

#Region "Overrides/Events"
  ' Initialize
  Public Overrides Sub Initialize(ByVal controller As BaseController)
   MyBase.Initialize(controller)
   ' Assign the Controller & App
   Me._controller = CType(controller, ClockController)
   _app = controller.App
  End Sub

#Region "Events"
#End Region ' Events
#End Region ' Overrides/Events

#Region "Delegates"
  ' flags the ClockController that the form has displayed
  Friend Event EvtFormShown()
  ' flags the ClockController that the Help Button was clicked
  Friend Event EvtHelp()
  'flags the ClockController to validate the  newly selected time priorities
  Friend Event TimePriorityDataChanged()
  'flags the ClockController that dst config is changed in gui
  Friend Event DstConfigChanged(ByVal mode As ClockLogicBlock.DSTMode)
  'flags the ClockController that dst is referred to local time
  Friend Event DstTimReferenceChecked(ByVal timeZoneRef As ClockLogicBlock.TimeZoneRespective)
  'Flags the Clock controller that the format has been selected.
  Friend Event IRIGFormatSelected(ByVal selectedFormat As ClockLogicBlock.IRIGDecodeingFormat)
#End Region


#Region "Event Handling"
  ' help button
  Private Sub uiHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiHelp.Click
   RaiseEvent EvtHelp()
  End Sub
  ' form finished loading
  Private Sub ClockView_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
   RaiseEvent EvtFormShown()
  End Sub
  'Event handler for the time priority selection.
  Private Sub uiTimePriority_DataChanged() Handles uiTimePriority.DataChanged
   'notifying ClockController 
   RaiseEvent TimePriorityDataChanged()
  End Sub
  'event handler for DST Time Reference.
  Private Sub rdbRespToLocalTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbRespToLocalTime.CheckedChanged, rdbRespToUTCTime.CheckedChanged
   ' This handler serves both radio buttons, so one switch can raise the event twice. Each call
   ' reports the current state of the local-time button.
   If rdbRespToLocalTime.Checked Then
    RaiseEvent DstTimReferenceChecked(ClockLogicBlock.TimeZoneRespective.LocalTimeZone)
   Else
    RaiseEvent DstTimReferenceChecked(ClockLogicBlock.TimeZoneRespective.UTC)
   End If
  End Sub
  ' Combo box selection changed event handler for cbbDSTConfig
  Private Sub cbbDSTConfig_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbDSTConfig.SelectionChangeCommitted
   ' SelectionChangeCommitted fires only on user picks, not when BindDSTMode sets SelectedIndex,
   ' so binding does not echo back to the controller.
   Select Case cbbDSTConfig.SelectedIndex
    Case 0
     ' Disable
     RaiseEvent DstConfigChanged(ClockLogicBlock.DSTMode.Disabled)
    Case 1
     ' Floating Mode
     RaiseEvent DstConfigChanged(ClockLogicBlock.DSTMode.FloatingDates)
    Case 2
     ' Fixed Mode
     RaiseEvent DstConfigChanged(ClockLogicBlock.DSTMode.FixedDates)
    ' Covers index -1 (no selection) and any extra item by reporting Disabled.
    Case Else
     RaiseEvent DstConfigChanged(ClockLogicBlock.DSTMode.Disabled)
   End Select
  End Sub
  ' Combo box selection changed event handler for uiIrigFormat.
  Private Sub uiIrigFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiIrigFormat.SelectedIndexChanged
   ' SelectedIndexChanged also fires when BindIRIGFormat sets the index, so binding raises
   ' IRIGFormatSelected too. Index -1 raises nothing.
   Select Case uiIrigFormat.SelectedIndex
    Case 0
     ' without year
     RaiseEvent IRIGFormatSelected(ClockLogicBlock.IRIGDecodeingFormat.WithoutYear)
     Exit Select
    Case 1
     ' with year
     RaiseEvent IRIGFormatSelected(ClockLogicBlock.IRIGDecodeingFormat.WithYear)
     Exit Select
   End Select
  End Sub
#End Region ' Event Handling

#Region "Binding"

  ' Binds DstDecodeingFormat to irig as a selectedindex 
  Friend Sub BindIRIGFormat(ByVal format As ClockLogicBlock.IRIGDecodeingFormat)
   ' Any value other than WithoutYear shows as "with year" (index 1).
   If (format = ClockLogicBlock.IRIGDecodeingFormat.WithoutYear) Then
    uiIrigFormat.SelectedIndex = 0
   Else
    uiIrigFormat.SelectedIndex = 1
   End If
  End Sub
  'Binds DstMode to DstConfig combobox as a selectedindex 
  Friend Sub BindDSTMode(ByVal mode As ClockLogicBlock.DSTMode)
   ' The index order 0 Disabled, 1 Floating, 2 Fixed must match
   ' cbbDSTConfig_SelectionChangeCommitted.
   Select Case mode
    Case ClockLogicBlock.DSTMode.Disabled
     cbbDSTConfig.SelectedIndex = 0
    Case ClockLogicBlock.DSTMode.FixedDates
     cbbDSTConfig.SelectedIndex = 2
    Case ClockLogicBlock.DSTMode.FloatingDates
     cbbDSTConfig.SelectedIndex = 1
    Case Else
     cbbDSTConfig.SelectedIndex = 0
   End Select
  End Sub
  'Binds DstTimeZone to DstReference radio buttons as a selected option.
  Friend Sub BindDSTTimeZone(ByVal timeZone As ClockLogicBlock.TimeZoneRespective)
   ' Setting Checked raises CheckedChanged, so binding also notifies the controller.
   If timeZone = ClockLogicBlock.TimeZoneRespective.LocalTimeZone Then
    rdbRespToLocalTime.Checked = True
   Else
    rdbRespToUTCTime.Checked = True
   End If
  End Sub
#End Region ' Binding

  ' updates the user input fields
  Friend Sub UpdateView()
   EnableFileRamFlash()
   uiFileRamFlash.ConfigurationType = _controller.Configuration
  End Sub
  ' updates the file ram flash component
  Private Sub EnableFileRamFlash()
   Dim canFile As Boolean, canRam As Boolean, canFlash As Boolean
   ' The status covers only this view's one logic block, passed as a single-element array.
   FileRamFlashStatus.ConsolidateResults(FileRamFlashStatus.GetStatus(_app, {GetViewBlockNum()}), canFile, canRam, canFlash)
   uiFileRamFlash.UpdateAvailableState(canFile, canRam, canFlash)
  End Sub
  ' gets the logic block number
  Private Function GetViewBlockNum() As Integer
   ' The block number is looked up by this form's Name, which the designer sets to "ClockView".
   ' Renaming the form changes the lookup key.
   Return _controller.GetViewBlockNumber(Me.Name)
  End Function

End Class
