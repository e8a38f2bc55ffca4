' Connects the controls and form properties of a settings view to device block ports, using
' binding records from the database. InitControls must run first. It builds the control map and
' the property map, hands every control the change callback and the block, applies binding
' properties, and hides controls whose blocks are absent. UpdateControls then copies block values
' into the controls and properties, between begin and complete notifications. Edits flow back
' through ControlDataChanged_Value or SaveFormProperty into UpdateBlockPort_Assignment or
' UpdateBlockPort_Constant, which write to the shared block. The three binding collections are
' shared by all these steps and released in Dispose.
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.TracerX

Public Class EZDataExchangeSettings
    Inherits EZDataExchangeBase

    ''' <summary>
    ''' Block that every read goes through (OverrideGetValue) and every write goes to (Update); each
    ''' control also receives it during initialization.
    ''' </summary>
    Private _dxBlock As DXBlock
    Private _dbBlockUtils As DBBlockUtils
    ''' <summary>
    ''' Stays Nothing until InitControls fills it, so EnableSave and the update and lookup methods
    ''' expect InitControls to have run first. After initialization it holds the control bindings
    ''' plus any form-property bindings that matched a view property.
    ''' </summary>
    Protected _viewBindings As List(Of DB_UIBinding) = Nothing
    ''' <summary>
    ''' Keyed by UI element name and compared without regard to case, so a binding written as
    ''' "txtGain" finds a control named "TXTGAIN".
    ''' </summary>
    Protected _viewCtrls As New Dictionary(Of String, Control)(StringComparer.InvariantCultureIgnoreCase)
    ''' <summary>
    ''' Maps each bound form property name to its reflection handle, so values can be read from and
    ''' written to the view by name. This dictionary uses the default comparer, so its names are
    ''' case-sensitive.
    ''' </summary>
    Protected _viewProperties As New Dictionary(Of String, System.Reflection.PropertyInfo)
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.EZDataExchangeSettings")

