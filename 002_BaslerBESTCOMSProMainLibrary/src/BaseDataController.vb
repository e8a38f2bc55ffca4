Imports Basler.BESTCOMSPro.MainLibrary.TreeViewCollection

Public Class BaseDataController
	Inherits BaseController

	Private _treeItem As TreeViewItem
	Protected _rules As BaseDataControllerRules
	Private _messageShown As Boolean
	Private _enabled As Boolean = True
	Private _readOnly As Boolean
	Private _canAutoRefresh As Boolean = True
	Private _screenMessage As String = String.Empty
	Private _allruleschecked As Boolean
	Private _controllerInitialized As Boolean

#Region "Auto-Property-Like Functions"

	Public Overridable ReadOnly Property IsScreenEnabled() As Boolean
		Get
			Return _enabled
		End Get
	End Property

	Private Delegate Sub PerformControlActionThreadSafeDelegate(act As Action(Of Control), ctrls As List(Of Control))

	''' <summary>
	''' Gets if the screen is read only.
	''' </summary>
	Public Overridable ReadOnly Property IsScreenReadOnly() As Boolean
		Get
			Return _readOnly
		End Get
	End Property

	''' <summary>
	''' Gets if the screen is editable.
	''' </summary>
	''' <summary>
	''' Whether the user may change the screen's values; derived screens narrow it (DECS-2100's
	''' simulation panel).
	''' </summary>
	Protected Overridable ReadOnly Property IsEditable() As Boolean
		Get
			Return IsScreenEditable
		End Get
	End Property

	Public Overridable ReadOnly Property IsScreenEditable() As Boolean
		Get
			' And does not short-circuit, so both properties are read. The screen is editable only
			' when the rules left it enabled and not read-only.
			Return IsScreenEnabled And Not IsScreenReadOnly
		End Get
	End Property

	Protected Overridable ReadOnly Property Rules() As BaseRules
		Get
			Return _rules
		End Get
	End Property

#End Region

#Region "Auto-Property Functions"

	''' <summary>
	''' Gets the tree view item associated with this controller.
	''' </summary>
	''' <remarks>This may be NULL.</remarks>
	Protected ReadOnly Property TreeItem() As TreeViewItem
		Get
			Return _treeItem
		End Get
	End Property

	Protected ReadOnly Property CanAutoRefresh() As Boolean
		Get
			Return _canAutoRefresh
		End Get
	End Property

	Protected ReadOnly Property IsScreenMessageShown() As Boolean
		Get
			Return _messageShown
		End Get
	End Property

	Public ReadOnly Property IsScreenReady() As Boolean
		Get
			If _treeItem IsNot Nothing Then
				Return _treeItem.IsScreenReady
			Else
				Return True
			End If
		End Get
	End Property

	Public ReadOnly Property IsValidScreen() As Boolean
		Get
			If _treeItem IsNot Nothing Then
				Return _treeItem.IsValidScreen
			Else
				Return True
			End If
		End Get
	End Property

	Public Property ScreenMessageText() As String
		Get
			Return _screenMessage
		End Get
		Set(ByVal value As String)
			_screenMessage = value
			' This needs _rules, so it only works after InitScreenRules and before Destroy.
			' EndRunAllRules writes the field directly and does not raise this notification.
			_rules.MessageTextChanged()
		End Set
	End Property

	Protected ReadOnly Property IsControllerInitialized() As Boolean
		Get
			Return _controllerInitialized
		End Get
	End Property

#End Region

