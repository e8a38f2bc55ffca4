' Shows one LED meter per visible discrete or virtual port of a set of blocks, and refreshes each
' LED's visibility, caption and on/off state with a background worker. Initialize must run first,
' because it sets the application reference and creates the worker. The first BindBlockList call
' builds the per-port data store and the LED controls and starts a refresh; later calls only rerun
' the worker. DoWork fills the shared ControlData entries off the UI thread, and
' RunWorkerCompleted copies them onto the LEDs, matching each one by the key held in its Tag. A
' cancelled run drops the store, and after that no refresh starts.
Imports System.ComponentModel
Imports System.Threading
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class MeterInputOutputView
    Inherits BaseMeterView
    Implements IMeterInputOutputView

    'Control Data Class for internal, per item, tracking
    Private Class ControlData
        ''' <summary>
        ''' Holds the state of one LED. The worker writes it, and the completion handler reads it
        ''' once the run has finished.
        ''' </summary>
        Public BlockNumber As Integer
        Public PortNumber As Integer
        Public PortType As PortType
        ''' <summary>
        ''' Decides whether the LED is shown. It becomes true only when the block is assigned in the
        ''' current configuration.
        ''' </summary>
        Public IsAssigned As Boolean
        Public UserDescription As String
        ''' <summary>
        ''' True when the port's RAM integer value is nonzero.
        ''' </summary>
        Public Value As Boolean

        ''' <summary>
        ''' Builds the dictionary key, which must match the Tag format in CreateLEDControl. For
        ''' example, block 3, port 2 of type Input gives "3_2_Input", because String.Format writes
        ''' an enum by its name.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return [String].Format("{0}_{1}_{2}", BlockNumber, PortNumber, PortType)
            End Get
        End Property
    End Class

#Region " Private Members "
    Private _app As IApplication
    Private _displayType As IMeterInputOutputView.MeterViewDisplayType
    ''' <summary>
    ''' Set by BuildView, even if building throws. It switches BindBlockList from setup mode to
    ''' refresh-only mode.
    ''' </summary>
    Private _initialized As Boolean = False

    Private _syncFlag As Integer
    Private WithEvents _worker As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Read on both the worker thread and the UI thread. It is set to Nothing after a cancelled run
    ''' or on dispose, and from then on no refresh starts.
    ''' </summary>
    Private _controlData As Concurrent.ConcurrentDictionary(Of String, ControlData)
#End Region

#Region " CTOR "

    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Init basic value.
    ''' </summary>
    ''' <param name="controller">The controller.</param>
    Public Overrides Sub Initialize(controller As BaseController)
        MyBase.Initialize(controller)

        ' Used by InitializeControlDataStore and by the worker, so Initialize must come before the
        ' first BindBlockList.
        _app = controller.App

        Try
            _worker = New System.ComponentModel.BackgroundWorker
            _worker.WorkerReportsProgress = True
            ' Required for CancelAsync in the FormClosed handler, which throws on a worker without
            ' cancellation support.
            _worker.WorkerSupportsCancellation = True

        Catch ex As Exception
            If _worker IsNot Nothing Then _worker.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs worker to populate meter input/output data.
    ''' </summary>
    ''' <param name="blockNumberList">The block number list.</param>
    Friend Sub BindBlockList(blockNumberList As IEnumerable(Of Integer))
        ' Once initialized, blockNumberList is ignored. The set of LEDs stays fixed to whatever
        ' the first call built.
        If _initialized Then
            ' _syncFlag is 1 while the worker runs and 0 when idle. The compare-exchange starts at
            ' most one refresh at a time, because RunWorkerAsync throws while the worker is busy.
            ' Calls made during a run are dropped, not queued. No refresh starts once the data
            ' store has been dropped.
            If _controlData IsNot Nothing AndAlso Interlocked.CompareExchange(_syncFlag, 1, 0) = 0 Then
                If _worker IsNot Nothing Then
                    _worker.RunWorkerAsync()
                End If
            End If
        Else
            If _controlData Is Nothing Then
                _controlData = New Concurrent.ConcurrentDictionary(Of String, ControlData)
                InitializeControlDataStore(blockNumberList)
                BuildView()

                ' Starts the first refresh right away. Until it completes, the new LEDs are
                ' visible but have no caption or state.
                If Interlocked.CompareExchange(_syncFlag, 1, 0) = 0 Then
                    If _worker IsNot Nothing Then
                        _worker.RunWorkerAsync()
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region " Methods "

    Private Sub BuildView()
        If _controlData Is Nothing Then Return
        ' Starts at -1 so the first entry always counts as a new block. No break is set then,
        ' because there is no previous LED yet.
        Dim currentBlockNumber As Integer = -1

        Try

            uiFlowLayout.SuspendLayout()

            Dim lastLedControl As EZMeterLEDNormal = Nothing

            'Sort keys by BlockNumber, then
            '              by PortType, then
            '              by PortNumber
            For Each data As ControlData In (From x In _controlData.Values
                              Order By x.BlockNumber, x.PortType, x.PortNumber
                              Select x)

                ' With blocks 1 (ports 1 and 2) and 4 (port 1), a flow break is set after the LED
                ' for block 1 port 2, so block 4 starts a new row.
                If data.BlockNumber <> currentBlockNumber Then
                    currentBlockNumber = data.BlockNumber

                    If lastLedControl IsNot Nothing Then
                        uiFlowLayout.SetFlowBreak(lastLedControl, True)
                    End If
                End If
                lastLedControl = CreateLEDControl(currentBlockNumber, data.PortNumber, data.PortType)
                uiFlowLayout.Controls.Add(lastLedControl)
            Next

        Finally
            uiFlowLayout.ResumeLayout()
            _initialized = True
        End Try

    End Sub

    Private Function CreateLEDControl(blocknum As Integer, portNumber As Integer, portType As PortType) As EZMeterLEDNormal
        Dim led As New EZMeterLEDNormal

        ' Must match ControlData.Key, since RunWorkerCompleted finds each LED's data by this Tag.
        led.Tag = [String].Format("{0}_{1}_{2}", blocknum, portNumber, portType)

        ' Maps the strings "True" and "False" to colors. RunWorkerCompleted passes
        ' Boolean.ToString, which produces exactly these strings.
        led.LEDRangeText = "True,Green;False,Grey"
        led.Visible = True

        led.SuspendLayout()
        led.Init(MyBase.Controller.App, Nothing)
        led.ResumeLayout()

        Return led
    End Function

    ''' <summary>
    ''' Uses the online configuration while connected and the offline one otherwise.
    ''' </summary>
    Private Function GetUserDescription(block As IBlock, port As IBlockIO) As String
        Dim strUserDesc As String = String.Empty

        If _app.IsConnected Then
            strUserDesc = GetUserDescription(block, port, ConfigType.Online)
        Else
            strUserDesc = GetUserDescription(block, port, ConfigType.Offline)
        End If

        Return strUserDesc
    End Function

    ''' <summary>
    ''' Returns an empty string when the block is unassigned in this configuration. Otherwise it
    ''' returns the port's own description, except when an Input or Output port is assigned to
    ''' another block's port; then that linked port's description wins, if it is not empty.
    ''' </summary>
    Private Function GetUserDescription(block As IBlock, port As IBlockIO, config As ConfigType) As String
        Dim strUserDesc As String = String.Empty
        'Check is block assigned in curruent config
        If block.get_IsAssigned(config) Then
            strUserDesc = port.get_UserDescription(config)
            If port.Type = PortType.Input OrElse port.Type = PortType.Output Then
                Dim portAssignment As Assignment = port.get_Assignment(config)
                If portAssignment IsNot Nothing AndAlso portAssignment.Type = AssignmentType.Port Then
                    Dim linked_block As IBlock = _app.BlockList.GetBlock(portAssignment.BlockNumber)
                    If linked_block IsNot Nothing Then
                        Dim linked_port As IBlockIO = linked_block.GetPort(portAssignment.PortNumber, portAssignment.PortType)
                        If linked_port IsNot Nothing Then
                            Dim linked_port_desc As String = linked_port.get_UserDescription(config)
                            If Not String.IsNullOrEmpty(linked_port_desc) Then
                                strUserDesc = linked_port_desc
                            End If
                        End If
                    End If
                End If
            End If
        End If
        Return strUserDesc
    End Function

    ''' <summary>
    ''' An Input display lists each block's OutputList and an Output display lists its InputList, as
    ''' written. TryAdd ignores duplicate keys, so a block number repeated in the list adds its
    ''' ports only once.
    ''' </summary>
    Private Sub InitializeControlDataStore(blockNumberList As IEnumerable(Of Integer))
        For Each blockNum As Integer In blockNumberList
            Dim foundBlock = CType(_app.BlockList.FindBlock(blockNum), Block)

            If Not foundBlock Is Nothing Then
                ' The two checks exclude each other, so a block contributes ports of one direction
                ' only.
                If Me.DisplayType = IMeterInputOutputView.MeterViewDisplayType.Input Then
                    For Each inputOutput In foundBlock.OutputList
                        If inputOutput.IsVisible() AndAlso
                            (inputOutput.DataType = IODataType.Discrete Or inputOutput.DataType = IODataType.Virtual) Then

                            Dim dataStore As New ControlData
                            dataStore.BlockNumber = foundBlock.BlockNumber
                            dataStore.PortNumber = inputOutput.IONumber
                            dataStore.PortType = inputOutput.Type
                            dataStore.IsAssigned = False
                            dataStore.UserDescription = String.Empty
                            dataStore.Value = False

                            _controlData.TryAdd(dataStore.Key, dataStore)
                        End If
                    Next
                End If

                If Me.DisplayType = IMeterInputOutputView.MeterViewDisplayType.Output Then
                    For Each inputOutput In foundBlock.InputList
                        If inputOutput.IsVisible() AndAlso
                            (inputOutput.DataType = IODataType.Discrete Or inputOutput.DataType = IODataType.Virtual) Then

                            Dim dataStore As New ControlData
                            dataStore.BlockNumber = foundBlock.BlockNumber
                            dataStore.PortNumber = inputOutput.IONumber
                            dataStore.PortType = inputOutput.Type
                            dataStore.IsAssigned = False
                            dataStore.UserDescription = String.Empty
                            dataStore.Value = False

                            _controlData.TryAdd(dataStore.Key, dataStore)
                        End If
                    Next
                End If
            End If
        Next
    End Sub

