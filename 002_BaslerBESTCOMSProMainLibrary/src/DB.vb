''' <summary>
''' Holds a set of UI-definition tables in memory as lists and answers LINQ lookups over them. The
''' tables cover screens, containers, controls, bindings, binding properties, formulas, assignment
''' lists, name data lists, object definitions and object-definition compatibility rows. Most
''' queries filter bindings by view and element name, then join them to object definitions or
''' compatibility rows on Key and SubKey to reach block numbers, versions and BlockIO data.
''' UIBindings serves ordinary lookups, while AllBindings is read by the all-versions option and the
''' block-number queries. Dispose empties the lists and disposes each assignment item, after which
''' queries over those lists find no rows.
''' </summary>
Public NotInheritable Class DB : Implements IDisposable

    ''' <summary>
    ''' Each list is created empty here and handed out by reference through a read-only property, so
    ''' read-only only stops the list being replaced; rows added or removed through the property
    ''' change what every query sees.
    ''' </summary>
    Private _UIScreenDefs As New List(Of DB_UIScreenDef)
    Private _UIScreenDefControls As New List(Of DB_UIScreenDefControl)
    Private _UIScreenDefContainers As New List(Of DB_UIScreenDefContainer)
    Private _UIScreenDefControlProperties As New List(Of DB_UIScreenDefControlProperty)
    Private _UIScreenDefContainerProperties As New List(Of DB_UIScreenDefContainerProperty)
    Private _UIBindings As New List(Of DB_UIBinding)
    Private _UIBindingProperties As New List(Of DB_UIBindingProperty)
    Private _UIFormulas As New List(Of DB_UIFormula)
    Private _UIAssignmentListProperties As New List(Of DB_UIAssignmentProperty)
    Private _NameDataList As New List(Of DB_NameDataList)
    Private _UIAssignmentList As New List(Of DB_AssignmentListItem)
    Private _ObjDefs As New List(Of DB_ObjDef)
    Private _objDefCompatibility As New List(Of DB_ObjDefCompatibility)
    ''' <summary>
    ''' Kept apart from _UIBindings: GetViewBindings reads it only when includeAllVersions is True,
    ''' and the block-number and block-version queries over ObjDefCompatibility always read it, so
    ''' their results follow this list rather than UIBindings.
    ''' </summary>
    Private _allBindings As New List(Of DB_UIBinding)

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.DB")

    ''' <summary>
    ''' Friend, unlike most of the table properties, so only code in this assembly can reach the
    ''' all-versions list, and it gets the live list itself.
    ''' </summary>
    Friend ReadOnly Property AllBindings As List(Of DB_UIBinding)
        Get
            Return _allBindings
        End Get
    End Property

    Public ReadOnly Property ObjDefs() As List(Of DB_ObjDef)
        Get
            Return _ObjDefs
        End Get
    End Property

    Friend ReadOnly Property ObjDefCompatibility() As List(Of DB_ObjDefCompatibility)
        Get
            Return _objDefCompatibility
        End Get
    End Property

    Public ReadOnly Property UIScreenDefs() As List(Of DB_UIScreenDef)
        Get
            Return _UIScreenDefs
        End Get
    End Property

    Public ReadOnly Property UIScreenDefControls() As List(Of DB_UIScreenDefControl)
        Get
            Return _UIScreenDefControls
        End Get
    End Property

    Public ReadOnly Property UIScreenDefContainers() As List(Of DB_UIScreenDefContainer)
        Get
            Return _UIScreenDefContainers
        End Get
    End Property

    Public ReadOnly Property UIScreenDefControlProperties() As List(Of DB_UIScreenDefControlProperty)
        Get
            Return _UIScreenDefControlProperties
        End Get
    End Property

    Public ReadOnly Property UIScreenDefContainerProperties() As List(Of DB_UIScreenDefContainerProperty)
        Get
            Return _UIScreenDefContainerProperties
        End Get
    End Property

    Public ReadOnly Property UIBindings() As List(Of DB_UIBinding)
        Get
            Return _UIBindings
        End Get
    End Property

    Public ReadOnly Property UIBindingProperties() As List(Of DB_UIBindingProperty)
        Get
            Return _UIBindingProperties
        End Get
    End Property

    Public ReadOnly Property UIFormulas() As List(Of DB_UIFormula)
        Get
            Return _UIFormulas
        End Get
    End Property

    Public ReadOnly Property UIAssignmentListProperties() As List(Of DB_UIAssignmentProperty)
        Get
            Return _UIAssignmentListProperties
        End Get
    End Property

    Public ReadOnly Property NameDataList() As List(Of DB_NameDataList)
        Get
            Return _NameDataList
        End Get
    End Property

    Public ReadOnly Property UIAssignmentList() As List(Of DB_AssignmentListItem)
        Get
            Return _UIAssignmentList
        End Get
    End Property

    '__________________________________________________________________________________________
    ' FileBase Functions
    '‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾‾

    Public Function GetDBObjDef(key As String, subkey As String) As DB_ObjDef
        ' Key is compared case-insensitively through ToLower, but SubKey must match exactly: key
        ' "ABC" with subkey "1" finds a row keyed "abc"/"1" but not "abc"/"01". And evaluates both
        ' sides, so a Nothing key throws. List.Find returns Nothing when no row matches.
        Return ObjDefs.Find(Function(n) n.Key.ToLower = key.ToLower And n.SubKey = subkey)
    End Function

    Public Function GetDBObjDefFromContext(view As String, ctrlname As String, context As String) As DB_UIBinding
        ' Joins each binding to its property rows by BindingID and keeps the first binding for
        ' this view and element that has a BindingContext property equal to context. Despite the
        ' name, it returns the binding, not an object definition. All comparisons are exact, and
        ' the result is Nothing when no row qualifies.
        Return (From bind In UIBindings Join p In UIBindingProperties On bind.BindingID Equals p.BindingID
                Where bind.UIView = view And bind.UIElement = ctrlname And p.PropertyType = DXBindingPropertyTypeEnum.BindingContext And p.Value = context _
                Select bind).FirstOrDefault
    End Function

    Public Function GetDBObjDef(key As String) As DB_ObjDef
        ' Ignores SubKey, so when several definitions share a key, the first one in list order
        ' wins.
        Return ObjDefs.Find(Function(n) n.Key.ToLower = key.ToLower)
    End Function

    ''' <summary>
    ''' Return the block number for the object definition specified by key.
    ''' </summary>
    ''' <param name="key">The key specifier for the object definition.</param>
    ''' <returns>The block number corresponding to the object definition.</returns>
    Public Function GetBlockNumber(key As String) As Integer
        ' -1 is the result when no definition has exactly this Key (case-sensitive here, unlike
        ' GetDBObjDef) or when the first matching definition has no BlockIO. A later match is
        ' never consulted, because FirstOrDefault picks the first BlockIO value.
        Dim BlockNumber As Integer = -1
        Dim blockObj = (From def In ObjDefs Where def.Key = key Select def.BlockIO).FirstOrDefault()

        If blockObj IsNot Nothing Then
            BlockNumber = blockObj.BlockNumber
        End If
        Return BlockNumber
    End Function

    Public Function GetBlockIO(ByVal key As String, ByVal subkey As String, configType As Utilities.ConfigType) As ccTool.App.IBlockIO
        ' GetDBObjDef returns Nothing for an unknown key/subkey pair, and .BlockIO then throws, so
        ' callers must pass a pair that exists.
        Return GetDBObjDef(key, subkey).BlockIO.GetBlockio(configType)
    End Function

    Public Function GetBindingProperties(bindingID As Integer) As List(Of DB_UIBindingProperty)
        ' Builds a new list on each call, and the list is empty when the ID has no properties.
        Return (From p In UIBindingProperties Where p.BindingID = bindingID Select p).ToList
    End Function

    ''' <summary>
    ''' Get the binding property value corresponding to the and binding ID and property type id
    ''' </summary>
    ''' <param name="bindingID"></param>
    ''' <param name="propertyTypeId"></param>
    ''' <returns></returns>
    Public Function GetBindingPropertyValue(bindingID As Integer, propertyTypeId As Integer) As String
        ' Returns the value of the first matching row, or Nothing when the binding has no property
        ' of that type.
        Return (From p In UIBindingProperties Where p.BindingID = bindingID And p.PropertyType = propertyTypeId Select p.Value).FirstOrDefault
    End Function

    Public Function GetAssignmentProperties(assignmentID As Integer) As List(Of DB_UIAssignmentProperty)
        Return (From p In UIAssignmentListProperties Where p.AssignmentID = assignmentID Select p).ToList
    End Function

    Public Function GetAssignments(category As String) As IEnumerable(Of DB_AssignmentListItem)
        ' Deferred query: it runs when enumerated, so it reflects UIAssignmentList at that moment,
        ' not at call time.
        Return From ac In UIAssignmentList Where ac.Category = category Select ac
    End Function

    Public Function GetNameDataList(listName As String) As DB_NameDataList
        Return (From ndl In NameDataList Where ndl.ListName = listName Select ndl).FirstOrDefault
    End Function

    ''' <summary>
    ''' Results are sorted by UIElement name, and includeAllVersions switches the source from
    ''' UIBindings to AllBindings. Both branches build a fresh list, so callers may clear it without
    ''' touching the stored table.
    ''' </summary>
    Private Function GetViewBindings(view As String, Optional includeAllVersions As Boolean = False) As List(Of DB_UIBinding)
        Dim returnlist As List(Of DB_UIBinding)
        If includeAllVersions Then
            Return (From bind In AllBindings Where bind.UIView = view Order By bind.UIElement Select bind).ToList
        Else
            returnlist = (From bind In UIBindings Where bind.UIView = view Order By bind.UIElement Select bind).ToList
        End If
        Return returnlist
    End Function

    ''' <summary>
    ''' Return a list of UI Bindings whose controls on the view are settings controls.
    ''' </summary>
    ''' <param name="view">Required the view.</param>
    ''' <param name="includeAllVersions">Optional determine if non-default bindings should be included.</param>
    ''' <returns></returns>
    Public Function GetViewSettingsControlBindings(view As Form, Optional includeAllVersions As Boolean = False) As List(Of DB_UIBinding)
        ' Each binding's UIElement is looked up as a control on the form. A name with no control
        ' gives Nothing, which fails the TypeOf test, so such bindings are dropped. The output
        ' keeps the UIElement sort order.
        Dim bindings As List(Of DB_UIBinding) = GetViewBindings(view.Name, includeAllVersions)
        Dim retlist As New List(Of DB_UIBinding)
        For Each bind In bindings
            If TypeOf EZDataExchangeBase.GetControl(view, bind.UIElement) Is IEZSettingsControl Then
                retlist.Add(bind)
            End If
        Next
        ' Only clears the temporary copy built by GetViewBindings; the stored binding tables are
        ' unaffected.
        bindings.Clear()
        bindings = Nothing
        Return retlist
    End Function

    ''' <summary>
    ''' Return a list of UI Bindings that have no control on the view.
    ''' </summary>
    ''' <param name="view">Required the view.</param>
    ''' <returns></returns>
    Public Function GetViewSettingsPropertyBindings(view As Form) As List(Of DB_UIBinding)
        ' The complement of the control-based filters: it keeps bindings whose element name
        ' resolves to no control on the form, and it always reads UIBindings.
        Dim bindings As List(Of DB_UIBinding) = GetViewBindings(view.Name)
        Dim retlist As New List(Of DB_UIBinding)
        For Each bind In bindings
            If EZDataExchangeBase.GetControl(view, bind.UIElement) Is Nothing Then
                retlist.Add(bind)
            End If
        Next
        bindings.Clear()
        bindings = Nothing
        Return retlist
    End Function

    Public Function GetViewMeteringControlBindings(view As Form) As List(Of DB_UIBinding)
        Dim bindings As List(Of DB_UIBinding) = GetViewBindings(view.Name)
        Dim retlist As New List(Of DB_UIBinding)
        For Each bind In bindings
            ' Same filter as GetViewSettingsControlBindings, but it keeps controls implementing
            ' IEZMeterControl and has no all-versions option.
            If TypeOf EZDataExchangeBase.GetControl(view, bind.UIElement) Is IEZMeterControl Then
                retlist.Add(bind)
            End If
        Next
        bindings.Clear()
        bindings = Nothing
        Return retlist
    End Function

    ''' <summary>
    ''' Returns a list of unique block numbers associated with the bindings of the view.
    ''' </summary>
    ''' <param name="view">Required the name of the view.</param>
    ''' <param name="includeValidObjectDefsOnly">Optional defaults to false. True to include object defintions that exist. It is
    ''' possible for the binding table to reference object definitions that do not exist in those circumstances where the 
    ''' binding is not applicable to the target device.</param>
    ''' <returns>An IEnumerable of the unique block numbers.</returns>
    Public Function GetViewUniqueBlockNumList(view As String, includeValidObjectDefsOnly As Boolean) As IEnumerable(Of Integer)
        ' A binding matching several compatibility rows contributes each row's block number, and
        ' Distinct removes repeats. For example, if a view's rows map to blocks 5, 5 and -1, True
        ' yields {5} and False yields {5, -1}. The view name must match exactly, and the result is
        ' a materialized list.
        If includeValidObjectDefsOnly Then
            Return (From bind In AllBindings Join
                    odef In ObjDefCompatibility On
                    bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                    Where bind.UIView = view AndAlso odef.BlockNumber > -1
                    Select odef.BlockNumber).Distinct.ToList
        Else
            Return (From bind In AllBindings Join
                    odef In ObjDefCompatibility On
                    bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                    Where bind.UIView = view
                    Select odef.BlockNumber).Distinct.ToList
        End If
    End Function

    ''' <summary>
    ''' Return an IEnumerable Key value pair list of block number to block version associated with the view.
    ''' </summary>
    ''' <param name="viewName">Required. The name of the view.</param>
    ''' <returns>An IEnumerable of KeyValuePairs where the Key is the block number, and value is the Value.</returns>
    Public Function GetUniqueBlockNumVersionForView(viewName As String) As IEnumerable(Of KeyValuePair(Of Integer, String))
        ' The view is matched after trimming and upper-casing both sides, unlike the exact match
        ' in GetViewUniqueBlockNumList. Distinct compares a KeyValuePair by both key and value, so
        ' block 7 at versions 1 and 2 yields (7,"1") and (7,"2"). The query is deferred and runs
        ' against the lists each time it is enumerated.
        Return (From bind In AllBindings Join
                odef In ObjDefCompatibility On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.UIView.ToUpper.Trim = viewName.ToUpper.Trim AndAlso odef.BlockNumber > -1
                Select New KeyValuePair(Of Integer, String)(odef.BlockNumber, odef.BlockVersion.ToString)).Distinct

    End Function

    Public Function GetBlockVersionForView(view As String, blockName As String) As String
        ' Keeps only definitions whose BlockIO has PortNumber >= -1 and PortType >= 0, and
        ' compares blockName to the binding Key exactly. With no match, ToString is called on
        ' FirstOrDefault's default for Version.
        Return (From bind In UIBindings
                Join odef In ObjDefs On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.UIView = view And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0 And bind.Key = blockName Select odef.BlockIO.Version).FirstOrDefault.ToString
    End Function

    Public Function GetBlockNumForView(view As String, blockName As String) As Integer
        ' Same filter as GetBlockVersionForView. With no match, the result is FirstOrDefault's
        ' default rather than the -1 used by GetBlockNumber and GetViewBlockNumber's catch.
        Return (From bind In UIBindings
                Join odef In ObjDefs On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.UIView = view And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0 And bind.Key = blockName Select odef.BlockIO.BlockNumber).FirstOrDefault
    End Function

    Public Function GetUIElementsForView(view As String, blockName As String) As List(Of String)
        ' Same join and port filter, returning each matching element name once.
        Return (From bind In UIBindings
                Join odef In ObjDefs On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.UIView = view And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0 And bind.Key = blockName Select bind.UIElement).Distinct.ToList
    End Function

    Public Function GetUIElementsForView(view As String) As List(Of String)
        ' The view is compared case-insensitively, and there is no port filter. An element appears
        ' only if its binding's Key and SubKey exist in ObjDefs.
        Return (From bind In UIBindings
                Join odef In ObjDefs On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.UIView.ToLower = view.ToLower Select bind.UIElement).Distinct.ToList
    End Function

    ''' <summary>
    ''' Returns a list of the names of all the controls in a view.
    ''' </summary>
    ''' <param name="view"></param>
    ''' <returns></returns>
    Public Function GetControls(view As String) As List(Of String)
        ' No join with ObjDefs, so elements whose bindings lack an object definition are still
        ' listed; the view name must match exactly.
        Return (From bind In UIBindings Where bind.UIView = view Select bind.UIElement).Distinct().ToList
    End Function

    Public Function GetControlProperties(view As String, ctrlname As String) As List(Of DB_UIBindingProperty)
        ' Reads each binding's own Properties collection rather than UIBindingProperties, merging
        ' properties from every binding of the element. It therefore returns only what those
        ' collections hold.
        Return (From bind In UIBindings From prop In bind.Properties
                Where bind.UIView = view And bind.UIElement = ctrlname Select prop).ToList
    End Function

    Public Function GetViewProperties(view As String) As List(Of DB_UIBindingProperty)
        ' Uses the default UIBindings source; Join keeps the bindings' UIElement order, with each
        ' binding's properties in table order.
        Dim binds As List(Of DB_UIBinding) = GetViewBindings(view)
        Return (From b In binds Join p In UIBindingProperties
                On b.BindingID Equals p.BindingID Select p).ToList
    End Function

    Public Function GetBinding(bindingId As Integer) As DB_UIBinding
        Return (From bind In UIBindings
                Where bind.BindingID = bindingId Select bind).FirstOrDefault
    End Function

    Public Function GetObjDefFromBindingId(bindingId As Integer) As DB_ObjDef

        ' Applies the same port filter as the view queries, so a binding whose definition fails it
        ' returns Nothing.
        Return (From bind In UIBindings
                Join odef In ObjDefs On
                bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                Where bind.BindingID = bindingId And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0 Select odef).FirstOrDefault
    End Function

    Public Function GetControlBinding(view As String, ctrlname As String) As DB_UIBinding
        ' The element name is case-insensitive, but the view must match exactly. When several
        ' versions bind the same control, the first in list order is returned, and
        ' GetControlBindings returns them all.
        Return (From b In UIBindings Where b.UIView = view And b.UIElement.ToLower = ctrlname.ToLower
                Select b).FirstOrDefault
    End Function

    Public Function GetViewBlockNumber(view As String) As Integer
        Try
            ' Takes the block number of the first qualifying binding in the view. -1 comes only
            ' from an exception; an empty match gives FirstOrDefault's default instead.
            Return (From bind In UIBindings
                    Join odef In ObjDefs On
                    bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                    Where bind.UIView = view And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0
                    Select odef.BlockIO.BlockNumber).FirstOrDefault()
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns a List of control bindings for a particular control. Normally only one but can
    ''' be multiple when the controls for multiple versions are present in the binding table.
    ''' </summary>
    ''' <param name="view"></param>
    ''' <param name="ctrlname"></param>
    ''' <returns></returns>
    Public Function GetControlBindings(view As String, ctrlname As String) As List(Of DB_UIBinding)
        Try
            ' An exception yields Nothing while no match yields an empty list, so callers must
            ' handle both.
            Return (From b In UIBindings Where b.UIView = view And b.UIElement.ToLower = ctrlname.ToLower
                    Select b).ToList()
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetControlObjDef(view As String, ctrlname As String) As DB_ObjDef
        Try
            ' Here the control name must match exactly, unlike GetControlBinding and
            ' GetControlBindings.
            Return (From bind In UIBindings
                    Join odef In ObjDefs On
                    bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
                    Where bind.UIView = view And bind.UIElement = ctrlname And odef.BlockIO.PortNumber >= -1 And odef.BlockIO.PortType >= 0
                    Select odef).FirstOrDefault()
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    Public Function GetScreenDef(controllerName As String, viewName As String) As DB_UIScreenDef
        ' Both names must match exactly, and the first screen in list order is returned.
        Return (From sd In UIScreenDefs
                Where sd.ControllerName = controllerName And sd.ViewName = viewName Select sd).FirstOrDefault()

    End Function

    ''' <summary>
    ''' Return a list of bindings for a UI view.
    ''' </summary>
    ''' <param name="view">Required. The Ui view name.</param>
    ''' <returns>A list of DB_UIBinding objects.</returns>
    Public Function GetScreenDefBindings(view As String) As List(Of DB_UIBinding)
        Return (From bind In UIBindings Where bind.UIView = view Select bind).ToList
    End Function

    Public Function GetFormula(id As Integer) As DB_UIFormula
        Try
            ' Any exception is swallowed, so Nothing means either no formula with that ID or a
            ' failed query.
            Return (From f In UIFormulas Where f.FormulaID = id Select f).FirstOrDefault()
        Catch : End Try
        Return Nothing
    End Function

    Public Function GetDistinctViews() As IEnumerable(Of String)
        ' Distinct keeps the first occurrence in source order, so the sorted order survives. The
        ' query is deferred.
        Return (From bind In UIBindings Order By bind.UIView _
                Select bind.UIView).Distinct
    End Function

    Public Function GetBlockVersions(blockNumber As Integer) As IEnumerable(Of Integer)
        ' No Distinct here, so a version listed by several compatibility rows appears more than
        ' once; the query is deferred.
        Return (From odf In ObjDefCompatibility Where odf.BlockNumber = blockNumber Select odf.BlockVersion)
    End Function

    Public Function GetScreenDefContainerProperties(containerID As Integer) As List(Of DB_UIScreenDefContainerProperty)

        ' Exact ContainerID match; the list is empty when the container has no properties.
        Return (From prop In UIScreenDefContainerProperties Where prop.ContainerID = containerID Select prop).ToList
    End Function

    Public Function GetScreenDefControlProperties(controlID As Integer) As List(Of DB_UIScreenDefControlProperty)
        Return (From prop In UIScreenDefControlProperties Where prop.ControlID = controlID Select prop).ToList
    End Function

    Public Function GetScreenDefContainers(ScreenID As Integer) As List(Of DB_UIScreenDefContainer)
        ' Containers keep their table order; no sort is applied.
        Return (From item In UIScreenDefContainers Where item.ScreenID = ScreenID Select item).ToList
    End Function

    Public Function GetScreenDefControls(ScreenID As Integer) As List(Of DB_UIScreenDefControl)
        ' Keeps table order, unlike GetScreenDefContainerControls, which sorts by ControlOrder.
        Return (From item In UIScreenDefControls Where item.ScreenID = ScreenID Select item).ToList
    End Function

    Public Function GetScreenDefContainerControls(ContainerID As Integer) As List(Of DB_UIScreenDefControl)
        ' Sorted by ControlOrder so callers get the controls of a container in display sequence.
        Return (From item In UIScreenDefControls Where item.ContainerID = ContainerID Order By item.ControlOrder Select item).ToList
    End Function

    Protected Sub Dispose(ByVal disposing As Boolean)
        ' Work happens only on the first call and only when disposing is True. Assignment items
        ' are disposed before their list is cleared, while other lists are only cleared. The lists
        ' stay allocated, so later queries over them find no rows rather than throwing on a
        ' Nothing list.
        If Not Me.disposedValue Then
            If disposing Then
                If _NameDataList IsNot Nothing Then
                    Me._NameDataList.Clear()
                End If
                If _ObjDefs IsNot Nothing Then
                    Me._ObjDefs.Clear()
                End If
                If _UIAssignmentList IsNot Nothing Then
                    For Each a As DB_AssignmentListItem In _UIAssignmentList
                        a.Dispose()
                    Next
                    Me._UIAssignmentList.Clear()
                End If
                If _UIAssignmentListProperties IsNot Nothing Then
                    Me._UIAssignmentListProperties.Clear()
                End If
                If _UIBindingProperties IsNot Nothing Then
                    Me._UIBindingProperties.Clear()
                End If
                If _UIBindings IsNot Nothing Then
                    Me._UIBindings.Clear()
                End If
                If _UIFormulas IsNot Nothing Then
                    Me._UIFormulas.Clear()
                End If
                If _UIScreenDefContainerProperties IsNot Nothing Then
                    Me._UIScreenDefContainerProperties.Clear()
                End If
                If _UIScreenDefContainers IsNot Nothing Then
                    Me._UIScreenDefContainers.Clear()
                End If
                If _UIScreenDefControlProperties IsNot Nothing Then
                    Me._UIScreenDefControlProperties.Clear()
                End If
                If _UIScreenDefControls IsNot Nothing Then
                    Me._UIScreenDefControls.Clear()
                End If
                If _UIScreenDefs IsNot Nothing Then
                    Me._UIScreenDefs.Clear()
                End If
            End If
        End If
        ' Set even when disposing is False, so any later call skips the cleanup.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this object, since cleanup has
        ' already run.
        GC.SuppressFinalize(Me)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls

End Class
