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
    <Description("ActivationEmail")> ACTIVATION_EMAIL
    <Description("HideActivationRequiredMessage")> HIDE_ACTIVATION_REQUIRED_MESSAGE     ' Controls if we display a dialog advising the user that activation is required.
    <Description("DatabaseVersion")> DB_VERSION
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
    <Description("AlarmRefreshLog")> ALARM_SAVE_HISTORY
    <Description("ChannelColorsInList")> CHANNEL_COLORS_IN_LIST
    <Description("ConfigFileSearchList")> CONFIG_FILES_DIRECTORY
    <Description("DefaultAddrBridgeTot")> DEFAULT_ADDR_BRIDGE_TOT
    <Description("CurrentLocationID")> DIALING_PROP_CURRENT_LOCATION_ID
    <Description("DiagramUserDscMode")> DRAWVIEW_USER_DSC_MODE
    <Description("DynamicDataSize")> DYNAMIC_DATA_SIZE
    <Description("EventBackgroundColor")> EVENT_BACKGROUND_COLOR
    <Description("EventHighlight")> EVENT_HIGHLIGHT
    <Description("EventShowDates")> EVENT_SHOW_DATES
    <Description("EventChnlColors")> EVENT_CHNL_COLORS
    <Description("EventDisplayPts")> EVENT_DISPLAY_PTS
    <Description("EventDisplayName")> EVENT_DISPLAYNAMES
    <Description("EventHideGrid")> EVENT_HIDE_GRID
    <Description("EventSnapToPoint")> EVENT_SNAPTOPOINT
    <Description("EventColorSelectedTrackbar")> EVENT_COLORSELECTEDTB
    <Description("EventColorCursorTrackbar")> EVENT_COLORCURSORTB
    <Description("EventMouseOverShowPoints")> EVENT_MOUSEOVERSHOWPTS
    <Description("EventViewTimePane")> EVENT_VIEWTIMEPANE
    <Description("EventDisplayLines")> EVENT_DISPLAY_LINES
    <Description("EventXHorzScale")> EVENT_XHORZSCALE
    <Description("EventXAxisSize")> EVENT_XSIZE
    <Description("EventDefaultHeight")> EVENT_DEFAULT_VHEIGHT
    <Description("EventSaveSettings")> EVENT_SAVE_SETTINGS
    <Description("EventZoomAllChannels")> EVENT_ZOOM_ALL_CHANNELS
    <Description("EventXAxisFormat")> EVENT_XFORMAT
    <Description("EventScaleLinesIndependently")> EVENT_SCALELINESINDEPENDENTLY
    <Description("EventShowTriggerPosition")> EVENT_SHOW_TRIGGER_POSITION
    <Description("EventDefaultVScale")> EVENT_DEFAULT_VSCALE
    <Description("EventDynamicTimeGapPts")> EVENT_DYNAMIC_TIME_GAP_PTS
    <Description("DefaultEventFolder")> EVNT_RCDR_FILES_DIRECTORY
    <Description("DefaultWorkspaceFolder")> WORKSPACE_FILES_DIRECTORY
    <Description("DefaultBlockHelpFile")> HELP_FILES_DIRECTORY
    <Description("LastBaudRate")> LAST_BAUD_RATE
    <Description("LastConnectionType")> LAST_CONNECTION_TYPE
    <Description("LastDataBits")> LAST_DATA_BITS
    <Description("LastEthernetHost")> LAST_ETHERNET_HOST
    <Description("LastParity")> LAST_PARITY
    <Description("LastPort")> LAST_PORT
    <Description("LastRemoteHost")> LAST_REMOTE_HOST
    ''' <summary>
    ''' Keep Description text exactly as written, including the lowercase first letter here, because
    ''' it is the name the setting is stored under.
    ''' </summary>
    <Description("lastSerialModbusEntry")> LAST_SERIAL_MODBUS_ENTRY
    <Description("LastStopBits")> LAST_STOP_BITS
    <Description("LastUSBModbusEntry")> LAST_USB_MODBUS_ENTRY
    <Description("MemoryViewRefreshEnabled")> MEMORY_VIEW_REFRESH_ENABLED
    <Description("MemoryViewRefreshInterval")> MEMORY_VIEW_REFRESH_INTERVAL
    <Description("DefaultMonitorFolder")> MONITOR_WINDOWS_DIRECTORY
    <Description("OnlyUpdateActiveRam")> ONLY_UPDATE_ACTIVE_RAM
    <Description("RAMSelectedValueRefreshEnabled")> RAM_SELECTED_VALUE_REFRESH_ENABLED
    <Description("RAMSelectedValueRefreshInterval")> RAM_SELECTED_VALUE_REFRESH_INTERVAL
    <Description("RefreshHistoryList")> REFRESH_HISTORY_LIST
    ''' <summary>
    ''' Stored as "DefaultGrid", and the member name does not match that text.
    ''' </summary>
    <Description("DefaultGrid")> REG_PC_REGID
    <Description("LastRemoteBaudRate")> REMOTE_CONN_LAST_BAUD_RATE
    <Description("LastRemoteComPort")> REMOTE_CONN_LAST_COMPORT
    <Description("LastRemoteDataBits")> REMOTE_CONN_LAST_DATA_BITS
    <Description("LastRemoteParity")> REMOTE_CONN_LAST_PARITY
    <Description("LastRemoteStopBits")> REMOTE_CONN_LAST_STOP_BITS
    <Description("DefaultRHXFolder")> S_RECORD_FILES_DIRECTORY
    <Description("ShowTitleBar")> SHOW_TITLE_BAR
    <Description("ShowTitleBarPrintOnly")> SHOW_TITLE_BAR_PRINT_ONLY
    <Description("TablesVerify")> TABLES_VERIFY
    <Description("UserInitials")> USER_INITIALS
    <Description("UsrDescInActSearch")> USR_DESC_IN_ACT_SEARCH
    <Description("UsrDescStatusBar")> USR_DESC_STATUS_BAR
    <Description("ValidateOnConnect")> VALIDATE_ON_CONNECT
    ''' <summary>
    ''' Stored as "ValidateOnConnectMode", which sits next to the separate "ValidateOnConnect"
    ''' setting.
    ''' </summary>
    <Description("ValidateOnConnectMode")> VALIDATION_STYLE
    <Description("VerticleScale")> VERTICLE_SCALE
    <Description("WaveHeight")> WAVE_HEIGHT
    <Description("LastSearchStartRange")> LAST_SEARCH_START_RANGE
    <Description("LastSearchEndRange")> LAST_SEARCH_END_RANGE
    <Description("LastSearchTimeOut")> LAST_SEARCH_TIMEOUT
    <Description("InstallDate")> INSTALL_DATE
    <Description("RegisteredOrganization")> REGISTERED_ORGANIZATION
    <Description("ControllerUpdateEnabled")> CONTROLLER_UPDATE_ENABLED
    <Description("ControllerUpdateInterval")> CONTROLLER_UPDATE_INTERVAL
    <Description("PackageFilesMRU")> PACKAGE_FILES_MRU
    <Description("AutoTunePollInterval")> AUTO_TUNE_POLL_INTERVAL
    <Description("ReadTimeout")> READ_TIMEOUT
    <Description("DefaultPort")> DEFAULT_PORT
    ''' <summary>
    ''' The Description spelling is the stored key, so it must stay as written even though the
    ''' member name is spelled differently.
    ''' </summary>
    <Description("FirmewareUploadPacketSize")> FIRMWARE_UPLOAD_PKT_SIZE
    <Description("RamExecutionLimit")> RAM_EXECUTION_LIMIT
    <Description("RamExecutionLimitPercent")> RAM_EXECUTION_LIMIT_PERCENT
    <Description("SseHeaderRefreshMS")> SSE_HEADER_REFRESH
    <Description("SseDataUpdateMS")> SSE_DATA_UPDATE
    <Description("AlarmRefreshInterval")> ALARM_REFRESH_INTERVAL
    <Description("AlarmHistoryInterval")> ALARM_HISTORY_INTERVAL
    <Description("RangeCheckDefaults")> RANGE_CHECK_REPORT_DEFAULT_SETTINGS
    <Description("ConfigDiffReportFilters")> CONFIG_DIFF_REPORT_SETTINGS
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
