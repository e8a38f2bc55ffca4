''' <summary>
''' Decides, on each run of the rules, whether a data screen is enabled, read-only, shows a message
''' and may auto-refresh, and then applies that to its BaseDataController. AddRules registers
''' check/process pairs with the inherited ScreenRules. Each check asks the controller or the
''' application about availability, security level or connection, and each processor writes its
''' verdict into the RuleValue fields. BeginRunRules resets those fields, the rule manager checks
''' and then processes the rules, and EndRunRules turns the collected values into calls on the
''' controller and its View. EndRunRules also caches the outcome behind the read-only properties.
''' Initialize must run first so that the controller reference is set.
''' </summary>
Public Class BaseDataControllerRules
    Inherits BaseRules

#Region " Rule Names "

    Public Const SR_IfScreenIsAvailable_EnableScreen As String = "IfScreenIsAvailable_EnableScreen"
    Private Const SR_IfScreenHasAppropriateSecurity_EnableScreen As String = "IfScreenHasAppropriateSecurity_EnableScreen"
    Private Const SR_IfConnectedAndAutoRefreshIsEnabled_StartAutoRefresh As String = "IfConnectedAndAutoRefreshIsEnabled_StartAutoRefresh"
    Private Const SR_IfScreenSecurityIsReadOnly As String = "IfScreenSecurityIsReadOnly"
    Private Const SR_IfIsNotConnectedDisableScreen As String = "IfIsNotConnectedDisableScreen"

#End Region

