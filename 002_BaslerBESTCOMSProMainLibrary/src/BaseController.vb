Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.Utilities.Extensions
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Base for every screen controller. Derived classes supply the view and the initialization,
''' and this class tracks activation and marshals refresh, activate and deactivate calls onto
''' the view's UI thread.
''' </summary>
Public MustInherit Class BaseController

#Region "Events"
       Protected Event BeginInitialization()
	Protected Event EndInitialization()
       Public Event MaxNumOfUpdateExceptionsReached()

	Protected Event ScreenUpdated()

       Protected Event SecurityLevelChanged(ByVal newSecurityLevel As Integer)
       Protected Event StateChanged(ByVal newState As ControllerState)
       Protected Event ConfigChanged(ByVal newConfig As ConfigType, ByVal context As Object)
       Protected Event BlockAssignmentChanged(ByVal blockName As String)
       Protected Event PluginClosing()
	Protected Event ViewClosing()
       Protected Event ConfigFileChanged(ByVal configFileName As String)
#End Region

#Region "Members"
       Private WithEvents _app As IApplication
	''' <summary>
	''' Created once per instance, so ID stays the same for the controller's whole life and
	''' differs between controllers built from the same template.
	''' </summary>
	Private ReadOnly _guid As String = System.Guid.NewGuid().ToString
       Private _view As BaseView
       Private _isActivated As Boolean
       Private _controllerName As String
	Private _initialScreenUpdate As Boolean = True
       Private _log As Logger
       Private _Initialized As Boolean
       Private _MinimumSecurityLevel As Integer = 1

       Protected MustOverride Sub CreateView(ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String, ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal templateName As String)
       Protected MustOverride Sub InitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
#End Region

	''' <summary>
	''' This method needs to be called immediately after constructing this object to the templateName doesn't need to be given out to all the derived controllers.
	''' </summary>
	''' <param name="app">Reference to the application</param>
       ''' <param name="viewNameSuffix">Unique for the json template name based on IED type and device interface.Used for getting the appropriate resource from Resx/json based on the IED type and device interface.</param>
	''' <param name="viewText">Tool tip text - used by the view name monitor</param>
       ''' <param name="viewName">Full name                - used by the view name monitor, logging etc.</param>
	''' <param name="viewType">Protection or configuration etc. - used by the view name monitor etc.</param>
	''' <param name="controllerName">Controller name - BaseController::ControllerName does not get assigned until into after this share is entered</param>
	''' <param name="templateName">Unique template name to be used for getting the applicable Json templates corresponding to the view.</param>
	''' <remarks></remarks>
       Protected Overridable Sub Initialize(ByVal app As IApplication, ByVal viewNameSuffix As String, ByVal viewText As String, ByVal viewName As String, ByVal viewType As TreeViewCollection.TreeViewLoadType, ByVal controllerName As String, ByVal templateName As String)
           ' Assigning the WithEvents field attaches the block assignment and config file
           ' handlers below to this application object.
           _app = app
		_controllerName = controllerName
		Log.InfoFormat("Initialize {0}({1})", controllerName, viewName)
	End Sub

       Protected Overridable Sub PreInitializeController(ByVal app As IApplication, ByVal viewName As String, ByVal viewNameSuffix As String, ByVal viewText As String)
       End Sub

       Protected Overridable Sub OnBeginInitialization()
           RaiseEvent BeginInitialization()
       End Sub

	Protected Overridable Sub OnEndInitialization()
		RaiseEvent EndInitialization()
	End Sub