#Region " EZ Data Exchange Settings init "
    ''' <summary>
    ''' Signature of the callback handed to each control. ControlDataChanged_Value takes an Object
    ''' rather than a String, and VB's relaxed delegate conversion lets AddressOf bind it anyway.
    ''' </summary>
    Public Delegate Function DXControlDataChanged(ByVal val As String, ByVal ctrl As Control) As Boolean

    ''' <summary>
    ''' The base class keeps the view, the application, the configuration type and the formula
    ''' delegate; this class keeps only the block and a helper built from the application.
    ''' </summary>
    Sub New(ByVal view As BaseView, ByVal app As IApplication, ByVal cfgType As ConfigType, ByVal blk As DXBlock, ByVal appFormula As FnDXAppFormulaDelegate)
        MyBase.New(view, app, cfgType, appFormula)
        _dxBlock = blk
        _dbBlockUtils = New DBBlockUtils(app)
    End Sub

    Public Sub InitControls()
        Using log.VerboseCall
            Try
                _viewBindings = DBData.DB.GetViewSettingsControlBindings(View, False)

                _viewCtrls.Clear()
                For Each b As DB_UIBinding In _viewBindings
                    Dim ctrl As Control = GetControl(b.UIElement)
                    ' When several bindings name the same element, only the first adds it to the
                    ' map. An element with no matching control is left out of the map, but its
                    ' binding stays in _viewBindings.
                    If ctrl IsNot Nothing AndAlso Not _viewCtrls.ContainsKey(b.UIElement) Then
                        _viewCtrls.Add(b.UIElement, ctrl)
                    End If
                    ' A control bound to a block output shows the device's value: the metering ports job of a connected
                    ' device refreshes it, as it does the metering exchange's ports.
                    Dim dbdef As DB_ObjDef = DBData.DB.GetDBObjDef(b.Key, b.SubKey)
                    ' Looked up only when the object definition exists and the application is
                    ' connected. Offline, no port is metered.
                    Dim blockio As IBlockIO = If(dbdef Is Nothing OrElse Not App.IsConnected, Nothing, dbdef.BlockIO.GetBlockio(ConfigurationType))
                    If ctrl IsNot Nothing AndAlso blockio IsNot Nothing AndAlso blockio.Type = PortType.Output Then MeterPort(blockio)
                Next

                'set up the form level bindings.  These are form properties and not controls
                Dim svbindings As List(Of DB_UIBinding) = DBData.DB.GetViewSettingsPropertyBindings(Me.View)
                Dim dictviewprops As Dictionary(Of String, System.Reflection.PropertyInfo) = GetViewProperties()
                For Each b As DB_UIBinding In svbindings
                    Dim uiele As String = b.UIElement
                    ' A property binding is kept only when the view exposes a property with that
                    ' name. Kept bindings are appended to _viewBindings so that GetPropertyBinding
                    ' can find them during updates.
                    If dictviewprops.Keys.Contains(uiele) Then
                        _viewBindings.Add(b)
                        _viewProperties.Add(uiele, dictviewprops.Item(uiele))
                    Else
                        log.ErrorFormat("EZDataExchangeSettings: UIElement Not Found on form as control or form property: {0}", uiele)
                    End If
                Next

                'initialize all of the controls
                For Each kvp As KeyValuePair(Of String, Control) In _viewCtrls
                    ' Every control gets the application, the configuration type, the change
                    ' callback and the block before any binding property is applied.
                    InitControl(kvp.Value, App, ConfigurationType, AddressOf ControlDataChanged_Value)
                Next

                'Now collect all of the bindings.  Must run it once for the view properties and then do it again for the controls

                'First  call the view property items
                Dim props As List(Of DB_UIBindingProperty) = DBData.DB.GetViewProperties(Me.View.Name)
                ' The join limits the view's properties to bindings kept above. The query is
                ' deferred, so each of the two loops below runs it again.
                Dim props_comb = From b In _viewBindings Join prop In props On b.BindingID Equals prop.BindingID Select prop
                For Each prop As DB_UIBindingProperty In props_comb
                    ' Default values are held back for the second loop, so every other property of
                    ' every control is already applied when a default value arrives.
                    If prop.PropertyType = DXBindingPropertyTypeEnum.DefaultValue Then 'we are a view property
                        Continue For
                    End If
                    Try
                        ' Each property has its own Try, so a bad property is logged and the rest
                        ' still apply. Properties whose element is a form property, not a control,
                        ' fail TryGetValue and are skipped.
                        Dim bind As DB_UIBinding = DBData.DB.GetBinding(prop.BindingID)
                        Dim uielei As String = bind.UIElement
                        Dim fnd As Control = Nothing
                        If _viewCtrls.TryGetValue(uielei, fnd) Then
                            ApplyProperty(fnd, prop.PropertyType, prop.Value)
                        End If
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                Next

                ' Second pass: only DefaultValue properties, applied the same way as the first
                ' pass.
                For Each prop As DB_UIBindingProperty In props_comb
                    If Not prop.PropertyType = DXBindingPropertyTypeEnum.DefaultValue Then
                        Continue For
                    End If
                    Try
                        Dim bind As DB_UIBinding = DBData.DB.GetBinding(prop.BindingID)
                        Dim uielei As String = bind.UIElement
                        Dim fnd As Control = Nothing
                        If _viewCtrls.TryGetValue(uielei, fnd) Then
                            ApplyProperty(fnd, prop.PropertyType, prop.Value)
                        End If
                    Catch ex As Exception
                        log.Error(ex)
                    End Try
                Next

                For Each kvp As KeyValuePair(Of String, Control) In _viewCtrls
                    ' Sent only after both property passes, so a control sees its full
                    ' configuration before it is told initialization is done.
                    InitControlComplete(kvp.Value)
                Next

                ' Any settings control that was never initialized is flagged with an error border
                ' (see ShowErrorIfEZControlIsUnmapped).
                ExecuteFunctionForEachControl(AddressOf ShowErrorIfEZControlIsUnmapped)
                'Compare versions
                CheckVersions()
            Catch ex As Exception
                ' The failure is logged and then rethrown, so the caller of InitControls still
                ' sees it.
                log.Error(ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Public entry point. The work is done in the overridable UpdateControlData.
    ''' </summary>
    Public Sub UpdateControls()
        UpdateControlData()
    End Sub

    ''' <summary>
    ''' Walks the bindings, not the controls, so a control with several bindings is set once per
    ''' binding. When saving is being disabled, errors and warnings are cleared before DXCanSave is
    ''' turned off.
    ''' </summary>
    Public Sub EnableSave(ByVal enable As Boolean)
        'update all of the controls on this view
        For Each bind As DB_UIBinding In _viewBindings
            Dim obj As DB_ObjDef = DBData.DB.GetDBObjDef(bind.Key, bind.SubKey)
            Dim uielement = bind.UIElement
            If _viewCtrls.ContainsKey(bind.UIElement) Then
                Dim ctrl As Control = _viewCtrls.Item(bind.UIElement)
                If ctrl IsNot Nothing AndAlso TypeOf ctrl Is IEZSettingsControl Then
                    If Not enable Then
                        CType(ctrl, IEZSettingsControl).DXClearErrorsAndWarnings()
                    End If
                    CType(ctrl, IEZSettingsControl).DXCanSave = enable
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the property's current value from the view by reflection and writes it to the block as
    ''' a constant. Returns False when the name is not registered or anything throws. True means the
    ''' write was attempted; the result of PropertyDataChanged_Value is not passed back.
    ''' </summary>
    Public Function SaveFormProperty(ByVal propertyName As String) As Boolean
        Try
            If _viewProperties.Keys.Contains(propertyName) Then
                Dim prop As System.Reflection.PropertyInfo = _viewProperties.Item(propertyName)
                PropertyDataChanged_Value(prop.GetValue(View, Nothing), propertyName)
                Return True
            End If
        Catch
        End Try
        Return False
    End Function

#End Region

    ''' <summary>
    ''' Runs in four steps: begin on every control, then values into controls, then values into form
    ''' properties, then complete on every control. Everything is in one Try, so an exception stops
    ''' the remaining updates and skips the complete notifications.
    ''' </summary>
    Protected Overridable Sub UpdateControlData()
        Try
            'begin of the update notation
            For Each kvp As KeyValuePair(Of String, Control) In _viewCtrls
                UpdateControlBegin(kvp.Value)
            Next

            'main controls
            For Each kvp As KeyValuePair(Of String, Control) In _viewCtrls
                Dim ctrlname As String = kvp.Key
                Dim ctrl As Control = kvp.Value
                ' Returns every binding for the control, so a control bound to several objects is
                ' updated once for each.
                Dim bindinglist As List(Of DB_UIBinding) = GetControlBindings(ctrlname)
                For Each binding As DB_UIBinding In bindinglist
                    Dim objdef As DB_ObjDef = DBData.DB.GetDBObjDef(binding.Key, binding.SubKey)
                    UpdateControl(ctrl, objdef, binding)
                Next
            Next

            'view properties
            For Each kvp As KeyValuePair(Of String, Reflection.PropertyInfo) In _viewProperties
                Dim propname As String = kvp.Key
                Dim proptyp As Reflection.PropertyInfo = kvp.Value
                ' Only the first binding that matches the property name is used.
                Dim binding As DB_UIBinding = GetPropertyBinding(propname)
                If binding IsNot Nothing Then
                    Dim objdef As DB_ObjDef = DBData.DB.GetDBObjDef(binding.Key, binding.SubKey)
                    UpdateViewProperty(proptyp, objdef, binding)
                End If
            Next

            'notification of update complete
            For Each kvp As KeyValuePair(Of String, Control) In _viewCtrls
                UpdateControlComplete(kvp.Value)
            Next
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A control counts as unmapped when it implements the settings interface but DXInitialized is
    ''' still false after InitControls.
    ''' </summary>
    Protected Overrides Sub ShowErrorIfEZControlIsUnmapped(ByVal ctl As System.Windows.Forms.Control)
        If TypeOf (ctl) Is IEZSettingsControl Then
            Dim ezctrl As IEZControl = CType(ctl, IEZControl)
            If Not ezctrl.DXInitialized Then
                ezctrl.DXShowErrBorder(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Matches names without regard to case by lowering both sides. Returns an empty list when
    ''' nothing matches, and Nothing if the query throws.
    ''' </summary>
    Protected Function GetControlBindings(ByVal ctrlname As String) As List(Of DB_UIBinding)
        Try
            Dim matches = From bind As DB_UIBinding In _viewBindings
                    Where bind.UIElement.ToLower = ctrlname.ToLower
                    Select bind

            Return matches.ToList()
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Same case-insensitive match as GetControlBindings, but returns only the first binding, or
    ''' Nothing when there is none.
    ''' </summary>
    Protected Function GetPropertyBinding(ByVal propname As String) As DB_UIBinding
        Try
            Dim matches = From bind As DB_UIBinding In _viewBindings
                    Where bind.UIElement.ToLower = propname.ToLower
                    Select bind

            Dim matchList As New List(Of DB_UIBinding)
            For Each item As DB_UIBinding In matches
                matchList.Add(item)
            Next

            If matchList.Count > 0 Then
                Return matchList(0)
            Else
                Return Nothing
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' If the control does not implement IEZSettingsControl, the cast throws, and the exception is
    ''' caught and logged. If the object definition or its block IO is missing, the control shows an
    ''' error border and cannot save. If the object is not assigned for this configuration type, the
    ''' control is left untouched.
    ''' </summary>
    Protected Overridable Sub UpdateControl(ByVal ctrl As Control, ByVal objdef As DB_ObjDef, ByVal binding As DB_UIBinding)
        Try
            Dim ezctrl As IEZSettingsControl = CType(ctrl, IEZSettingsControl)

            If objdef Is Nothing Then
                ezctrl.DXShowErrBorder(True)
                ezctrl.DXCanSave = False
                Exit Sub
            End If

            If objdef.BlockIO.IsAssigned(ConfigurationType) Then
                Dim blkio As IBlockIO = objdef.BlockIO.GetBlockio(ConfigurationType)
                If blkio Is Nothing Then
                    ezctrl.DXShowErrBorder(True)
                    ezctrl.DXCanSave = False
                    Exit Sub
                End If

                Dim blkname As String = String.Empty
                Dim propval As String = String.Empty
                ' The BindingContext property, when present, gives the name passed with each
                ' value. Without it, the name is an empty string.
                If binding.GetPropertyValue(DXBindingPropertyTypeEnum.BindingContext, propval) Then
                    blkname = propval
                End If

                ' Slave and Special ports go through the assignment type; other port types are
                ' read directly in the Else branch.
                If blkio.Port.PortType = PortType.Slave Or blkio.Port.PortType = PortType.Special Then
                    Dim assigntyp As AssignmentType = AssignmentType.Constant
                    ' With no assignment for this configuration, the port is treated as a
                    ' constant.
                    If blkio.get_Assignment(ConfigurationType) IsNot Nothing Then assigntyp = blkio.Assignment.Type
                    Dim val As String = String.Empty
                    Select Case assigntyp
                        Case AssignmentType.Constant
                            val = GetBlockPortValue(blkio, binding)
                            val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)
                            ezctrl.DXSetValue(val, blkname)
                            ezctrl.DXSetBinding(blkio)

                        Case AssignmentType.Assignment
                            val = GetBlockPortValue(blkio, binding)
                            val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)

                            ezctrl.DXSetValue(val, blkname)
                            ezctrl.DXSetBinding(blkio)

                        ' An unassigned port shows a blank value, with a warning if the control is
                        ' left blank. The control is still bound to the port.
                        Case AssignmentType.NotAssigned
                            ezctrl.DXShowWarningIfBlank(True)
                            ezctrl.DXSetValue(String.Empty, blkname)
                            ezctrl.DXSetBinding(blkio)
                        Case Else
                    End Select

                Else
                    Dim val As String = String.Empty
                    val = GetBlockPortValue(blkio, binding)
                    val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)
                    ezctrl.DXSetValue(val, blkname)
                    ezctrl.DXSetBinding(blkio)
                End If
            End If
        Catch e As Exception
            log.Error(e)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors UpdateControl for form properties. The value is written to the view as a String by
    ''' reflection, so a bound property must accept a String. There is no control here, so a missing
    ''' block IO simply leaves the property unchanged.
    ''' </summary>
    Protected Overridable Sub UpdateViewProperty(ByVal prop As System.Reflection.PropertyInfo, ByVal objdef As DB_ObjDef, ByVal binding As DB_UIBinding)
        Try
            If objdef.BlockIO.IsAssigned(Me.ConfigurationType) Then
                Dim blkio As IBlockIO = objdef.BlockIO.GetBlockio(Me.ConfigurationType)
                If blkio Is Nothing Then
                    Exit Sub
                End If

                If blkio.Port.PortType = PortType.Slave Or blkio.Port.PortType = PortType.Special Then
                    Dim assigntyp As AssignmentType = AssignmentType.Constant
                    If blkio.get_Assignment(Me.ConfigurationType) IsNot Nothing Then assigntyp = blkio.Assignment.Type
                    Dim val As String = String.Empty
                    Select Case assigntyp
                        Case AssignmentType.Constant
                            val = GetBlockPortValue(blkio, binding)
                            val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)
                            prop.SetValue(Me.View, val, Nothing)

                        Case AssignmentType.Assignment
                            val = GetBlockPortValue(blkio, binding)
                            val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)
                            prop.SetValue(Me.View, val, Nothing)

                        Case AssignmentType.NotAssigned
                            ' An unassigned port clears the property to an empty string.
                            prop.SetValue(Me.View, String.Empty, Nothing)
                        Case Else
                    End Select

                Else
                    Dim val As String = String.Empty
                    val = GetBlockPortValue(blkio, binding)
                    val = _dxBlock.OverrideGetValue(objdef.Key, CInt(objdef.SubKey), val)

                    prop.SetValue(Me.View, val, Nothing)
                End If
            End If

        Catch e As Exception
            log.Error(e)
        End Try

    End Sub

    ''' <summary>
    ''' The control's Name is used to find the binding, so it must equal the binding's UI element
    ''' name. Assignment objects take the assignment path; any other value is converted with CStr
    ''' and written as a constant.
    ''' </summary>
    Protected Overridable Function ControlDataChanged_Value(ByVal val As Object, ByVal ctrl As Control) As Boolean
        If TypeOf (val) Is Assignment Then
            Return UpdateBlockPort_Assignment(CType(val, Assignment), ctrl.Name, ctrl)
        Else
            Return UpdateBlockPort_Constant(CStr(val), ctrl.Name, ctrl)
        End If
    End Function

    ''' <summary>
    ''' Form properties are always written as constants, with no sender control.
    ''' </summary>
    Protected Overridable Function PropertyDataChanged_Value(ByVal val As Object, ByVal uiElementName As String) As Boolean
        Return UpdateBlockPort_Constant(CStr(val), uiElementName, Nothing)
    End Function

    ''' <summary>
    ''' Looks up the binding by view name and element name, then hands the assignment to the block.
    ''' A missing binding is reported through EventUtils. A failed update has the control path and
    ''' assignment text attached to the exception before it is logged, and returns False.
    ''' </summary>
    Private Function UpdateBlockPort_Assignment(ByVal asgn As Assignment, ByVal uiElementName As String, ByVal sender As Object) As Boolean
        Dim binding As DB_UIBinding = DBData.DB.GetControlBinding(Me.View.Name, uiElementName)
        If binding Is Nothing Then
            EventUtils.AddError(String.Format("EZDataExchangeSettings.UpdateBlockPort_Assignment: unable to find binding {0} {1}", Me.View.Name, uiElementName))
            Return False
        Else
            Try
                _dxBlock.Update(binding.Key, CInt(binding.SubKey), asgn, sender)
                Return True
            Catch ex As Exception
                ex.Data.Add("control", String.Format("{0}.{1}", Me.View.Name, uiElementName))
                ex.Data.Add("assignment", asgn.StringValue)
                log.Error(ex)
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' The binding is looked up with the same view-and-element query as the assignment path. Any
    ''' exception, including a missing object definition, is logged and the method returns False.
    ''' </summary>
    Private Function UpdateBlockPort_Constant(ByVal val As String, ByVal uiElementName As String, ByVal sender As Object) As Boolean

        'All of the work is done in the xdbblock class.  This function just builds an assignment object and calls block set value
        Try
            Dim binding As DB_UIBinding = DBData.DB.GetControlBinding(Me.View.Name, uiElementName)
            If binding Is Nothing Then
                log.ErrorFormat("EZDataExchangeSettings.UpdateBlockPort_Constant: unable to find binding for Form: {0}, Control {1}", Me.View.Name, uiElementName)
                Return False
            End If

            Dim objdef As DB_ObjDef = DBData.DB.GetDBObjDef(binding.Key, binding.SubKey)
            Dim blkio As IBlockIO = objdef.BlockIO.GetBlockio(ConfigurationType)
            ' The block receives the result of the FromScreen formula, not the raw text.
            val = Me.TryExecuteFormula(val, binding, DXExchangeDirection.FromScreen)
            ' When the binding carries a DataTypeAndFormat property, its data type is parsed and
            ' passed to Update as an integer. Without it, the overload without a data type is
            ' used.
            Dim prop As DB_UIBindingProperty = binding.GetProperty(DXBindingPropertyTypeEnum.DataTypeAndFormat)
            If prop Is Nothing Then
                _dxBlock.Update(binding.Key, CInt(binding.SubKey), val, sender)
            Else
                Dim dxfmt As New DXPropertyDataTypeFmt(prop.Value)
                _dxBlock.Update(binding.Key, CInt(binding.SubKey), val, CType(dxfmt.DataType, Integer), sender)
            End If
            Return True
        Catch ex As Exception
            Dim msg As String = String.Format("EZDataExchangeSettings.UpdateBlockPort_Constant: {0} ", ex.Message)
            ex.Data.Add("msg", msg)
            log.Error(ex)
        End Try
        Return False

    End Function

