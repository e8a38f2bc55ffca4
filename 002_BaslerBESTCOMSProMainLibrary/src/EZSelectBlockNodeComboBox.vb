' A combo box settings control that lets the user choose which block port another port is wired
' to. The choices come as assignment items through DXApplyProperty. They are cloned into
' _asgnlist, and ReLoadEZList shows or hides each one by whether it is assigned and by the type of
' the bound port; BindEZList then puts only the visible items in uiList. DXSetBinding moves the
' selection to match the port's current assignment. A user commit saves a new assignment unless a
' SelectionChangedEvent handler marks it handled. _lastValue keeps the last matched ID so change
' events fire only on real changes, and DXInitControl must run first because it creates the
' helpers the other methods use.
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.ccTool.App

Partial Public Class EZSelectBlockNodeComboBox
    Inherits EZSettingsControl

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Raised with the system name of a newly matched or chosen item, or with an empty string when
    ''' SetSelectedItem gets no port.
    ''' </summary>
    Friend Event DXSetBindingListChange(ByVal blkportsysname As String)
    ''' <summary>
    ''' Raised with the names of assignments that have no item in the list; for an input port,
    ''' several connected output names are joined with commas.
    ''' </summary>
    Friend Event DXSetBindingNotFound(ByVal name As String)
    Friend Event EvtSelectedIndexChanged(sender As Object)
    ''' <summary>
    ''' Raised before a user choice is saved; a handler that sets Handled on the arguments stops
    ''' SaveAssignment from running.
    ''' </summary>
    Friend Event SelectionChangedEvent(sender As Object, e As CustomPortSelectedEventArguments)

    ''' <summary>
    ''' Holds this control's own clones of the supplied items; they are disposed when the list is
    ''' replaced and when the control is disposed.
    ''' </summary>
    Private _asgnlist As New List(Of DB_AssignmentListItem)
    Private _dbBlockUtils As DBBlockUtils
    Private _dbBlockio As DB_BlockIO
    ''' <summary>
    ''' True while the drop-down is open; DXSetBinding ignores refreshes then, so the selection
    ''' cannot change under the user.
    ''' </summary>
    Private _isDropDownOpen As Boolean
    ''' <summary>
    ''' ID of the last matched item, or the IOPoint name of an unmatched port in SetSelectedItem; an
    ''' empty value means the next match always raises DXSetBindingListChange.
    ''' </summary>
    Private _lastValue As String = String.Empty
    ''' <summary>
    ''' When true, DXSetBinding returns at once and leaves the selection as it is.
    ''' </summary>
    Private _suspendUpdates As Boolean = False
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.EZSelectBlockNodeComboBox")

    <Browsable(False)>
    Public ReadOnly Property DroppedDown As Boolean
        Get
            Return uiList.DroppedDown
        End Get
    End Property

    ''' <summary>
    ''' Suspend Updates
    ''' </summary>
    <Browsable(False)>
    <Localizable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property SuspendUpdates As Boolean
        Get
            Return _suspendUpdates
        End Get
        Set(value As Boolean)
            _suspendUpdates = value
        End Set
    End Property

    Public Function GetSelectedName() As String
        ' A SelectedIndex of -1 means nothing is selected, so there is no item to read.
        If uiList.SelectedIndex = -1 Then
            Return String.Empty
        Else
            Dim selectedInput As DB_AssignmentListItem = CType(uiList.SelectedItem, DB_AssignmentListItem)
            Return selectedInput.Name
        End If
    End Function

    ''' <summary>
    ''' Get the name of the selected assignment
    ''' </summary>
    ''' <returns>Returns the system name property, if available, else returns an empty string</returns>
    ''' <remarks></remarks>
    Public Function GetSelectedSystemName() As String
        If uiList.SelectedIndex = -1 Then
            Return String.Empty
        Else
            Dim selectedInput As DB_AssignmentListItem = CType(uiList.SelectedItem, DB_AssignmentListItem)
            ' Constant-type assignments have no system name, so they give an empty string.
            If Not selectedInput(CfgType).IsAssignmentConstantType(CfgType) Then
                Return selectedInput(CfgType).GetSystemName(CfgType)
            Else
                Return String.Empty
            End If
        End If
    End Function

    Public Sub Reset()
        ' Clearing _lastValue makes the next match raise DXSetBindingListChange, even if it is the
        ' same item.
        _lastValue = String.Empty
        uiList.SelectedIndex = -1
    End Sub

    Public Sub SetBlockPortSysName(name As String)
        Dim cfgType As ConfigType = dxBlock.ConfigurationType
        ' The name is resolved to a block IO, which is then matched against each item's current
        ' assignment. If there is no match, the selection stays as it was; this path neither
        ' updates _lastValue nor raises events.
        Dim bio As IBlockIO = _dbBlockUtils.GetBlockIOFromName(cfgType, name)
        Dim nameItem As DB_AssignmentListItem
        nameItem = FindNameInList(bio)
        If nameItem IsNot Nothing Then
            uiList.SelectedItem = nameItem
        End If
    End Sub

    Public Overrides Sub DXInitControl(ByVal app As IApplication, ByVal cfg As Basler.BESTCOMSPro.Utilities.ConfigType, ByVal dxChanged As EZDataExchangeSettings.DXControlDataChanged, ByVal dxLogBlock As DXBlock)
        MyBase.DXInitControl(app, cfg, dxChanged, dxLogBlock)
        ' These helpers are used by the binding, lookup and save paths; until this runs they are
        ' Nothing.
        _dbBlockUtils = New DBBlockUtils(app)
        _dbBlockio = New DB_BlockIO(app)
    End Sub

    Public Overrides Sub DXApplyProperty(ByVal propid As Integer, ByVal val As Object)
        MyBase.DXApplyProperty(propid, val)
        Select Case propid
            Case EZPropertyID.ValueAsgnList
                ' Old clones are disposed before the list is replaced, because the control owns
                ' them.
                If _asgnlist IsNot Nothing Then
                    For Each oldAsi As DB_AssignmentListItem In _asgnlist
                        oldAsi.Dispose()
                    Next
                End If
                ' Each supplied item is cloned, so disposing the control's copies never touches
                ' the caller's items; BindEZList then rebinds and clears _lastValue.
                _asgnlist = (CType(val, IEnumerable(Of DB_AssignmentListItem))).Select(Function(item) CType(item.Clone, DB_AssignmentListItem)).ToList
                BindEZList()
            Case EZPropertyID.Prop_TextDecoration_Caption
                Me.Caption = Prop_TextDecoration.Caption
        End Select
    End Sub

    Public Overrides Sub DXSetBinding(ByVal port As IBlockIO)
        ' Either flag skips the refresh; Or evaluates both, which costs nothing here.
        If _isDropDownOpen = True Or _suspendUpdates = True Then
            Exit Sub
        End If

        Try
            If port IsNot Nothing Then
                ' Parameter ports get only the warning, and the refresh stops there.
                If port.Type = PortType.Parameter Then
                    _lastValue = String.Empty
                    Me.ShowWarning(uiList, "Control is not valid for Parameters")
                    Exit Sub
                Else
                    ' Copies the port's properties into _dbBlockio, so its PortType and
                    ' GetOutputAssignments describe this port. A null port without a blank warning
                    ' leaves the previous port's data in place.
                    _dbBlockio.SetProperties(port)
                End If
            Else
                If Me.ShowWarningIfBlank Then
                    _lastValue = String.Empty
                    Me.ShowWarning(uiList, Me.WarningIfBlankMsg)
                    Exit Sub
                End If
            End If

            ' Visibility and current assignments are refreshed before searching, so the matches
            ' reflect the latest assignments.
            ReLoadEZList()

            ' An input can be driven by several outputs, and each one is checked. For example,
            ' with outputs A and B both listed and _lastValue empty, A is selected and reported,
            ' then B; the selection ends on B and two change events are raised.
            If _dbBlockio.PortType = PortType.Input Then
                Dim notFoundName As String = String.Empty
                Dim nameFound As Boolean = False
                Dim foundAsgn As DB_AssignmentListItem
                For Each curAsgn As DB_BlockIO In _dbBlockio.GetOutputAssignments(CfgType)
                    ' Builds a comma-separated list of every connected output name, such as "A,B";
                    ' it is used only when none of them is found.
                    If Not String.IsNullOrEmpty(notFoundName) Then
                        notFoundName &= ","
                    End If
                    notFoundName &= curAsgn.GetBlockio(CfgType).Name
                    foundAsgn = FindInputInList(curAsgn)
                    If foundAsgn IsNot Nothing Then
                        If Not Me._lastValue = foundAsgn.ID Then
                            Me.uiList.SelectedItem = foundAsgn
                            RaiseEvent DXSetBindingListChange(foundAsgn(Me.CfgType).GetSystemName(Me.CfgType))
                            _lastValue = foundAsgn.ID
                        End If
                        nameFound = True
                    End If
                Next

                If Not nameFound Then
                    ' No connected output is in the list. _lastValue is cleared, so a later
                    ' match on that same item raises the change event.
                    Me.uiList.SelectedIndex = -1
                    _lastValue = String.Empty
                    RaiseEvent DXSetBindingNotFound(notFoundName)
                End If
            Else
                ' Non-input ports look up their assignment, and alternate assignments map back to
                ' the primary item. A null port gives Nothing and falls through to Reset.
                Dim foundAsgn As DB_AssignmentListItem = FindOutputInList(If(port IsNot Nothing, port.Assignment, Nothing))
                If foundAsgn IsNot Nothing Then
                    ' The item is selected every time, but the change event fires only when its ID
                    ' differs from _lastValue.
                    Me.uiList.SelectedItem = foundAsgn
                    If Not Me._lastValue = foundAsgn.ID Then
                        RaiseEvent DXSetBindingListChange(foundAsgn(Me.CfgType).GetSystemName(Me.CfgType))
                        _lastValue = foundAsgn.ID
                    End If

                Else
                    Me.Reset()
                    Dim notFoundName As String = If(port IsNot Nothing, _dbBlockUtils.GetAssignmentName(Me.CfgType, port.Assignment), String.Empty)
                    RaiseEvent DXSetBindingNotFound(notFoundName)
                End If
            End If
        Catch ex As Exception
            ' Failures are logged and not rethrown, so the refresh just stops where it failed.
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Get the current assignment name that is selected
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function GetCurrentAssignmentName() As String
        ' For an input, the loop returns on its first element, giving the name of the first
        ' connected output; with no outputs it falls through to an empty string.
        If _dbBlockio.PortType = PortType.Input Then
            For Each assignmentBio As DB_BlockIO In _dbBlockio.GetOutputAssignments(CfgType)
                Return assignmentBio.GetBlockio(CfgType).Name
            Next
        Else
            ' For other port types, the name comes from the bound port's own assignment.
            Return _dbBlockUtils.GetAssignmentName(CfgType, _dbBlockio.GetBlockio(CfgType).Assignment)
        End If
        Return String.Empty
    End Function

    Public Overrides Sub DXReadOnly(ByVal ro As Boolean)
        MyBase.DXReadOnly(ro)
        ' A read-only control disables the combo, so no commit can be made.
        uiList.Enabled = Not ro
    End Sub
    ''' <summary>
    ''' Call to reload the EZ list for an input when BC config changes
    ''' </summary>
    ''' <remarks></remarks>
    Protected Friend Sub ReloadList()
        ' Reapplies the visibility rules of ReLoadEZList and rebinds only if something changed.
        ReLoadEZList()
    End Sub

    ''' <summary>
    ''' Select specified item if port is found
    ''' </summary>
    ''' <param name="port"></param>
    ''' <remarks></remarks>
    Protected Friend Sub SetSelectedItem(port As IPort)
        Dim found As Boolean = False

        If port IsNot Nothing Then
            ' Matches on block number, version, port number and port type, among visible items
            ' only; the first match wins.
            Dim foundItem As DB_AssignmentListItem = (From item As DB_AssignmentListItem In _asgnlist Where _
                                                          item(CfgType).BlockNumber = port.BlockNumber And _
                                                          item(CfgType).Version = port.BlockVersion And _
                                                          item(CfgType).PortNumber = port.PortNumber And _
                                                          item(CfgType).PortType = port.PortType And _
                                                          item.Visible = True _
                                                Select item).FirstOrDefault

            If foundItem IsNot Nothing Then
                uiList.SelectedItem = foundItem
                ' The event fires only when the ID changes, but _lastValue is updated on every
                ' match.
                If Not _lastValue.Equals(foundItem.ID) Then
                    RaiseEvent DXSetBindingListChange(foundItem(CfgType).GetSystemName(CfgType))
                End If
                _lastValue = foundItem.ID
                found = True
            End If

            If Not found Then
                ' An unmatched port's IOPoint name is stored in _lastValue, so repeated calls for
                ' the same unmatched port raise DXSetBindingNotFound only once.
                If Not _lastValue.Equals(port.IOPoint.Name) Then
                    uiList.SelectedIndex = -1
                    _lastValue = port.IOPoint.Name
                    RaiseEvent DXSetBindingNotFound(port.IOPoint.Name)
                End If
            End If
        Else
            ' A null port clears the selection and reports an empty name, but leaves _lastValue
            ' unchanged.
            uiList.SelectedIndex = -1
            RaiseEvent DXSetBindingListChange(String.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Output items are compared through an assignment created from the item, and input items
    ''' through their existing assignment; items of other types give no assignment and are skipped.
    ''' </summary>
    Private Function FindInputInList(ByVal asgn As DB_BlockIO) As DB_AssignmentListItem
        If asgn Is Nothing Then Return Nothing

        For Each asi As DB_AssignmentListItem In _asgnlist
            If asi IsNot Nothing Then
                Dim curAsgn As Assignment = Nothing
                If asi.BlockIO.PortType = Utilities.PortType.Output Then
                    curAsgn = asi(CfgType).CreateAssignment
                ElseIf asi.BlockIO.PortType = Utilities.PortType.Input Then
                    curAsgn = asi(CfgType).GetAssignment(CfgType)
                End If
                If curAsgn IsNot Nothing AndAlso (curAsgn.BlockNumber = asgn.BlockNumber And _
                    curAsgn.PortNumber = asgn.PortNumber And asgn.PortType = curAsgn.PortType) Then
                    Return asi
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Find the specified assignment in the list of assignments. If the specified port is an alternate assignment, return the primary assignment.
    ''' </summary>
    ''' <param name="asgn">assignment to look for</param>
    ''' <returns>
    ''' if the asgn is found, return the List item of the primary assignment. 
    ''' </returns>
    ''' <remarks></remarks>
    Private Function FindOutputInList(ByVal asgn As Assignment) As DB_AssignmentListItem
        If asgn Is Nothing Then Return Nothing
        ' Only OUTPUT assignments are searched; any other type returns Nothing.
        If asgn.Type <> AssignmentType.OUTPUT Then Return Nothing

        If _asgnlist Is Nothing Then Return Nothing

        For Each asi As DB_AssignmentListItem In _asgnlist
            If asi IsNot Nothing Then
                If asi.BlockIO.BlockNumber = asgn.BlockNumber AndAlso
                    asi.BlockIO.PortNumber = asgn.PortNumber AndAlso
                    asi.BlockIO.PortType = asgn.PortType Then
                    Return asi
                End If

                ' A match on an alternate returns the owning item, so the primary entry is what
                ' gets selected.
                If asi.HasAlternateAssignments Then
                    For Each bio As DB_BlockIO In asi.AlternateAssignments
                        If bio.BlockNumber = asgn.BlockNumber AndAlso
                           bio.PortNumber = asgn.PortNumber AndAlso
                           bio.PortType = asgn.PortType Then
                            Return asi
                        End If
                    Next
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Function FindNameInList(ByVal port As IBlockIO) As DB_AssignmentListItem
        If port Is Nothing Then Return Nothing

        For Each asi As DB_AssignmentListItem In _asgnlist
            If asi IsNot Nothing Then
                ' Compares against the current assignment that ReLoadEZList set, which may be an
                ' assigned alternate rather than the item's own block IO.
                If asi.CurrentAssignment(CfgType).BlockNumber = port.ParentBlock.BlockNumber AndAlso
                   asi.CurrentAssignment(CfgType).PortNumber = port.Port.PortNumber AndAlso
                   asi.CurrentAssignment(CfgType).PortType = port.Port.PortType Then
                    Return asi
                End If
            End If
        Next

        Return Nothing
    End Function

    Private Sub BindEZList()
        'Populate the ezlist
        Me.uiList.DataSource = Nothing
        Me.uiList.DataSource = (From item As DB_AssignmentListItem In _asgnlist
                                        Where item.Visible = True Select item).ToList
        ' Items show their Name, and AssignmentId serves as the value.
        Me.uiList.DisplayMember = "Name"
        Me.uiList.ValueMember = "AssignmentId"

        ' The selection now indexes a new list, so the last value is forgotten.
        _lastValue = String.Empty
    End Sub

    Private Sub ReLoadEZList()
        Dim zeroNameList As List(Of DB_AssignmentListItem) = Nothing
        Dim reloadList As Boolean = False

        Try

            If _asgnlist Is Nothing Then
                Exit Sub
            End If

            zeroNameList = New List(Of DB_AssignmentListItem)

            For Each asi As DB_AssignmentListItem In _asgnlist
                ' An assigned item becomes its own current assignment, and its visibility follows
                ' the bound port type. A bound output hides output items (adding converted
                ' copies), shows input items and hides all other types. A bound input shows only
                ' output items, and a bound parameter hides everything. Any other bound type
                ' leaves visibility unchanged.
                If asi.BlockIO.IsAssigned(CfgType) Then
                    asi.SetCurrentAssignment(CfgType, asi.BlockIO)

                    Select Case _dbBlockio.PortType
                        Case PortType.Output
                            Select Case asi.BlockIO.PortType
                                Case PortType.Output
                                    If asi.Visible Then
                                        asi.Visible = False
                                        reloadList = True

                                        ' The converted item is kept aside and appended after the
                                        ' loop, because changing _asgnlist during For Each would
                                        ' throw. Conversion happens only while the item is still
                                        ' visible, so later reloads, seeing it hidden, do not add
                                        ' it again.
                                        Dim newAsi As DB_AssignmentListItem = asi.ConvertAssignment(CfgType)
                                        If newAsi IsNot Nothing Then
                                            zeroNameList.Add(newAsi)
                                        End If
                                    End If
                                Case PortType.Input
                                    If Not asi.Visible Then
                                        asi.Visible = True
                                        reloadList = True
                                    End If
                                Case Else
                                    If asi.Visible Then
                                        asi.Visible = False
                                        reloadList = True
                                    End If
                            End Select
                        Case PortType.Input
                            If Not asi.BlockIO.PortType.Equals(PortType.Output) Then
                                If asi.Visible Then
                                    asi.Visible = False
                                    reloadList = True
                                End If
                            Else
                                If Not asi.Visible Then
                                    asi.Visible = True
                                    reloadList = True
                                End If
                            End If
                        Case PortType.Parameter
                            If asi.Visible Then
                                asi.Visible = False
                                reloadList = True
                            End If
                    End Select
                Else
                    'Not assigned, so look for an assigned alternate
                    Dim notAssigned As Boolean = True
                    ' For an unassigned item, the first assigned alternate becomes the current
                    ' assignment and the item is shown; with no assigned alternate, the item is
                    ' hidden.
                    If asi.HasAlternateAssignments Then
                        For Each altBio As DB_BlockIO In asi.AlternateAssignments
                            If altBio.IsAssigned(CfgType) Then
                                notAssigned = False
                                asi.SetCurrentAssignment(CfgType, altBio)
                                Exit For
                            End If
                        Next
                    End If

                    If notAssigned AndAlso asi.Visible Then
                        asi.Visible = False
                        reloadList = True
                    ElseIf Not notAssigned AndAlso Not asi.Visible Then
                        asi.Visible = True
                        reloadList = True
                    End If
                End If
            Next

            If zeroNameList IsNot Nothing AndAlso zeroNameList.Count > 0 Then
                ' Clones are appended and the temporary converted items are disposed, so _asgnlist
                ' owns only the clones.
                _asgnlist.AddRange(zeroNameList.Select(Function(item) CType(item.Clone, DB_AssignmentListItem)))
                reloadList = True

                'dispose of assingmentListItems
                For Each value As DB_AssignmentListItem In zeroNameList
                    value.Dispose()
                Next

                zeroNameList.Clear()
                zeroNameList = Nothing
            End If

            ' The combo is rebound only when visibility or membership changed; rebinding also
            ' clears _lastValue.
            If reloadList Then
                Me.BindEZList()
            End If
        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Private Sub SaveAssignment(asgn As IBlockIO)
        Dim curAsgn As IBlockIO = _dbBlockio.GetBlockio(CfgType)
        ' The bound port's block IO and the chosen block IO are handed, with dxBlock, to
        ' EZUpdateAssignment, which performs the update.
        _dbBlockUtils.EZUpdateAssignment(curAsgn, asgn, dxBlock)
    End Sub

    Private Sub EZSelectBlockNodeComboBox_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            Me.Disposed
        ' The owned clones are disposed here along with the control.
        If _asgnlist IsNot Nothing Then

            'dispose of assignmentListItems
            For Each asi As DB_AssignmentListItem In _asgnlist
                asi.Dispose()
            Next

            _asgnlist.Clear()
            _asgnlist = Nothing
        End If

        _dbBlockio = Nothing
        _dbBlockUtils = Nothing
    End Sub

    Private Sub uiEzBlockList_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiList.SelectionChangeCommitted
        Dim curAsi As DB_AssignmentListItem = Nothing
        ' Runs only for user commits. Selections made in code, as in DXSetBinding, do not raise
        ' SelectionChangeCommitted and so never save.
        If Me.uiList.SelectedIndex <> -1 Then
            curAsi = CType(uiList.SelectedItem, DB_AssignmentListItem)

            If curAsi IsNot Nothing Then
                ' The arguments carry the chosen item's block number, version, port number and
                ' port type for handlers to inspect.
                Dim transientLogicArgs As New CustomPortSelectedEventArguments(curAsi(CfgType).BlockNumber, curAsi(CfgType).Version, curAsi(CfgType).PortNumber, curAsi(CfgType).PortType)
                RaiseEvent SelectionChangedEvent(sender, transientLogicArgs)

                If Not transientLogicArgs.Handled Then
                    If curAsi IsNot Nothing Then
                        ' Reselecting the item that is already current does not save again.
                        If _lastValue <> curAsi.ID Then
                            SaveAssignment(curAsi(CfgType).GetBlockio(CfgType))
                        End If
                    End If
                End If

                ' The change event and the _lastValue update run even when a handler took over the
                ' save.
                If _lastValue <> curAsi.ID Then
                    RaiseEvent DXSetBindingListChange(curAsi(CfgType).GetSystemName(CfgType))
                    _lastValue = curAsi.ID
                End If

                ' Raised on every commit that has a selection, including a reselection of the same
                ' item.
                RaiseEvent EvtSelectedIndexChanged(Me)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Pass the keydown to the parent to process
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uiEzBlockList_KeyDown(sender As Object, e As KeyEventArgs) Handles uiList.KeyDown
        ' Keystrokes in the combo are passed to the base control's key handling.
        MyBase.ProcessKeyDown(sender, e)
    End Sub

    Private Sub uiList_DropDown(sender As Object, e As EventArgs) Handles uiList.DropDown
        ' Set here and cleared on close; DXSetBinding checks this flag to skip refreshes while the
        ' list is open.
        _isDropDownOpen = True
    End Sub

    Private Sub uiList_DropDownClosed(sender As Object, e As EventArgs) Handles uiList.DropDownClosed
        _isDropDownOpen = False
    End Sub

    Private _caption As String = String.Empty
    <Description("Caption")> _
    <Category("EZProperties")> _
    <Localizable(True)> _
    <DefaultValue("")> _
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ByVal value As String)
            ' The label text and the stored value are kept in step.
            uiCaption.Text = value
            _caption = value
        End Set
    End Property

    Private _showCaption As Boolean = True
    ''' <summary>
    '''  Shows or hides the caption
    ''' </summary>
    <Description("Show Caption")>
    <Category("EZProperties")>
    <Localizable(False)>
    <DefaultValue(True)>
    Public Property ShowCaption() As Boolean
        Get
            Return _showCaption
        End Get
        Set(value As Boolean)
            _showCaption = value
            If _showCaption Then
                uiCaption.Visible = True
                ' With the caption shown, the list sits 5 pixels below it; when hidden, the list
                ' moves up to 2 pixels from the top.
                uiList.Top = uiCaption.Bottom + 5
            Else
                uiCaption.Visible = False
                uiList.Top = 2
            End If
        End Set
    End Property
End Class
