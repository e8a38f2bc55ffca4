Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Windows.Forms
Imports WeifenLuo.WinFormsUI.Docking
Imports System.IO
Imports Basler.BESTCOMSPro.Utilities
Imports System.Xml
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.TracerX
Imports DevExpress.XtraBars.Docking

''' <summary>
''' Dockable base for device views. It tracks its lifecycle through IsShown, IsClosed and
''' IsDisposing, and it persists its own state in workspace XML under the id returned by
''' GetPersistString.
''' </summary>
Public Class BaseView
    Inherits DockContent

#Region "Properties and Member Variables"
    Private _controller As BaseController
    Private _isDisposing As Boolean = False
    Private _viewMessageControl As ViewMessage
    ''' <summary>
    ''' A fresh GUID per instance, so ID differs even between two views of the same type.
    ''' </summary>
    Private _guid As String = System.Guid.NewGuid.ToString
    Private _requiredSecurityLevel As Integer
    Private _viewNameSuffix As String = String.Empty
    Private _dockManager As DevExpress.XtraBars.Docking.DockManager
    Private _defaultDockState As Stream

    Private _viewType As TreeViewCollection.TreeViewLoadType
    Private _propmode As Boolean = False
    Private _isClosed As Boolean = False
    Private _isShown As Boolean = False

    ''' <summary>
    ''' These are captured from the thread that constructs the view. Later changes to the
    ''' thread's cultures do not update them.
    ''' </summary>
    Private _currentUICulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
    Private _currentCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
    Private _viewText As String

    ''' <summary>
    ''' Create a logger for this view
    ''' </summary>
    Private _log As Logger

    ''' <summary>
    ''' The main controller object for this instance of BESTCOMS
    ''' </summary>
    <Browsable(False)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    <Localizable(False)> _
    Protected Friend ReadOnly Property Controller() As BaseController
        Get
            Return _controller
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property CurrentCulture() As CultureInfo
        Get
            Return _currentCulture
        End Get
    End Property

    <Browsable(False)> _
    Public ReadOnly Property CurrentUICulture() As CultureInfo
        Get
            Return _currentUICulture
        End Get
    End Property

    ''' <summary>
    ''' Provides access to the logger for this view
    ''' </summary>
    <Browsable(False)> _
    Protected ReadOnly Property Log() As Logger
        Get
            ' Without a controller, a new logger keyed only by Name is fetched on every call.
            ' With one, the logger is built once from controller type and Name, and later
            ' changes to Name are not reflected.
            If (_controller Is Nothing) Then
                Return Logger.GetLogger(Name)
            Else
                If _log Is Nothing Then
                    _log = Logger.GetLogger(String.Format("{0}::{1}", _controller.App.ProductInfo.ControllerType, Name))
                End If

                Return _log
            End If
        End Get
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public ReadOnly Property IsDisposing() As Boolean
        Get
            Return _isDisposing
        End Get
    End Property


    ''' <summary>
    ''' Return true if the form has been closed
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public ReadOnly Property IsClosed() As Boolean
        Get
            Return _isClosed
        End Get
    End Property

    ''' <summary>
    ''' Return true if the form has ever been completely shown
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public ReadOnly Property IsShown() As Boolean
        Get
            Return _isShown
        End Get
    End Property

    ''' <summary>
    ''' Id for this instance of the view (unique across view in all devices
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public ReadOnly Property ID() As String
        Get
            Return _guid
        End Get
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public Property MinimumSecurityLevel() As Integer
        Get
            Return _requiredSecurityLevel
        End Get
        Set(ByVal value As Integer)
            _requiredSecurityLevel = value
        End Set
    End Property

    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public Property ViewNameSuffix() As String
        Get
            Return _viewNameSuffix
        End Get
        Set(value As String)
            _viewNameSuffix = value
        End Set
    End Property

    Private _ViewName As String
    ''' <summary>
    ''' The persisted view name
    ''' We use a property so that we may add logic here later if desired (e.g., any modifications 
    ''' to the unique view name, if any.
    ''' </summary>
    ''' <value>The persisted view name</value>
    ''' <remarks></remarks>
    Public Property ViewName() As String
        Get
            Return _ViewName
        End Get
        Set(ByVal value As String)
            _ViewName = value
        End Set
    End Property

    ''' <summary>
    ''' Used to track whether or not view is setting or metering. 
    ''' </summary>
    <Browsable(False), _
    DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
    Localizable(False)> _
    Public Property ViewType As TreeViewCollection.TreeViewLoadType
        Get
            Return _viewType
        End Get
        Set(value As TreeViewCollection.TreeViewLoadType)
            _viewType = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Display an icon used by Visual Studio 
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico")
    End Sub

    ''' <summary>
    ''' The base handler and the Validating subscribers run only when CustomValidate passes.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As CancelEventArgs)
        Log.VerboseFormat("{0} - BaseView::OnValidating", Name)

        e.Cancel = Not CustomValidate()
        If Not e.Cancel Then
            MyBase.OnValidating(e)
        End If
    End Sub

    Private Sub BaseView_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        _isClosed = True
        Log.VerboseFormat("{0} - BaseView::FormClosed", Name)
    End Sub

    ''' <summary>
    ''' This does nothing if an earlier handler already cancelled. Any exception in this handler
    ''' is logged, and the close then goes ahead unless Cancel was already set.
    ''' </summary>
    Private Sub BaseView_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            Log.VerboseFormat("{0} - BaseView::FormClosing", Name)

            If Not e.Cancel Then
                If MasterValidate() Then
                    ' This is set before DeactivateView and OnViewClosing, so the controller
                    ' already sees IsDisposing as True while it shuts down.
                    _isDisposing = True
                    If _controller IsNot Nothing Then
                        'tell the view to deactivate
                        DeactivateView()
                        'tell the controller to shutdown
                        _controller.OnViewClosing()
                    End If
                Else
                    e.Cancel = True
                End If
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Init runs before LoadView so dock areas are set first. The dock snapshot is taken after
    ''' LoadView, so the default layout includes what LoadView set up.
    ''' </summary>
    Private Sub BaseView_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Log.VerboseFormat("{0} - BaseView::FormLoad", Name)

        Init()
        LoadView()

        If _dockManager IsNot Nothing Then

            SaveDockState()
            AddDockPanelHandlers()
        End If

    End Sub

#Region " Overridable Properties and Functions "

    ''' <summary>
    ''' TabText is rebuilt from _viewText on every layout. E.g. "A &amp;&amp; B" shows as "A
    ''' &amp; B" while floating and stays "A &amp;&amp; B" when docked.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal levent As System.Windows.Forms.LayoutEventArgs)
        MyBase.OnLayout(levent)

        ' XtraBars.DockPanels need to shows
        ' ampersands for the menu items and BESTCOMSPro.Utilities.Workspace uses ampersands to 
        ' delimit the URLs.
        If Not String.IsNullOrWhiteSpace(_viewText) Then
            ' App's already calling Replace, so make sure we don't do it again.
            If (Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Float) Then
                TabText = _viewText.Replace("&&", "&")
            Else
                TabText = _viewText.ToString()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only if a message was showing. The control is disposed, so the next
    ''' ShowMessage creates a new one.
    ''' </summary>
    Public Function HideMessage() As Boolean
        Dim success As Boolean = False
        If Not _viewMessageControl Is Nothing Then
            Me.Controls.Remove(_viewMessageControl)
            success = True
            _viewMessageControl.Dispose()
            _viewMessageControl = Nothing
        End If

        Return success
    End Function

    ''' <summary>
    ''' Resets current view layout with default layout.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestoreViewState()
        ' This rewinds the saved snapshot to position 0 and loads it back. Nothing happens
        ' without both a dock manager and a snapshot.
        If _dockManager IsNot Nothing AndAlso _defaultDockState IsNot Nothing Then
            SuspendLayout()
            ' Make sure Stream's seek location is at the beginning 
            _defaultDockState.Flush()
            _defaultDockState.Seek(0, System.IO.SeekOrigin.Begin)
            _dockManager.RestoreLayoutFromStream(_defaultDockState)
            ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' customErrorMessage is a composite format string with deviceName as {0}, e.g. "Unit {0}
    ''' offline" with "A1" gives "Unit A1 offline". Literal braces must be doubled.
    ''' </summary>
    Public Sub ShowMessage(ByVal customErrorMessage As String, ByVal deviceName As String)
        ShowMessage(String.Format(customErrorMessage, deviceName))
    End Sub

    ''' <summary>
    ''' Exceptions go to the event log instead of propagating, so FormClosing still reaches
    ''' OnViewClosing.
    ''' </summary>
    Public Overridable Sub DeactivateView()
        Try
            If Me.Controller IsNot Nothing Then
                Me.Controller.ViewDeActivatedThreadSafe()
            End If
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Every area except DockLeft is allowed.
    ''' </summary>
    Protected Overridable Sub Init()
        DockAreas = (DockAreas.Float Or DockAreas.Document Or DockAreas.DockBottom Or DockAreas.DockTop Or DockAreas.DockRight)
    End Sub

    ''' <summary>
    ''' TabText is captured here as the base text for OnLayout, so it must already be set. This
    ''' overload leaves _dockManager unset, so no snapshot is taken and RestoreViewState does
    ''' nothing.
    ''' </summary>
    Public Overridable Sub Initialize(ByVal controller As BaseController)
        _controller = controller
        _viewText = TabText
    End Sub

    ''' <summary>
    ''' The dock manager passed here enables the default-layout snapshot taken on Load.
    ''' </summary>
    Public Overridable Sub Initialize(ByVal controller As BaseController, dockManager As DevExpress.XtraBars.Docking.DockManager)
        _controller = controller
        _dockManager = dockManager
        _viewText = TabText
    End Sub

    ''' <summary>
    ''' Override this in derived classes to do things like check for unsaved changes before closing the form.
    ''' </summary>
    ''' <returns>Return true if it OK to close</returns>
    ''' <remarks></remarks>
    Public Overridable Function IsReadyToClose() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Must be overridden in concrete derived classes
    ''' </summary>
    Public Overridable Sub LoadView()

    End Sub

    ''' <summary>
    ''' Used to get the view name and suffix
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetPersistString() As String
        ' Gives "ViewName|ViewNameSuffix", e.g. "Settings|2". This is the View id in the
        ' workspace, so the pair must be unique among views of the same ViewType.
        Return String.Format("{0}|{1}", ViewName, ViewNameSuffix)
    End Function

    Protected Overridable Function CustomValidate() As Boolean
        Return True
    End Function

#End Region

    ''' <summary>
    ''' CustomValidate runs only if Validate succeeds. OnValidating can also call
    ''' CustomValidate, so overrides may run more than once per close.
    ''' </summary>
    Protected Friend Function MasterValidate() As Boolean
        Dim valid As Boolean = True
        If Me.Validate() AndAlso Me.CustomValidate() Then
            valid = True
        Else
            valid = False
        End If
        Return valid
    End Function

#Region "Message view"
    ''' <summary>
    ''' Nothing is shown once the user has hidden the message, until HideMessage discards that
    ''' control.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        If _viewMessageControl Is Nothing OrElse Not _viewMessageControl.UserHidMessage Then

            If _viewMessageControl Is Nothing Then
                _viewMessageControl = New ViewMessage
                _viewMessageControl.AutoSize = True
                Me.Controls.Add(_viewMessageControl)
                _viewMessageControl.Location = New System.Drawing.Point(12, 50)
                _viewMessageControl.Message = msg
                _viewMessageControl.BringToFront()
            ElseIf _viewMessageControl.UserHidMessage Then
                _viewMessageControl.Hide()
            Else
                _viewMessageControl.Message = msg
                _viewMessageControl.Enabled = True
                _viewMessageControl.Show()
            End If

            Refresh()
        End If
    End Sub
#End Region

#Region " tab page menu functions "

    ''' <summary>
    ''' Metering views close the metering controllers' views, and all other types close the
    ''' setting controllers' views. Each Close runs that view's own FormClosing validation, so a
    ''' view can refuse to close.
    ''' </summary>
    Private Sub CloseAllButThis()
        Dim count As Integer
        Dim controlCollection As BaseControllerCollection
        Dim controlKeys As List(Of String)
        If ViewType = TreeViewCollection.TreeViewLoadType.Metering Then
            count = _controller.App.MeterControllers.Count
            controlCollection = _controller.App.MeterControllers
            controlKeys = Controller.App.MeterControllers.GetKeys
        Else
            count = _controller.App.SettingControllers.Count
            controlCollection = _controller.App.SettingControllers
            controlKeys = Controller.App.SettingControllers.GetKeys
        End If


        For idx As Integer = 0 To count - 1
            Dim Controller As BaseController = controlCollection(controlKeys(idx))
            If Controller.View IsNot Me Then

                Controller.View.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The menu is suppressed when no controllers exist or this view fails validation. With a
    ''' single controller, only Close stays enabled.
    ''' </summary>
    Private Sub uiTabPageMenu_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles uiTabPageMenu.Opening
        Dim intcount As Integer
        If ViewType = TreeViewCollection.TreeViewLoadType.Metering Then
            intcount = Controller.App.MeterControllers.Count
        Else
            intcount = _controller.App.SettingControllers.Count
        End If

        If (intcount > 0 AndAlso ValidateCheck()) Then
            If (intcount = 1) Then
                uiCloseAllMenuItem.Enabled = False
                uiCloseAllButThisMenuItem.Enabled = False
            Else
                uiCloseAllMenuItem.Enabled = True
                uiCloseAllButThisMenuItem.Enabled = True
            End If
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Take a crack at validating this form and all its subforms if need be
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ValidateCheck() As Boolean
        Dim status As Boolean

        If (Not Me.Validate()) Then
            status = False
        Else
            status = True
        End If

        Return status
    End Function

    Private Sub uiCloseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCloseMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The other views are closed first, then this one.
    ''' </summary>
    Private Sub uiCloseAllMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCloseAllMenuItem.Click
        CloseAllButThis()
        Me.Close()
    End Sub

    Private Sub uiCloseAllButThisMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiCloseAllButThisMenuItem.Click
        CloseAllButThis()
    End Sub
#End Region

    Private Sub BaseView_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        _isShown = True

        Icon = [Icon]
    End Sub


#Region "Default View"

    ''' <summary>
    ''' Event handler to record view open and visibility changes. These values will be used to revert the layout 
    ''' to the chosen default view.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DockPanel_VisibilityChanged(ByVal sender As Object, 
                                    ByVal e As VisibilityChangedEventArgs)
        ' Any visibility change overwrites the default snapshot.
        SaveDockState()
    End Sub

    ''' <summary>
    ''' Record view open and visibility changes to a stream. These values will be used to revert the layout 
    ''' to the chosen default view
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveDockState()
        ' Each call replaces the previous snapshot with the full DockManager layout, closing
        ' the old stream first.
        If Not _dockManager Is Nothing Then
            If _defaultDockState IsNot Nothing Then
                _defaultDockState.Close()
                _defaultDockState.Dispose()
                _defaultDockState = Nothing
            End If

            _defaultDockState = New MemoryStream()
            _dockManager.SaveLayoutToStream(_defaultDockState)
        End If
    End Sub

    ''' <summary>
    ''' Every panel of the dock manager reports its visibility changes to DockPanel_VisibilityChanged.
    ''' </summary>
    Private Sub AddDockPanelHandlers()
        For Each panel As DevExpress.XtraBars.Docking.DockPanel In _dockManager.Panels
            AddHandler panel.VisibilityChanged, AddressOf DockPanel_VisibilityChanged
        Next
    End Sub

    Private Sub RemoveDockpanelHandlers()
        For Each panel As DevExpress.XtraBars.Docking.DockPanel In _dockManager.Panels
            RemoveHandler panel.VisibilityChanged, AddressOf DockPanel_VisibilityChanged
        Next
    End Sub

#End Region

    Private Sub BaseView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If (e.KeyCode = Keys.L) Then
            If (e.Modifiers = Keys.Control) Then
            End If
        End If

        If (e.KeyCode = Keys.E) Then
            If (e.Modifiers = Keys.Control) Then
            End If
        End If

        If (e.KeyCode = Keys.Q) Then
            If (e.Modifiers = Keys.Control) Then
            End If
        End If
    End Sub

#Region " View Serialization "

    Public Sub SerializeViewToWorkspace(writer As TextWriter)

        Using (Log.VerboseCall("SerializeViewToWorkspace: " & Name))
            ' Create a list of Property names and values defining the 
            ' state that we want to persist
            Dim settings As New Dictionary(Of String, String)

            ' Must be overridden in each view - add values to be persisted to the dictionary.
            SerializeWorkspace(settings)
            ' Add Document (main) View to XML
            writer.WriteLine(String.Format("<View id=""{0}"" type=""{1}"">", System.Security.SecurityElement.Escape(GetPersistString()), Me.ViewType))
            ' Convert our dictionary entries into the appropriate XML structure
            If settings.Count > 0 Then
                For Each setting As KeyValuePair(Of String, String) In settings
                    writer.WriteLine(String.Format("<Property name=""{0}"" value=""{1}"" />", System.Security.SecurityElement.Escape(setting.Key), System.Security.SecurityElement.Escape(setting.Value)))
                Next
            End If

            'save any specific bounds if the view is floatable
            If (IsFloat) Then
                Dim floatWin = TryCast(FloatPane.FloatWindow, MyFloatWindow)
                If floatWin IsNot Nothing Then
                    Log.VerboseFormat("Saved Bounds: {0}", floatWin.LastBounds)
                    Log.VerboseFormat("isMinimized: {0}", floatWin.IsMinimized)

                    Dim conv As New RectangleConverter()
                    writer.WriteLine(String.Format("<Property name=""Bounds"" value=""{0}"" />", conv.ConvertToInvariantString(floatWin.LastBounds)))
                    writer.WriteLine(String.Format("<Property name=""IsMinimized"" value=""{0}"" />", floatWin.IsMinimized))
                End If
            End If
            writer.WriteLine("</View>")
            settings.Clear()
        End Using
    End Sub

    ''' <summary>
    ''' Only a View node that matches both the persist string and ViewType is read. Every child
    ''' node needs name and value attributes, and a repeated name throws from Dictionary.Add.
    ''' Bounds and IsMinimized stay in the dictionary, so DeSerializeWorkspace overrides see
    ''' them too.
    ''' </summary>
    Public Sub DeSerializeViewFromWorkspace(doc As XmlDocument)

        Using (Log.VerboseCall("DeSerializeViewFromWorkspace: " & Name))
            ' Retrieve the view node (can only be one of them)
            Dim viewNode As XmlNode = doc.SelectSingleNode(String.Format("//View[@id='{0}' and @type='{1}']", GetPersistString(), Me.ViewType))
            ' if a view exists
            If viewNode IsNot Nothing AndAlso viewNode.HasChildNodes Then
                ' Create a list of Property names and values defining the 
                ' state that we want to persist
                Dim settings As New Dictionary(Of String, String)
                ' Add all the views settings to settings dictionary
                For Each node As XmlNode In viewNode.ChildNodes
                    settings.Add(node.Attributes("name").Value, node.Attributes("value").Value)
                Next
                ' Deserialize settings from the settings dictionary
                If settings IsNot Nothing Then
                    DeSerializeWorkspace(settings)
                End If
                Log.VerboseFormat("IsFloat: {0}", IsFloat)
                'restore any specific bounds if the view is floating
                If (IsFloat) Then
                    ' If there is no Bounds entry, bounds stays an all-zero Rectangle, and
                    ' that is what SetBounds applies when the window is minimized.
                    Dim isMinimized As Boolean = False
                    Dim bounds As Rectangle
                    Dim go As String = String.Empty
                    If settings.TryGetValue("Bounds", go) Then
                        Dim conv As New RectangleConverter()
                        ' This must stay invariant to match the writer, so a workspace saved
                        ' under one culture reads back under another.
                        bounds = DirectCast(conv.ConvertFromInvariantString(go), Rectangle)
                        Log.VerboseFormat("savedBounds: {0}", bounds)
                    End If

                    If settings.TryGetValue("IsMinimized", go) Then
                        ' CBool accepts the "True" or "False" written by Boolean.ToString. Any
                        ' other text throws InvalidCastException.
                        isMinimized = CBool(go)
                        Log.VerboseFormat("isMinimized: {0}", isMinimized)
                    End If

                    'restore the window position and status
                    IsFloat = False
                    IsFloat = True
                    If (isMinimized) Then
                        Dim floatWin = TryCast(FloatPane.FloatWindow, MyFloatWindow)

                        If floatWin IsNot Nothing Then
                            ' The saved bounds are applied only for a minimized float window.
                            ' A window that is not minimized only goes through the IsFloat
                            ' toggle above.
                            floatWin.SetBounds(bounds.X, bounds.Y, bounds.Width, bounds.Height, BoundsSpecified.All)
                            floatWin.WindowState = FormWindowState.Minimized
                        End If
                    End If
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Concrete views can override this function in order to add key/value entries 
    ''' to the dictionary for persisting additional state information.
    ''' </summary>
    ''' <param name="dict"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub SerializeWorkspace(dict As IDictionary(Of String, String))
    End Sub

    ''' <summary>
    ''' Concrete views may optionally override this function in order to read key/value entries 
    ''' from the dictionary for restoring additional state information.
    ''' </summary>
    ''' <param name="dict"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub DeSerializeWorkspace(dict As IDictionary(Of String, String))
    End Sub

#End Region

End Class
