' Reads and writes power system stabilizer time constants in whichever of two setting groups is
' active. The base block is built with both "PSSTYPE2" and "PSS", but every read and write here
' uses "PSS". Each call first reads STG_SELECT, where True means group 1. GetTimeConstantKey then
' maps the requested constant and group to its _SG0 or _SG1 sub key. Finally the value is read
' with GetValue or written with UpdateDecimal.
Imports BASLER.BESTCOMSPro.UTILITIES
Imports Basler.BESTCOMSPro.MAINLIBRARY

Friend Class PSSLogicBlock
    Inherits BaseLogicBlock

#Region "Enums"
    ''' <summary>
    ''' Each group 1 key is its group 0 key plus 42: TW1 goes from 10 to 52, and T1 goes from 34 to
    ''' 76.
    ''' </summary>
    Friend Enum PSS_LogicBlockKeys
        DELTA_W = 0
        GEN_WATTS = 1
        GEN_MVA = 2
        LINEVOLTS = 3
        SYNCMODE = 4
        F52G = 5
        ENABLE = 6
        STG_SELECT = 7
        CONFIG = 8
        CNTLEN = 9
        TW1_SG0 = 10
        TW2_SG0 = 11
        TW3_SG0 = 12
        TW4_SG0 = 13
        T6_SG0 = 14
        T7_SG0 = 15
        T8_SG0 = 16
        T9_SG0 = 17
        TL_SG0 = 18
        Z1_SG0 = 19
        Z2_SG0 = 20
        W1_SG0 = 21
        Z3_SG0 = 22
        Z4_SG0 = 23
        W3_SG0 = 24
        M_SG0 = 25
        N_SG0 = 26
        K1_SG0 = 27
        K2_SG0 = 28
        K3_SG0 = 29
        K4_SG0 = 30
        K5_SG0 = 31
        K6_SG0 = 32
        GRATE_SG0 = 33
        T1_SG0 = 34
        T2_SG0 = 35
        T3_SG0 = 36
        T4_SG0 = 37
        TB_SG0 = 38
        TC_SG0 = 39
        T5_SG0 = 40
        T10_SG0 = 41
        T11_SG0 = 42
        TD_SG0 = 43
        MIN_SG0 = 44
        MAX_SG0 = 45
        VMIN_SG0 = 46
        VMAX_SG0 = 47
        LIMITOFF_SG0 = 48
        LIMITON_SG0 = 49
        MWMIN_SG0 = 50
        HYST_SG0 = 51
        TW1_SG1 = 52
        TW2_SG1 = 53
        TW3_SG1 = 54
        TW4_SG1 = 55
        T6_SG1 = 56
        T7_SG1 = 57
        T8_SG1 = 58
        T9_SG1 = 59
        TL_SG1 = 60
        Z1_SG1 = 61
        Z2_SG1 = 62
        W1_SG1 = 63
        Z3_SG1 = 64
        Z4_SG1 = 65
        W3_SG1 = 66
        M_SG1 = 67
        N_SG1 = 68
        K1_SG1 = 69
        K2_SG1 = 70
        K3_SG1 = 71
        K4_SG1 = 72
        K5_SG1 = 73
        K6_SG1 = 74
        GRATE_SG1 = 75
        T1_SG1 = 76
        T2_SG1 = 77
        T3_SG1 = 78
        T4_SG1 = 79
        TB_SG1 = 80
        TC_SG1 = 81
        T5_SG1 = 82
        T10_SG1 = 83
        T11_SG1 = 84
        TD_SG1 = 85
        MIN_SG1 = 86
        MAX_SG1 = 87
        VMIN_SG1 = 88
        VMAX_SG1 = 89
        LIMITOFF_SG1 = 90
        LIMITON_SG1 = 91
        MWMIN_SG1 = 92
        HYST_SG1 = 93
    End Enum

    ''' <summary>
    ''' Only these eight constants can be mapped; their ordinal values are not sub key numbers.
    ''' </summary>
    Friend Enum PSS_TimeConstants
        T1
        T2
        T3
        T4
        TB
        TC
        T10
        T11
    End Enum
#End Region

#Region "Constants"
    Private Const PSS_KEY As String = "PSSTYPE2"
    Private Const PSS_KEY2 As String = "PSS"
#End Region

#Region "Constructors"
    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE)
        MyBase.New(app, configuration, PSS_KEY, PSS_KEY2)
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Always True in this class; it is Overridable, so a derived block can report otherwise.
    ''' </summary>
    Friend Overridable ReadOnly Property HasPSSSetup As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region "Methods"
    Friend Function GetTimeConstant(key As PSS_TimeConstants) As Double
        Dim value As Double = 0
        ' The group is read again on each call, so the result follows the current STG_SELECT
        ' value.
        Dim isGroup0 As Boolean = IsSettingGroup0Enabled()

        Dim keyObj As PSS_LogicBlockKeys = GetTimeConstantKey(key, isGroup0)

        ' DELTA_W (0) marks a constant with no mapping; each named enum value maps above 0, so
        ' only an undefined value returns the default 0.
        If keyObj > 0 Then
            value = CDbl(GetValue(PSS_KEY2, keyObj, False))
        End If

        Return value
    End Function

    Private Function IsSettingGroup0Enabled() As Boolean

        ' Group 0 is active exactly when group 1 is not, so one flag decides between the two.
        Return Not IsSettingGroup1Enabled()

    End Function

    Private Function IsSettingGroup1Enabled() As Boolean
        Return CBool(GetValueBool(PSS_KEY2, PSS_LogicBlockKeys.STG_SELECT, False))
    End Function

    Private Shared Function GetTimeConstantKey(key As PSS_TimeConstants, isGroup0 As Boolean) As PSS_LogicBlockKeys
        ' Starts at DELTA_W (0), the value callers treat as no match.
        Dim keyObj As PSS_LogicBlockKeys = PSS_LogicBlockKeys.DELTA_W

        Select Case key
            Case PSS_TimeConstants.T1
                ' For example, T1 maps to T1_SG0 (34) when group 0 is active and to T1_SG1 (76)
                ' otherwise.
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T1_SG0, PSS_LogicBlockKeys.T1_SG1)
            Case PSS_TimeConstants.T2
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T2_SG0, PSS_LogicBlockKeys.T2_SG1)
            Case PSS_TimeConstants.T3
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T3_SG0, PSS_LogicBlockKeys.T3_SG1)
            Case PSS_TimeConstants.T4
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T4_SG0, PSS_LogicBlockKeys.T4_SG1)
            Case PSS_TimeConstants.TB
                keyObj = If(isGroup0, PSS_LogicBlockKeys.TB_SG0, PSS_LogicBlockKeys.TB_SG1)
            Case PSS_TimeConstants.TC
                keyObj = If(isGroup0, PSS_LogicBlockKeys.TC_SG0, PSS_LogicBlockKeys.TC_SG1)
            Case PSS_TimeConstants.T10
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T10_SG0, PSS_LogicBlockKeys.T10_SG1)
            Case PSS_TimeConstants.T11
                keyObj = If(isGroup0, PSS_LogicBlockKeys.T11_SG0, PSS_LogicBlockKeys.T11_SG1)
        End Select
        Return keyObj
    End Function

    Friend Sub UpdateTimeConstant(key As PSS_TimeConstants, value As Double)
        Dim isGroup0 As Boolean = IsSettingGroup0Enabled()

        Dim keyObj As PSS_LogicBlockKeys = GetTimeConstantKey(key, isGroup0)

        ' Writes to the same group-specific key that GetTimeConstant reads, so a read under the
        ' same group selection returns this value.
        If keyObj > 0 Then
            UpdateDecimal(PSS_KEY2, keyObj, value.ToString())
        End If
    End Sub
#End Region

End Class
