' Exposes the logic block keyed "SIMCON" as read-only status flags, a generic boolean getter and
' setter, and port-assignment lookups. The UpdateValue override intercepts writes to selected
' keys. It keeps paired parameters (PC control enabled and disabled, SIMON and SIMOFF, 41A open
' and close) mutually exclusive by clearing the partner before setting the chosen one. It writes
' the speed keys back to themselves and copies the 52G, 52B, ClosePF and CloseMot output keys onto
' their matching parameter keys. UpdateBooleanValue goes through that override, so its callers get
' the same pairing rules.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Public Class SimCon_LogicBlock
    Inherits BaseLogicBlock
    ''' <summary>
    ''' Passed to every GetValue, UpdateBoolean and GetBlockIO call here and to the base
    ''' constructor.
    ''' </summary>
    Private Const SIMCON_KEY As String = "SIMCON"
    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
        MyBase.New(app, configuration, SIMCON_KEY, String.Empty)
    End Sub
#Region "Properties"
    ''' <summary>
    ''' The three status properties read cached values, since no device-query flag is passed to
    ''' GetValue.
    ''' </summary>
    Public ReadOnly Property IsPCCtrlOn() As Boolean
        Get
            Return ValueToBool(GetValue(SIMCON_KEY, SimCon_LogicBlockKeys.PCCtrl_On))
        End Get
    End Property
    Public ReadOnly Property IsSimConOn() As Boolean
        Get
            Return ValueToBool(GetValue(SIMCON_KEY, SimCon_LogicBlockKeys.SIMCON_On))
        End Get
    End Property
    Public ReadOnly Property IsTurbineModeOn() As Boolean
        Get
            Return ValueToBool(GetValue(SIMCON_KEY, SimCon_LogicBlockKeys.Out_Turbine_Mode))
        End Get
    End Property
