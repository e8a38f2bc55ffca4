''' <summary>
''' Supplies screen rules for an EZ settings controller: four checks that a screen's view blocks are
''' assigned and have valid versions, either for the current configuration type or for any, and one
''' rule that makes the screen read-only unless the device is in Calibration or Application state.
''' Initialize stores the controller in _bsc before the base setup runs. Each public AddRule_ method
''' registers one check with ScreenRules, so callers choose which checks apply. A failing block
''' check records its message on both the rule and the controller. After each run, EndRunRules
''' passes the controller's editability to the save setting.
''' </summary>
Public Class EZSettingsControllerRules
    Inherits BaseDataControllerRules

#Region " Variables "

    ''' <summary>
    ''' Message texts are resolved once, when the instance is created, through MLString with a
    ''' numeric id and default English text; the version message serves both version rules.
    ''' </summary>
    Private _screenDisabledUnassignedBlocksCurrentConfig As String = MLString.ml_string(259, "This screen is disabled because one or more blocks associated with the screen are not assigned to the current configuration")
    Private _screenDisabledUnassignedBlocksAnyConfig As String = MLString.ml_string(260, "This screen is disabled because one or more blocks associated with the screen are not assigned to any configuration")
    Private _screenDisabledInvalidVersion As String = MLString.ml_string(261, "This screen is disabled because one or more blocks associated with the screen have inappropriate version numbers")
    ''' <summary>
    ''' Typed controller that every check queries; it stays Nothing until Initialize, so any check
    ''' run before then throws NullReferenceException.
    ''' </summary>
    Private _bsc As BaseEZSettingsController

#End Region

#Region " Rule Names "

    ''' <summary>
    ''' Rule keys: each is passed to ScreenRules.AddRule and comes back as the ruleid argument,
    ''' which the check then uses with SetRuleMessage.
    ''' </summary>
    Private Const SR_ViewBlocksExistInCurrentConfiguration As String = "BaseEZSettingsControllerRule_SR_ViewBlocksExistInCurrentConfiguration"
    Private Const SR_ViewBlocksExistInAnyConfiguration As String = "BaseEZSettingsControllerRule_ViewBlocksExistInAnyConfiguration"
    Private Const SR_AreViewBlockVersionsValidInCurrentConfiguration As String = "BaseEZSettingsControllerRule_AreViewBlockVersionsValidInCurrentConfiguration"
    Private Const SR_AreViewBlockVersionsValidInAnyConfiguration As String = "BaseEZSettingsControllerRule_AreViewBlockVersionsValidInAnyConfiguration"
    Private Const SR_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly As String = "BaseEZSettingsControllerRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly"

#End Region


#Region " Constructor "

    ''' <summary>
    ''' Does no setup; the link to the controller is only made in Initialize.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Overrides Sub Initialize(ByVal bdc As BaseController)
        ' _bsc is set before the base chain runs AddRules. The implicit conversion throws
        ' InvalidCastException if bdc is not a BaseEZSettingsController.
        _bsc = bdc
        MyBase.Initialize(bdc)
    End Sub

#End Region

    Protected Overrides Sub EndRunRules()
        ' Runs after the base has applied enabled and read-only state, so the save setting
        ' sees this run's result.
        MyBase.EndRunRules()
        _bsc.dataEx.EnableSave(_bsc.IsScreenEditable())
    End Sub

    Public Sub AddRule_ViewBlocksExistInCurrentConfiguration()

        ' All block rules break on False and share ProcessRule_ScreenAvailable, so the first
        ' failing block check decides the message shown.
        ScreenRules.AddRule(SR_ViewBlocksExistInCurrentConfiguration, AddressOf CheckRule_ViewBlocksExistInCurrentConfiguration, AddressOf ProcessRule_ScreenAvailable, _
                             False, True)

    End Sub

    Public Sub AddRule_ViewBlocksExistInAnyConfiguration()

        ' Unlike the current-configuration check, this one passes only the view name, not the
        ' controller's ConfigurationType.
        ScreenRules.AddRule(SR_ViewBlocksExistInAnyConfiguration, AddressOf CheckRule_ViewBlocksExistInAnyConfiguration, AddressOf ProcessRule_ScreenAvailable, _
                             False, True)

    End Sub

    Public Sub AddRule_AreViewBlockVersionsValidInCurrentConfiguration()

        ScreenRules.AddRule(SR_AreViewBlockVersionsValidInCurrentConfiguration, AddressOf CheckRule_AreViewBlockVersionsValidInCurrentConfiguration, AddressOf ProcessRule_ScreenAvailable, _
                             False, True)

    End Sub

    Public Sub AddRule_AreViewBlockVersionsValidInAnyConfiguration()

        ScreenRules.AddRule(SR_AreViewBlockVersionsValidInAnyConfiguration, AddressOf CheckRule_AreViewBlockVersionsValidInAnyConfiguration, AddressOf ProcessRule_ScreenAvailable, _
                             False, True)

    End Sub

    ''' <summary>
    ''' Registered without the False, True arguments that the block rules pass, and its processor
    ''' sets the screen read-only instead of deciding screen availability.
    ''' </summary>
    Public Sub AddRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly()

        ' used when the view block settings cannot be changed (only certain views are editable).
        ScreenRules.AddRule(SR_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly, AddressOf CheckRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly, AddressOf ProcessRule_SetScreenReadonly)

    End Sub

    Protected Overridable Function CheckRule_ViewBlocksExistInCurrentConfiguration(ByVal ruleid As String) As Boolean
        ' Asks LogBlockUtils with both the configuration type and the view name; a True answer
        ' passes the rule without touching any message.
        If Not _bsc.LogBlockUtils.DoViewBlocksExistForTheCurrentConfigType(_bsc.ConfigurationType, _bsc.View.Name) Then
            ScreenRules.SetRuleMessage(ruleid, _screenDisabledUnassignedBlocksCurrentConfig)
            ' The same text goes to the rule, for ExtraData, and to the controller.
            _bsc.ScreenMessageText = _screenDisabledUnassignedBlocksCurrentConfig
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overridable Function CheckRule_ViewBlocksExistInAnyConfiguration(ByVal ruleid As String) As Boolean
        If Not _bsc.LogBlockUtils.DoViewBlocksExistForAnyConfigType(_bsc.View.Name) Then
            ScreenRules.SetRuleMessage(ruleid, _screenDisabledUnassignedBlocksAnyConfig)
            _bsc.ScreenMessageText = _screenDisabledUnassignedBlocksAnyConfig
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overridable Function CheckRule_AreViewBlockVersionsValidInCurrentConfiguration(ByVal ruleid As String) As Boolean
        ' Example: if the view's blocks exist but the utility rejects a block version for the
        ' current type, this returns False and the screen shows the invalid-version text.
        If Not _bsc.LogBlockUtils.AreViewBlockVersionsValidForTheCurrentConfigType(_bsc.ConfigurationType, _bsc.View.Name) Then
            ScreenRules.SetRuleMessage(ruleid, _screenDisabledInvalidVersion)
            _bsc.ScreenMessageText = _screenDisabledInvalidVersion
            Return False
        Else
            Return True
        End If
    End Function

    Protected Overridable Function CheckRule_AreViewBlockVersionsValidInAnyConfiguration(ByVal ruleid As String) As Boolean
        If Not _bsc.LogBlockUtils.AreViewBlockVersionsValidForAnyConfigType(_bsc.View.Name) Then
            ' Uses the same message as the current-configuration version rule, so the screen text
            ' alone does not show which scope failed.
            ScreenRules.SetRuleMessage(ruleid, _screenDisabledInvalidVersion)
            _bsc.ScreenMessageText = _screenDisabledInvalidVersion
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Or evaluates both comparisons; with State = Calibration the inner test is True, so the rule
    ''' returns False and the screen stays editable.
    ''' </summary>
    Protected Overridable Function CheckRule_IfNotDeviceExecutingApplicationOrBlocksSetScreenReadOnly(ByVal ruleid As String) As Boolean

        ' Returns True, meaning read-only, for every device state except Calibration and
        ' Application.
        Return Not (_bsc.App.DeviceState.State = ccTool.DeviceState.Calibration Or _bsc.App.DeviceState.State = ccTool.DeviceState.Application)

    End Function

End Class