#Region "Initialization"

	''' <summary>
	''' Initilizes the view
	''' </summary>
	Public Overloads Sub Initialize(app As IApplication, treeItem As TreeViewItem)

		' Save the tree item
		_treeItem = treeItem

		' Initialize from the tree item
		With treeItem
			' This is set before the inner Initialize so that CreateView copies it to the view.
			Me.MinimumSecurityLevel = .SecurityLevel
			Initialize(app, .ViewNameSuffix, .TreeNodeName, .ViewName, .ViewType, .ControllerName, .TemplateName)
		End With

	End Sub

	Protected Overridable Overloads Sub Initialize(app As IApplication, viewNameSuffix As String, viewText As String, viewName As String, viewType As TreeViewLoadType, controllerName As String, templateName As String)

		' Any exception is logged and swallowed, and the remaining steps are skipped. The
		' controller then stays uninitialized and is not registered for auto refresh.
		Try
			Me.OnBeginInitialization()

			MyBase.Initialize(app, viewNameSuffix, viewText, viewName, viewType, controllerName, templateName)

			' Pre-initialize the controller
			Me.PreInitializeController(app, viewName, viewNameSuffix, viewText)

			' Create the view even before security is set so that it can be changed based on the 
			' security level of the user.
			CreateView(viewName, viewNameSuffix, viewText, viewType, templateName)

			' Create the view verification rules
			Me.InitScreenRules()

			' Call the user defined init
			Me.InitCustom()

			' This runs last, so auto refresh and IsControllerInitialized only take effect once
			' the rules exist for RunRules.
			Me.InitializeController(app, viewName, viewNameSuffix, viewText)

			Me.OnEndInitialization()

		Catch ex As Exception
			Log.Error(ex)
		End Try

	End Sub

	Protected Overridable Sub InitCustom()

	End Sub

	Protected Overrides Sub InitializeController(app As IApplication, viewName As String, viewNameSuffix As String, viewText As String)

		_controllerInitialized = True
		' Register this controller for auto refresh
		app.AutoRefreshController.Register(Me)

	End Sub

	Protected Overridable Sub InitScreenRules()

		' This routine simply assigns _rules an instance of BaseDataControllerRules.
		' This allows child classes to override this function and specify a different
		' instance that derives from BaseDataControllerRules.
		_rules = New BaseDataControllerRules
		' Overrides must assign and initialize _rules, because RunAllRules, EndRunAllRules and
		' ScreenMessageText use it without a null check.
		_rules.Initialize(Me)
	End Sub

	Public Overrides Sub Destroy()

		Using log.VerboseCall

			' Unregister from auto refresh
			Me.App.AutoRefreshController.Unregister(Me)

			If _rules IsNot Nothing Then
				' Release all the resources
				_rules.Dispose()
				_rules = Nothing
			End If

			_treeItem = Nothing

			MyBase.Destroy()

		End Using

	End Sub

	''' <summary>
	''' This function will create the BaseView
	''' </summary>
	Protected Overrides Sub CreateView(viewName As String,
																		 viewNameSuffix As String,
																		 viewText As String,
																		 viewType As TreeViewLoadType,
																		 templateName As String)

		' Create the base view
		If Not String.IsNullOrEmpty(templateName) Then
			Me.CreateView(templateName, viewName)
		Else
			Me.CreateView(viewName)
		End If

		With Me.View

			' Add the suffix
			.ViewNameSuffix = viewNameSuffix
			' Insert escape character so the tab text will not interpret "&" as "&&"
			viewText = viewText.Replace("&", "&&")
			.Text = viewText
			.TabText = viewText
			.Name = viewName & viewNameSuffix
			.ViewName = viewName
			.MinimumSecurityLevel = MinimumSecurityLevel
			.Initialize(Me)

		End With

		With Me.View

			' Set the initial control properties
			If TreeItem IsNot Nothing Then
				.ToolTipText = TreeItem.TreeNodeFullPath
				.Tag = TreeItem.TreeAddress
				.MinimumSecurityLevel = TreeItem.SecurityLevel
				.ViewType = TreeItem.ViewType
			End If

			' Set the internal icon to the icon from the form.
			' When the form is deserialized from a template, the ResourceManager
			' (in InitializeComponent) messes up the icon, which causes a security 
			' exception.
			.Icon = Me.View.Icon

		End With

	End Sub

	Protected Overrides Sub ViewActivate()
		' Set the view to active
		SetViewActive()
		' Update the screen so buttons get updated too
		If IsControllerInitialized Then
			' Activation during initialization skips the update because the rules may not exist
			' yet.
			UpdateScreenThreadSafe()
		End If
	End Sub

	Protected Function GetStringParameters(paramName As String) As List(Of String)

		Dim vals As New List(Of String)
		' TreeItem must not be Nothing here. Comma lists from every space-separated token are
		' joined in order, and duplicates and empty entries are kept, e.g. "1,,2" gives "1", "",
		' "2".
		If Not String.IsNullOrEmpty(TreeItem.Parameters) Then
			For Each prm In TreeItem.Parameters.Split(" "c)
				Dim parser As New Utilities.CommandLineParser(prm)
				If (parser.Item(paramName) IsNot Nothing) Then
					Dim strVals As String = parser.Item(paramName)
					If (Not String.IsNullOrEmpty(strVals)) Then
						Dim curval() As String = Split(strVals, ",")
						For i As Integer = 0 To curval.Count - 1
							vals.Add(curval(i))
						Next
					End If
				End If
			Next
		End If
		Return vals

	End Function

	Protected Function GetIntegerParameters(paramName As String) As List(Of Integer)
		Dim strVals = GetStringParameters(paramName)
		Dim ints As New List(Of Integer)
		For Each v In strVals
			' CInt throws on empty or non-numeric entries and on values outside Int32; "2.5"
			' rounds to 2.
			ints.Add(CInt(v))
		Next
		Return ints
	End Function

#End Region

