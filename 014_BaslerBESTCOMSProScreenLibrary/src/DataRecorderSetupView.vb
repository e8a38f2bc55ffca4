Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' This screen is where the user will manage configuration of the Data Recorder block.
''' </summary>
Public Class DataRecorderSetupView
    Inherits BaseSettingsView

    Friend Event ConfigChanged(configuration As ConfigType)
    Public Event UpdateBufferAllocation(sender As Object, block As ILoggerBlock)

    Private EDITABLE_COLOR As Color = Color.White
    Private NON_EDITABLE_COLOR As Color = Color.LightGray
    Private _app As IApplication
    Private _block As ILoggerBlock
    Private _controller As BaseDataRecorderSetupController
    Private _configType As ConfigType = ConfigType.File
    Private _initializingControls As Boolean = False
    Private _asgnChangeByMe As Boolean = False
    Private _selectedByMe As Boolean = False
    Private _currentSelectedBlockName As String = String.Empty

    ' capture Click location
    Private _currentHitInfo As GridHitInfo = Nothing

    ''' <summary>
    ''' Default constructor (sets up designer components).
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Initializes the view with the specified controller.
    ''' </summary>
    ''' <param name="controller">The controller instance for the view.</param>
    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)

        _app = controller.App
        _controller = TryCast(controller, BaseDataRecorderSetupController)

        If _app.IsConnected Then
            uiConfigSelect.UpdateAvailableState(True, True, True)
        Else
            uiConfigSelect.UpdateAvailableState(True, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Gets whether the block can be assigned with the current configuration and security level.
    ''' </summary>
    Private ReadOnly Property IsAssignable As Boolean
        Get
            ' A block can be assigned only in File configuration and at a security level above 2.
            Return _configType.Equals(ConfigType.File) And _app.SecurityLevel > 2
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the block settings can be edited with the current configuration and security level.
    ''' </summary>
    Private ReadOnly Property IsEditable As Boolean
        Get
            ' File needs a security level above 1, and Ram above 2. Any other configuration type
            ' is never editable.
            Dim editable As Boolean = False

            Select Case _configType
                Case ConfigType.File
                    editable = _app.SecurityLevel > 1
                Case ConfigType.Ram
                    editable = _app.SecurityLevel > 2
            End Select

            ' Editing also requires a block that is assigned in the current configuration.
            If Not editable OrElse _block Is Nothing OrElse Not _block.get_IsAssigned(_configType) Then
                editable = False
            End If

            Return editable
        End Get
    End Property

    ''' <summary>
    ''' Gets whether the block parameters can be edited.
    ''' </summary>
    Private ReadOnly Property IsParameterEditable As Boolean
        Get
            Dim editable As Boolean = False

            Select Case _configType
                Case ConfigType.File, ConfigType.Ram
                    editable = _app.SecurityLevel > 1
            End Select

            ' Parameters do not require the block to be assigned. They depend only on the security
            ' level and the controller's check for this block.
            editable = editable AndAlso _controller.AreParametersEditable(_block)

            Return editable
        End Get
    End Property

    ''' <summary>
    ''' Initializes the view.
    ''' </summary>
    Public Sub InitializeView()
        LoadBlocks()
        uiConfigSelect.ConfigurationType = _controller.Configuraton

        UpdateView()
    End Sub

    ''' <summary>
    ''' Loads the recorder blocks into the block list.
    ''' </summary>
    Private Sub LoadBlocks()
        uiBlockList.BeginUnboundLoad()

        Dim selectedName As String = String.Empty

        If uiBlockList.Nodes.Count > 0 Then
            ' The focused block's name is captured before the nodes are cleared. That lets the
            ' same block be refocused by name after the reload.
            selectedName = TryCast(uiBlockList.FocusedNode.Tag, ILoggerBlock).BlockName
        End If

        uiBlockList.Nodes.Clear()

        For Each loggerBlock As ILoggerBlock In _controller.DataRecorders.BlockList
            Dim nodeText As String = loggerBlock.BlockName

            If Not loggerBlock.IsAssigned Then
                nodeText &= ml_string(998, " (not assigned)")
            End If

            ' A parent index of -1 appends a root node. The tag holds the block for later lookups.
            uiBlockList.AppendNode(New Object() {nodeText}, -1, loggerBlock).HasChildren = False
        Next

        uiBlockList.EndUnboundLoad()

        If uiBlockList.Nodes.Count > 0 Then
            If Not String.IsNullOrEmpty(selectedName) Then
                For Each node As TreeListNode In uiBlockList.Nodes
                    If TryCast(node.Tag, ILoggerBlock).BlockName = selectedName Then
                        _selectedByMe = True
                        uiBlockList.SetFocusedNode(node)
                        _selectedByMe = False
                        Exit For
                    End If
                Next
            Else
                ' When there was no earlier selection, the first block gets focus.
                uiBlockList.SetFocusedNode(uiBlockList.Nodes.FirstNode)
            End If

            ' The selected name is what ShowBlockHelp uses.
            _currentSelectedBlockName = TryCast(uiBlockList.FocusedNode.Tag, ILoggerBlock).BlockName
            LoadControls(False)
        End If
    End Sub

    ''' <summary>
    ''' Shows the block that is focused in the block list.
    ''' </summary>
    Private Sub LoadControls(Optional force As Boolean = False)
        Dim loggerBlock As ILoggerBlock = TryCast(uiBlockList.FocusedNode.Tag, ILoggerBlock)

        If loggerBlock IsNot Nothing Then
            ShowBlock(loggerBlock, _controller.Configuraton, force)
            _currentSelectedBlockName = loggerBlock.BlockName
            _controller.SelectedBlock = loggerBlock
        End If
    End Sub

    ''' <summary>
    ''' Shows the specified block with the specified configuration.
    ''' </summary>
    Public Sub ShowBlock(block As ILoggerBlock, config As ConfigType, Optional forceRefresh As Boolean = False)
        _block = block
        _configType = config

        If forceRefresh Then
            ' A forced refresh clears any pending popup flag, so LoadChannels rebuilds the grid
            ' instead of skipping it.
            _asgnChangeByMe = False
        End If

        uiAllocatedCaption.BackColor = _block.Color

        ' Multi blocks have no trigger window or trigger sources, and their sample count is not
        ' editable.
        Select Case block.LoggerBlockType
            Case LoggerType.Multi
                uiOverrideSampleCount.Enabled = False
                uiPreTriggerLabel.Visible = False
                uiPreTriggerCount.Visible = False
                uiPreTriggerDuration.Visible = False
                uiPostTriggerLabel.Visible = False
                uiPostTriggerCount.Visible = False
                uiPostTriggerDuration.Visible = False
                uiTriggerPanel.Visible = False
                uiSampleRateLabel.Text = ml_string(999, "Sample Rate (s)")
                uiOverrideSampleCount.Checked = _controller.OverRideSampleCountState
                uiSampleCount.Enabled = False

                ' The warning appears only for Ram configuration while the device is connected or
                ' streaming.
                If config = ConfigType.Ram Then
                    Select Case _app.DeviceState.State
                        Case ccTool.DeviceState.Connected, ccTool.DeviceState.Streaming
                            uiDataLoggerWarning.Visible = True
                        Case Else
                            uiDataLoggerWarning.Visible = False
                    End Select
                Else
                    uiDataLoggerWarning.Visible = False
                End If
            Case LoggerType.Single
                uiOverrideSampleCount.Enabled = True
                uiPreTriggerLabel.Visible = True
                uiPreTriggerCount.Visible = True
                uiPreTriggerDuration.Visible = True
                uiPostTriggerLabel.Visible = True
                uiPostTriggerCount.Visible = True
                uiPostTriggerDuration.Visible = True
                uiTriggerPanel.Visible = True
                uiDataLoggerWarning.Visible = False
                uiSampleRateLabel.Text = ml_string(1000, "Sample Rate (ms)")
                uiSampleCount.Enabled = True
        End Select

        UpdateView()
    End Sub

    ''' <summary>
    ''' Shows the help for the selected block.
    ''' </summary>
    Private Sub ShowBlockHelp()
        ' Help opens only when a block has been selected.
        If Not String.IsNullOrEmpty(_currentSelectedBlockName) Then
            Call New BlockHelpView().Show(Me, _app, _currentSelectedBlockName)
        End If
    End Sub

    ''' <summary>
    ''' Updates the view using the most current configuration data.
    ''' </summary>
    Public Sub UpdateView()
        If _block Is Nothing Then
            Exit Sub
        End If

        ' While this is True, the EditValueChanged and CheckedChanged handlers return early.
        ' Filling the controls from the block therefore does not write the same values back to the
        ' block.
        _initializingControls = True

        UpdateCommonData()
        UpdateTriggerData()
        LoadChannels()

        ' Draw the diagram
        DrawBufferAllocation()

        uiChannelGrid.OptionsBehavior.Editable = IsEditable

        _initializingControls = False
    End Sub

    ''' <summary>
    ''' Checks to see if the user has selected a total sample count that will overflow the communications buffer.
    ''' </summary>
    ''' <param name="channelCount">Channel count to check.</param>
    ''' <param name="sampleCount">Sample count to check.</param>
    ''' <returns>Returns true if the value would cause a buffer overflow; otherwise false.</returns>
    Private Function CheckBufferOverflow(channelCount As Integer, sampleCount As Integer) As Boolean
        Return _controller.CheckBufferOverflow(_block, channelCount, sampleCount)
    End Function

    ''' <summary>
    ''' Draws the overall buffer allocation diagram for the block and the buffer allocation of the channels assigned to the block.
    ''' </summary>
    Private Sub DrawBufferAllocation()
        If _block Is Nothing Then
            Exit Sub
        End If
        _controller.DrawBufferAllocation(_block)
    End Sub

    ''' <summary>
    ''' The format starts at the largest non-zero unit. Under one minute, it shows total seconds
    ''' with three decimals. Above that, it shows whole components and drops fractions. For example,
    ''' 3725.5 s gives "1 h, 2 m, 5 s", and 90 s gives "1 m, 30 s".
    ''' </summary>
    Private Function FormatTimeSpan(value As TimeSpan) As String
        Dim formatted As String = String.Empty

        If value.Days > 0 Then
            formatted = String.Format("{0} d, {1} h, {2} m, {3} s", value.Days, value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Hours > 0 Then
            formatted = String.Format("{0} h, {1} m, {2} s", value.Hours, value.Minutes, value.Seconds)
        ElseIf value.Minutes > 0 Then
            formatted = String.Format("{0} m, {1} s", value.Minutes, value.Seconds)
        Else
            formatted = String.Format("{0:F3} s", value.TotalSeconds)
        End If

        Return formatted
    End Function

    ''' <summary>
    ''' Loads the channels into the grid.
    ''' </summary>
    Private Sub LoadChannels()

        ' This flag is set by the assignment popup and is used only once. The first reload after a
        ' popup edit is skipped, and the next one rebuilds the grid.
        If _asgnChangeByMe Then
            ' Don't need to update view;  this update is done by Channel Popup UI
            ' Set it back to false
            _asgnChangeByMe = False
            Exit Sub
        End If
        EventRecorderDataSet.ChannelList.Clear()
        EventRecorderDataSet.TriggerList.Clear()
        EventRecorderDataSet.BlockList.Clear()

        ' The tables are cleared first, so an unassigned block leaves an empty grid.
        If _block.get_IsAssigned(_configType) Then
            Dim blockRow As EventRecorderDataSet.BlockListRow = EventRecorderDataSet.BlockList.NewBlockListRow
            blockRow.BlockNumber = _block.BlockNumber
            blockRow.BlockName = _block.BlockName
            EventRecorderDataSet.BlockList.Rows.Add(blockRow)

            Dim numChannels = _block.ChannelCount

            ' Channels are numbered from 1 to ChannelCount inclusive.
            For i As Integer = 1 To numChannels
                Dim port As IBlockIO = _block.GetChannel(i)

                Dim row As EventRecorderDataSet.ChannelListRow = EventRecorderDataSet.ChannelList.NewChannelListRow

                With row
                    .BlockNumber = _block.BlockNumber
                    .PortNumber = port.IONumber
                    .PortName = port.ShortName
                    .UserDescription = String.Empty

                    Dim asgn As Assignment = port.get_Assignment(_configType)

                    If asgn IsNot Nothing Then
                        Select Case asgn.Type
                            Case AssignmentType.Internal
                                ' The source port name is the default text. It is replaced by the
                                ' source's EZName when that is non-empty. The description comes
                                ' from the source port in the current configuration.
                                .Assignment = asgn.PortName

                                ' Get the user description for the port assigned to the channel.
                                Dim trgBlock = _app.BlockList.GetBlock(asgn.BlockNumber)

                                If trgBlock IsNot Nothing Then
                                    Dim sourcePort = trgBlock.GetPort(asgn.PortNumber, asgn.PortType)

                                    If sourcePort IsNot Nothing Then
                                        If Not String.IsNullOrEmpty(sourcePort.EZName) Then
                                            .Assignment = sourcePort.EZName
                                        End If
                                        .UserDescription = sourcePort.get_UserDescription(_configType)
                                    End If
                                End If
                            Case AssignmentType.Relay
                                .Assignment = asgn.StringValue
                        End Select
                    End If
                End With

                EventRecorderDataSet.ChannelList.Rows.Add(row)
            Next
        End If

        uiChannelGrid.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Updates the view with the general settings from the configuration data store.
    ''' </summary>
    Private Sub UpdateCommonData()
        ' The channel maximum comes from the block. It replaces the designer value of 8 before the
        ' value is set, so a larger stored count is not rejected.
        uiChannelCount.Properties.MaxValue = _block.MaxChannelCount
        uiChannelCount.EditValue = _block.ChannelCount

        uiSampleCount.EditValue = _block.SampleCount
        Dim tickRate = _block.TickInterval.TotalSeconds
        ' Total duration is the tick interval in seconds times the sample count. For example, 0.01
        ' s × 4000 samples = 40 s, shown as "40.000 s".
        Dim totalDuration As TimeSpan = TimeSpan.FromSeconds(tickRate * _block.SampleCount)

        uiTotalDuration.Text = FormatTimeSpan(totalDuration)

        Dim enableParams = IsParameterEditable

        Select Case _block.LoggerBlockType
            Case LoggerType.Multi
                ' Multi blocks show the rate in seconds and Single blocks in milliseconds. This
                ' matches the label text set in ShowBlock.
                uiSampleRate.EditValue = _block.SampleRate.TotalSeconds

                uiSampleCount.Enabled = False
            Case LoggerType.Single
                uiSampleRate.EditValue = _block.SampleRate.TotalMilliseconds
                Dim br As EventRecordBlock = TryCast(_block, EventRecordBlock)

                If br IsNot Nothing Then
                    ' The UI maximum value is 65000.  Due to the nature of the CT the value is depending the value of the CT's ActiveSampleTimeHigh (which can change)
                    ' For example, if ActiveSampleTimeHigh = 250, total event record samples is 16000.
                    ' These limits cannot be stored in the settings file.  If a pre-trigger value of 16000 is saved in the settings file; BSP may not be able to
                    ' load the saved setting because the saved pre-trigger value is larger than the sample count limit.
                    ' To fix this issue, if the Pre-trigger value is larger than the sample count; the pre-trigger value will be set to the sample count
                    If br.PreTriggerCount > br.SampleCount Then
                        br.PreTriggerCount = br.SampleCount
                    End If

                    ' The pre-trigger maximum follows the sample count. That keeps the
                    ' post-trigger count computed below from going negative.
                    uiPreTriggerCount.Properties.MaxValue = br.SampleCount

                    uiPreTriggerCount.EditValue = br.PreTriggerCount
                    ' Post-trigger is always derived as samples minus pre-trigger. For example,
                    ' 4000 samples with 1000 pre-trigger gives 3000 post-trigger.
                    uiPostTriggerCount.EditValue = br.SampleCount - br.PreTriggerCount

                    ' Window durations use the same tick interval as the total. For example, 1000
                    ' pre-trigger samples × 0.01 s = 10 s.
                    uiPreTriggerDuration.Text = FormatTimeSpan(TimeSpan.FromSeconds(br.PreTriggerCount * tickRate))
                    uiPostTriggerDuration.Text = FormatTimeSpan(TimeSpan.FromSeconds((br.SampleCount - br.PreTriggerCount) * tickRate))

                    uiOverrideSampleCount.Visible = _controller.ShowSampleCountOverride
                    uiOverrideSampleCount.Enabled = enableParams
                    ' The sample count is editable only when parameters are editable and the
                    ' override is checked.
                    uiSampleCount.Enabled = enableParams And uiOverrideSampleCount.Checked
                End If
        End Select

        uiChannelCount.Enabled = enableParams
        uiPreTriggerCount.Enabled = enableParams
        uiSampleRate.Enabled = enableParams

        uiAssignBlock.Enabled = IsAssignable
        uiAssignBlock.Checked = _block.get_IsAssigned(_configType)
    End Sub

    ''' <summary>
    ''' Updates the trigger settings display.
    ''' </summary>
    Private Sub UpdateTriggerData()
        Dim evtBlock = TryCast(_block, EventRecordBlock)

        If evtBlock Is Nothing Then
            Exit Sub
        End If

        uiLogicTrigger.ChangeViewOnUpdate = True
        uiLogicTrigger.DXSetBinding(evtBlock.LogicTrigger)

        Dim asgn As Assignment = evtBlock.FloatTrigger.get_Assignment(_configType)

        If asgn IsNot Nothing Then
            Select Case asgn.Type
                Case AssignmentType.Internal
                    uiFloatTrigger.EditValue = asgn.PortName
                Case AssignmentType.Relay
                    uiFloatTrigger.EditValue = asgn.StringValue
            End Select
        End If

        uiRiseLevel.EditValue = evtBlock.RiseLevel
        uiFallLevel.EditValue = evtBlock.FallLevel

        uiLogicTrigger.Enabled = IsEditable
        uiFloatTrigger.Enabled = IsEditable

        uiRiseLevel.Enabled = IsParameterEditable
        uiFallLevel.Enabled = IsParameterEditable

        uiEnableInput.ChangeViewOnUpdate = True
        uiEnableInput.DXSetBinding(evtBlock.EnableInput)
        uiEnableInput.Enabled = IsEditable
    End Sub

    ''' <summary>
    ''' Dispose of any resources
    ''' </summary>
    Private Sub EventRecorderBlockControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The dataset is disposed when the view is disposed.
        If EventRecorderDataSet IsNot Nothing Then
            EventRecorderDataSet.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' This will assign the block.
    ''' </summary>
    ''' <param name="sender">A Control object that represents the sender of the event.</param>
    ''' <param name="e">The CheckedChanged event arguments.</param>
    Private Sub uiAssignBlock_CheckedChanged(sender As Object, e As EventArgs) Handles uiAssignBlock.CheckedChanged
        ' This skips the Checked value that UpdateCommonData sets, so loading the view does not
        ' reassign the block.
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        _block.AssignBlock(uiAssignBlock.Checked)
    End Sub

    Private Sub uiAssignmentPopupEditor_QueryPopUp(sender As Object, e As CancelEventArgs) Handles uiAssignmentPopupEditor.QueryPopUp
        Dim grid As GridView = TryCast(GridControl1.FocusedView, GridView)

        Dim blkNumber As Integer = CInt(grid.GetFocusedRowCellValue(colBlockNumber))
        Dim trgType As PortType = PortType.Input
        Dim trgIO As Integer = CInt(grid.GetFocusedRowCellValue(colPortNumber))

        ' The popup binds to the input port for the focused row's block and port. If the block is
        ' not found, the previous binding stays.
        Dim block As IBlock = _app.BlockList(_configType).GetBlock(blkNumber)

        If block IsNot Nothing Then
            uiAssignment.DXSetBinding(block.GetPort(trgIO, trgType))
        End If
    End Sub

    Private Sub uiAssignmentPopupEditor_QueryResultValue(sender As Object, e As QueryResultValueEventArgs) Handles uiAssignmentPopupEditor.QueryResultValue
        ' The text from the popup control becomes the cell value.
        e.Value = uiAssignment.GetText(False)
        ' Set the flag before Redraw the BufferAllocation diagram to prevent re-loading the channels if the Assignment has been changed.
        _asgnChangeByMe = True
    End Sub

    Private Sub uiBufferPanel_Paint(sender As Object, e As PaintEventArgs) Handles uiBufferPanel.Paint
        DrawBufferAllocation()
    End Sub

    ''' <summary>
    ''' Handles the channel count changes;  updates the channel count and if necessary updates the sample count also.
    ''' </summary>
    Private Sub uiChannelCount_EditValueChanged(sender As Object, e As EventArgs) Handles uiChannelCount.EditValueChanged
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        Dim requestedChannelCount = Convert.ToInt32(uiChannelCount.Value)

        ' Every path between this call and EndBatchAssignmentUpdate reaches the End call. Keep
        ' early exits out of this span.
        _app.BeginBatchAssignmentUpdate()

        If Not uiOverrideSampleCount.Checked Then
            ' Without override, the sample count is derived from the controller value for this
            ' block type, divided by 4 and by the requested channel count, then truncated. For
            ' example, a value of 8000 with 3 channels gives 8000 / 4 / 3 = 666.67, so 666
            ' samples.
            Dim sampleCount As Integer = Convert.ToInt32(Math.Truncate(CDec(_controller(_block.LoggerBlockType) / 4 / requestedChannelCount)))

            'store BlockChannelChanged if necessary (1. if we need to decrease the channel count  2. if we need to increase the channel count
            If requestedChannelCount > _block.ChannelCount Then
                _block.SampleCount = sampleCount   'This set is necessary because if we can't increase the sample count, the channels will not be increased.
                _block.ChannelCount = requestedChannelCount
            Else
                ' When the channel count drops, it is lowered first. The larger sample count is
                ' then set against the smaller channel count. Keep this order opposite to the
                ' increasing branch.
                _block.ChannelCount = requestedChannelCount
                _block.SampleCount = sampleCount
            End If
        Else
            _block.ChannelCount = requestedChannelCount
        End If

        _app.EndBatchAssignmentUpdate()

        _app.MainView.UpdateAllViews()
    End Sub

    Private Sub uiChannelCount_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiChannelCount.EditValueChanging

        Dim newValue = Convert.ToDecimal(e.NewValue)

        ' Values above the block's channel maximum are cancelled. With override on, the sample
        ' count stays fixed, so the change is also cancelled if the new channel count would
        ' overflow. Without override, the sample count is recalculated after the change instead.
        If newValue > uiChannelCount.Properties.MaxValue Then
            e.Cancel = True
        Else
            If uiOverrideSampleCount.Checked Then 'for override Sample count, do some buffer overflow check to cancel the edit value change
                e.Cancel = CheckBufferOverflow(CInt(e.NewValue), _block.SampleCount)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Event handler for setting up the custom editors.
    ''' </summary>
    Private Sub uiChannelGrid_CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs) Handles uiChannelGrid.CustomRowCellEdit
        If e.Column.Equals(colAssignment) Then
            uiAssignmentPopupEditor.Enabled = IsEditable
        End If
    End Sub

    Private Sub uiChannelGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles uiChannelGrid.MouseDown
        Dim info As GridHitInfo = (TryCast(sender, GridView)).CalcHitInfo(New Point(e.X, e.Y))
        If info.HitTest = GridHitTest.FooterCell Then 'For the 'FooterCell', the old code does not work.
            _currentHitInfo = Nothing
        Else
            _currentHitInfo = info
        End If

    End Sub

    ''' <summary>
    ''' Sets the background color for editable cells to white and non editable cells to gray.
    ''' </summary>
    Private Sub uiChannelGrid_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles uiChannelGrid.RowCellStyle
        ' Field names are compared case-insensitively. Only the Assignment column can be white,
        ' and only while editable.
        Dim fieldName As String = e.Column.FieldName.ToLower()

        If fieldName = colPortName.FieldName.ToLower() Then
            e.Appearance.BackColor = NON_EDITABLE_COLOR
        ElseIf fieldName = colAssignment.FieldName.ToLower() Then
            If Me.IsEditable Then
                e.Appearance.BackColor = EDITABLE_COLOR
            Else
                e.Appearance.BackColor = NON_EDITABLE_COLOR
            End If
        Else
            e.Appearance.BackColor = NON_EDITABLE_COLOR
        End If
    End Sub

    ''' <summary>
    ''' Updates the selected block object with the new value for the fall level.
    ''' </summary>
    ''' <param name="sender">A Control object that represents the event sender.</param>
    ''' <param name="e">The Validated event arguments.</param>
    Private Sub uiFallLevel_Validated(sender As Object, e As EventArgs) Handles uiFallLevel.Validated
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        Dim evtBlock = TryCast(_block, EventRecordBlock)

        If evtBlock Is Nothing Then
            Exit Sub
        End If

        evtBlock.FallLevel = Convert.ToSingle(uiFallLevel.EditValue)
    End Sub

    ''' <summary>
    ''' Pops the change assignment tool window when the assignment ellipse button is clicked.
    ''' </summary>
    Private Sub uiFloatTrigger_ButtonClick(sender As Object, e As ButtonPressedEventArgs) Handles uiFloatTrigger.ButtonClick
        If _block Is Nothing Then
            Exit Sub
        End If

        Dim evtBlock = TryCast(_block, EventRecordBlock)

        If evtBlock Is Nothing Then
            Exit Sub
        End If

        Using dlg As New AssignInputDialog()
            dlg.ShowDialog(Me, _app, _block.BlockNumber, evtBlock.FloatTrigger.IONumber, PortType.Input, _configType)
        End Using
    End Sub

    Private Sub uiOverrideSampleCount_CheckedChanged(sender As Object, e As EventArgs) Handles uiOverrideSampleCount.CheckedChanged
        ' The state is kept on the controller so ShowBlock can restore it for Multi blocks.
        uiSampleCount.Enabled = uiOverrideSampleCount.Checked
        _controller.OverRideSampleCountState = uiOverrideSampleCount.Checked

    End Sub

    ''' <summary>
    ''' Updates the view with the pre and post-trigger data.
    ''' </summary>
    Private Sub uiPreTriggerCount_EditValueChanged(sender As Object, e As EventArgs) Handles uiPreTriggerCount.EditValueChanged, uiPostTriggerCount.EditValueChanged
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        Dim br As EventRecordBlock = TryCast(_block, EventRecordBlock)

        If br Is Nothing Then
            Exit Sub
        End If

        ' Only the pre-trigger count is stored. Post-trigger is shown again from samples minus
        ' pre-trigger on the next UpdateCommonData.
        br.PreTriggerCount = Convert.ToInt32(uiPreTriggerCount.Value)
        DrawBufferAllocation()
    End Sub

    Private Sub uiPreTriggerCount_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiPostTriggerCount.EditValueChanging, uiPreTriggerCount.EditValueChanging
        Dim newValue = Convert.ToDecimal(e.NewValue)

        ' Both the pre- and post-trigger spins are limited by the pre-trigger maximum, which is
        ' the sample count.
        If newValue > uiPreTriggerCount.Properties.MaxValue Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Updates the selected block object with the newly updated value from the view.
    ''' </summary>
    ''' <param name="sender">A Control object that represents the event sender.</param>
    ''' <param name="e">The Validated event arguments.</param>
    Private Sub uiRiseLevel_Validated(sender As Object, e As EventArgs) Handles uiRiseLevel.Validated
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        Dim evtBlock = TryCast(_block, EventRecordBlock)

        If evtBlock Is Nothing Then
            Exit Sub
        End If

        evtBlock.RiseLevel = Convert.ToSingle(uiRiseLevel.EditValue)
    End Sub

    ''' <summary>
    ''' Event handler for the samplecount value changing by the numeric spin control.  Checks for the buffer overflow size.
    ''' </summary>
    Private Sub uiSampleCount_EditValueChanged(sender As Object, e As EventArgs) Handles uiSampleCount.EditValueChanged
        If _block Is Nothing Then
            Exit Sub
        End If

        ' Do not allow the user to input a value larger than the Event Record Max samples
        ' This code is only for when the user directly inputs in to the Text box.  
        ' the EditValueChanging and checking at that time does not prevent the user from typing in values larger than MaxValue.
        ' For example: if the user wants to put in a sample count of 500 when MaxValue is 2000,
        ' the EditValueChanging Event will be called at 5 (for the 5), 50 (for the 0) and again at 500.
        ' The first 2 times EditValueChanging is called, the value will be lower than the MaxValue so no action is taken.
        ' The third time EditValueChanging is called, the new value (500 - lower than 2000), we allow the value to change to 500.
        If uiSampleCount.Value > uiSampleCount.Properties.MaxValue Then
            ' Do not update the value if the user inputs something higher than the maximum value allowed.
            ' Need to set the value back to the maximum do not allow the user to leave higher value in the GUI (and not process it)
            uiSampleCount.Value = uiSampleCount.Properties.MaxValue
        Else
            If _block IsNot Nothing AndAlso Not _initializingControls Then
                _app.BeginBatchAssignmentUpdate()
                _block.SampleCount = Convert.ToInt32(uiSampleCount.Value)

                ' When the sample count shrinks, the pre-trigger value is not clamped here.
                ' Instead, an error text is shown while it exceeds the new maximum. For example,
                ' samples 3000 with pre-trigger 3500 shows the message.
                uiPreTriggerCount.Properties.MaxValue = (uiSampleCount.Value)

                If uiPreTriggerCount.Value > uiPreTriggerCount.Properties.MaxValue Then
                    uiPreTriggerCount.ErrorText = (ml_string(1001, "PreTrigger count must be less than the Sample count"))
                Else
                    uiPreTriggerCount.ErrorText = String.Empty
                End If
                _app.EndBatchAssignmentUpdate()
                _app.MainView.UpdateAllViews()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event handler for the samplecount value changing by the numeric spin control.  Checks for the buffer overflow size.
    ''' Prevent the user from entering an invalid value
    ''' </summary>
    Private Sub uiSampleCount_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiSampleCount.EditValueChanging
        Dim newValue = Convert.ToDecimal(e.NewValue)

        ' Prevent the user from enetering an invalid value
        If newValue > uiSampleCount.Properties.MaxValue Then
            e.Cancel = True
        Else 'for samplecountValue not more than MaxValue
            ' This checks the new sample count against the current channel count. It mirrors the
            ' check the channel spin does against the current sample count.
            e.Cancel = CheckBufferOverflow(_block.ChannelCount, CInt(e.NewValue))
        End If
    End Sub

    ''' <summary>
    ''' Handles the sample rate changes updating the view and the sample rate.
    ''' </summary>
    Private Sub uiSampleRate_EditValueChanged(sender As Object, e As EventArgs) Handles uiSampleRate.EditValueChanged
        If _block Is Nothing OrElse _initializingControls Then
            Exit Sub
        End If

        ' The spin value is stored as an integer in whatever unit the label shows for this block
        ' type.
        _block.RawSampleRate = CInt(uiSampleRate.Value)
        DrawBufferAllocation()
    End Sub

    ''' <summary>
    ''' Prevent the user from entering an invalid value
    ''' </summary>
    Private Sub uiSampleRate_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles uiSampleRate.EditValueChanging
        Dim newValue = Convert.ToDecimal(e.NewValue)

        If newValue > uiSampleRate.Properties.MaxValue Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Event handler for setting the total duration text box control width
    ''' </summary>
    Private Sub uiTotalDuration_TextChanged(sender As Object, e As EventArgs) Handles uiTotalDuration.TextChanged
        Using graph As Graphics = CreateGraphics()
            Dim size As SizeF = graph.MeasureString(uiTotalDuration.Text, Font)

            ' The width follows the measured text, rounded up, only while it exceeds the minimum
            ' width. Shorter text leaves the current width unchanged.
            If size.Width > uiTotalDuration.MinimumSize.Width Then
                uiTotalDuration.Width = CInt([Math].Ceiling(size.Width))
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Event handler for the after focus event on the block list.
    ''' </summary>
    Private Sub uiBlockList_AfterFocusNode(sender As Object, e As NodeEventArgs) Handles uiBlockList.AfterFocusNode
        Dim shouldForceUpdate As Boolean = False
        ' If LoadBlocks restored the previous selection itself, the reload is not forced. A focus
        ' change by the user forces a full refresh.
        If _selectedByMe = False Then shouldForceUpdate = True

        _selectedByMe = False
        LoadControls(shouldForceUpdate)

    End Sub

    Private Sub EventRecorderConfigView_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' This keeps the help button aligned to the right edge of the settings panel.
        uiHelp.Left = uiBlockSettings.Left + uiBlockSettings.Width - uiHelp.Width
    End Sub

    Private Sub uiConfigSelect_EvtStateChanged(Sender As Object, cfgType As ConfigType) Handles uiConfigSelect.EvtStateChanged
        RaiseEvent ConfigChanged(cfgType)
    End Sub

    Private Sub uiHelp_Click(sender As Object, e As EventArgs) Handles uiHelp.Click

        ShowBlockHelp()
    End Sub
End Class
