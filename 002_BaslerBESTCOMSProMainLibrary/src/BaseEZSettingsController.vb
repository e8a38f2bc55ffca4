Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.ConfigSettings

Public Class BaseEZSettingsController
    Inherits BaseDataController
    Implements IEZController

#Region " Data "
    ' Change screen disabled message for fred version values as it may also apply to factory version.
    Private ReadOnly _screenDisabledInvalidVersion As String = MLString.ml_string(261, "This screen is disabled because one or more blocks associated with the screen have inappropriate version numbers")

    Private _dataEx As EZDataExchangeSettings
    Private _blockUtils As DBBlockUtils
    Private _configType As ConfigType = ConfigType.Settings
    Protected _ezsettingsrules As EZSettingsControllerRules

    Private _ShowRAMDisabledMsg As Boolean

    ' Added variable to classify these by the block names and moved to here and removed from each child controller.
    Private _DxBlock As DXBlock = Nothing
#End Region

#Region " Initialization "
    ''' <summary>
    ''' Initialize EZ Controller.
    ''' </summary>
    ''' <param name="app">The application instance.</param>
    ''' <param name="viewText">The view title.</param>
    ''' <param name="viewType">The type of view to create.</param>
    ''' <param name="controllerName">The name of this controller.</param>
    ''' <remarks>controllerName, commController, commBlock and genericComm Block are defaulted if not specified</remarks>
    Protected Overrides Sub Initialize(ByVal app As IApplication,
                                       ByVal viewNameSuffix As String,
                                       ByVal viewText As String,
                                       ByVal viewName As String,
                                       ByVal viewType As TreeViewCollection.TreeViewLoadType,
                                       ByVal controllerName As String,
                                       ByVal templateName As String)
        ' Set our configuration type based on whether we are connected to the device or not
        If app.IsConnected = True Then
            ' A DxBlock passed to CreateEZView is already set here, so this setter also pushes
            ' the type into it. Connected means live values (Runtime); offline means Settings.
            Me.ConfigurationType = ConfigType.Runtime
        Else
            Me.ConfigurationType = ConfigType.Settings
        End If

        MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)
    End Sub

    ' Modified for ViewName property
    Protected Overrides Sub InitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        'set auto refresh faster if needed
        AutoRefreshTimeIntervalMS = 3000
    End Sub

    Protected Overrides Sub InitScreenRules()
        ' Rules returns this typed copy, so it is Nothing until this runs and again after
        ' Destroy.
        _rules = New EZSettingsControllerRules()
        _rules.Initialize(CType(Me, BaseController))
        _ezsettingsrules = CType(_rules, EZSettingsControllerRules)
    End Sub

    Protected Overrides Sub InitCustom()
        InitEZLibrary()
    End Sub

    ''' <summary>
    ''' Initialization of EZ Library
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub InitEZLibrary()
        Try
            ' The screen is built from the database first. InitControls at the end then works
            ' on the controls created here.
            EZScreenDefBuilder.BuildScreen(Me.App.GetDatabase, View, ControllerName, View.Name)

            ' A block handed in through CreateEZView is kept. A new one is made only when none
            ' was supplied.
            If DxBlock Is Nothing Then DxBlock = New DXBlock(App, Me.ConfigurationType)

            If _blockUtils Is Nothing Then _blockUtils = New DBBlockUtils(App)

            ' Unlike the block and utilities above, this is created again on every call.
            _dataEx = New EZDataExchangeSettings(View, App, ConfigurationType, DxBlock, New FnDXAppFormulaDelegate(AddressOf BindFormulas.FnAppFormula))
            ' This hook runs after _dataEx exists, so overrides can set options before
            ' controls are initialized.
            SetDXOptions()

            ' check to see if autorefresh of ram is on
            If Me.ShowRAMDisabledMsg AndAlso Me.IsRamRefreshEnabled = False Then
                If MsgBox(MLString.ml_string(317, "Warning: Auto Refresh of Ram Values is turned off. Would you like to turn it on?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, MLString.ml_string(318, "RAM Refresh is Turned Off")) = MsgBoxResult.Yes Then
                    Me.EnableRamRefresh(True)
                End If
            End If

            EZLibraryInitControls()
        Catch ex As Exception
            ' Any failure is logged and swallowed. dataEx can then be Nothing, so code using
            ' it must allow for that.
            Log.Error(ex)
        End Try

    End Sub

    Protected Overridable Sub EZLibraryInitControls()
        ' There is no Nothing check here, unlike EZLibararyUpdateAllControls.
        dataEx.InitControls()
    End Sub

    Protected Overridable Sub InitSingleControl(ctrl As Control)
    End Sub

    Protected Overridable Sub SetDXOptions()
    End Sub
#End Region

#Region " Properties "
    Protected Overridable Sub EZLibararyUpdateAllControls()
        If dataEx IsNot Nothing Then
            dataEx.UpdateControls()
        End If
    End Sub

    ''' <summary>
    ''' Change the type through this property, not the field, so DxBlock and the data exchange
    ''' stay in step.
    ''' </summary>
    Public Overridable Property ConfigurationType() As ConfigType Implements IEZController.ConfigurationType
        Get
            Return _configType
        End Get
        Set(value As ConfigType)
            _configType = value
            If DxBlock IsNot Nothing Then
                DxBlock.ConfigurationType = _configType
            End If
            If _dataEx IsNot Nothing Then
                _dataEx.ConfigurationType = _configType
            End If
        End Set
    End Property

    Public ReadOnly Property LogBlockUtils As DBBlockUtils
        Get
            Return _blockUtils
        End Get
    End Property

    Public ReadOnly Property dataEx As EZDataExchangeSettings
        Get
            Return _dataEx
        End Get
    End Property

    Protected Overrides ReadOnly Property Rules() As BaseRules
        Get
            Return _ezsettingsrules
        End Get
    End Property

    Protected Property ShowRAMDisabledMsg() As Boolean
        Get
            Return _ShowRAMDisabledMsg
        End Get
        Set(ByVal value As Boolean)
            _ShowRAMDisabledMsg = value
        End Set
    End Property

    ''' <summary> DXBlock is used to handle IsAssigned, GetInfo and "Execute" calls.</summary>
    Protected Property DxBlock() As DXBlock
        Get
            Return _DxBlock
        End Get
        Set(value As DXBlock)
            _DxBlock = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the message typically used for an invalid block version 
    ''' "This screen is disabled because one or more blocks associated with the screen have inappropriate version numbers".
    ''' for screens disabled because of unsupported firmware.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected ReadOnly Property ScreenDisabledInvalidBlockVersionMessage() As String
        Get
            Return _screenDisabledInvalidVersion
        End Get
    End Property

#End Region

#Region " Methods "
    ' Added code to destroy Base class members LogBlockUtils and EZDataEx to make a new interface.
    Public Overrides Sub Destroy()
        ' Each member is set to Nothing after disposal, so a second Destroy skips them.
        Using (Log.VerboseCall())

            ' Destroy Base class members
            If Not _ezsettingsrules Is Nothing Then
                _ezsettingsrules.Dispose()
                _ezsettingsrules = Nothing
            End If

            If Not _dataEx Is Nothing Then
                _dataEx.Dispose()
                _dataEx = Nothing
            End If
            ' END Destroy Base class members

            ' added dereferencing here.
            If DxBlock IsNot Nothing Then
                ' A block passed in through CreateEZView is disposed here too. The caller must
                ' not use it after Destroy.
                DxBlock.Dispose()
                DxBlock = Nothing
            End If

            If Not _blockUtils Is Nothing Then
                _blockUtils.Dispose()
                _blockUtils = Nothing
            End If

            ' added the base call in here, just like was done for AIC class in SCOPE.
            MyBase.Destroy()
        End Using
    End Sub

    Protected Overrides Sub UpdateScreen()
        ' Control data is refreshed before the base screen update runs.
        EZLibararyUpdateAllControls() 'calls the EZLibraryUpdate that gets the data updated
        MyBase.UpdateScreen()
    End Sub

    Public Overridable Function IsRamRefreshEnabled() As Boolean
        Return UserSettings.Get.Core.RAMRefreshEnabled
    End Function

    Public Overridable Function EnableRamRefresh(ByVal enable As Boolean) As Boolean
        UserSettings.Get.Core.RAMRefreshEnabled = enable
    End Function

    ''' <summary> Create a view.  DXBlock is for screens and used to handle IsAssigned and "Execute" calls. </summary>
    ''' <param name="app">The IApplication object.</param>
    ''' <param name="viewName">The database viewname of the screen to create.</param>
    ''' <param name="Title">The Screen Title, typically used as the tab title.</param>
    ''' <param name="dxBlk">The DXBlock constructed with the current application with the DXBlockname.</param>
    ''' <returns>The view to be returned.</returns>
    ''' <remarks></remarks>
    Public Function CreateEZView(ByVal app As IApplication, ByVal viewName As String, Optional ByVal Title As String = "", Optional ByVal dxBlk As DXBlock = Nothing) As BaseView
        ' This must be assigned before Initialize so InitEZLibrary reuses it. Nothing lets
        ' InitEZLibrary create one.
        DxBlock = dxBlk
        ' The controller name is the runtime type name of the subclass.
        Initialize(app, String.Empty, Title, viewName, TreeViewCollection.TreeViewLoadType.Settings, Me.GetType.Name, String.Empty)
        ' View exists only after Initialize, so the security level is copied here.
        View.MinimumSecurityLevel = Me.MinimumSecurityLevel
        Return Me.View
    End Function

    Private Function GetControlList() As IEnumerable(Of Control)
        Return Me.GetAllViewControls(GetType(IEZSettingsControl))
    End Function

    Public Overrides Sub SetControlsReadOnlyProperty(ByVal ro As Boolean)
        Dim ctrls As IEnumerable(Of Control) = Me.GetControlList()
        ' Each control is cast to IEZControl as the loop runs.
        For Each ctrl As IEZControl In ctrls
            ctrl.DXReadOnly(ro)
        Next
    End Sub

    Public Overrides Sub SetControlsEnabledProperty(ByVal enabled As Boolean)
        Dim ctrls As IEnumerable(Of Control) = Me.GetControlList()
        For Each ctrl As IEZControl In ctrls
            ctrl.DXEnable(enabled)
        Next
    End Sub

#Region " Debug Helper "
    Protected Friend Overrides Sub ShowControlProperties(show As Boolean)
        BaseEZControllerUtils.ShowControlProperties(show, GetAllViewControls(Nothing))
    End Sub

    Protected Friend Overrides Sub ReportAllControlProperties()
        BaseEZControllerUtils.ReportAllControlProperties(GetAllViewControls(Nothing), Me)
    End Sub
#End Region

#End Region

End Class
