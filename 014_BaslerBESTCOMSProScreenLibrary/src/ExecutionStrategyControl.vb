' Edits the execution strategy of one named block: which of 16 slots it runs in and how many times
' it executes per cycle. The count is a power of two chosen from a drop-down, and the chosen slots
' are shown as marked text boxes found by name (uiExeVal1 to uiExeVal16, each with a matching
' uiExeTitle box). Initialize must run first; unless the block is mainline, it fills the
' drop-down, sets which controls are enabled, draws the block's stored slots and wires up events.
' User input redraws the slots from the chosen start slot and, when commitOnChange is set, writes
' the slot and count back to the block.
Imports System.Linq
Imports System.Text
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.CCTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Communications
Imports System.Collections

Public Class ExecutionStrategyControl
    Inherits UserControl
    ''' <summary>
    ''' Holds the start slot and the drop-down index, not the count itself; the count is derived on
    ''' demand.
    ''' </summary>
    Public Structure ExecutionStrategy
        Private _ExecutionSlot As Integer
        Private _ExecutionsPerCycleIndex As Integer
        Public ReadOnly Property ExecutionsPerCycle As Integer
            Get
                ' The index is an exponent of two, so index 3 gives 8 executions per cycle.
                Return CInt(Math.Pow(2, ExecutionsPerCycleIndex))
            End Get
        End Property
        Public Property ExecutionSlot As Integer
            Get
                Return _ExecutionSlot
            End Get
            Set(value As Integer)
                _ExecutionSlot = value
            End Set
        End Property
        Public Property ExecutionsPerCycleIndex As Integer
            Get
                Return _ExecutionsPerCycleIndex
            End Get
            Set(value As Integer)
                _ExecutionsPerCycleIndex = value
            End Set
        End Property
    End Structure

    Public Event StrategyChanged()

    Private _app As IApplication
    Private _config As ConfigType
    Private _block As IBlock
    Private _isFileOnly As Boolean
    Private _commitOnChange As Boolean
    Private _ignoreIsAssigned As Boolean

    Private _currentSlot As Integer = 0
    ''' <summary>
    ''' Set while the drop-down is changed from code, so the SelectedIndexChanged handler does not
    ''' commit to the block, mark the control dirty or raise StrategyChanged.
    ''' </summary>
    Private _eventLock As Boolean = False
    Private _isDirty As Boolean = False
    ''' <summary>
    ''' Captured once in Initialize; the drop-down handler uses it to choose between redrawing from
    ''' the block and redrawing from the start slot.
    ''' </summary>
    Private _isAssigned As Boolean = False

    Public Sub Initialize(ByVal app As IApplication, ByVal config As ConfigType, ByVal blockName As String, ByVal commitOnChange As Boolean, Optional ByVal ignoreIsAssigned As Boolean = False)
        _app = app
        _block = app.BlockList.FindBlock(blockName)
        _config = config
        _commitOnChange = commitOnChange
        _ignoreIsAssigned = ignoreIsAssigned

        If app.ConnectionParms.ConnectionMethod = ConnectionMethod.File Then
            _isFileOnly = True
        End If

        ' Snapshot only; later methods query get_IsAssigned again where they need the current
        ' value.
        _isAssigned = _block.get_IsAssigned(_config)

        If Not _block.IsMainline() Then

            LoadCycles()
            UpdateControls()
            UpdateData()
            AddHandlers()
        End If
    End Sub

    Public ReadOnly Property IsDirty As Boolean
        Get
            Return _isDirty
        End Get
    End Property

    Public Function GetExecutionStrategy() As ExecutionStrategy
        ' Returns the zero-based start slot and the drop-down index, which LoadExecutionStrategy
        ' accepts back unchanged.
        Return New ExecutionStrategy With {.ExecutionSlot = _currentSlot, .ExecutionsPerCycleIndex = uiExecutionCycles.SelectedIndex}
    End Function

    Public Sub LoadExecutionStrategy(ByVal strategy As ExecutionStrategy)
        _eventLock = True
        _currentSlot = strategy.ExecutionSlot
        uiExecutionCycles.SelectedIndex = strategy.ExecutionsPerCycleIndex
        LoadExecutionFromControl()
        _eventLock = False
    End Sub

    ''' <summary>
    ''' Editing needs DirectAccess security or higher, a block that allows editing, and either an
    ''' assigned block or the ignoreIsAssigned flag.
    ''' </summary>
    Public Sub UpdateControls()
        ' not editable in online mode or Non Volatile locked comguard
        Dim enable = _app.SecurityLevel >= SecurityLevel.DirectAccess _
             AndAlso _block.IsExecutionStrategyEditable(_config) _
             AndAlso (_block.get_IsAssigned(_config) OrElse _ignoreIsAssigned)

        For index = 1 To 16
            CType(Me.GetValueControl(index), TextBox).Enabled = enable
        Next

        Me.uiExecutionCycles.Enabled = enable
    End Sub

    Public Sub UpdateData()
        _eventLock = True
        LoadCycles()
        LoadExecutionFromBlock()
        _eventLock = False
    End Sub

    Public Sub Unload()
    End Sub

    Private Sub AddHandlers()
        If ((_config = ConfigType.I Or _config = ConfigType.O) And _isFileOnly = True) Then
            Return
        End If
        For Each index In Enumerable.Range(1, 16)
            Dim valueControl = Me.GetValueControl(index)
            AddHandler valueControl.MouseClick, AddressOf ValueControl_MouseClick
            AddHandler valueControl.KeyDown, AddressOf ValueControl_KeyDown
        Next
        AddHandler uiExecutionCycles.SelectedIndexChanged, AddressOf uiExecutionCycles_SelectedIndexChanged
    End Sub

    Private Sub ClearControl(ByVal ctrl As TextBox)
        ctrl.ForeColor = Color.Black
        ctrl.Font = New Font(ctrl.Font, FontStyle.Bold)
        ctrl.Text = "--"
        ctrl.BackColor = Color.White

        Dim title = CType(Me.GetTitleControl(ctrl), TextBox)
        title.BackColor = Color.White
        title.Font = New Font(title.Font, FontStyle.Regular)
    End Sub

    Private Function GetExecutionsPerCycle() As Integer
        Return GetExecutionsPerCycle(uiExecutionCycles.SelectedIndex)
    End Function

    Private Function GetExecutionsPerCycle(index As Integer) As Integer
        Return CInt(Math.Pow(2, index))
    End Function

    ''' <summary>
    ''' Gets the title for the specified control
    ''' </summary>
    Private Function GetTitleControl(ByVal ctrl As Control) As Control
        ' Maps uiExeVal7 to uiExeTitle7 by swapping the name prefix and searching the parent's
        ' controls recursively.
        Dim suffix = ctrl.Name.Replace("uiExeVal", String.Empty)
        Dim nodes = ctrl.Parent.Controls.Find(String.Format("uiExeTitle{0}", suffix), True)

        If (nodes.Length = 0) Then
            Return Nothing
        End If

        Return nodes(0)
    End Function

    Private Function GetValueControl(ByVal id As Integer) As Control
        Dim nodes = Me.uiExPanel.Controls.Find(String.Format("uiExeVal{0}", id), True)
        If nodes.Length = 0 Then
            Return Nothing
        End If
        Return nodes(0)
    End Function

    Private Sub RemoveHandlers()
        For index = 1 To 16
            Dim valueControl = CType(Me.GetValueControl(index), TextBox)
            RemoveHandler valueControl.KeyDown, AddressOf ValueControl_KeyDown
            RemoveHandler valueControl.MouseClick, AddressOf ValueControl_MouseClick
        Next

        RemoveHandler uiExecutionCycles.SelectedIndexChanged, AddressOf uiExecutionCycles_SelectedIndexChanged
    End Sub

    Private Sub SetControl(ctrl As TextBox)
        ctrl.ForeColor = Color.CornflowerBlue
        ctrl.Font = New Font(ctrl.Font, FontStyle.Bold)
        ctrl.Text = "X"
        ctrl.BackColor = Color.LightGray

        Dim title = CType(Me.GetTitleControl(ctrl), TextBox)
        title.BackColor = Color.DarkGray
        title.Font = New Font(title.Font, FontStyle.Bold)
    End Sub

    Private Sub LoadCycles()
        uiExecutionCycles.Items.Clear()

        Dim maxExecutions = _block.ExecutionStrategy.MaxExecutionsPerCycle

        If maxExecutions > 0 Then
            ' With a maximum of 8, Log(8, 2) is 3, giving items "1 of 8", "2 of 8", "4 of 8" and
            ' "8 of 8" at indexes 0 to 3.
            For index = 0 To CInt(Math.Log(maxExecutions, 2))
                uiExecutionCycles.Items.Add(String.Format("{0} of {1}", GetExecutionsPerCycle(index), maxExecutions))
            Next
        End If

        Dim curExecutions = _block.get_ExecutionStrategy(_config).CurrentExecutionsPerCycle
        ' An assigned block with no count yet is given the maximum, and that default is written to
        ' the block.
        If curExecutions = 0 AndAlso _block.get_IsAssigned(_config) Then
            curExecutions = maxExecutions
            _block.SetExecutionsPerCycle(_config, maxExecutions)
        End If

        If curExecutions > 0 Then
            ' A current count of 4 selects index 2; an index outside the list throws, and the
            ' exception is logged rather than passed on.
            Dim index = CInt(Math.Log(curExecutions, 2))
            Try
                uiExecutionCycles.SelectedIndex = index
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End If

    End Sub

    Private Sub LoadExecutionFromBlock()
        For index = 1 To 16
            Dim valueControl = CType(Me.GetValueControl(index), TextBox)
            ClearControl(valueControl)
        Next

        ' Each set bit of the stored value marks a slot: bit 0 marks uiExeVal1, bit 1 marks
        ' uiExeVal2, and so on.
        Dim bits = New BitArray(BitConverter.GetBytes(_block.get_ExecutionStrategy(_config).Value))

        For index = 0 To bits.Count - 1
            If bits(index) = True Then
                Dim valueControl = CType(Me.GetValueControl(index + 1), TextBox)
                SetControl(valueControl)
            End If
        Next

    End Sub

    Private Sub LoadExecutionFromControl()
        For index = 1 To 16
            Dim valueControl = CType(Me.GetValueControl(index), TextBox)
            ClearControl(valueControl)
        Next

        For index = 0 To Me.GetExecutionsPerCycle() - 1
            ' Runs are spaced evenly, 16 divided by the count apart, starting after the zero-based
            ' slot. With slot 2 and 4 per cycle this marks boxes 3, 7, 11 and 15.
            Dim value As Integer = _currentSlot + 1 + (index * CInt(16 / Me.GetExecutionsPerCycle()))
            ' Wraps past the last box: with slot 14 and 4 per cycle, 19, 23 and 27 become 3, 7 and
            ' 11.
            If value > 16 Then
                value = value Mod 16
            End If
            Dim valueControl = CType(Me.GetValueControl(value), TextBox)
            SetControl(valueControl)
        Next
    End Sub

    Private Sub SetCycles(ByVal ctrl As Control)
        If (uiExecutionCycles.SelectedIndex < 0) Then
            Return
        End If

        ' The clicked box's number minus one gives the zero-based slot, so uiExeVal5 gives slot 4.
        _currentSlot = CInt(ctrl.Name.Replace("uiExeVal", String.Empty)) - 1

        ' only impacts the configuration settings
        If _commitOnChange Then _block.SetExecutionSlot(_config, _currentSlot)

        Me.LoadExecutionFromControl()
    End Sub

#Region " Events "

    Private Sub uiExecutionCycles_SelectedIndexChanged(ByVal sender As Object, ByVal evt As EventArgs)
        If _eventLock Then Return

        '--- May happen during configuration changes when user selects a value that results in a control being set to readonly.
        '--- Causes an error when it happens.
        If (uiExecutionCycles.SelectedIndex = -1) OrElse (String.IsNullOrEmpty(uiExecutionCycles.Text)) Then
            Return
        End If

        ' In file-only mode only config 0 accepts count changes from the drop-down.
        If _isFileOnly And CInt(_config) <> 0 Then
            Return
        End If

        If _commitOnChange AndAlso _block.get_IsAssigned(_config) Then
            _block.SetExecutionsPerCycle(_config, GetExecutionsPerCycle)
        End If

        ' An assigned block is redrawn from its stored bitmask; otherwise the slots are computed
        ' from the current start slot and the new count.
        If _isAssigned Then
            LoadExecutionFromBlock()
        Else
            LoadExecutionFromControl()
        End If

        _isDirty = True
        RaiseEvent StrategyChanged()

    End Sub

    Private Sub ValueControl_MouseClick(ByVal sender As Object, ByVal evt As EventArgs)
        Dim radio = DirectCast(sender, TextBox)

        ' A click redraws and marks the control dirty but raises no StrategyChanged; only the
        ' Enter key below raises it.
        Me.SetCycles(radio)
        _isDirty = True
    End Sub

    Private Sub ValueControl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim radio = DirectCast(sender, TextBox)

        If e.KeyCode = Keys.Enter Then
            Me.SetCycles(radio)
            _isDirty = True
            RaiseEvent StrategyChanged()
        End If
    End Sub

#End Region
End Class
