' Forwards the IEZSettingsControl members to an inner control handed to InitWrapper, so a host can
' treat the wrapper like the control it holds. InitWrapper must run before any other member,
' because the forwarders dereference _ctrl. The inner control's DataSaved event is re-raised as
' the wrapper's own, while ShowProperties does nothing here.
Imports Basler.BESTCOMSPro.Utilities

Public Class EZSettingsControlWrapper
    Implements IEZSettingsControl

    Public Event DataSaved() Implements IEZSettingsControl.DataSaved

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Reads and writes go straight to the inner control; the wrapper keeps no copy of its own.
    ''' </summary>
    Property DXCanSave As Boolean Implements IEZSettingsControl.DXCanSave
        Get
            Return _ctrl.DXCanSave
        End Get
        Set(value As Boolean)
            _ctrl.DXCanSave = value
        End Set
    End Property

    Public Property CustomValidator As EZSettingCustomValidator Implements IEZSettingsControl.CustomValidator
        Get
            Return _ctrl.CustomValidator
        End Get
        Set(value As EZSettingCustomValidator)
            _ctrl.CustomValidator = value
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents, so assigning a new control in InitWrapper rewires the DataSaved handler
    ''' automatically.
    ''' </summary>
    Protected WithEvents _ctrl As IEZSettingsControl

    Public Overridable Sub InitWrapper(ctrl As IEZSettingsControl)
        _ctrl = ctrl
    End Sub

    Public Overridable Function DXInitialized() As Boolean Implements IEZSettingsControl.DXInitialized
        Return _ctrl.DXInitialized
    End Function


    Public Overridable Sub DXSetValue(val As String, Optional context As String = "") Implements IEZSettingsControl.DXSetValue
        _ctrl.DXSetValue(val, context)
    End Sub

    Public Overridable Sub DXApplyProperty(propid As Integer, val As Object) Implements IEZSettingsControl.DXApplyProperty
        _ctrl.DXApplyProperty(propid, val)
    End Sub

    Public Overridable Sub DXInitControl(iapp As IApplication, cfg As ConfigType, dxChanged As EZDataExchangeSettings.DXControlDataChanged, dxLogBlock As DXBlock) Implements IEZSettingsControl.DXInitControl
        _ctrl.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)
    End Sub

    Public Overridable Sub DXEventInitComplete() Implements IEZSettingsControl.DXEventInitComplete
        _ctrl.DXEventInitComplete()
    End Sub


    Public Overridable Sub DXEventUpdateBegin() Implements IEZSettingsControl.DXEventUpdateBegin
        _ctrl.DXEventUpdateBegin()
    End Sub

    Public Overridable Sub DXEventUpdateComplete() Implements IEZSettingsControl.DXEventUpdateComplete
        _ctrl.DXEventUpdateComplete()
    End Sub


    Public Overridable Sub DXSetBinding(blkIO As ccTool.App.IBlockIO) Implements IEZSettingsControl.DXSetBinding
        _ctrl.DXSetBinding(blkIO)
    End Sub

    Public Sub DXShowErrBorder(show As Boolean) Implements IEZSettingsControl.DXShowErrBorder
        _ctrl.DXShowErrBorder(show)
    End Sub

    Public Sub DXShowWarningIfBlank(show As Boolean) Implements IEZSettingsControl.DXShowWarningIfBlank
        _ctrl.DXShowWarningIfBlank(show)
    End Sub

    ''' <summary>
    ''' Handler wired through WithEvents; passes the inner control's save notification on to
    ''' listeners of the wrapper.
    ''' </summary>
    Public Sub _ctrl_DataSaved() Handles _ctrl.DataSaved
        RaiseEvent DataSaved()
    End Sub


    Public Sub ShowProperties(show As Boolean) Implements IEZSettingsControl.ShowProperties

    End Sub

    Public Sub DXClearErrorsAndWarnings() Implements IEZSettingsControl.DXClearErrorsAndWarnings
        _ctrl.DXClearErrorsAndWarnings()
    End Sub

    Public Sub DXReadOnly(ro As Boolean) Implements IEZSettingsControl.DXReadOnly
        _ctrl.DXReadOnly(ro)
    End Sub

    Public Sub DXEnable(enable As Boolean) Implements IEZSettingsControl.DXEnable
        _ctrl.DXEnable(enable)
    End Sub

    Public ReadOnly Property IsReadOnly As Boolean
        Get
            ' This is a late-bound call through CObj. The inner object must expose an IsReadOnly
            ' member, as EZSettingsControl does, or a MissingMemberException is thrown at run
            ' time.
            Return CObj(_ctrl).IsReadOnly
        End Get
    End Property

    Public ReadOnly Property IsEnabled As Boolean
        Get
            ' This is also late-bound, so the inner object needs an IsEnabled member.
            Return CObj(_ctrl).IsEnabled
        End Get
    End Property
End Class
