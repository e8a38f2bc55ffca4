Imports System.ComponentModel

''' <summary>
''' Interface and enumeration definitions for classes that abstract the details of
''' database access.
''' </summary>
Public Interface IDatabaseObserver
    ''' <summary>
    ''' Observers are not told which setting changed, so an implementer must re-read every
    ''' application setting it keeps a copy of.
    ''' </summary>
    Sub NotifyAppSettingsChange()
End Interface

''' <summary>
''' Each Description text is the stored name of the setting. The member name is only the handle used
''' in code, so changing a Description changes which stored setting the member points at.
''' </summary>
Public Enum SystemSettingEnum
    <Description("ActivationEmail")> ActivationEmail
    <Description("HideActivationRequiredMessage")> uiActivationMessageVisibility     ' Controls if we display a dialog advising the user that activation is required.
    <Description("DatabaseVersion")> DatabaseVersion
    PromptRelaySettingsCheck
End Enum


''' <summary>
''' Members have no explicit values, so they are numbered by position from 0. Inserting or
''' reordering members shifts the number of every later member, while the Description names stay
''' fixed.
''' </summary>
Public Enum AppSettingsEnum
    ''' <summary>
    ''' Member names and stored names often differ. This one is stored as "AlarmRefreshLog", not
    ''' under its own name.
    ''' </summary>
    <Description("AlarmRefreshLog")> SaveAlarmsHistory
    <Description("ChannelColorsInList")> CHANNEL_COLORS_IN_LIST
    <Description("ConfigFileSearchList")> ConfigFilePaths
    <Description("DefaultAddrBridgeTot")> CommDefaultAddressBridgeTOT
    <Description("CurrentLocationID")> SelectedLocationID
    <Description("DiagramUserDscMode")> ViewUserDscMode
    <Description("DynamicDataSize")> DynamicDataDownloadSize_Graph
    <Description("EventBackgroundColor")> EventBackgroundColor
    <Description("EventHighlight")> EventHighlightSelected
    <Description("EventShowDates")> EventShowDates
    <Description("EventChnlColors")> EventChannelListColors
    <Description("EventDisplayPts")> EventDisplayDataPts
    <Description("EventDisplayName")> EventDisplayChnlNames
    <Description("EventHideGrid")> EventHideGrid
    <Description("EventSnapToPoint")> EventSnapToPoint
    <Description("EventColorSelectedTrackbar")> EVENT_COLORSELECTEDTB
    <Description("EventColorCursorTrackbar")> EVENT_COLORCURSORTB
    <Description("EventMouseOverShowPoints")> EVENT_MOUSEOVERSHOWPTS
    <Description("EventViewTimePane")> EVENT_VIEWTIMEPANE
    <Description("EventDisplayLines")> EventDisplayLines
    <Description("EventXHorzScale")> EVENT_XHORZSCALE
    <Description("EventXAxisSize")> EVENT_XSIZE
    <Description("EventDefaultHeight")> EventDefaultVHeight
    <Description("EventSaveSettings")> EventSaveSettings
    <Description("EventZoomAllChannels")> EVENT_ZOOM_ALL_CHANNELS
    <Description("EventXAxisFormat")> EVENT_XFORMAT
    <Description("EventScaleLinesIndependently")> EVENT_SCALELINESINDEPENDENTLY
    <Description("EventShowTriggerPosition")> EVENT_SHOW_TRIGGER_POSITION
    <Description("EventDefaultVScale")> EventDefaultVScaleType
    <Description("EventDynamicTimeGapPts")> EventNumPtsForTimeGap
    <Description("DefaultEventFolder")> DefaultEventPath
    <Description("DefaultWorkspaceFolder")> WorkspaceFilePath
    <Description("DefaultBlockHelpFile")> HELP_FILES_DIRECTORY
    <Description("LastBaudRate")> BaudRate
    <Description("LastConnectionType")> LastConnectionMethod
    <Description("LastDataBits")> DataBits
    <Description("LastEthernetHost")> LastEthernetHostName
    <Description("LastParity")> Parity
    <Description("LastPort")> LastUsedComPort
    <Description("LastRemoteHost")> LastRemoteHostName
    ''' <summary>
    ''' Keep Description text exactly as written, including the lowercase first letter here, because
    ''' it is the name the setting is stored under.
    ''' </summary>
    <Description("lastSerialModbusEntry")> LastSelectedModBusAddress
    <Description("LastStopBits")> StopBits
    <Description("LastUSBModbusEntry")> LAST_USB_MODBUS_ENTRY
    <Description("MemoryViewRefreshEnabled")> MEMORY_VIEW_REFRESH_ENABLED
    <Description("MemoryViewRefreshInterval")> MEMORY_VIEW_REFRESH_INTERVAL
    <Description("DefaultMonitorFolder")> MonitorsDefaultPath
    <Description("OnlyUpdateActiveRam")> ONLY_UPDATE_ACTIVE_RAM
    <Description("RAMSelectedValueRefreshEnabled")> RAM_SELECTED_VALUE_REFRESH_ENABLED
    <Description("RAMSelectedValueRefreshInterval")> RAM_SELECTED_VALUE_REFRESH_INTERVAL
    <Description("RefreshHistoryList")> REFRESH_HISTORY_LIST
    ''' <summary>
    ''' Stored as "DefaultGrid", and the member name does not match that text.
    ''' </summary>
    <Description("DefaultGrid")> PCRegistrationID
    <Description("LastRemoteBaudRate")> ModemBaudRate
    <Description("LastRemoteComPort")> ModemComPort
    <Description("LastRemoteDataBits")> ModemDataBits
    <Description("LastRemoteParity")> ModemParity
    <Description("LastRemoteStopBits")> ModemStopBits
    <Description("DefaultRHXFolder")> S_RECORD_FILES_DIRECTORY
    <Description("ShowTitleBar")> SHOW_TITLE_BAR
    <Description("ShowTitleBarPrintOnly")> SHOW_TITLE_BAR_PRINT_ONLY
    <Description("TablesVerify")> TablesVerification
    <Description("UserInitials")> USER_INITIALS
    <Description("UsrDescInActSearch")> UserDescriptors_InActSearch
    <Description("UsrDescStatusBar")> UserDescriptors_StatusBar
    <Description("ValidateOnConnect")> ValidateSettingsOnConnect
    ''' <summary>
    ''' Stored as "ValidateOnConnectMode", which sits next to the separate "ValidateOnConnect"
    ''' setting.
    ''' </summary>
    <Description("ValidateOnConnectMode")> ValidateSettingsOnConnect_AllResult
    <Description("VerticleScale")> VERTICLE_SCALE
    <Description("WaveHeight")> WAVE_HEIGHT
    <Description("LastSearchStartRange")> Search_startRange
    <Description("LastSearchEndRange")> Search_endRange
    <Description("LastSearchTimeOut")> Search_Timeout
    <Description("InstallDate")> INSTALL_DATE
    <Description("RegisteredOrganization")> REGISTERED_ORGANIZATION
    <Description("ControllerUpdateEnabled")> UploadControllerStateTaskEnabled
    <Description("ControllerUpdateInterval")> UploadControllerStateTaskUpdateInterval
    <Description("PackageFilesMRU")> PACKAGE_FILES_MRU
    <Description("AutoTunePollInterval")> AutoTuneCheckTimerInterval
    <Description("ReadTimeout")> CommReadTimeout
    <Description("DefaultPort")> Port
    ''' <summary>
    ''' The Description spelling is the stored key, so it must stay as written even though the
    ''' member name is spelled differently.
    ''' </summary>
    <Description("FirmewareUploadPacketSize")> FIRMWARE_UPLOAD_PKT_SIZE
    <Description("RamExecutionLimit")> DevelopmentExeBlockMaxSlice
    <Description("RamExecutionLimitPercent")> DevelopmentExeBlockPercentage
    <Description("SseHeaderRefreshMS")> SseHeaderRefresh
    <Description("SseDataUpdateMS")> SseDataRefresh
    <Description("AlarmRefreshInterval")> AlarmRefreshInterval
    <Description("AlarmHistoryInterval")> AlarmsHistoryInterval
    <Description("RangeCheckDefaults")> RangeCheckSelection
    <Description("ConfigDiffReportFilters")> ConfigDifferencesFilters
    ' Settings stored under their own names; the members above keep their stored names and the
    ' aliases carry the same stored name as the member they stand for.
    AlarmHistoryRefreshInterval
    AlarmLogEnabled
    AlarmsHistoryEnable
    AlarmsTaskInterval
    AutoTuneTimer
    ChangesMadeInGraph
    ComTimeout
    CompanyName
    ComtradeTimeout
    ConfigFilePath
    ConfigsSharedPath
    ConfigurationFilePath
    ConnectingLines
    CursorSnapsToDataPoint
    DeviceConnectionTimeout
    DisplayChannelNameInGraph
    DisplayUserDsc
    FirmwareDownloadPath
    FirmwareFilePath
    HideGridLines
    HighlightSelectedChnl
    IncludeUserDscInDiffSearch
    LastFirmwareVersionCheck
    LastLoggedDirectory
    LastPath
    LastSaveDirectory
    MaxDataSize
    MonitorFilePath
    Monitor_PollingInterval
    PackageTransferPacketTimeout
    ReadTablesAfterWrite
    RecentFirmwarePackage
    ScreenProp_FileExportPath
    SelectedDeviceName
    ShowDataPoints
    ShowDemoDevice
    ShowHideDescriptionToolTip
    XferXmodemMsgTimeout
    <Description("UserInitials")> AppSettingUserInitials = USER_INITIALS
    <Description("SseDataUpdateMS")> KEY_SSE_DATAINTERVAL = SseDataRefresh
    <Description("SseHeaderRefreshMS")> KEY_SSE_HEADERINTERVAL = SseHeaderRefresh
    <Description("UserInitials")> UserInitials = USER_INITIALS
    <Description("ConfigFileSearchList")> DefaultAdminPath = ConfigFilePaths
    <Description("DefaultEventFolder")> EventFilePath = DefaultEventPath
End Enum

' Interface to handle strings from the database.
Public Interface IDatabaseStrings
    ' Get the string from the database. Language ID is looked up and remembered
    ' from the application settings. If none, English is assumed.
    Function GetMLString(ByVal stringID As Integer) As String

    ' Get a combo data string from the database. This string is used to describe
    ' selections in combo boxes that do not return strings, e.g. numbers can be
    ' returned for a selection, but an associated string is displayed in the
    ' listing.
    '
    '   * Language ID is looked up and remembered from the application settings.
    '     If none, English is assumed.
    '   * comboProgramData is the string used by the program to identify this
    '     listing group.
    '   * stringID is unique within the group, and differentiates the item.
    Function GetComboProgramDataString(ByVal stringID As Integer, ByVal comboProgramData As String) As String
End Interface