#Region "Screen Update"

	''' <summary>
	''' Sets all the child controls enabled property.  Implement a generic
	''' way of enabling and disabling screens.  This is done to avoid having
	''' to write code in most controllers to do this for every screen.
	''' </summary>
	Public Overrides Sub SetControlsEnabledProperty(enable As Boolean)

		Dim ctrls As List(Of Control) = GetControlList()

		If enable Then
			PerformControlActionThreadSafe(AddressOf EnableControl, ctrls)
		Else
			PerformControlActionThreadSafe(AddressOf DisableControl, ctrls)
		End If

	End Sub

	Private Sub EnableControl(ctrl As Control)
		ctrl.Enabled = True
	End Sub

	Private Sub DisableControl(ctrl As Control)
		ctrl.Enabled = False
	End Sub

	Private Function GetControlList() As List(Of Control)
		Dim result As New List(Of Control)

		Dim RefPoint As Control = Me.View
		Do
			' With the view as reference, GetNextControl walks every descendant in tab order and
			' returns Nothing after the last one.
			RefPoint = DirectCast(Me.View, Control).GetNextControl(RefPoint, True)

			' Skip the view message controls
			If RefPoint IsNot Nothing AndAlso Not IsViewMessageControl(RefPoint) Then
				result.Add(RefPoint)
			End If
		Loop While RefPoint IsNot Nothing

		Return result
	End Function

	Private Shared Function IsViewMessageControl(ctrl As Control) As Boolean
		If TypeOf ctrl Is ViewMessage Then
			Return True
		Else
			Dim vmCtrls = ctrl.Controls.Find(GetType(ViewMessage).Name, True)
			If (vmCtrls.Length = 0) Then
				Return False
			Else
				' Controls.Find matches the Name property, so it only finds a ViewMessage named
				' after its type. A control also counts as a message control when a control with
				' its name sits inside that ViewMessage.
				Return (vmCtrls(0).Controls.Find(ctrl.Name, True).Length > 0)
			End If
		End If
	End Function

	Public Sub PerformControlActionThreadSafe(act As Action(Of Control), ctrls As List(Of Control))

		If DirectCast(Me.View, Control).InvokeRequired Then
			DirectCast(Me.View, Control).Invoke(New PerformControlActionThreadSafeDelegate(AddressOf PerformControlActionThreadSafe),
							New Object() {act, ctrls})
		Else
			ctrls.ForEach(act)
		End If

	End Sub

	''' <summary>
	''' Run all controller validation rules
	''' </summary>
	Protected Sub RunRules()
		' Rules only run on the UI thread, and Invoke makes a worker caller wait until they
		' finish.
		If DirectCast(Me.View, Control).InvokeRequired Then
			DirectCast(Me.View, Control).Invoke(New MethodInvoker(AddressOf RunRules))
		Else
			Me.BeginRunAllRules()
			Me.RunAllRules()
			Me.EndRunAllRules()
		End If
	End Sub


	Private Sub RunAllRules()
		Dim chkValRules = _rules.RunRules()
		_allruleschecked = chkValRules = _rules.ScreenRules.Count
	End Sub

	Protected Overridable Sub BeginRunAllRules()

	End Sub

	''' <summary>
	''' Call this at the end of running the screen validation rules
	''' </summary>
	Protected Overridable Sub EndRunAllRules()
		' Overrides must call this base version, or the cached screen state stops following the
		' rules.
		_messageShown = _rules.MessageShown
		_enabled = _rules.ScreenEnabled
		_readOnly = _rules.ScreenReadOnly
		_screenMessage = _rules.ScreenMessage
		_canAutoRefresh = _rules.CanAutoRefresh
	End Sub

	Protected Function WereAllRulesChecked() As Boolean
		Return _allruleschecked
	End Function


	Protected Overrides Sub UpdateScreen()
		' Rules run first so the cached enabled, read-only and message state is current for the
		' base update.
		RunRules()
		MyBase.UpdateScreen()
	End Sub

	''' <summary>
	''' Gets the control objects from the current view. This could be used to retrieve any or all types of container/control objects from 
	''' the view by specifying the control type to the parameter.
	''' </summary>
	''' <param name="ctrlType">The value of type 'Type' that specifies the type of control objects to be retrieved.</param>
	''' <returns>Returns the collection of control objects.</returns>	
	Public Function GetAllViewControls(Optional ctrlType As Type = Nothing) As IEnumerable(Of Control)
		Dim controlList As New List(Of Control)
		GetAllControls(Me.View, controlList, ctrlType)
		Return controlList
	End Function


	Private Shared Sub GetAllControls(ctrls As Control, lst As List(Of Control), Optional ctrlType As Type = Nothing)
		For Each ctrl As Control In ctrls.Controls
			If ctrlType Is Nothing Then
				lst.Add(ctrl)
				If ctrl.HasChildren Then
					GetAllControls(ctrl, lst, ctrlType)
				End If
			Else
				' A matching control is added and searched. A non-matching one is skipped but
				' still searched, so matches nested in other containers are found.
				If ctrlType.IsAssignableFrom(ctrl.GetType()) Then
					lst.Add(ctrl)
					If ctrl.HasChildren Then
						GetAllControls(ctrl, lst, ctrlType)
					End If
				Else
					GetAllControls(ctrl, lst, ctrlType)
				End If
			End If
		Next
	End Sub

#End Region

End Class
