' Lets the host reach a Basler device for ACT, attention, diagram, execution and monitor views,
' memory export, the configuration-difference report, controller identity, block purchase,
' validation and RAM refresh. Many of its members repeat IDevice signatures exactly. Unlike
' IDevice, it declares no events and does not inherit IDisposable.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports System.IO

''' <summary>
''' Basler master interface (Device App - version 2)
''' </summary>
''' <remarks>This interface will permit Bestcomspro to communicate with Basler devices that subscribe to it</remarks>
Public Interface IDeviceApp

#Region "ACT - Tools"
    Function GetACTViewUtils() As App.ACTViewUtils

#End Region

#Region "Attentions"
    ''' <summary>
    ''' Builds the attention controller from the IEventsDocument the caller supplies.
    ''' </summary>
    Function GetAttentionViewController(eventDoc As App.IEventsDocument) As IAttentionController

#End Region

    Function GetConfigurationDifferences(filter As ConfigDiffReportFilters) As String

#Region "Diagram View"

    Function GetDiagramView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper

    Function GetNavigationView(type As ConfigType, hwnd As IntPtr) As App.IDiagramViewWrapper

#End Region

#Region "Execution View - Mainline Metering Utilities"

    Function GetExecutionViewUtils() As App.ExeViewUtils

    Function GetMainlineViewUtils() As App.IMainlineViewUtils

#End Region

#Region "Memory Export"

    ''' <summary>
    ''' Gets the tables states file used by the memory export feature
    ''' </summary>
    Function GetTableStates() As String

#End Region

#Region "Monitor functions"

    Function GetMonitorUtils(monitorID As String) As App.MonitorViewUtils

#End Region

    ''' <summary>
    ''' ControllerID, ControllerName and ControllerAddress are read-only here and have no
    ''' counterpart setters in this interface.
    ''' </summary>
    ReadOnly Property ControllerID() As Integer

    ReadOnly Property ControllerName() As String

    ReadOnly Property ControllerAddress() As Integer

    ReadOnly Property DesKey As String

    ReadOnly Property DesIV As String

    ReadOnly Property RamRefreshTask As IJob

    Function IsBridgeConnect() As Boolean

    Sub SaveControllerState()

    ReadOnly Property ConfigurationList As App.ConfigList

    ''' <summary>
    ''' A property here, where IDevice offers GetCrossReferenceReport as a function.
    ''' </summary>
    ReadOnly Property CrossReferenceReport As App.CrossReferenceReport

    ReadOnly Property UserDefinitions As App.UserDefinitionsList

    Function ImportMonitor(fileName As String) As App.Monitor

    Function PurchaseBlock(blockNumber As Integer) As Boolean

    ''' <summary>
    ''' Requires a List(Of String), which is narrower than the IEnumerable that IDevice accepts.
    ''' </summary>
    Function PurchaseBlocks(blockList As List(Of String)) As Boolean

    Sub RemoveBlock(blockName As String)

    Sub SetInitials(initials As String)

    ''' <summary>
    ''' Same signature as IDevice.Validate, with version defaulting to 1.
    ''' </summary>
    Function Validate(errorsOnly As Boolean, readTables As Boolean, Optional version As Integer = 1) As String

    Function VerifyResolve(Optional showErrors As Boolean = True) As String

End Interface
