''' <summary>
''' Holds the text names of the device's tables as string constants, several of them paired as RAM
''' and FL variants of the same name. Every value is at most 12 characters. That is the width
''' TableEntry.Parse reads an entry name with, so a longer constant could never equal a name read
''' that way.
''' </summary>
Friend Class TableNames
	Protected Friend Const BLOCK_TABLE As String = "BLOCK INDEX"
	Protected Friend Const PRODUCT_INFO As String = "PRODUCT INFO"
    Protected Friend Const RESOLVE_CTL As String = "RESOLVE CTRL"
	Protected Friend Const STATE As String = "MAIN STATES"
	Protected Friend Const STATE_CTL As String = "STATE CTRL"
    Protected Friend Const VR_FLASH_CTL As String = "RAM FL CTRL"
	Protected Friend Const EXE_TIME As String = "TASKEXE TIME"
	Protected Friend Const CONFIG_TABLE As String = "CONFIG"
    ''' <summary>
    ''' These RAM names pair with FL names of the same prefix below: ACT, EXE, MLB, FILENAME, DWG
    ''' AREA and PASSWORD.
    ''' </summary>
    Protected Friend Const ACT_RAM As String = "ACT RAM"
    Protected Friend Const EXE_RAM As String = "EXE RAM"
    Protected Friend Const MAIN_RAM As String = "MLB RAM"
    Protected Friend Const RAM_CONFIG As String = "FILENAME RAM"
	Protected Friend Const USER_AREA_RAM As String = "DWG AREA RAM"
	Protected Friend Const PASSWORD_RAM As String = "PASSWORD RAM"
	Protected Friend Const DATA_LOGGER_TABLE As String = "DLOG_HDR"
	Protected Friend Const SSE_BLOCK_HDR As String = "SSE_HDR"
    Protected Friend Const ACT_FL As String = "ACT FL"
    Protected Friend Const EXE_FL As String = "EXE FL"
    Protected Friend Const MAIN_FL As String = "MLB FL"
    Protected Friend Const FLASH_CONFIG As String = "FILENAME FL"
    Protected Friend Const USER_AREA_FLASH As String = "DWG AREA FL"
	Protected Friend Const PASSWORD_FLASH As String = "PASSWORD FL"
	Protected Friend Const DGM_TOOL_SBF As String = "DGM TOOL SBF"
	Protected Friend Const DGM_TOOL_RBF As String = "DGM TOOL RBF"
	Protected Friend Const DPM_TOOL_SBF As String = "DPM TOOL SBF"
	Protected Friend Const ATTENTION_TABLE As String = "ATTN TABLE"
	''' <summary>
	''' Separators vary between spaces and underscores, as in ALARM_CTRL against STATE CTRL, so each
	''' value must be copied exactly.
	''' </summary>
	Protected Friend Const ALARM_TABLES As String = "ALARM_STRUCT"
    Protected Friend Const ALARM_CTRL As String = "ALARM_CTRL"
    Protected Friend Const SET_TIME As String = "SET TIME"
    Protected Friend Const READ_TIME As String = "READ TIME"
    ''' <summary>
    ''' DATA and VALIDATION each come as a _0 and _1 pair.
    ''' </summary>
    Protected Friend Const DATA_0 As String = "DATA_0"
    Protected Friend Const DATA_1 As String = "DATA_1"
    Protected Friend Const VALIDATION_0 As String = "VALIDATION_0"
    Protected Friend Const VALIDATION_1 As String = "VALIDATION_1"
    Protected Friend Const BOOT_CFG As String = "DL CFG"
    Protected Friend Const BOOT_CTRL As String = "DL CTRL"
    Protected Friend Const BOOT_BUFFER As String = "BOOT_BUFFER"
    Protected Friend Const BOOT_CODE_SPACE As String = "BT_CODE_AREA"
    Protected Friend Const APP_CODE_SPACE As String = "AP_CODE_AREA"
    Protected Friend Const BOOT_CHECKSUM_PTR As String = "BT_CK_PTR"
    Protected Friend Const APP_CHECKSUM_PTR As String = "AP_CK_PTR"

End Class
