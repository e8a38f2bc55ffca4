Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' A device domain as the plug-ins make it: the settings file opened over ccTool, and the device
''' application members (IDeviceApp) the screens ask for passed to the device.
''' </summary>
Friend Class DeviceAppDomain
    Inherits TestDomain
    Implements IDeviceApp

    ''' <summary>
    ''' Opens the settings file with SettingsFile's defaults (a DECS-2100 AVR block with SETPOINT
    ''' 123), which is made once per test run and shared by every instance.
    ''' </summary>
    Friend Sub New(ByVal ParamArray databaseRows As Object()())
        MyBase.New(StandIn.SettingsFile)
        ' Set after the file is opened and before any screen is made, as DatabaseFileNamenPath
        ' must return it when screens read their definitions.
        DatabaseFile = MakeDatabase(databaseRows)
    End Sub

    Public Function GetACTViewUtils() As App.ACTViewUtils Implements IDeviceApp.GetACTViewUtils
        Return Device.GetACTViewUtils()
    End Function

    ''' <summary>
    ''' No attention controller is made; callers get Nothing.
    ''' </summary>
    Public Function GetAttentionViewController(eventDoc As App.IEventsDocument) As IAttentionController Implements IDeviceApp.GetAttentionViewController
        Return Nothing
    End Function

    Public Function GetConfigurationDifferences(filter As ConfigDiffReportFilters) As String Implements IDeviceApp.GetConfigurationDifferences
        Return Device.GetConfigurationDifferences(filter)
    End Function

    Public Function GetDiagramView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper Implements IDeviceApp.GetDiagramView
        Return Device.GetDiagramView(type, hwnd)
    End Function

    Public Function GetNavigationView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper Implements IDeviceApp.GetNavigationView
        Return Device.GetNavigationView(type, hwnd)
    End Function

    Public Function GetExecutionViewUtils() As App.ExeViewUtils Implements IDeviceApp.GetExecutionViewUtils
        Return Device.GetExecutionViewUtils()
    End Function

    Public Function GetMainlineViewUtils() As App.IMainlineViewUtils Implements IDeviceApp.GetMainlineViewUtils
        Return Device.GetMainlineViewUtils()
    End Function

    Public Function GetTableStates() As String Implements IDeviceApp.GetTableStates
        Return Device.GetTableStates()
    End Function

    Public Function GetMonitorUtils(monitorID As String) As App.MonitorViewUtils Implements IDeviceApp.GetMonitorUtils
        Return Device.GetMonitorUtils(monitorID)
    End Function

    ''' <summary>
    ''' ControllerID and ControllerName come from the opened file's ProductInfo, not from the
    ''' device.
    ''' </summary>
    Public ReadOnly Property ControllerID As Integer Implements IDeviceApp.ControllerID
        Get
            Return ProductInfo.ControllerID
        End Get
    End Property

    Public ReadOnly Property ControllerName As String Implements IDeviceApp.ControllerName
        Get
            Return ProductInfo.ControllerType
        End Get
    End Property

    ''' <summary>
    ''' Never assigned, so it always reads 0.
    ''' </summary>
    Public ReadOnly Property ControllerAddress As Integer Implements IDeviceApp.ControllerAddress

    Public ReadOnly Property DesKey As String Implements IDeviceApp.DesKey
        Get
            Return Device.DesKey
        End Get
    End Property

    Public ReadOnly Property DesIV As String Implements IDeviceApp.DesIV
        Get
            Return Device.DesIV
        End Get
    End Property

    Public ReadOnly Property RamRefreshTask As IJob Implements IDeviceApp.RamRefreshTask
        Get
            Return Device.RamRefreshTask
        End Get
    End Property

    ''' <summary>
    ''' Always False, whatever connection the domain was given.
    ''' </summary>
    Public Function IsBridgeConnect() As Boolean Implements IDeviceApp.IsBridgeConnect
        Return False
    End Function

    Public Sub SaveControllerState() Implements IDeviceApp.SaveControllerState
        Device.SaveControllerState()
    End Sub

    Public ReadOnly Property ConfigurationList As App.ConfigList Implements IDeviceApp.ConfigurationList
        Get
            Return Device.ConfigurationList
        End Get
    End Property

    Public ReadOnly Property CrossReferenceReport As App.CrossReferenceReport Implements IDeviceApp.CrossReferenceReport
        Get
            Return Device.GetCrossReferenceReport()
        End Get
    End Property

    Public ReadOnly Property UserDefinitions As App.UserDefinitionsList Implements IDeviceApp.UserDefinitions
        Get
            Return Device.UserDefinitions
        End Get
    End Property

    Public Function ImportMonitor(fileName As String) As App.Monitor Implements IDeviceApp.ImportMonitor
        Return Device.ImportMonitor(fileName)
    End Function

    ''' <summary>Blocks the tests saw bought; none should be when a key is refused.</summary>
    Friend ReadOnly Purchased As New List(Of Integer)

    ''' <summary>
    ''' The number is recorded before the device is asked, so Purchased holds every request,
    ''' including ones the device answers False to.
    ''' </summary>
    Public Function PurchaseBlock(blockNumber As Integer) As Boolean Implements IDeviceApp.PurchaseBlock
        Purchased.Add(blockNumber)
        Return Device.PurchaseBlock(blockNumber)
    End Function

    ''' <summary>
    ''' Purchases made through this call are not recorded in Purchased.
    ''' </summary>
    Public Function PurchaseBlocks(blockList As List(Of String)) As Boolean Implements IDeviceApp.PurchaseBlocks
        Return Device.PurchaseBlocks(blockList)
    End Function

    Public Sub RemoveBlock(blockName As String) Implements IDeviceApp.RemoveBlock
        Device.RemoveBlock(blockName)
    End Sub

    Public Sub SetInitials(initials As String) Implements IDeviceApp.SetInitials
        Device.SetInitials(initials)
    End Sub

    Public Function Validate(errorsOnly As Boolean, readTables As Boolean, Optional version As Integer = 1) As String Implements IDeviceApp.Validate
        Return Device.Validate(errorsOnly, readTables, version)
    End Function

    ''' <summary>
    ''' The flag is inverted before forwarding: showErrors True passes False to the device's
    ''' VerifyResolve, and the default True does the same.
    ''' </summary>
    Public Function VerifyResolve(Optional showErrors As Boolean = True) As String Implements IDeviceApp.VerifyResolve
        Return Device.VerifyResolve(Not showErrors)
    End Function
End Class