#Region "Properties"
       Public ReadOnly Property App() As IApplication
		Get
			Return _app
		End Get
	End Property

       Protected ReadOnly Property ControllerName() As String
           Get
               Return _controllerName
           End Get
       End Property

       Protected ReadOnly Property Log() As Logger
           Get
               ' Before Initialize and after Destroy there is no application, so logging falls
               ' back to the shared current logger.
               If _app Is Nothing Then
                   Return Logger.Current
               Else
                   ' The logger name is fixed the first time it is built, using the product info
                   ' of the application present at that moment.
                   If _log Is Nothing AndAlso _app IsNot Nothing Then
                       _log = Logger.GetLogger(String.Format("{0}::{1}", _app.ProductInfo.ControllerType, Me.GetType.Name))
                   End If
                   Return _log
               End If
           End Get
       End Property
       Protected ReadOnly Property InitialScreenUpdate() As Boolean
           Get
               Return _initialScreenUpdate
           End Get
       End Property

       Public Property Initialized() As Boolean
           Get
               Return _Initialized
           End Get
           Set(ByVal Value As Boolean)
               _Initialized = Value
           End Set
       End Property
       Public ReadOnly Property ID() As String
           Get
               Return _guid
           End Get
       End Property

       Public ReadOnly Property View() As BaseView
           Get
               Return _view
           End Get
       End Property

       Protected ReadOnly Property IsActivated() As Boolean
           Get
               Return _isActivated
           End Get
       End Property

       Public Property MinimumSecurityLevel() As Integer
           Get
               Return _MinimumSecurityLevel
           End Get
           Set(ByVal value As Integer)
               _MinimumSecurityLevel = value
           End Set
       End Property
#End Region

#Region "Public/Protected Methods"
       Protected Sub CreateView(ByVal viewName As String)
           _view = App.CreateView(viewName)
       End Sub

       ''' <summary>
       ''' The view is loaded by template name and then renamed, so its Name need not match the
       ''' template it came from.
       ''' </summary>
       Protected Sub CreateView(ByVal templateName As String, ByVal viewName As String)
           _view = App.CreateView(templateName)
           _view.Name = viewName
       End Sub

	Public Overridable Sub Destroy()
		Using Log.VerboseCall()
               Log.VerboseFormat("{0}({1}) - BaseController::Destroy", ControllerName, IIf(_view IsNot Nothing, _view.Name, String.Empty))
			If _view IsNot Nothing Then
				_view.Dispose()
				_view = Nothing
			End If
               ' Clearing the WithEvents field detaches the application event handlers, so a
               ' destroyed controller stops passing on block assignment and config file changes.
               _app = Nothing
		End Using
	End Sub

	''' <summary>
	''' Called when the view is closing
	''' </summary>
	''' <remarks></remarks>
	Friend Sub OnViewClosing()
		If Me.View IsNot Nothing AndAlso Me.View.InvokeRequired Then
			' Invoke runs this same method again on the UI thread and waits for it, so Exit
			' Sub stops the body from running a second time on the calling thread.
			Me.View.Invoke(New MethodInvoker(AddressOf OnViewClosing))
			Exit Sub
		End If
           RaiseEvent ViewClosing()
       End Sub

       Public Sub ViewActivateThreadSafe()
           If Me.View IsNot Nothing AndAlso Me.View.InvokeRequired Then
               Me.View.Invoke(New MethodInvoker(AddressOf ViewActivateThreadSafe))
               Exit Sub
           End If

           ' Only allow view activate once. Multiple views such as metering may send
           ' more than one property grid active event.
           If Not IsActivated Then ViewActivate()
       End Sub

	Protected Friend Function Validate() As Boolean
		Dim isValid As Boolean = True
           ' With no view there is nothing to check, so the result counts as valid.
           If Not _view Is Nothing Then
               isValid = _view.MasterValidate()
           End If
           Return isValid
       End Function

	Protected Overridable Sub ViewActivate()
           ' Set main window title and view that's in focus
           SetViewActive()
           
           ' Force screen update
           UpdateScreenThreadSafe()
       End Sub

       Protected Sub SetViewActive()
           ' We don't call Me.OnStateChanged first so that
           ' UpdateScreen is called only once, here.
           _isActivated = True
           ' Assumes both the application and the view exist. Calling this after Destroy throws.
           App.ActiveView = View
           View.Activate()
       End Sub

       ''' <summary>
       ''' Make sure we deactivate the view one time only.
       ''' </summary>
       ''' <remarks></remarks>
       Public Sub ViewDeActivatedThreadSafe()
           If Me.View IsNot Nothing AndAlso Me.View.InvokeRequired Then
               Me.View.Invoke(New MethodInvoker(AddressOf ViewDeActivatedThreadSafe))
               Exit Sub
           End If

           ' Pairs with the guard in ViewActivateThreadSafe, so each activation is undone at most
           ' once.
           If Me.IsActivated Then
               ViewDeActivate()
           End If
       End Sub

       Protected Overridable Sub ViewDeActivate()
           ' Clear active flag
           _isActivated = False

           ' Notify view and let it do any extra deactivate work if needed
           If Not View Is Nothing AndAlso Not View.IsDisposing AndAlso Not View.IsDisposed Then
               View.DeactivateView()
           End If
       End Sub

	Public Sub OnNotifyPluginClosing()
           'It appears that telling the rich text boxes to end a timed load can 
           'cause an exception if invoked during a plugin close event.
           StopAutoRefresh()
           RaiseEvent PluginClosing()
       End Sub

       Public Sub OnSecurityLevelChanged(ByVal newSecurityLevel As Integer)
           RaiseEvent SecurityLevelChanged(newSecurityLevel)
           ' Subscribers handle the event first, so the refresh sees the new security level.
           UpdateScreenThreadSafe()
       End Sub

       Public Sub OnStateChanged(ByVal newState As ControllerState)
           RaiseEvent StateChanged(newState)
           ' Same order as the security change. Configuration changes below do not trigger a
           ' refresh by themselves.
           UpdateScreenThreadSafe()
       End Sub

       Public Sub OnConfigurationChanged(ByVal newConfig As ConfigType, ByVal context As Object)
           RaiseEvent ConfigChanged(newConfig, context)
       End Sub

       ' The base class method does nothing. It is up to the derived classes
       ' to decide if and what controls should be disabled.
       Public Overridable Sub SetControlsEnabledProperty(ByVal enable As Boolean)
       End Sub

       ' The base class method does nothing. It is up to the derived classes
       ' to decide if and what controls should be set readonly.
       Public Overridable Sub SetControlsReadOnlyProperty(ByVal ro As Boolean)

       End Sub

       Public Sub UpdateScreenThreadSafe()
           Try
               ' A refresh aimed at a missing, disposing, disposed or closed view is dropped
               ' without error.
               If Me.View IsNot Nothing AndAlso Not Me.View.IsDisposing AndAlso Not Me.View.IsDisposed AndAlso Not Me.View.IsClosed Then
                   If Me.View.InvokeRequired Then
                       Me.View.Invoke(New MethodInvoker(AddressOf UpdateScreenThreadSafe))
                       Exit Sub
                   ElseIf Me.View.IsHandleCreated Then
                       UpdateScreen()
                       ' Cleared only after UpdateScreen returns, so overrides see
                       ' InitialScreenUpdate as True throughout the first refresh.
                       _initialScreenUpdate = False
                   End If
               End If
           Catch ex As Exception
               ' Refresh errors are logged and not rethrown, so a failing screen cannot break the
               ' caller that changed state or security.
               Log.Error(ex)
           End Try
       End Sub

       Protected Overridable Sub UpdateScreen()
           OnScreenUpdated()
       End Sub

       Protected Sub OnScreenUpdated()
           If Me.View IsNot Nothing AndAlso Not Me.View.IsDisposing AndAlso Not Me.View.IsDisposed Then
               RaiseEvent ScreenUpdated()
           End If
       End Sub

       ' This is if we do not want to show a message to 
       ' the user in a window, that is, show a message box.
       ' Just show the message in the lower-right corner of the
	' current view.
       Protected Overridable Sub ShowViewMessage(ByVal msg As String)
           ' Needs both the view and the application, so it cannot be used after Destroy.
           View.ShowMessage(msg, App.ProgramData.DeviceName)
       End Sub

       Protected Friend Overridable Sub ShowControlProperties(ByVal show As Boolean)

       End Sub

       Protected Friend Overridable Sub ReportAllControlProperties()
       End Sub
