' Wraps DXBlock without adding state of its own. The constructor passes the application and
' configuration straight to the base. GetBooleanValue adds a Boolean conversion on top of the
' inherited GetValue. The nested BcmKeys enum holds explicitly numbered keys whose values run from
' 1 to 94 in order, with no gaps or repeats.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class BCMDataBlock : Inherits DXBlock

    Public Sub New(app As MainLibrary.IApplication, config As ConfigType)
        MyBase.New(app, config)
    End Sub

    ''' <summary>
    ''' Reads the raw value for the string key and subkey through the inherited GetValue, passing
    ''' False as its third argument, and turns the result into a Boolean with ValueToBool so callers
    ''' do not have to convert the returned object.
    ''' </summary>
    Public Function GetBooleanValue(key As String, subKey As String) As Boolean
        Return ValueToBool(Me.GetValue(key, subKey, False))
    End Function

#Region "BCM Keys"
    ''' <summary>
    ''' Every member has an explicit value, so reordering members changes no numbers. A new member
    ''' needs a value not already taken, and the next free one is 95.
    ''' </summary>
    Friend Enum BcmKeys

        BRG_RUN_FB = 1
        BRG_ALM_FB = 2
        BRG_TRP_FB = 3
        BRG_TRP_REQ_FB = 4
        BRG_NOT_READY_FB = 5
        BRG_RUN_ENABLED = 6
        IN_EXECUTE_STATE = 7
        DIGIN_IN1_FB = 8
        DIGIN_IN2_FB = 9
        DIGIN_IN3_FB = 10
        DIGIN_IN4_FB = 11

        DC_STUCK_OPEN = 12
        DC_STUCK_CLOSED = 13
        AC_STUCK_OPEN = 14
        AC_STUCK_CLOSED = 15
        IBR_NOT_ZERO = 16
        IP_NOT_ZERO = 17
        IN_NOT_ZERO = 18
        BLKS_NOT_EXCUTING = 19

        SCRAP = 20
        SCRAN = 21
        SCRBP = 22
        SCRBN = 23
        SCRCP = 24
        SCRCN = 25
        CSAP = 26
        CSAN = 27
        CSBP = 28
        CSBN = 29
        CSCP = 30
        CSCN = 31
        CSLINEA = 32
        CSLINEB = 33
        CSLINEC = 34

        'Bridge Monitor (BMON)
        BAD_SS = 35
        ALM_BRG_TRP_RQ_FB = 36

        'Cooling Failure
        NO_COOLING = 37
        FAN_FB_ALM = 38

        AIRTHI = 39

        SCRAP_LTEMP = 40
        SCRAP_HTEMP = 41
        SCRAN_LTEMP = 42
        SCRAN_HTEMP = 43
        SCRBP_LTEMP = 44
        SCRBP_HTEMP = 45
        SCRBN_LTEMP = 46
        SCRBN_HTEMP = 47
        SCRCP_LTEMP = 48
        SCRCP_HTEMP = 49
        SCRCN_LTEMP = 50
        SCRCN_HTEMP = 51

        RTD1_OPEN = 52
        RTD1_SHORT = 53
        RTD2_OPEN = 54
        RTD2_SHORT = 55
        RTD3_OPEN = 56
        RTD3_SHORT = 57
        RTD4_OPEN = 58
        RTD4_SHORT = 59
        RTD5_OPEN = 60
        RTD5_SHORT = 61
        RTD6_OPEN = 62
        RTD6_SHORT = 63
        RTD7_OPEN = 64
        RTD7_SHORT = 65

        BRG_LINK_ALARM = 66
        VCO_FV1 = 67
        VCO_FV2 = 68
        VCO_FV3 = 69
        VCO_FV4 = 70

        FUSE_LA = 71
        FUSE_LB = 72
        FUSE_LC = 73

        XFER_TO_BCKUP_FAN = 74
        XFER_TO_MAIN_FAN = 75
        MAIN_FAN_NOT_ON = 76
        BACKUP_FAN_NOT_ON = 77
        MAIN_FAN_STUCK_ON = 78
        BCKP_FAN_STUCK_ON = 79

        SCRAP_DEGREES = 80
        SCRAN_DEGREES = 81
        SCRBP_DEGREES = 82
        SCRBN_DEGREES = 83
        SCRCP_DEGREES = 84
        SCRCN_DEGREES = 85
        AIR_DEGREES = 86


        SCRAP_CURRENT = 87
        SCRAN_CURRENT = 88
        SCRBP_CURRENT = 89
        SCRBN_CURRENT = 90
        SCRCP_CURRENT = 91
        SCRCN_CURRENT = 92

        BRG_POS_CURRENT = 93
        BRG_NEG_CURRENT = 94

    End Enum
#End Region

End Class
