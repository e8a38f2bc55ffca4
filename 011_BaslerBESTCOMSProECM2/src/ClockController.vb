Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.ccTool.AppStub
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.MainLibrary.EZSettingsTools
Imports System.Windows.Forms

Public Class ClockController
    Inherits BaseEZSettingsController

    'prop bag constants
    Private Const PropBagId As String = "RTCController"

    'member variables
    Private WithEvents _view As ClockView
    Private WithEvents _FileRamFlashUC As FileRamFlashUC
    Private WithEvents _uiStartMonth As EZComboBox
    Private WithEvents _uiFinishMonth As EZComboBox
    Private WithEvents _uiFixedStartDay As EZComboBox
    Private WithEvents _uiFixedFinishDay As EZComboBox
    Private WithEvents _uiFloatFinishDay As EZComboBox
    Private WithEvents _uiFloatFinishWeek As EZComboBox
    Private WithEvents _uiFloatStartDay As EZComboBox
    Private WithEvents _uiFloatStartWeek As EZComboBox
    Private WithEvents _uiGrpMain As GroupBox
    Private WithEvents _uiStartDayGrp As GroupBox
    Private WithEvents _uiEndDayGrp As GroupBox
    Private WithEvents _uiBiasSetupGrp As GroupBox

    Private _app As IApplication
    Private _clock_logblock As ClockLogicBlock

    Private _clockRules As ClockConfigRules

    Private Sub ClockController_BeginInitialization() Handles MyBase.BeginInitialization
        ' InitEZLibrary passes these rules to the logic block, so they must exist by then.
        _clockRules = InitializeClockRules()
    End Sub

    Protected Overrides Sub InitializeController(ByVal app As Basler.BESTCOMSPro.MainLibrary.IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        _app = app
        'init screen
        Me.InitScreen()

        Me.ConfigurationType = GetScreenConfig()
    End Sub

    Private Sub InitScreen()
        'cast view
        _view = DirectCast(View, ClockView)

        'Assign local variables to View controls
        _FileRamFlashUC = _view.uiFileRamFlash
        _uiStartMonth = _view.uiStartMonth
        _uiFinishMonth = _view.uiFinishMonth
        _uiFixedStartDay = _view.uiFixedStartDay
        _uiFixedFinishDay = _view.uiFixedFinishDay
        _uiFloatFinishDay = _view.uiFloatFinishDay
        _uiFloatFinishWeek = _view.uiFloatFinishWeek
        _uiFloatStartDay = _view.uiFloatStartDay
        _uiFloatStartWeek = _view.uiFloatStartWeek
        _uiGrpMain = _view.uiGrpMain
        _uiStartDayGrp = _view.uiStartDayGrp
        _uiEndDayGrp = _view.uiEndDayGrp
        _uiBiasSetupGrp = _view.uiBiasSetupGrp

        ' Derived controllers can override HasIRIGStandardSetting to hide the IRIG group.
        _view.uiIrigGrp.Visible = HasIRIGStandardSetting

        'update screen
        UpdateScreen()
    End Sub

    Protected Overrides Sub InitEZLibrary()
        DxBlock = New ClockLogicBlock(App, ConfigurationType, _clockRules)
        ' This is a typed reference to DxBlock, set before the base initialization runs.
        _clock_logblock = DirectCast(DxBlock, ClockLogicBlock)
        MyBase.InitEZLibrary()
    End Sub

    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()

        _ezsettingsrules.AddRule_ViewBlocksExistInAnyConfiguration()
        _ezsettingsrules.AddRule_AreViewBlockVersionsValidInAnyConfiguration()
    End Sub

    ''' <summary>
    ''' Overridable so a derived controller can supply its own rules.
    ''' </summary>
    Protected Overridable Function InitializeClockRules() As ClockConfigRules
        Return New ClockConfigRules
    End Function

#Region " Presentation Logic "

    Public ReadOnly Property Configuration() As ConfigType
        Get
            Return ConfigurationType
        End Get
    End Property

    Protected Overridable ReadOnly Property HasIRIGStandardSetting() As Boolean
        Get
            Return True
        End Get
    End Property

    'retrieve the viewblock number for a viewblock by name.

    Friend Function GetViewBlockNumber(ByVal viewName As String) As Integer
        Return DirectCast(Me.dataEx, EZDataExchangeBase).DBData.DB.GetViewBlockNumber(viewName)
    End Function

    'update screen.
    Protected Overrides Sub UpdateScreen()

        ' Layout is suspended while the base update, the priority lists and the DST panel all
        ' change, then resumed once before UpdateView.
        _view.SuspendLayout()

        _view.Cursor = Windows.Forms.Cursors.WaitCursor

        MyBase.UpdateScreen()

        Me.UpdatePriority()

        'bind irig format
        _view.BindIRIGFormat(_clock_logblock.IRIGFormat)

        'if not editable
        If Not (Me.IsScreenEditable _
         And Not Me.ConfigurationType = ConfigType.BasicSettings) Then
            'dst combo box control no longer supports readonly. Sets CheckedBox and Updates View.
            Me.UpdateDstDisplayFromEZControl()

            'disable non-ez setting controls
            SetEnabledReadOnlyStateForNonEZControls(False)

        Else
            'enable/disable non-ez setting controls
            SetEnabledReadOnlyStateForNonEZControls(True)
            Me.UpdateDstDisplayFromEZControl()
        End If

        _view.ResumeLayout()
        _view.UpdateView()

        ' This runs after everything else, so the file/RAM/flash control has the final say on
        ' whether controls are enabled.
        Me.SetControlsEnabledProperty(_view.uiFileRamFlash.AreControlsEditable())

        _view.Cursor = Windows.Forms.Cursors.Default
    End Sub

    'set controls for non-ez settings enable/read-only status
    Private Sub SetEnabledReadOnlyStateForNonEZControls(ByVal enabled As Boolean)
        'sets the non-ez setting controls to properly enabled/read-only resp option.
        With _view
            .cbbDSTConfig.Enabled = enabled
            .rdbRespToLocalTime.Enabled = enabled
            .rdbRespToUTCTime.Enabled = enabled
            .uiTimePriority.Enabled = enabled
            .uiIrigFormat.Enabled = enabled
        End With
    End Sub

#End Region

#Region " view_block settings "

    'Function to determine which config to open to
    Private Function GetScreenConfig() As ConfigType

        Dim tempCfg As ConfigType = GetDefaultConfig()

        'if prop bag contains config for this interface
        If (Me.App.PropertyBag.Keys.Contains(PropBagId) = True) Then
            tempCfg = CType(Me.App.PropertyBag.Item(PropBagId), ConfigType)
        End If

        Return tempCfg
    End Function

    Private Function GetDefaultConfig() As ConfigType

        Dim retConfig As ConfigType = ConfigType.Settings ' Setting screen config

        ' Logic is chosen only when connected and the RTC_SYNC block exists in the Logic
        ' configuration. Otherwise the value stays Settings.
        If Me.App.IsConnected AndAlso Me.LogBlockUtils.BlockExistsInConfiguration(ClockController.RTCBLOCKNAME, ConfigType.Logic) Then
            retConfig = ConfigType.Logic

        End If

        Return retConfig
    End Function

    'sets the domain property
    Private Sub SetDomainProperty(ByVal Id As String, ByVal Cfg As ConfigType)

        ' An existing id is overwritten rather than added again, so repeated state changes keep a
        ' single entry.
        If Me.App.PropertyBag.Keys.Contains(Id) Then
            Me.App.PropertyBag.Item(Id) = Cfg
        Else
            Me.App.PropertyBag.Add(Id, Cfg)
        End If

    End Sub

#End Region

#Region " UI events and methods "

#Region " DST UI Settings Events and Methods "

    'updates number of days depend on the month selected
    Private Sub SetNumOfDaysInMonth(ByVal month As ComboBox, ByVal days As ComboBox)

        'if dst is not fixed dates dont do anything
        If Me._clock_logblock.Mode <> ClockLogicBlock.DSTMode.FixedDates Then
            Return
        End If

        'dst mode is fixed dates, clear stuff out and poulate the days
        '---
        'set initial comboBox sizes before suspending layout
        Dim index As Integer = days.SelectedIndex

        'check to see if there is a selected month at all
        If month.SelectedIndex > -1 And days.SelectedIndex > -1 Then

            'determine the number of days in the selected month
            Dim daysInMonth As Integer = Date.DaysInMonth(2007, month.SelectedIndex + 1)

            'only update if the number of days doesnt match
            If daysInMonth <> days.Items.Count Then

                'suspend layout while clearing and adding new items
                days.SuspendLayout()
                days.Items.Clear()

                'add days count
                Dim k As Integer
                For k = 1 To daysInMonth
                    days.Items.Add(k.ToString())
                Next

            End If

            'selected index
            If index <= days.Items.Count - 1 Then
                days.SelectedIndex = index

                'I don't know where the original code changes the backcolor to red,
                ' but this code changes it back to the appropriate color.
                If Not days.BackColor.Equals(SystemColors.Window) Then
                    days.BackColor = SystemColors.Window
                End If
            End If

            'resume layout
            days.ResumeLayout()
        End If

    End Sub

    'updates the clock logic block dst mode according to user selection
    Private Sub uiDstConfigDisplay_Changed(ByVal mode As ClockLogicBlock.DSTMode) Handles _view.DstConfigChanged
        ' Guards against view events that arrive before InitEZLibrary has created the logic block.
        If Me._clock_logblock IsNot Nothing Then
            Me._clock_logblock.Mode = mode
        End If
    End Sub

    'updates the clock logic block dst time reference according to user selection
    Private Sub uiDstTimeReference_Changed(ByVal timeZoneRef As ClockLogicBlock.TimeZoneRespective) Handles _view.DstTimReferenceChecked
        If Me._clock_logblock IsNot Nothing Then
            Me._clock_logblock.DSTTimeZone = timeZoneRef
        End If
    End Sub

    'update number of days depend on the month selected for Start Month
    Private Sub uiStartMonth_dataSaved() Handles _uiStartMonth.DataSaved
        ' Saving a start month rebuilds the fixed start-day list to match that month's length.
        SetNumOfDaysInMonth(_uiStartMonth.uiList, _uiFixedStartDay.uiList)
    End Sub

    'update number of days depend on the month selected for Finish Month
    Private Sub uiFinishMonth_dataSaved() Handles _uiFinishMonth.DataSaved
        SetNumOfDaysInMonth(_uiFinishMonth.uiList, _uiFixedFinishDay.uiList)
    End Sub

    'updates the entire dst panel status according to the data contained in database
    Private Sub UpdateDstDisplayFromEZControl()
        Dim dstMode As ClockLogicBlock.DSTMode = Me._clock_logblock.Mode

        'sets the radiobutton depend on the dst mode in database
        _view.BindDSTMode(Me._clock_logblock.Mode)

        ' Fixed and floating modes re-enable the group boxes and show only their own combo set.
        ' Any other mode value leaves visibility as it was.
        Select Case dstMode

            'if false disable the status display y the dst group boxes
            Case ClockLogicBlock.DSTMode.Disabled

                Me.EnableDSTGroupBoxes(False)

                'if true load the respective full width combobox values
            Case ClockLogicBlock.DSTMode.FixedDates

                Me.SetDstFixedDates()

                'if the checked option is float disable the visibility of the combobox controls for float dates
            Case ClockLogicBlock.DSTMode.FloatingDates

                Me.SetDstFloatDates()

        End Select

        _view.BindDSTTimeZone(Me._clock_logblock.DSTTimeZone)
    End Sub

    'sets the enabled property to true or false for the dst panel group boxes
    Private Sub EnableDSTGroupBoxes(ByVal enable As Boolean)
        'sets the enable property for for the group boxes
        _uiStartDayGrp.Enabled = enable
        _uiEndDayGrp.Enabled = enable
        _uiBiasSetupGrp.Enabled = enable
    End Sub

    'set the float dates visibility and enable status according to whats needed
    Private Sub SetDstFloatDates()

        Me.EnableDSTGroupBoxes(True)
        'disable the visibility for the following ez combo box controls
        _uiFixedFinishDay.Visible = False
        _uiFixedStartDay.Visible = False

        'set visibility to true for the fullwidth combo box controls
        _uiFloatFinishDay.Visible = True
        _uiFloatFinishWeek.Visible = True
        _uiFloatStartDay.Visible = True
        _uiFloatStartWeek.Visible = True

    End Sub

    'set the fixed dates visibility and enable status according to whats needed
    Private Sub SetDstFixedDates()

        Me.EnableDSTGroupBoxes(True)
        'set visibility to true for the ez combo box controls
        _uiFixedFinishDay.Visible = True
        _uiFixedStartDay.Visible = True

        'disable the visibility for the fullwidth combo box controls only
        _uiFloatFinishDay.Visible = False
        _uiFloatFinishWeek.Visible = False
        _uiFloatStartDay.Visible = False
        _uiFloatStartWeek.Visible = False

    End Sub

#End Region

#Region " IRIG UI Settings Events and Methods "

    'updates the clock logic block selected format
    Private Sub _view_IRIGFormatSelected(ByVal selectedFormat As ClockLogicBlock.IRIGDecodeingFormat) Handles _view.IRIGFormatSelected
        If Me._clock_logblock IsNot Nothing Then
            Me._clock_logblock.IRIGFormat = selectedFormat
        End If
    End Sub

#End Region

#Region " File Ram Flash UI Events "

    Private Sub FileRamFlashStateChanged(ByVal sender As Object, ByVal cfgType As ConfigType) Handles _FileRamFlashUC.EvtStateChanged
        'set the domain property so that the state is saved for later

        'Set screen state
        ConfigurationType = cfgType

        'set prop bag
        SetDomainProperty(ClockController.PropBagId, ConfigurationType)

        Me.UpdateScreen()
    End Sub

#End Region

#Region " Help Logic "


    Private Sub Help() Handles _view.EvtHelp
        Dim helpview As New BlockHelpView()
        ' Help is shown for the RTC_SYNC block.
        helpview.Show(Me.View, Me.App, RTCBLOCKNAME)
    End Sub

#End Region

#Region " Time Priority List "

    Private Sub UpdatePriority()

        ' Rebuilding clears both lists, so it is skipped while the priority control has focus. If
        ' there is no view or no focused control, the lists are still rebuilt.
        If Me._view Is Nothing OrElse Me._view.ActiveControl Is Nothing OrElse _view.ActiveControl.Name <> _view.uiTimePriority.Name Then

            'Set all priorities from the log block
            Me._clock_logblock.DXGetPriorities()

            'sort priorities from the log block
            Me._clock_logblock.SortPriorities()

            'clear the existing view list.
            Me._view.uiTimePriority.ClearAll()

            'update the list box.
            Dim multi As MultiSelect = Me._view.uiTimePriority
            For Each item As ClockLogicBlock.UpdatePriority In Me._clock_logblock.TimeUpdatePriorityList
                ' A priority above zero means the source is in use. Zero or less lists it as
                ' available.
                If item.Priority > 0 Then
                    multi.AddSelected(item.Priority, item.Name)
                Else
                    multi.AddAvailable(item.Priority, item.Name)
                End If
            Next
            multi = Nothing

        End If

    End Sub

    Private Sub SavePriorities()

        Dim multi As MultiSelect = Me._view.uiTimePriority
        'go through the multi selector's selected list
        For i As Integer = 0 To multi.uiListSelected.Items.Count - 1
            'setting the order in the internal list
            Me._clock_logblock.GetPriority(multi.GetSelectedNames()(i)).Priority = i + 1
        Next

        ' Unselected sources get priority 0, which UpdatePriority reads back as available.
        For i As Integer = 0 To multi.uiListAvailable.Items.Count - 1
            'setting the disabled sources in the internal list
            Me._clock_logblock.GetPriority(multi.GetAvailableNames()(i)).Priority = 0
        Next
        multi = Nothing

        'set the priorities in the database.
        Me._clock_logblock.DXSavePriorities()

    End Sub

    Private Sub UpdateTimePriorityData() Handles _view.TimePriorityDataChanged
        SavePriorities()
    End Sub

#End Region

#End Region

#Region " Constants "
    Private Const RTCBLOCKNAME As String = "RTC_SYNC"
#End Region

End Class