#End Region

#Region " BackgroundWorker Event Handlers "

    Private Sub _worker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _worker.DoWork
        Dim worker As BackgroundWorker = DirectCast(sender, BackgroundWorker)

        ' Skips all block lookups when a cancel was requested before the run began.
        If worker.CancellationPending Then
            e.Cancel = True
            Return
        End If

        Dim config As ConfigType = ConfigType.Offline
        If _app.IsConnected Then
            config = ConfigType.Online
        End If

        'Group control data by BlockNumber
        For Each group In _controlData.Values.ToLookup(Function(x) x.BlockNumber)

            ' A block missing from this configuration leaves its entries as they were from the
            ' previous run.
            Dim foundBlock As IBlock = _app.BlockList(config).FindBlock(group.Key)

            If foundBlock IsNot Nothing Then
                ' An unassigned block hides all of its LEDs on completion.
                If foundBlock.IsAssigned Then
                    For Each data As ControlData In group
                        data.IsAssigned = True

                        Dim port As IBlockIO = foundBlock.GetPort(data.PortNumber, data.PortType)
                        If port IsNot Nothing Then
                            ' The caption is the port's short name, then " - ", then the resolved
                            ' description. For example, "IN1" with description "Trip" gives "IN1 -
                            ' Trip".
                            data.UserDescription = String.Format("{0} - {1}", port.ShortName, GetUserDescription(foundBlock, port))
                            ' Any nonzero value, such as 2, lights the LED.
                            data.Value = If(port.RamValue.IntegerValue = 0, False, True)
                        End If
                    Next
                Else
                    For Each data As ControlData In group
                        data.IsAssigned = False
                    Next
                End If
            End If

            ' Checks for cancellation between blocks, so a close stops the refresh after the
            ' current block.
            If worker.CancellationPending Then
                e.Cancel = True
                Exit For
            End If
        Next

    End Sub

    Private Sub _worker_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _worker.RunWorkerCompleted
        ' Runs on the UI thread, so touching the controls is allowed here.
        SuspendLayout()

        ' Also checks CancellationPending, because CancelAsync may arrive after DoWork has already
        ' finished without setting e.Cancel.
        If Not e.Cancelled AndAlso Not DirectCast(sender, BackgroundWorker).CancellationPending Then
            uiFlowLayout.SuspendLayout()

            For Each ledControl As EZMeterLEDNormal In uiFlowLayout.Controls
                Dim data As ControlData = Nothing
                If _controlData.TryGetValue(ledControl.Tag.ToString, data) Then
                    ledControl.SuspendLayout()

                    ' Changes visibility only when it differs, which avoids a layout change on
                    ' every refresh.
                    If Not ledControl.Visible.Equals(data.IsAssigned) Then
                        ledControl.Visible = data.IsAssigned
                    End If

                    If ledControl.Visible Then
                        If Not ledControl.Caption.Equals(data.UserDescription) Then
                            ledControl.Caption = data.UserDescription
                        End If
                        ' Updates the value on each refresh, unlike the caption, which is set only
                        ' when it changes.
                        ledControl.SetValue(data.Value.ToString, "")
                    End If

                    ledControl.ResumeLayout()
                End If
            Next

            uiFlowLayout.ResumeLayout()
        Else
            ' Dropping the store here keeps BindBlockList from starting any later refresh.
            If Not _controlData Is Nothing Then
                _controlData.Clear()
                _controlData = Nothing
            End If
        End If

        ResumeLayout()

        ' Reset last, so a BindBlockList call can start a new run only after the LEDs are updated.
        Interlocked.Exchange(_syncFlag, 0)
    End Sub

    Private Sub MeterInputOutputView_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Only requests a stop; DoWork sees it at its next check.
        If _worker IsNot Nothing Then _worker.CancelAsync()
    End Sub

    Private Sub MeterInputOutputViewTest_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _worker IsNot Nothing Then _worker.Dispose()
        If Not _controlData Is Nothing Then
            _controlData.Clear()
            _controlData = Nothing
        End If

        ' Disposes the LEDs created by BuildView.
        For Each ctrl As EZMeterLEDNormal In uiFlowLayout.Controls
            If ctrl IsNot Nothing Then
                ctrl.Dispose()
            End If
        Next
    End Sub

#End Region

#Region "IMeterInputOutputView members"

    Public Property DisplayType As IMeterInputOutputView.MeterViewDisplayType Implements IMeterInputOutputView.DisplayType
        Get
            Return Me._displayType
        End Get
        Set(value As IMeterInputOutputView.MeterViewDisplayType)
            Me._displayType = value
        End Set
    End Property

    ''' <summary>
    ''' Passes the interface call to the Friend method so both paths share one implementation.
    ''' </summary>
    Private Sub IMeterInputOutputView_BindBlockList(blockNumberList As IEnumerable(Of Integer)) Implements IMeterInputOutputView.BindBlockList
        Me.BindBlockList(blockNumberList)
    End Sub

#End Region
End Class