#End Region
#Region "Functions"
    ''' <summary>
    ''' Reads any key of the enum as a boolean through ValueToBool.
    ''' </summary>
    Public Function GetBooleanValue(ByVal subKey As SimCon_LogicBlockKeys) As Boolean
        Return ValueToBool(GetValue(SIMCON_KEY, subKey))
    End Function
    ''' <summary>
    ''' value.ToString() yields "True" or "False", which the override's Convert.ToBoolean reads
    ''' back; keys the override does not list just return True with no write made in this class.
    ''' </summary>
    Public Sub UpdateBooleanValue(ByVal subKey As SimCon_LogicBlockKeys, ByVal value As Boolean)
        UpdateValue(SIMCON_KEY, subKey, value.ToString())
    End Sub
    ''' <summary>
    ''' Returns Nothing both when the port is missing and when it is a bit port, so callers cannot
    ''' tell these apart; otherwise returns the assignment for the given configuration.
    ''' </summary>
    Public Function GetPortAssignment(ByVal subKey As SimCon_LogicBlockKeys, ByVal config As ConfigType) As Assignment
        Dim io As IBlockIO = Me.GetBlockIO(SIMCON_KEY, subKey, config)

        If io IsNot Nothing Then
            If io.Type = PortType.Bit Then
                Return Nothing
            Else
                Return io.get_Assignment(config)
            End If
        Else
            Return Nothing
        End If
    End Function
#End Region
    '
    ' Class Instance Methods
    '
    Protected Overrides Function UpdateValue(key As String, subkey As Integer, ByRef val As String, Optional sender As Object = Nothing) As Boolean
        ' Returns False after handling a listed key and True otherwise. That includes the case
        ' where val is not a boolean string and Convert.ToBoolean throws, in which case the
        ' exception goes to the event log.
        Try
            Select Case subkey
                ' Setting one side of a pair clears its partner first and then sets itself, so the
                ' pair ends with exactly one True. Clearing a side touches only that side, so both
                ' can end up False.
                Case SimCon_LogicBlockKeys.Param_PCCtrlEnabled
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlDisabled, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlEnabled, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlEnabled, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Param_PCCtrlDisabled
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlEnabled, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlDisabled, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_PCCtrlDisabled, Boolean.FalseString)
                    End If
                    Return False

                ' Applies the same exclusive pairing to SIMON and SIMOFF.
                Case SimCon_LogicBlockKeys.Param_SIMON
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMOFF, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMON, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMON, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Param_SIMOFF
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMON, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMOFF, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_SIMOFF, Boolean.FalseString)
                    End If
                    Return False

                ' Applies the same exclusive pairing to the 41A open and close parameters.
                Case SimCon_LogicBlockKeys.Param_41AOpen
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AClose, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AOpen, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AOpen, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Param_41AClose
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AOpen, Boolean.FalseString)
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AClose, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_41AClose, Boolean.FalseString)
                    End If
                    Return False

                ' The speed keys are written back to the same key as a normalized string;
                ' Convert.ToBoolean ignores case, so a val of "true" is stored as
                ' Boolean.TrueString.
                Case SimCon_LogicBlockKeys.Param_Spd_PP_Enable
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_PP_Enable, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_PP_Enable, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Param_Spd_Lower
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_Lower, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_Lower, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Param_Spd_Raise
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_Raise, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_Spd_Raise, Boolean.FalseString)
                    End If
                    Return False

                ' A write to an output key is stored on the matching parameter key instead:
                ' Out_52G (49) goes to Param_52G (22), and 52B, ClosePF and CloseMot follow the
                ' same pattern.
                Case SimCon_LogicBlockKeys.Out_52G
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_52G, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_52G, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Out_52B
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_52B, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_52B, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Out_ClosePF
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_ClosePF, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_ClosePF, Boolean.FalseString)
                    End If
                    Return False

                Case SimCon_LogicBlockKeys.Out_CloseMot
                    If Convert.ToBoolean(val) Then
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_CloseMot, Boolean.TrueString)
                    Else
                        UpdateBoolean(SIMCON_KEY, SimCon_LogicBlockKeys.Param_CloseMot, Boolean.FalseString)
                    End If
                    Return False

            End Select
        Catch ex As Exception
            ' After logging, control falls through to Return True.
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return True
    End Function

#Region "SimCon_LogicBlockKeys Enum"
    ''' <summary>
    ''' The numbers are the subkeys passed as GetValue's second argument. The aliases below share a
    ''' number with another key, so a Select Case on one matches the other: AdjustUp (29) is handled
    ''' by the Param_Spd_Raise case.
    ''' </summary>
    Public Enum SimCon_LogicBlockKeys
        REG_OUT_Input = 15

        Param_PCCtrlEnabled = 16
        Param_PCCtrlDisabled = 17
        Param_SIMON = 18
        Param_SIMOFF = 19
        Param_41AClose = 20
        Param_41AOpen = 21
        Param_52G = 22
        Param_52B = 23
        Param_ClosePF = 24
        Param_CloseMot = 25
        Param_Spd_PP_Enable = 28
        Param_Spd_Raise = 29
        Param_Spd_Lower = 30

        SIMCON_On = 47
        Out_52G = 49
        Out_52B = 50
        Out_ClosePF = 51
        Out_CloseMot = 52
        PCCtrl_On = 59
        Out_PCCtrlEnabled = 60
        Out_PCCtrlDisabled = 61
        Out_SIMON = 62
        Out_SIMOFF = 63
        Out_41AClose = 64
        Out_41AOpen = 65
        Out_Spd_PP_Enable = 66
        Out_Spd_Raise = 67
        Out_Spd_PP_Lower = 68
        Out_Turbine_Mode = 71

        ' The same keys as the simulation panel and its settings name them.
        ExcitationControlOut = REG_OUT_Input
        AdjustUp = Param_Spd_Raise
        AdjustDown = Param_Spd_Lower
        PB_SIMCON_SIMCON_PCCNTR = Out_PCCtrlEnabled
        EZ_SIMCON_PCCNTR = Param_PCCtrlEnabled

    End Enum
#End Region

End Class