#Region " Control Initialization "

    ''' <summary>
    ''' Controls that do not implement IEZSettingsControl are ignored here and in the other
    ''' notification helpers below.
    ''' </summary>
    Protected Overridable Sub InitControl(ByVal ctrl As Control, ByVal app As IApplication, ByVal cfgType As ConfigType, ByVal dxvalchanged As DXControlDataChanged)
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            CType(ctrl, IEZSettingsControl).DXInitControl(app, cfgType, dxvalchanged, _dxBlock)
        End If
    End Sub

    Protected Overridable Sub InitControlComplete(ByVal ctrl As Control)
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            CType(ctrl, IEZSettingsControl).DXEventInitComplete()
        End If
    End Sub

    Protected Overridable Sub UpdateControlComplete(ByVal ctrl As Control)
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            CType(ctrl, IEZSettingsControl).DXEventUpdateComplete()
        End If
    End Sub

    ''' <summary>
    ''' Opens an update. UpdateControlComplete closes it once every control and property has been
    ''' refreshed.
    ''' </summary>
    Protected Overridable Sub UpdateControlBegin(ByVal ctrl As Control)
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            CType(ctrl, IEZSettingsControl).DXEventUpdateBegin()
        End If
    End Sub

    ''' <summary>
    ''' Turns the raw string of a binding property into the object its type needs. AssignmentList
    ''' and NameDataList look their content up in the database by that string, and the other known
    ''' types wrap it in their property class. Any other property id passes the raw string through
    ''' Apply_Property.
    ''' </summary>
    Protected Overridable Sub ApplyProperty(ByVal ctrl As Control, ByVal propid As Integer, ByVal val As String)
        'Need to convert propertyval to the correct value type
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            Dim ezctrl As IEZSettingsControl = CType(ctrl, IEZSettingsControl)
            Select Case propid
                Case DXBindingPropertyTypeEnum.AssignmentList
                    ezctrl.DXApplyProperty(propid, DBData.DB.GetAssignments(val))
                Case DXBindingPropertyTypeEnum.NameDataList
                    Dim ndl As DB_NameDataList = DBData.DB.GetNameDataList(val)
                    ' A missing name/data list is only logged, so the control gets no list for
                    ' this property.
                    If ndl Is Nothing Then
                        Dim msg As String = String.Format("EZDataExchangeSettings.ApplyProperty: error finding item in NameDataLis {0} ", val)
                        log.Error(msg)
                    Else
                        ezctrl.DXApplyProperty(propid, ndl.GetNameDataPair)
                    End If

                Case DXBindingPropertyTypeEnum.DataTypeAndFormat
                    ezctrl.DXApplyProperty(propid, New DXPropertyDataTypeFmt(val))
                Case DXBindingPropertyTypeEnum.NumericRange
                    ezctrl.DXApplyProperty(propid, New DXPropertyNumericRange(val))

                Case DXBindingPropertyTypeEnum.IgnoreBinding
                    ezctrl.DXApplyProperty(propid, New DXPropertyIgnoreBinding(val))

                Case DXBindingPropertyTypeEnum.Caption
                    Dim textDecorProperty As DXPropertyTextDecorations = New DXPropertyTextDecorations(val)
                    ezctrl.DXApplyProperty(propid, textDecorProperty)

                Case DXBindingPropertyTypeEnum.Bits
                    ezctrl.DXApplyProperty(propid, New DXPropertyBits(val))

                Case Else
                    Apply_Property(ctrl, propid, val)

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Fallback for property types with no conversion: the string is passed through unchanged.
    ''' </summary>
    Protected Overridable Sub Apply_Property(ByVal ctrl As Control, ByVal propid As Integer, ByVal val As String)
        'need to do the cast because all of the ezcontrols actually have the settings interface as a base
        If TypeOf (ctrl) Is IEZSettingsControl Then
            Dim ezctrl As IEZSettingsControl = CType(ctrl, IEZSettingsControl)
            ezctrl.DXApplyProperty(propid, val)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Groups every binding of the view, including the extra ones requested with True, by view and
    ''' element. A control stays visible only if the application's block list has a block matching
    ''' one of its block entries on number, version and revision together. Example: a control bound
    ''' to block 12 version 2 revision 0 is hidden when the only block 12 present is version 3.
    ''' </summary>
    Protected Sub CheckVersions()
        Using log.VerboseCall()
            Dim dictScreenObjects As New Dictionary(Of String, ScreenObject)

            ' Get all binding details using the view name
            For Each item As DB_UIBinding In DBData.DB.GetViewSettingsControlBindings(View, True)

                Dim objScrObj As ScreenObject = Nothing
                ' The same view and element always give the same ID, so several bindings of one
                ' control merge into one screen object.
                Dim strScreenID As String = EZDataExchangeBase.ScreenObject.GenerateObjectID(item.UIView, item.UIElement)

                ' Try and find the screen object based on the ID 
                If Not dictScreenObjects.TryGetValue(strScreenID, objScrObj) Then

                    ' We did not find it, so make a new screen object and add it
                    objScrObj = New EZDataExchangeBase.ScreenObject
                    objScrObj.App = Me.App
                    objScrObj.ViewName = item.UIView
                    objScrObj.ControlName = item.UIElement
                End If

                ' Add the screen object to the dictionary
                objScrObj.AddBlockInfo(item.Key, item.SubKey)
                ' Needed for a newly created object. For an existing one, it writes back the same
                ' reference.
                dictScreenObjects(strScreenID) = objScrObj
            Next

            For Each kvp As KeyValuePair(Of String, ScreenObject) In dictScreenObjects
                'make sure to only compare control objects going into EZ controls
                Dim ctrl As Control = GetControl(kvp.Value.ControlName)
                If ctrl IsNot Nothing Then
                    Dim bFoundIt As Boolean = False
                    ' A lone entry with a negative block number is treated as found without
                    ' checking the block list.
                    If kvp.Value.BlockInfo.Count = 1 AndAlso kvp.Value.BlockInfo(0).BlockNumber < 0 Then
                        bFoundIt = True 'explicitly set to found and move on
                    Else
                        'CP68-897 - differentiate similar block numbers with different versions numbers
                        bFoundIt = (
                            From blk As IBlock In Me.App.BlockList
                            Join blkInfo In kvp.Value.BlockInfo
                            On New Tuple(Of Integer, Integer, Integer)(blk.BlockNumber, blk.Version, blk.Revision) _
                            Equals New Tuple(Of Integer, Integer, Integer)(blkInfo.BlockNumber, blkInfo.Version, blkInfo.Revision)
                            Select blk.BlockNumber).Count > 0
                    End If
                    If Not bFoundIt Then
                        'hide the control if does not exist in the current configuration
                        log.VerboseFormat("Hiding {0}...", ctrl.Name)
                        ' Controls are only ever hidden here; nothing in this method makes one
                        ' visible again.
                        ctrl.Visible = False
                    End If
                End If

            Next kvp
            dictScreenObjects.Clear()
            dictScreenObjects = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' On an explicit dispose, the block reference is dropped and all three binding collections are
    ''' emptied and released. The base class is disposed in either case.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If (disposing) Then
            _dxBlock = Nothing
            _dbBlockUtils = Nothing
            If _viewBindings IsNot Nothing Then
                _viewBindings.Clear()
                _viewBindings = Nothing
            End If
            If _viewCtrls IsNot Nothing Then
                _viewCtrls.Clear()
                _viewCtrls = Nothing
            End If
            If _viewProperties IsNot Nothing Then
                _viewProperties.Clear()
                _viewProperties = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