#End Region

#Region "Timers"
       ' Deriving classes will override these virtual functions
       ' as needed
       Public Property AutoRefreshEnabled() As Boolean
       ''' <summary>
       ''' Default refresh period is 5000 ms, that is 5 seconds. The base class only sets the flag
       ''' and runs no timer.
       ''' </summary>
       Public Property AutoRefreshTimeIntervalMS() As Integer = 5000

       ''' <summary>
       ''' Derived classes that run a real timer override this and StopAutoRefresh.
       ''' </summary>
       Public Overridable Sub StartAutoRefresh()
           AutoRefreshEnabled = True
       End Sub

	Protected Friend Overridable Sub StopAutoRefresh()
           AutoRefreshEnabled = False
       End Sub
#End Region

	Private Sub _app_BlockAssignmentChanged(ByVal blockName As String) Handles _app.BlockAssignmentChanged
		RaiseEvent BlockAssignmentChanged(blockName)
	End Sub

       Private Sub _app_ConfigFileChanged(fileName As String) Handles _app.ConfigFileChanged
           RaiseEvent ConfigFileChanged(fileName)
       End Sub

   End Class


#Region "End Class: BaseControllerCollection"
   ''' <summary>
   ''' Class that will hold a collection of controllers as specified by a base class.
   ''' This class will maintain a record of all controllers running in the system. When a new
   ''' IED is added, a new controller will be created by the MainController for that IED.
   ''' </summary>
   ''' <remarks></remarks>
   Public Class BaseControllerCollection
       Inherits System.Collections.DictionaryBase
       Implements System.IDisposable

#Region "Members"
       Private disposedValue As Boolean = False        ' To detect redundant calls
#End Region

#Region "Public Methods"
       ''' <summary>
       ''' Reading or writing a key that is not present throws instead of returning Nothing. The
       ''' setter can only replace entries, so new controllers go through Add.
       ''' </summary>
       Default Public Property Item(ByVal key As String) As BaseController
           Get
               If Dictionary.Contains(key) Then
                   Item = CType(Dictionary.Item(key), BaseController)
               Else
                   Throw New Exception(String.Format(MLString.ml_string(51, "BaseControllerCollection.Item: Key '{0}' does not exist."), key))
               End If
           End Get
           Set(ByVal Value As BaseController)
               If Dictionary.Contains(key) Then
                   Try
                       Dictionary.Item(key) = Value
                   Catch ex As Exception
                       Throw
                   End Try
               Else
                   Throw New Exception(String.Format(MLString.ml_string(51, "BaseControllerCollection.Item: Key '{0}' does not exist."), key))
               End If
           End Set
       End Property

       Public Sub Add(ByVal value As BaseController)
           ' Use the view tool-tip as the name. Always contains the device
           'name and IP address for controllers that represent an IED.
           '
           ' Now using the views tag as the key in the dictionary when it is set.
           ' This tag should be set to the templateName parameter that was passed
           ' into InitializeController.
           If value.View.Tag IsNot Nothing Then
               Dictionary.Add(value.View.Tag.ToString(), value)
           Else
               Dictionary.Add(value.View.ToolTipText, value)
           End If
       End Sub

       ReadOnly Property Keys() As System.Collections.ICollection
           Get
               ' Live view of the keys. Adding or removing entries while enumerating it throws.
               Return Dictionary.Keys
           End Get
       End Property

       ''' <summary>
       ''' Returns a copied list, so callers may remove controllers while looping over it.
       ''' </summary>
       Public Function GetKeys() As List(Of String)
           Dim listOfKeys As New List(Of String)
           For Each j As String In Dictionary.Keys
               listOfKeys.Add(j)
           Next
           Return listOfKeys
       End Function

       ReadOnly Property Controllers() As System.Collections.ICollection
           Get
               Return Dictionary.Values
           End Get
       End Property

       Public Sub Remove(ByVal key As String)
           If Dictionary.Contains(key) Then
               Try
                   Dictionary.Remove(key)
               Catch ex As Exception
                   Throw
               End Try
           Else
               Throw New Exception(String.Format(MLString.ml_string(52, "BaseControllerCollection.Remove: Key '{0}' does not exist."), key))
           End If
       End Sub

       Public Function ControllerExists(ByVal key As String) As Boolean
           ' The underlying Hashtable throws on a Nothing key, so this returns False instead.
           If key Is Nothing Then
               Return False
           Else
               Return Dictionary.Contains(key)
           End If
       End Function

       Public Sub CopyTo(ByVal controllers() As BaseController, ByVal index As Integer)
           Dictionary.Values.CopyTo(controllers, index)
       End Sub

#End Region

#Region "IDisposable"
       ' This code added by Visual Basic to correctly implement the disposable pattern.
       Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
           ' Clear only empties the collection. The controllers it held are not destroyed here,
           ' and their owners must call Destroy.
           If Not Me.disposedValue Then
               If disposing Then
                   Me.Clear()
               End If
           End If
           ' Set even when disposing is False, so any later call does nothing.
           Me.disposedValue = True
       End Sub
       ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
       Public Overloads Sub Dispose() Implements IDisposable.Dispose
           Dispose(True)
           GC.SuppressFinalize(Me)
       End Sub
#End Region

   End Class
#End Region
