' Drives a metering screen: it builds the screen's controls from the application database, creates
' an EZDataExchangeMetering over the view, and refreshes the meter controls through it. When
' connected, auto-refresh runs every 500 ms, and each UpdateScreen pushes values into the controls
' through EZLibararyUpdateAllControls. Whether later updates happen is recomputed after every
' rules pass in EndRunAllRules, and ConfigurationType is kept in step between the controller and
' the exchange. Destroy stops the refresh before it releases the exchange.
Imports Basler.BESTCOMSPro.Utilities

Public Class BaseEZMeterController
    Inherits BaseDataController
    Implements IEZController

    Private _dataEx As EZDataExchangeMetering
    Private _configType As ConfigType = ConfigType.Device
    Private _updateMeterControls As Boolean = True

    Protected Overrides Sub Initialize(ByVal app As IApplication, ByVal viewNameSuffix As String, ByVal viewText As String, ByVal viewName As String, ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal controllerName As String, ByVal templateName As String)
        ' The configuration type is set before the base initialization runs, so it is already in
        ' place when the data exchange is created with it. Connected means device data; otherwise
        ' it is file data.
        If app.IsConnected Then
            ConfigurationType = ConfigType.Device
        Else
            ConfigurationType = ConfigType.File
        End If
        MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)
    End Sub

    Protected Overrides Sub InitCustom()
        Try
            'First convert the Classic Library to EZLibrary
            EZScreenDefBuilder.BuildScreen(App.GetDatabase, View, ControllerName, View.Name)

            _dataEx = New EZDataExchangeMetering(View, App, ConfigurationType, AddressOf BindFormulas.FnAppFormula)
            dataEx.InitControls()
            View.AutoScrollMinSize = Nothing
        Catch ex As Exception
            Log.Error(ex)
        End Try
    End Sub

    Protected Overrides Sub InitScreenRules()
        MyBase.InitScreenRules()
        _rules.AddRule_IfNotConnectedDisableScreen()
    End Sub


    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewname As String, ByVal viewnamesuffix As String, ByVal viewText As String)
        If app.IsConnected Then
            ' When not connected, no refresh timer is started here.
            AutoRefreshTimeIntervalMS = 500
            AutoRefreshEnabled = True
            StartAutoRefresh()
        End If
        View.AutoScrollPosition = New Drawing.Point(0, 0)
        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
    End Sub

    Public Overrides Sub Destroy()
        ' Refresh is stopped before the exchange is disposed and cleared; later update calls then
        ' see Nothing and skip their work.
        StopAutoRefresh()
        If _dataEx IsNot Nothing Then
            _dataEx.Dispose()
            _dataEx = Nothing
        End If
        MyBase.Destroy()
    End Sub

    Protected ReadOnly Property dataEx As EZDataExchangeMetering
        Get
            Return _dataEx
        End Get
    End Property

    Public Property ConfigurationType As ConfigType Implements IEZController.ConfigurationType
        Get
            Return _configType
        End Get
        Set(ByVal value As ConfigType)
            _configType = value
            ' Until the exchange exists, only the field is set; the exchange gets the value later
            ' through its constructor in InitCustom.
            If _dataEx IsNot Nothing Then
                _dataEx.ConfigurationType = _configType
            End If
        End Set
    End Property

    Public Function GetViewBlockNumber(ByVal viewName As String) As Integer
        Return dataEx.DBData.DB.GetViewBlockNumber(viewName)
    End Function

    Protected Overrides Sub UpdateScreen()
        EZLibararyUpdateAllControls()
        MyBase.UpdateScreen()
    End Sub

    Protected Overrides Sub EndRunAllRules()
        MyBase.EndRunAllRules()
        ' Periodic meter updates are allowed only when auto-refresh is possible and the screen
        ' shows device data. For example, a file configuration sets this to False even while
        ' connected.
        _updateMeterControls = CanAutoRefresh And ConfigurationType = ConfigType.Device
    End Sub

    Protected Overridable Sub EZLibararyUpdateAllControls()
        If dataEx IsNot Nothing Then
            ' The first screen update always fills the controls and scrolls back to the top,
            ' whatever the flag says; later updates depend on _updateMeterControls.
            If MyBase.InitialScreenUpdate Then
                dataEx.UpdateControls()
                View.AutoScrollPosition = New Drawing.Point(0, 0)
            Else
                If _updateMeterControls Then
                    dataEx.UpdateControls()
                Else
                    'No Meter Controls update while we are in this mode
                End If
            End If
        End If
    End Sub

    Private Function GetControlList() As IEnumerable(Of Control)
        ' Only controls that implement IEZMeterControl are affected by the read-only and enabled
        ' setters below.
        Return GetAllViewControls(GetType(IEZMeterControl))
    End Function


    Public Overrides Sub SetControlsReadOnlyProperty(ByVal ro As Boolean)
        Dim cList = GetControlList()
        For Each ctrl As IEZControl In cList
            ctrl.DXReadOnly(ro)
        Next
    End Sub

    Public Overrides Sub SetControlsEnabledProperty(ByVal enabled As Boolean)
        Dim cList = GetControlList()
        For Each ctrl As IEZControl In cList
            ctrl.DXEnable(enabled)
        Next
    End Sub

    Protected Friend Overrides Sub ShowControlProperties(ByVal show As Boolean)
        BaseEZControllerUtils.ShowControlProperties(show, GetAllViewControls(Nothing))
    End Sub


    Protected Friend Overrides Sub ReportAllControlProperties()
        BaseEZControllerUtils.ReportAllControlProperties(GetAllViewControls(Nothing), Me)
    End Sub
End Class