#Region " Variables "

    ''' <summary>
    ''' Message texts, obtained once per instance from MLString.ml_string.
    ''' </summary>
    Dim _screenMsg_Disabled As String = MLString.ml_string(49, "This function is not available for this device.")
    Dim _screenMsg_Permissions As String = MLString.ml_string(50, "This function is not available for the current security level.")
    Dim _screenMsg_NotConnected As String = MLString.ml_string(340, "This function is not available when not connected to a device.")
    ''' <summary>
    ''' Fallback text for EndRunRules when the message value carries no ExtraData. It starts as the
    ''' disabled text and is replaced only by the security check and the not-connected processor;
    ''' BeginRunRules does not restore it.
    ''' </summary>
    Dim _screenMsg As String = _screenMsg_Disabled
    Private _bdc As BaseDataController
    ''' <summary>
    ''' Pending outcome of the current run, written by the process handlers and read by EndRunRules;
    ''' BeginRunRules resets all four before every run.
    ''' </summary>
    Private _rvShowMessage As New RuleValue(Of Boolean)(False)
    Private _rvEnabled As New RuleValue(Of Boolean)(True)
    Private _rvReadOnly As New RuleValue(Of Boolean)(False)
    Private _rvAutoRefresh As New RuleValue(Of Boolean)(False)
    ''' <summary>
    ''' Cached results of the last EndRunRules, exposed through the read-only properties; the
    ''' enabled and read-only flags change only when EndRunRules actually switches the controls.
    ''' </summary>
    Private _screenEnabled As Boolean = True
    Private _screenReadonly As Boolean = False
    Private _screenMessageShown As Boolean = False
    Private _canAutoRefresh As Boolean = True

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' _bdc is set before the base call, which runs AddRules. The assignment narrows a
    ''' BaseController to BaseDataController, so any other controller type raises an invalid cast
    ''' here.
    ''' </summary>
    Public Overrides Sub Initialize(ByVal bdc As BaseController)
        _bdc = bdc
        MyBase.Initialize(bdc)
    End Sub

#End Region

#Region " Public methods "

    ''' <summary>
    ''' Call this if ScreenMessage is changed after running rules
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub MessageTextChanged()
        ' Only sets the pending value; BeginRunRules resets it at the start of every run.
        _rvShowMessage.Value = True
    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property MessageShown() As Boolean
        Get
            Return _screenMessageShown
        End Get
    End Property

    Public ReadOnly Property ScreenMessage() As String
        Get
            Return _screenMsg
        End Get
    End Property

    Public ReadOnly Property ScreenEnabled() As Boolean
        Get
            Return _screenEnabled
        End Get
    End Property

    Public ReadOnly Property ScreenReadOnly() As Boolean
        Get
            Return _screenReadonly
        End Get
    End Property

    Public ReadOnly Property CanAutoRefresh() As Boolean
        Get
            Return _canAutoRefresh
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The availability and security rules pass break-if-false. A False result therefore stops
    ''' checking and, once that rule's processor has run, stops processing too, so later rules are
    ''' skipped for that run. Example: on an unavailable screen CheckRule_IsScreenAvailable returns
    ''' False, and ProcessRule_ScreenAvailable(False) marks the message as shown, disables the
    ''' screen and blocks auto-refresh. EndRunRules then shows the disabled text.
    ''' </summary>
    Protected Overrides Sub AddRules()

        ' add rules that consider when a screen should be disabled (as well, there are rules that consider when a screen should be visible)
        ' also add rules to consider when a screen should be enabled
        ' Is the screen the right firmware, all the right blocks assigned to the current configuration, are the blocks the right version, etc.

        ' Should we disable the screen?

        ' See if the screen is available (firmware, block assignments, block versions, etc.)
        ScreenRules.AddRule(SR_IfScreenIsAvailable_EnableScreen, AddressOf CheckRule_IsScreenAvailable, AddressOf ProcessRule_ScreenAvailable, False, True)

        ' See if we have enough security to use the screen.
        ScreenRules.AddRule(SR_IfScreenHasAppropriateSecurity_EnableScreen, AddressOf CheckRule_DoesScreenMeetSecurityLevel, AddressOf ProcessRule_ScreenAvailable, False, True)


        ' No break flags, so this rule never stops the run. Its processor writes the same
        ' auto-refresh value that ProcessRule_ScreenAvailable writes, so whichever is processed
        ' later decides.
        ScreenRules.AddRule(SR_IfConnectedAndAutoRefreshIsEnabled_StartAutoRefresh, AddressOf CheckRule_IfConnectedAndAutoRefreshIsEnabled, AddressOf ProcessRule_StartAutoRefresh)

        ' See if the screen should be read-only.
        ScreenRules.AddRule(SR_IfScreenSecurityIsReadOnly, AddressOf CheckRule_IsAppSecurityLevelReadOnly, AddressOf ProcessRule_SetScreenReadonly)

    End Sub

    Protected Overrides Sub BeginRunRules()

        _rvShowMessage.Reset()
        _rvEnabled.Reset()
        _rvReadOnly.Reset()
        _rvAutoRefresh.Reset()

    End Sub

    Protected Overrides Sub EndRunRules()

        ' Text from the rule message (ExtraData) takes precedence over _screenMsg; each branch
        ' also updates MessageShown.
        If _rvShowMessage(True) Then
            Dim msg = _screenMsg
            If Not String.IsNullOrEmpty(_rvShowMessage.ExtraData) Then
                msg = _rvShowMessage.ExtraData
            End If
            _bdc.View.ShowMessage(msg, String.Empty)
            _screenMessageShown = True
        Else
            _bdc.View.HideMessage()
            _screenMessageShown = False
        End If

        ' Controls are switched only when the controller's current state differs, so repeated runs
        ' with the same outcome touch neither the controls nor the cached flag.
        If _rvEnabled(False) Then
            If _bdc.IsScreenEnabled() Then
                _bdc.SetControlsEnabledProperty(False)
                _screenEnabled = False
            End If
        Else
            If Not _bdc.IsScreenEnabled() Then
                _bdc.SetControlsEnabledProperty(True)
                _screenEnabled = True
            End If
        End If

        ' Same pattern for read-only: IsScreenReadOnly is compared before
        ' SetControlsReadOnlyProperty is called.
        If _rvReadOnly(True) Then
            If Not _bdc.IsScreenReadOnly() Then
                _bdc.SetControlsReadOnlyProperty(True)
                _screenReadonly = True
            End If
        Else
            If _bdc.IsScreenReadOnly() Then
                _bdc.SetControlsReadOnlyProperty(False)
                _screenReadonly = False
            End If
        End If

        ' Unlike the two blocks above, StartAutoRefresh is called on every run that takes the
        ' second branch, not only on a change.
        If _rvAutoRefresh(False) Then
            _canAutoRefresh = False
        Else
            _canAutoRefresh = True
            _bdc.StartAutoRefresh()
        End If


    End Sub

    ''' <summary>
    ''' Optional rule, added by callers after Initialize. It breaks if false, so when disconnected,
    ''' checking stops here and ProcessRule_DisableifNotConnected disables the screen with the
    ''' not-connected text. Adding it twice replaces the first entry.
    ''' </summary>
    Public Sub AddRule_IfNotConnectedDisableScreen()

        ScreenRules.AddRule(SR_IfIsNotConnectedDisableScreen, AddressOf CheckRule_IsConnected, AddressOf ProcessRule_DisableifNotConnected, False, True)

    End Sub


    ''' <summary>
    ''' Checks if the current screen is available for the application's security level.
    ''' </summary>
    ''' <param name="ruleid"></param>
    ''' <returns></returns>
    ''' <remarks>Compares the application's security level with the view's MinimumSecurityLevel.</remarks>
    Public Overridable Function CheckRule_DoesScreenMeetSecurityLevel(ByVal ruleid As String) As Boolean

        ' Example: when the app level is below the view's MinimumSecurityLevel, the check passes
        ' only at Developer level with developer mode on. Otherwise the permissions text becomes
        ' both _screenMsg and this rule's message, and the check fails.
        If _bdc.App.SecurityLevel < _bdc.View.MinimumSecurityLevel Then
            If _bdc.App.SecurityLevel = SecurityLevels.Developer AndAlso _bdc.App.ProgramData.InDeveloperMode Then
                CheckRule_DoesScreenMeetSecurityLevel = True
            Else
                _screenMsg = _screenMsg_Permissions
                SetRuleMessage(ruleid, _screenMsg_Permissions)
                CheckRule_DoesScreenMeetSecurityLevel = False
            End If
        Else
            CheckRule_DoesScreenMeetSecurityLevel = True
        End If

    End Function

    Public Overridable Function CheckRule_IsAppSecurityLevelReadOnly(ByVal ruleid As String) As Boolean

        ' Levels at or below Viewer make the screen read-only; no message is set because this rule
        ' never disables the screen.
        Return _bdc.App.SecurityLevel <= SecurityLevels.Viewer

    End Function

    Public Overridable Function CheckRule_IsScreenAvailable(ByVal ruleid As String) As Boolean

        ' And (not AndAlso) evaluates both IsScreenReady and IsValidScreen. The disabled text is
        ' stored as the rule message whatever the result, and ProcessRule_ScreenAvailable reads it
        ' only when the check fails.
        Dim devsecvalid As Boolean = (_bdc.IsScreenReady And _bdc.IsValidScreen)
        SetRuleMessage(ruleid, _screenMsg_Disabled)
        Return devsecvalid

    End Function

    Public Overridable Function CheckRule_IfConnectedAndAutoRefreshIsEnabled(ByVal ruleid As String) As Boolean

        ' AndAlso skips AutoRefreshEnabled when not connected.
        Return _bdc.App.IsConnected AndAlso _bdc.AutoRefreshEnabled

    End Function

    Public Overridable Function CheckRule_IsConnected(ByVal ruleid As String) As Boolean

        Dim devsecvalid As Boolean = _bdc.App.IsConnected
        SetRuleMessage(ruleid, _screenMsg_NotConnected)
        Return devsecvalid

    End Function

    Public Overridable Function ProcessRule_StartAutoRefresh(ByVal ruleid As String, ByVal state As Boolean) As Boolean

        ' Passes the rule state straight through: True only when connected and auto-refresh is
        ' enabled.
        _rvAutoRefresh.Value = state

    End Function

    Public Overridable Sub ProcessRule_SetScreenReadonly(ByVal ruleid As String, ByVal state As Boolean)

        _rvReadOnly.Value = state

    End Sub

    Public Overridable Sub ProcessRule_ScreenAvailable(ByVal ruleid As String, ByVal state As Boolean)

        ' Shared by the availability and security rules, so each writes all three values. With
        ' state False, the rule's own message, set in its check, goes into ExtraData for
        ' EndRunRules.
        If state Then
            _rvShowMessage.Value = False
            _rvShowMessage.ExtraData = String.Empty
            _rvEnabled.Value = True
            _rvAutoRefresh.Value = True
        Else
            _rvShowMessage.Value = True
            _rvShowMessage.ExtraData = ScreenRules.GetRuleMessage(ruleid)
            _rvEnabled.Value = False
            _rvAutoRefresh.Value = False
        End If

    End Sub

    Public Overridable Sub ProcessRule_DisableifNotConnected(ByVal ruleid As String, ByVal state As Boolean)

        ' Unlike ProcessRule_ScreenAvailable, this handler leaves ExtraData untouched and routes
        ' its text through _screenMsg instead.
        If state Then
            _rvShowMessage.Value = False
            _rvEnabled.Value = True
            _rvAutoRefresh.Value = True
        Else
            _rvEnabled.Value = False
            _screenMsg = _screenMsg_NotConnected
            _rvShowMessage.Value = True
            _rvAutoRefresh.Value = False
        End If

    End Sub

End Class
