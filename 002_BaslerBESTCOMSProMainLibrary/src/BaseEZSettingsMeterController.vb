Imports System.Collections.Generic
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX


''' <summary>
'''   Same as BaseEZSettingsController, but adds meter elements processing.
''' </summary>
Public Class BaseEZSettingsMeterController
  Inherits BaseEZSettingsController

#Region " Variables "

  Private _dataExMetering As EZDataExchangeMetering
  ''' <summary>
  ''' Counts update passes since settings were last read. It is reset to 0 when settings are read
  ''' and bumped at the end of each pass, so with a ratio of 6 settings are read on every sixth
  ''' pass.
  ''' </summary>
  Private _msCount As Integer
  ''' <summary>
  ''' Recomputed after every rules run. It is true only when auto-refresh is allowed and the
  ''' screen is online.
  ''' </summary>
  Private _updateMeterControls As Boolean = True

#End Region

#Region " Constructor "

  Public Sub New()
    MyBase.New()
    ' Meter data refreshes every pass. Settings are re-read once for every six passes.
    SettingToMeterUpdateRatio = 6
  End Sub

#End Region

#Region " Protected Methods "
  Protected Overrides Sub Initialize(app As IApplication, viewNameSuffix As String, viewText As String, viewName As String, viewType As TreeViewCollection.TreeViewLoadType, controllerName As String, templateName As String)
    'Must set configuration type appropriately before calling base initialize because in
    'base initialize it checks the screen security level based on the configuration type.
    If app.IsConnected Then
      ConfigurationType = ConfigType.OnlineMode
    Else
      ConfigurationType = ConfigType.OfflineMode
    End If

    MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)
  End Sub

  Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)
    MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
    'View sets auto-refresh time so we're just setting it to general default.
    AutoRefreshTimeIntervalMS = 500
  End Sub


  ''' <summary>
  ''' Overrides base class to support data exchange binding.
  ''' </summary>
  Protected Overrides Sub InitCustom()
    Try
      ' The metering exchange is built before base initialization runs, so it already exists
      ' when base initialization proceeds.
      _dataExMetering = New EZDataExchangeMetering(View, App, ConfigurationType, AddressOf BindFormulas.FnAppFormula)
      MyBase.InitCustom()
    Catch ex As Exception
      ' The failure is only logged. _dataExMetering can stay Nothing, which the update, property
      ' and destroy paths check for.
      Log.Error(ex)
    End Try
  End Sub

  ''' <summary>
  '''  Initializes the data exchange and calls to any derived class
  ''' </summary>
  Protected Overrides Sub EZLibraryInitControls()
    MyBase.EZLibraryInitControls()
    dataExMetering.InitControls()
  End Sub


  ''' <summary>
  ''' We we do our logic as a timer function.  We need all rules
  ''' to run.  This gets called before even the timer events.
  ''' </summary>
  Protected Overrides Sub EndRunAllRules()
    MyBase.EndRunAllRules()

    'Need to check whether auto-refresh is enabled regardless of what we read from settings or meter.  If an error occurs,
    'auto-refresh is disabled in base class.
    _updateMeterControls = CanAutoRefresh And ConfigurationType = ConfigType.OnlineMode
  End Sub

  Public Overrides Sub Destroy()
    Using log.VerboseCall()
      ' Auto-refresh is stopped before the exchange is disposed, so no refresh pass uses a
      ' disposed exchange.
      StopAutoRefresh()
      If _dataExMetering IsNot Nothing Then
        _dataExMetering.Dispose()
        _dataExMetering = Nothing
      End If
      MyBase.Destroy()
    End Using
  End Sub


#End Region

#Region " Properties "
  Protected ReadOnly Property dataExMetering As EZDataExchangeMetering
    Get
      Return _dataExMetering
    End Get
  End Property

  Public Overrides Property ConfigurationType As ConfigType
    Get
      Return MyBase.ConfigurationType
    End Get
    Set(newConfigType As ConfigType)
      MyBase.ConfigurationType = newConfigType
      If _dataExMetering IsNot Nothing Then
        ' Initialize assigns this before the exchange may exist, so the copy is skipped while it
        ' is Nothing.
        _dataExMetering.ConfigurationType = MyBase.ConfigurationType
      End If
    End Set
  End Property

  ''' <summary>
  ''' Number of times setting must be updated before meter data is updated.
  ''' </summary>
  Protected Property SettingToMeterUpdateRatio As Integer
#End Region

#Region " Private/Protected Methods "

  ''' <summary>
  ''' Call the real update methods.
  ''' </summary>
  Protected Overrides Sub EZLibararyUpdateAllControls()
    Try
      '   Settings Data Exchange.
      If dataEx IsNot Nothing Then
        ' The first update reads settings regardless of the counter.
        If InitialScreenUpdate Then
          dataEx.UpdateControls()
        ElseIf _msCount = SettingToMeterUpdateRatio Then
          dataEx.UpdateControls()
          _msCount = 0
        End If
      End If

      '   Metering Data Exchange.
      If dataExMetering IsNot Nothing Then
        ' The first update reads meters even when offline or when auto-refresh is off.
        If InitialScreenUpdate Then
          dataExMetering.UpdateControls()
        ElseIf _updateMeterControls Then
          ' After the first pass, meters refresh on every pass, but only while online with
          ' auto-refresh allowed.
          dataExMetering.UpdateControls()
        End If
      End If

      '   Bump up the counter for setting
      _msCount += 1
    Catch ex As Exception
      ' The counter increment sits inside the Try, so a failed pass does not advance it.
      Log.Error(ex)
    End Try
  End Sub

  Private Function GetControlList() As IEnumerable(Of Windows.Forms.Control)
    ' Settings controls come first, then meter controls. A control implementing both interfaces
    ' appears twice and is set twice. Every listed control must implement IEZControl, or the
    ' cast in the callers' loops throws.
    Dim controls = GetAllViewControls(GetType(IEZSettingsControl)).ToList
    controls.AddRange(GetAllViewControls(GetType(IEZMeterControl)))
    Return controls
  End Function

  Public Overrides Sub SetControlsReadOnlyProperty(ro As Boolean)
    '   Now loop through all the ones we could find.
    For Each ctrl As IEZControl In GetControlList()
      ctrl.DXReadOnly(ro)
    Next
  End Sub

  Public Overrides Sub SetControlsEnabledProperty(enabled As Boolean)
    '   Now loop through all the ones we could find.
    For Each ctrl As IEZControl In GetControlList()
      ctrl.DXEnable(enabled)
    Next
  End Sub

#End Region

End Class
