Imports System.Threading
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.ConfigSettings
Imports Basler.TracerX

''' <summary>
''' Loads Tables from the device in the correct order.
''' </summary>
Friend NotInheritable Class LoadTablesTask : Implements ILoadTablesTask

#Region "Fields"

    ''' <summary>
    ''' Reference to the log used for this class
    ''' </summary>
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.LoadTablesTask")

    ''' <summary>
    ''' Reference to the device.
    ''' </summary>
    Private ReadOnly _device As IDevice

    ''' <summary>
    ''' Reference to the _deviceInfo object for the device
    ''' </summary>
    Private ReadOnly _deviceInfo As IDeviceInfo

    ''' <summary>
    ''' The overall TokenSource for cancelling the tasks.
    ''' </summary>
    ''' <remarks></remarks>
    Private _cancelTokenSource As CancellationTokenSource

    ''' <summary>
    ''' Device information loaded from the configuration file.
    ''' </summary>
    ''' <remarks></remarks>
    Private _configFileDevice As IDeviceInfo

    ''' <summary>
    ''' Owner used to properly center dialogs.
    ''' </summary>
    Private ReadOnly _owner As ContainerControl

    ''' <summary>
    ''' Stores application configuration (ACT) table in RAM
    ''' </summary>
    ''' <remarks></remarks>
    Private _ramACT As AppConfigTable

    ''' <summary>
    ''' Stores the diagram data from RAM
    ''' </summary>
    Private _ramDiagramData As UserAreaTable

    ''' <summary>
    ''' Stores execution table (EXE) table in RAM
    ''' </summary>
    Private _ramExeTable As ExecutionStrategyTable

    ''' <summary>
    ''' Stores Mainline operation table (MLB) from RAM
    ''' </summary>
    ''' <remarks></remarks>
    Private _ramMainlineTable As ExecutionStrategyTable

    ''' <summary>
    ''' Stores application configuration (ACT) table in Flash
    ''' </summary>
    ''' <remarks></remarks>
    Private _flashACT As AppConfigTable

    ''' <summary>
    ''' Stores the diagram data from Flash
    ''' </summary>
    Private _flashDiagramData As UserAreaTable

    ''' <summary>
    ''' Stores execution table (EXE) table in Flash
    ''' </summary>
    Private _flashExeTable As ExecutionStrategyTable

    ''' <summary>
    ''' Stores Mainline operation table (MLB) from Flash
    ''' </summary>
    ''' <remarks></remarks>
    Private _flashMainlineTable As ExecutionStrategyTable

#End Region

#Region "Constructor"

    ''' <summary>
    ''' create a new instance of this class
    ''' </summary>
    ''' <param name="device" type="Basler.BESTCOMSPro.Device.IDevice">
    ''' <para>
    ''' IDevice object to load tables in
    ''' </para>
    ''' </param>
    ''' <param name="owner" type="System.Windows.Forms.ContainerControl">
    ''' <para>
    ''' owner used to properly center dialogs
    ''' </para>
    ''' </param>
    Public Sub New(ByVal device As IDevice, ByVal owner As ContainerControl)
        _device = device
        ' The device must be a BaseBaslerDevice; any other IDevice makes this cast throw
        ' InvalidCastException.
        _deviceInfo = CType(device, BaseBaslerDevice).DeviceInfo
        _owner = owner
    End Sub

    ''' <summary>
    ''' hide default constructor
    ''' </summary>
    Private Sub New()

    End Sub

#End Region

#Region "Properties"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Cancel the upload.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Cancel() Implements ILoadTablesTask.Cancel
        ' Only takes effect while Start is running; before Start and after it returns the
        ' source is Nothing.
        If _cancelTokenSource IsNot Nothing Then _cancelTokenSource.Cancel()
    End Sub

    ''' <summary>
    ''' Start the task.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Start() Implements ILoadTablesTask.Start
        Using log.VerboseCall()
            ' The logic is:
            ' Alarm Definitions & Blocks do not require anything else and
            ' may be done at the same time
            ' Diagram data may require changes to the blocks and/
            ' or resize of the user area table so Blocks, App Config Table and
            ' User Area Table are loaded and at the end the diagram data is processed;
            ' again a task which may run simultaneously
            ' Other tasks may run simultaneously

            Dim watch As New Stopwatch()
            watch.Start()
            Try
                RaiseEvent Progress(Me, LoaderState.ConnectionComplete)

                ' A new source is made for each Start; Cancel before this point or after the
                ' Finally below has no effect.
                _cancelTokenSource = New CancellationTokenSource()
                Dim token = _cancelTokenSource.Token

                ' The root step; every other read depends on the Table of Tables. A False
                ' result becomes UploadTableOfTablesException, which faults this task, and the
                ' OnlyOnRanToCompletion continuations below are then canceled.
                Dim taskTotState As New Task(Sub()
                                                 If ValidateTableOfTables(token) Then
                                                     _deviceInfo.ProductInfo.UploadFromDevice(_device)
                                                     ' BootMode is reported only for legacy devices. The
                                                     ' lambda still returns normally, so the other reads
                                                     ' continue and Complete can be raised again later.
                                                     If _deviceInfo.ProductInfo.IsLegacyDevice() AndAlso _deviceInfo.TableOfTables.IsBootMode Then
                                                         RaiseEvent Complete(Me, LoaderState.BootMode)
                                                     End If
                                                 Else
                                                     Throw New UploadTableOfTablesException(MLString.ml_string(59, "Unable to read Table of Tables from the device."))
                                                 End If
                                             End Sub, token)
                ' Reports a Table of Tables failure as Complete(Err) as soon as it happens.
                taskTotState.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                ' Both steps share one task because LoadBlocks reads _configFileDevice and
                ' ConfigName(NotSet), which UploadConfigFile sets. With OnlyOnRanToCompletion
                ' this continuation is canceled, not run, when taskTotState faults or is
                ' canceled, and the trailing OnlyOnFaulted HandleError is then canceled too,
                ' so a Table of Tables failure is reported only once, by the continuation
                ' above. taskFile holds that trailing continuation, not the work itself.
                Dim taskFile As Task = taskTotState.ContinueWith(
                    Sub(antecedent)
                        token.ThrowIfCancellationRequested()
                        If antecedent.IsFaulted Then Throw antecedent.Exception.InnerException
                        If antecedent.IsCanceled Then
                            log.Verbose("taskBlocks antecedent IsCanceled = True")
                            Return
                        End If
                        UploadConfigFile(token)
                        LoadBlocks(token)
                    End Sub, token, TaskContinuationOptions.OnlyOnRanToCompletion, TaskScheduler.Current).ContinueWith(AddressOf HandleError, TaskContinuationOptions.OnlyOnFaulted) 'this last statement handles the errors from this task, no need to call HandleError anyplace else

                Dim taskAlarmDefinitions As Task = taskTotState.ContinueWith(
                    Sub(antecedent)
                        token.ThrowIfCancellationRequested()
                        If antecedent.IsFaulted Then Throw antecedent.Exception.InnerException
                        UploadAlarmDefinitions(token)
                    End Sub, token, TaskContinuationOptions.OnlyOnRanToCompletion, TaskScheduler.Current).ContinueWith(AddressOf HandleError, TaskContinuationOptions.OnlyOnFaulted)

                ' No HandleError continuation here: a failure in the RAM read stays on this
                ' task so taskRAMDiagram can skip diagram processing and taskComplete can
                ' rethrow it. The same holds for the Flash read below. Failures of the
                ' individual table loads are still reported through CancelOnError inside
                ' ReadRAMConfiguration.
                Dim taskRAMConfiguration As Task = taskTotState.ContinueWith(
                    Sub(antecedent)
                        token.ThrowIfCancellationRequested()
                        If antecedent.IsFaulted Then Throw antecedent.Exception.InnerException
                        ReadRAMConfiguration(token)
                    End Sub, token, TaskContinuationOptions.OnlyOnRanToCompletion, TaskScheduler.Current)

                Dim taskFlashConfiguration As Task = taskTotState.ContinueWith(
                    Sub(antecedent)
                        token.ThrowIfCancellationRequested()
                        If antecedent.IsFaulted Then Throw antecedent.Exception.InnerException
                        ReadFlashConfiguration(token)
                    End Sub, token, TaskContinuationOptions.OnlyOnRanToCompletion, TaskScheduler.Current)

                ' must run before task.Complete or Validating Controller will get the wrong time
                Dim taskConfigTable As Task = taskTotState.ContinueWith(
                    Sub(antecedent)
                        token.ThrowIfCancellationRequested()
                        If antecedent.IsFaulted Then Throw antecedent.Exception.InnerException
                        LoadConfigTable(token)
                    End Sub, token, TaskContinuationOptions.OnlyOnRanToCompletion, TaskScheduler.Current).ContinueWith(AddressOf HandleError, TaskContinuationOptions.OnlyOnFaulted)

                ' Only taskRAMConfiguration and taskFlashConfiguration are work tasks in this
                ' list. taskFile and taskConfigTable hold their HandleError continuations,
                ' which end Canceled when the work succeeded and RanToCompletion after a
                ' failure was reported, so they show IsFaulted here only if HandleError itself
                ' throws.
                Dim taskRAMDiagram As Task = Task.Factory.ContinueWhenAll(
                    {taskFile, taskRAMConfiguration, taskFlashConfiguration, taskConfigTable},
                    Sub(antecedents)
                        token.ThrowIfCancellationRequested()
                        ' noneFaulted stays True only while no antecedent is faulted, so the diagram
                        ' data is processed only when both configuration reads finished; False
                        ' means at least one of them failed.
                        Dim noneFaulted As Boolean = True
                        For Each antecedentTask In antecedents
                            If antecedentTask.IsFaulted Then
                                noneFaulted = False
                            End If
                        Next
                        If noneFaulted Then
                            ProcessDiagramData(token)
                        End If
                    End Sub, token).ContinueWith(AddressOf HandleError, TaskContinuationOptions.OnlyOnFaulted)

                'Only do one fault recovery here at the end
                Dim taskComplete As Task = Task.Factory.ContinueWhenAll(
                    {taskTotState, taskFile, taskRAMConfiguration, taskFlashConfiguration, taskAlarmDefinitions, taskConfigTable, taskRAMDiagram},
                    Sub(antecedents)
                        ' ContinueWhenAll runs this once every listed task has ended, in any
                        ' state. A fault in taskTotState, taskRAMConfiguration or
                        ' taskFlashConfiguration is rethrown here; the other entries are
                        ' HandleError continuations whose failures were already reported
                        ' through Complete(Err). If the token is canceled before or while this
                        ' runs, taskComplete ends Canceled, which triggers taskCancel.
                        token.ThrowIfCancellationRequested()
                        For Each antecedent In antecedents
                            If antecedent.IsFaulted Then
                                Throw antecedent.Exception.InnerException
                            End If
                        Next
                        If token.IsCancellationRequested Then Return
                        log.Verbose("In taskComplete")
                        RaiseEvent Progress(Me, LoaderState.ValidatingControllerComplete)
                        RaiseEvent Complete(Me, LoaderState.Complete)
                    End Sub, token)
                ' Runs only when taskComplete ends Canceled.
                Dim taskCancel As Task = taskComplete.ContinueWith(Sub()
                                                                       log.Verbose("In taskCancel")
                                                                       RaiseEvent Complete(Me, LoaderState.Cancelled)
                                                                   End Sub, TaskContinuationOptions.OnlyOnCanceled)

                ' Created unstarted and started last, so the whole chain is built before any
                ' device read begins.
                taskTotState.Start()
                ' Start blocks the calling thread until the chain ends. taskCancel ends
                ' Canceled itself whenever taskComplete does not end Canceled, so one of the
                ' two always finishes and the wait returns.
                Task.WaitAny(New Task() {taskComplete, taskCancel})
            Catch ae As AggregateException
                ' Every inner exception is marked handled, so nothing leaves this Catch.
                ' Cancellation ends quietly here because taskCancel reports it.
                ae.Flatten.Handle(Function(e)
                                      If TypeOf e Is OperationCanceledException Then
                                          Return True
                                      ElseIf TypeOf e Is UploadTableOfTablesException Then
                                          RaiseEvent Complete(Me, LoaderState.Err) 'redundant but makes it clear what this is doing
                                          Return True
                                      End If
                                      log.Error("Start Error")
                                      RaiseEvent Complete(Me, LoaderState.Err) 'The owner needs to know that an error occurred even if the error condition is aggregated.
                                      Return True
                                  End Function)
            Catch ex As UploadTableOfTablesException
                log.Error(ex) ' errors should have been handled already

            Catch ex As Exception
                ' task exceptions are generally going to AggregateException
                ' so this is mainly a catch-all
                log.Error(ex)

            Finally
                ' Clearing the field makes a later Cancel a no-op instead of touching a
                ' disposed source.
                If _cancelTokenSource IsNot Nothing Then
                    _cancelTokenSource.Dispose()
                    _cancelTokenSource = Nothing
                End If

                If watch IsNot Nothing Then
                    watch.Stop()
                    log.VerboseFormat("Connection time = {0}", watch.ElapsedMilliseconds)
                    watch = Nothing
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' load blocks to the Device
    ''' </summary>
    Private Sub LoadBlocks(ByVal token As CancellationToken)
        ' Fills the block list either by merging it from the configuration file or by
        ' uploading it from the device. The file is used only when it loaded, the user setting
        ' allows it, and its controller type, application version and version date match the
        ' device.
        Using log.VerboseCall
            RaiseEvent Progress(Me, LoaderState.UploadBlockDefinitions)

            Dim blocksFromConfig As Boolean = False
            If _configFileDevice IsNot Nothing AndAlso UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile AndAlso Not String.IsNullOrWhiteSpace(_deviceInfo.ConfigName(ConfigType.NotSet)) Then
                ' The version date is compared at day precision, as short date strings
                ' formatted with the same culture on both sides.
                If _configFileDevice.ProductInfo.ControllerType.Equals(_deviceInfo.ProductInfo.ControllerType) AndAlso
                    _configFileDevice.ProductInfo.FormattedAppVersion(False).Equals(_deviceInfo.ProductInfo.FormattedAppVersion(False)) AndAlso
                    _configFileDevice.ProductInfo.GetAppVersionDate().ToShortDateString().Equals(_deviceInfo.ProductInfo.GetAppVersionDate().ToShortDateString()) Then
                    ' copy from config file and not upload.
                    _deviceInfo.BlockIndexTable.Merge(_configFileDevice.BlockIndexTable)
                    _deviceInfo.BlockList.Merge(_configFileDevice.BlockList, True)
                    blocksFromConfig = True
                Else
                    Dim messageText As String = MLString.ml_string(60, "Warning!   Incompatible configuration file. " & _
                                                     "All block information will be uploaded from the controller. Save the file " & _
                                                     "after the upload is complete to update the file.")
                    Dim caption As String = MLString.ml_string(39, "Uploading Block Definitions")
                    log.Warn(messageText)
                    ' Events are raised on the task-pool thread running this step, so
                    ' ShowMessage handlers that show a dialog must marshal to the UI thread.
                    RaiseEvent ShowMessage(Me, caption, messageText, MessageBoxIcon.Warning)
                End If
            End If

            ' Reached when no file loaded, the setting is off, or the file did not match.
            ' After the upload the file's block list, if any, is still merged in with the
            ' second argument False, and UpdateStrategyTableIndexes is called only on this
            ' path.
            If Not blocksFromConfig Then
                Using blocksTask As New LoadBlocksTask(_deviceInfo)
                    blocksTask.LoadBlocks(token)
                End Using
                If _configFileDevice IsNot Nothing Then
                    _deviceInfo.BlockList.Merge(_configFileDevice.BlockList, False)
                End If
                _deviceInfo.BlockList.UpdateStrategyTableIndexes(ConfigType.NotSet)
            End If
            RaiseEvent Progress(Me, LoaderState.UploadBlockDefinitionsComplete)
        End Using
    End Sub

    ''' <summary>
    ''' load configtable to the Device
    ''' </summary>
    Private Sub LoadConfigTable(ByVal token As CancellationToken)
        Using log.VerboseCall
            _deviceInfo.ConfigTable.UploadFromDevice(_deviceInfo)
        End Using
    End Sub

    ''' <summary>
    ''' process the diagram data for the Device
    ''' </summary>
    Private Sub ProcessDiagramData(ByVal token As CancellationToken)
        ' Applies the RAM tables, then the Flash tables, to the block list. Every entry is
        ' matched to a block by number, so this runs only after taskFile has filled the block
        ' list and both configuration reads have finished.
        Using log.VerboseCall
            If _ramDiagramData IsNot Nothing Then
                ' User area addresses are taken from the RAM diagram data only.
                _deviceInfo.ProductInfo.SetUserAreaInfo(_ramDiagramData.StartAddress, _ramDiagramData.EndAddress, _ramDiagramData.LastAddress)
                With _deviceInfo.DiagramInfo(ConfigType.RAM)
                    .PaletteSize = New System.Drawing.Size(_ramDiagramData.PaletteSize.Width, _ramDiagramData.PaletteSize.Height)
                End With

                For Each position In _ramDiagramData.BlockPositionList
                    'Assign the block position to the block
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(position.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.UpdateBlockPosition(ConfigType.RAM, position)
                    Else
                        log.WarnFormat("Block {0} not found", position.BlockNumber) ' This shows up with empty block diagrams being uploaded.
                    End If
                Next
                For Each info In _ramDiagramData.BlockInfoList
                    'Assign the block info to the block
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(info.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.UpdateBlockInfo(ConfigType.RAM, info)
                    Else
                        log.WarnFormat("Block {0} not found", info.BlockNumber)
                    End If
                Next
                For Each connection In _ramDiagramData.ConnectionList
                    'Assign the block connection to the block
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(connection.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.UpdateBlockConnection(ConfigType.RAM, connection)
                    Else
                        log.WarnFormat("Block {0} not found", connection.BlockNumber)
                    End If
                Next
                For Each portInfo In _ramDiagramData.PortInfoList
                    'Assign the portInfo to the block
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(portInfo.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.UpdateBlockConnectionInfo(ConfigType.RAM, portInfo)
                    Else
                        log.WarnFormat("Block {0} not found", portInfo.BlockNumber)
                    End If
                Next

                For Each ci As CommentInfo In _ramDiagramData.CommentList
                    CType(_device.CommentBlockList(ConfigType.RAM), CommentBlockCollection).Add(New CommentBlock(_device, ci) With {.ConfigurationType = ConfigType.RAM})
                Next

            End If

            If _ramACT IsNot Nothing Then
                ' There can be duplicate entries in the table so be sure to account for that
                Dim lastBlock As IBlock = Nothing
                ' lastBlock saves the lookup only across adjacent entries; entries for one
                ' block separated by another block cause a fresh lookup, and a missing block
                ' is looked up again on every entry.
                For Each entry In _ramACT
                    ' See if this is the same block that the last entry was using.
                    If lastBlock Is Nothing OrElse lastBlock.BlockNumber <> entry.BlockNumber Then
                        lastBlock = _deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber))
                    End If

                    ' RAM entries must also pass IsValid against the block list before the
                    ' block is marked assigned; the Flash pass below checks only that the
                    ' block exists.
                    If lastBlock IsNot Nothing AndAlso entry.IsValid(_deviceInfo.BlockList, ConfigType.RAM) Then
                        lastBlock.SetAssigned(ConfigType.RAM, True)
                        Dim blockPort As IBlockIO = lastBlock.GetPort(CInt(entry.PortNumber), PortType.Any)
                        If blockPort IsNot Nothing Then
                            CType(blockPort, BlockIO).UpdateAssignment(ConfigType.RAM, entry)
                        End If
                    End If
                Next
            End If

            If _ramExeTable IsNot Nothing Then
                ' EXE and MLB are processed together. MLB gets its execution
                ' strategy from the EXE table.
                Dim count As Integer = 0
                ' count advances only for entries whose block was found, so orders stay
                ' consecutive: EXE entries for blocks 5, 9 (missing) and 2 give order 0 to
                ' block 5 and order 1 to block 2.
                For Each entry In _ramExeTable
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber)), Block)
                    Try
                        If blk IsNot Nothing Then
                            blk.SetExecutionStrategy(ConfigType.RAM, entry.Strategy)
                            blk.SetExecutionStrategyOrder(ConfigType.RAM, count)
                            count += 1
                            If entry.Strategy <> ExecutionStrategyID.None Then
                                blk.SetAssigned(ConfigType.RAM, True)
                            End If
                        End If
                    Catch ex As Exception
                        ' Only reached with blk set, since the Try covers just the If body.
                        ' Throw keeps the original stack trace while the block name and
                        ' strategy travel in Data.
                        ex.Data.Add("Block", blk.BlockName)
                        ex.Data.Add("Execution Strategy", entry.Strategy)
                        Throw
                    End Try
                Next
            End If
            ' MLB runs after EXE and its order restarts at 0, so for a block listed in both
            ' tables the MLB strategy and order are set last. A strategy of None leaves the
            ' assigned flag as it was rather than clearing it.
            If _ramMainlineTable IsNot Nothing Then
                Dim count As Integer = 0
                For Each entry In _ramMainlineTable
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber)), Block)
                    Try
                        If blk IsNot Nothing Then
                            blk.SetExecutionStrategy(ConfigType.RAM, entry.Strategy)
                            blk.SetExecutionStrategyOrder(ConfigType.RAM, count)
                            count += 1
                            If entry.Strategy <> ExecutionStrategyID.None Then
                                blk.SetAssigned(ConfigType.RAM, True)
                            End If
                        End If
                    Catch ex As Exception
                        ex.Data.Add("Block", blk.BlockName)
                        ex.Data.Add("Execution Strategy", entry.Strategy)
                        Throw
                    End Try
                Next
            End If

            ' check security
            If _device.ProductInfo.Security IsNot Nothing Then
                ' A block counts as purchased when it is assigned in RAM or Flash, or the
                ' security table lists it as purchased. The security table was filled by the
                ' password read in ReadRAMConfiguration.
                For Each blockItem As IBlock In _deviceInfo.BlockList
                    CType(blockItem, Block).SetIsPurchased(blockItem.IsAssigned(ConfigType.RAM) OrElse blockItem.IsAssigned(ConfigType.Flash) OrElse _device.ProductInfo.Security.IsBlockPurchased(blockItem.BlockNumber))
                Next
            End If

            If _flashDiagramData IsNot Nothing Then

                With _deviceInfo.DiagramInfo(ConfigType.Flash)
                    .PaletteSize = New System.Drawing.Size(_flashDiagramData.PaletteSize.Width, _flashDiagramData.PaletteSize.Height)
                End With

                ' Unlike the RAM pass, entries whose block is missing are skipped without a
                ' warning.
                For Each position In _flashDiagramData.BlockPositionList
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(position.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        'Assign the block position to the block
                        blk.UpdateBlockPosition(ConfigType.Flash, position)
                    End If
                Next
                For Each info In _flashDiagramData.BlockInfoList
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(info.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        'Assign the block info to the block
                        blk.UpdateBlockInfo(ConfigType.Flash, info)
                    End If
                Next
                For Each connection In _flashDiagramData.ConnectionList
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(connection.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        'Assign the block connection to the block
                        blk.UpdateBlockConnection(ConfigType.Flash, connection)
                    End If
                Next
                For Each portInfo In _flashDiagramData.PortInfoList
                    'Assign the portInfo to the block
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(portInfo.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.UpdateBlockConnectionInfo(ConfigType.Flash, portInfo)
                    End If
                Next

                For Each ci As CommentInfo In _flashDiagramData.CommentList
                    CType(_device.CommentBlockList(ConfigType.Flash), CommentBlockCollection).Add(New CommentBlock(_device, ci) With {.ConfigurationType = ConfigType.Flash})
                Next

            End If

            If _flashACT IsNot Nothing Then
                ' There can be duplicate entries in the table so be sure to account for that
                Dim lastBlock As IBlock = Nothing
                For Each entry In _flashACT
                    ' See if this is the same block that the last entry was using.
                    If lastBlock Is Nothing OrElse lastBlock.BlockNumber <> entry.BlockNumber Then
                        lastBlock = _deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber))
                    End If

                    If lastBlock IsNot Nothing Then
                        lastBlock.SetAssigned(ConfigType.Flash, True)
                        Dim blockPort As IBlockIO = lastBlock.GetPort(CInt(entry.PortNumber), PortType.Any)
                        If blockPort IsNot Nothing Then
                            CType(blockPort, BlockIO).UpdateAssignment(ConfigType.Flash, entry)
                        End If
                    End If
                Next
            End If

            If _flashExeTable IsNot Nothing Then
                ' EXE and MLB are processed together. MLB gets its execution
                ' strategy from the EXE table.
                Dim count As Integer = 0
                For Each entry In _flashExeTable
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.SetExecutionStrategy(ConfigType.Flash, entry.Strategy)
                        blk.SetExecutionStrategyOrder(ConfigType.Flash, count)
                        count += 1
                        If entry.Strategy <> ExecutionStrategyID.None Then
                            blk.SetAssigned(ConfigType.Flash, True)
                        End If
                    End If
                Next
            End If
            If _flashMainlineTable IsNot Nothing Then
                Dim count As Integer = 0
                For Each entry In _flashMainlineTable
                    Dim blk As Block = CType(_deviceInfo.BlockList.GetBlock(CInt(entry.BlockNumber)), Block)
                    If blk IsNot Nothing Then
                        blk.SetExecutionStrategy(ConfigType.Flash, entry.Strategy)
                        blk.SetExecutionStrategyOrder(ConfigType.Flash, count)
                        count += 1
                        If entry.Strategy <> ExecutionStrategyID.None Then
                            blk.SetAssigned(ConfigType.Flash, True)
                        End If
                    End If
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Read Diagram layout, Application configuration table, execution and mainline table from flash.
    ''' </summary>
    Private Sub ReadFlashConfiguration(ByVal token As CancellationToken)
        ' Loads the four Flash tables in parallel, each into its own field, and waits for all
        ' of them. AttachedToParent ties them to the enclosing task, so it cannot complete
        ' before they do.
        Using log.VerboseCall()
            Try
                RaiseEvent Progress(Me, LoaderState.ReadFlashConfiguration)

                Dim taskDiagramData As New Task(Sub()
                                                    _flashDiagramData = New UserAreaTable
                                                    _flashDiagramData.Initialize(_device, "DWG AREA FL")
                                                    If _flashDiagramData.Load(token) Then
                                                        ' The last flash save info is read only when the
                                                        ' Flash diagram area loaded.
                                                        CType(_device.ProductInfo.LastFlashSaveInfo, FlashInfo).Load()
                                                    End If
                                                End Sub, token, TaskCreationOptions.AttachedToParent)
                ' A failing load reports Complete(Err) right away through CancelOnError; the
                ' same failure also reaches WaitAll below.
                taskDiagramData.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                Dim taskFlashACT As New Task(Sub()
                                                 _flashACT = New AppConfigTable()
                                                 _flashACT.Initialize(_device, "ACT FL")
                                                 _flashACT.Load(token)
                                             End Sub, token, TaskCreationOptions.AttachedToParent)
                taskFlashACT.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                Dim taskFlashEXE As New Task(Sub()
                                                 _flashExeTable = New ExecutionStrategyTable()
                                                 _flashExeTable.Initialize(_device, "EXE FL")
                                                 _flashExeTable.Load(token)
                                             End Sub, token, TaskCreationOptions.AttachedToParent)
                taskFlashEXE.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                Dim taskFlashMLB As New Task(Sub()
                                                 _flashMainlineTable = New ExecutionStrategyTable()
                                                 _flashMainlineTable.Initialize(_device, "MLB FL")
                                                 _flashMainlineTable.Load(token)
                                             End Sub, token, TaskCreationOptions.AttachedToParent)
                taskFlashMLB.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                Dim tasks() As Task = {taskDiagramData, taskFlashACT, taskFlashEXE, taskFlashMLB}
                For Each t In tasks
                    t.Start()
                Next

                Task.WaitAll(tasks)
            Catch aex As AggregateException
                ' Cancellations are dropped. Any other exception is logged and rethrown from
                ' inside the predicate, which leaves Handle at once and faults the enclosing
                ' task, so taskRAMDiagram skips diagram processing.
                aex.Flatten.Handle(Function(e)
                                       If TypeOf e Is OperationCanceledException Then
                                           Return True
                                       Else
                                           log.Error(e)
                                           Throw e
                                       End If
                                   End Function)
            End Try

            ' After a cancel the completion progress is not reported.
            If Not token.IsCancellationRequested Then
                RaiseEvent Progress(Me, LoaderState.ReadFlashConfigurationComplete)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' read diagram layout, application configuration table, execution and mainline table from ram.
    ''' </summary>
    Private Sub ReadRAMConfiguration(ByVal token As CancellationToken)
        ' Same pattern as the Flash read, with a fifth load for the passwords that fills the
        ' object held in ProductInfo.Security; the security check in ProcessDiagramData relies
        ' on it.
        Using log.VerboseCall()
            Try
                RaiseEvent Progress(Me, LoaderState.ReadRAMConfiguration)
                ' Read ram area diagram data
                Dim taskRamData As New Task(Sub()
                                                _ramDiagramData = New UserAreaTable()
                                                _ramDiagramData.Initialize(_device, "DWG AREA RAM")
                                                _ramDiagramData.Load(token)
                                            End Sub, token, TaskCreationOptions.AttachedToParent)
                taskRamData.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                ' Read ram area application configuration
                Dim taskRamACT As New Task(Sub()
                                               _ramACT = New AppConfigTable()
                                               _ramACT.Initialize(_device, "ACT RAM")
                                               _ramACT.Load(token)
                                           End Sub, token, TaskCreationOptions.AttachedToParent)
                taskRamACT.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                ' Read ram area executable strategy table
                Dim taskRamExe As New Task(Sub()
                                               _ramExeTable = New ExecutionStrategyTable()
                                               _ramExeTable.Initialize(_device, "EXE RAM")
                                               _ramExeTable.Load(token)
                                           End Sub, token, TaskCreationOptions.AttachedToParent)
                taskRamExe.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                ' Read ram area mainline operation table
                Dim taskRamMLB As New Task(Sub()
                                               _ramMainlineTable = New ExecutionStrategyTable()
                                               _ramMainlineTable.Initialize(_device, "MLB RAM")
                                               _ramMainlineTable.Load(token)
                                           End Sub, token, TaskCreationOptions.AttachedToParent)
                taskRamMLB.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                ' Read ram area passwords
                Dim taskRamPassword As New Task(Sub()
                                                    ' Security must be a PasswordTable; any other type
                                                    ' makes the cast throw and faults this load.
                                                    CType(_device.ProductInfo.Security, PasswordTable).Initialize(_device, "PASSWORD RAM")
                                                    CType(_device.ProductInfo.Security, PasswordTable).Load(token)
                                                End Sub, token, TaskCreationOptions.AttachedToParent)
                taskRamPassword.ContinueWith(AddressOf CancelOnError, TaskContinuationOptions.OnlyOnFaulted)

                Dim tasks() As Task = {taskRamData, taskRamACT, taskRamExe, taskRamMLB, taskRamPassword}
                For Each t In tasks
                    t.Start()
                Next

                Task.WaitAll(tasks)
            Catch aex As AggregateException
                ' Same handling as the Flash read, except the exception is not logged here;
                ' CancelOnError has already logged it.
                aex.Flatten.Handle(Function(e)
                                       If TypeOf e Is OperationCanceledException Then
                                           Return True
                                       Else
                                           Throw e
                                       End If
                                   End Function)
            End Try

            If Not token.IsCancellationRequested Then
                RaiseEvent Progress(Me, LoaderState.ReadRAMConfigurationComplete)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' upload and parse the Alarm Definitions.
    ''' </summary>
    Private Sub UploadAlarmDefinitions(ByVal token As CancellationToken)
        ' Only reports the start and end progress states; nothing is read from the device.
        Using log.VerboseCall
            RaiseEvent Progress(Me, LoaderState.UploadAlarmDefinitions)
            RaiseEvent Progress(Me, LoaderState.UploadAlarmDefinitionsComplete)
        End Using
    End Sub

    ''' <summary>
    ''' Upload the "FILENAME RAM" and "FILENAME FL" from the device. If the controller has a config name in RAM, then
    ''' retrieve the configuration from the file for later processing.
    ''' </summary>
    Private Sub UploadConfigFile(ByVal token As CancellationToken)
        ' Both filename tables are always read. Only the RAM name selects a configuration
        ' file; the Flash name is stored but not used to load a file here.
        Using log.VerboseCall
            RaiseEvent Progress(Me, LoaderState.ReadConfigFile)

            ' Upload the "FILENAME RAM" from the device
            Using configNameRam As New ConfigNameTable()
                configNameRam.Initialize(_device, "FILENAME RAM")
                configNameRam.Load(token)
                _deviceInfo.ConfigName(ConfigType.RAM) = configNameRam.ConfigName
            End Using

            ' Upload the "FILENAME FL" from the device
            Using configNameFL As New ConfigNameTable()
                configNameFL.Initialize(_device, "FILENAME FL")
                configNameFL.Load(token)
                _deviceInfo.ConfigName(ConfigType.Flash) = configNameFL.ConfigName
            End Using

            If Not String.IsNullOrEmpty(_deviceInfo.ConfigName(ConfigType.RAM)) Then
                ' _configFileDevice is set before the load, so it stays non-null even when no
                ' file is found. ConfigName(NotSet) is set only on success, and LoadBlocks
                ' checks it before using the file's block definitions.
                Dim loader As New ConfigFileLoader(_owner)
                Dim fileDevice As New BaslerDevice()
                _configFileDevice = fileDevice.DeviceInfo
                _configFileDevice.ConfigName(ConfigType.RAM) = _deviceInfo.ConfigName(ConfigType.RAM)
                If loader.LoadConfigFile(fileDevice) Then
                    _deviceInfo.ConfigName(ConfigType.NotSet) = _deviceInfo.ConfigName(ConfigType.RAM)
                    _configFileDevice.ConfigName(ConfigType.NotSet) = _deviceInfo.ConfigName(ConfigType.RAM)
                    CType(_deviceInfo, DeviceInfo).Merge(_configFileDevice)
                Else
                    ' {1} is a line break, so the configured folders appear one per line,
                    ' followed by a blank line.
                    Dim messageText As String = String.Format(MLString.ml_string(61, "Unable to find a file for ""{0}"" in any of the following folders:{1}{2}{1}{1}" & _
                                                                 "You can add/remove folders in the Preferences Dialog."),
                                                           _deviceInfo.ConfigName(ConfigType.RAM),
                                                           Environment.NewLine,
                                                           String.Join(Environment.NewLine, UserSettings.Get.Core.ConfigFilePaths.Items))
                    Dim caption As String = MLString.ml_string(62, "Load configuration file")
                    log.Warn(messageText)
                    RaiseEvent ShowMessage(Me, caption, messageText, MessageBoxIcon.Warning)
                End If
            End If

            RaiseEvent Progress(Me, LoaderState.ReadConfigFileComplete)
        End Using
    End Sub

    ''' <summary>
    ''' Verify that Table of Tables is valid.
    ''' </summary>
    ''' <returns>True if the table is valid.</returns>
    ''' <remarks>All other readings may depend on this and fail if the table of tables is invalid.</remarks>
    Private Function ValidateTableOfTables(ByVal token As CancellationToken) As Boolean
        ' Returns False without raising UploadTableOfTablesComplete when the upload itself
        ' fails; a table that uploads but fails Validate still raises it.
        Using log.VerboseCall
            Dim valid As Boolean = False
            RaiseEvent Progress(Me, LoaderState.UploadTableOfTables)

            If _deviceInfo.TableOfTables.UploadFromDevice(_deviceInfo) Then
                valid = _deviceInfo.TableOfTables.Validate(_deviceInfo)
                RaiseEvent Progress(Me, LoaderState.UploadTableOfTablesComplete)
            End If

            Return valid
        End Using
    End Function

    ''' <summary>
    ''' Handles errors most likely from the individual subtasks which occur after the task manager thinks that tasks have completed.
    ''' </summary>
    Private Sub CancelOnError(ByVal faultedTask As Task)
        HandleError(faultedTask)
    End Sub

    ''' <summary>
    ''' Handles errors most likely from the individual subtasks which occur after the task manager thinks that tasks have completed.
    ''' </summary>
    Private Sub HandleError(ByVal faultedTask As Task)
        ' Logs every inner exception but raises Complete(Err) only once per faulted task;
        ' several faulted tasks give several Err events. A task with no Exception raises
        ' nothing.
        Using log.VerboseCall()
            If faultedTask.Exception IsNot Nothing Then
                For Each e In faultedTask.Exception.Flatten.InnerExceptions
                    log.Error(e)
                Next
                RaiseEvent Complete(Me, LoaderState.Err)
            End If
        End Using
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Private Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If _cancelTokenSource IsNot Nothing Then
                    _cancelTokenSource.Dispose()
                End If

                If _ramACT IsNot Nothing Then
                    _ramACT.Dispose()
                    _ramACT = Nothing
                End If

                If _ramDiagramData IsNot Nothing Then
                    _ramDiagramData.Dispose()
                    _ramDiagramData = Nothing
                End If

                If _ramExeTable IsNot Nothing Then
                    _ramExeTable.Dispose()
                    _ramExeTable = Nothing
                End If

                If _ramMainlineTable IsNot Nothing Then
                    _ramMainlineTable.Dispose()
                    _ramMainlineTable = Nothing
                End If

                If _flashACT IsNot Nothing Then
                    _flashACT.Dispose()
                    _flashACT = Nothing
                End If

                If _flashDiagramData IsNot Nothing Then
                    _flashDiagramData.Dispose()
                    _flashDiagramData = Nothing
                End If

                If _flashExeTable IsNot Nothing Then
                    _flashExeTable.Dispose()
                    _flashExeTable = Nothing
                End If

                If _flashMainlineTable IsNot Nothing Then
                    _flashMainlineTable.Dispose()
                    _flashMainlineTable = Nothing
                End If

                If _configFileDevice IsNot Nothing Then
                    _configFileDevice.Dispose()
                    _configFileDevice = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

#Region "Events"
    ''' <summary>
    ''' Events are raised synchronously on whichever thread runs the step, mostly task-pool
    ''' threads. Complete can fire more than once per Start, for example BootMode followed by
    ''' Complete, or Err from several failed steps.
    ''' </summary>
    Public Event Complete As ILoadTablesTask.CompleteEventHandler Implements ILoadTablesTask.Complete
    Public Event Progress As ILoadTablesTask.ProgressEventHandler Implements ILoadTablesTask.Progress
    Public Event ShowMessage As ILoadTablesTask.ShowMessageEventHandler Implements ILoadTablesTask.ShowMessage
#End Region

End Class
