' Imports alarm definitions from the connected device into the application database and answers
' whether the alarms indicator should be shown. The constructor starts a background import through
' an AsyncManager running an AlarmWorker. The worker loads every stored row into a scratch
' AlarmsDataSet, uses the dsWorker helpers to add missing controller, alarm structure, description
' and multi-language string rows, and writes the four tables back. It then reloads the shared
' AlarmsData set through an AlarmsDataSetWorker. While an import is running,
' DisplayAlarmsIndicator returns False and reads nothing; afterwards it checks that shared set for
' notifications that are switched off.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities

Public Class Alarms
    Implements IDisposable

#Region "Private Member Variables"
    Private _app As IApplication
    ''' <summary>
    ''' The device's alarm collection, taken from the device once in the constructor; AlarmsList,
    ''' AlarmLog, DeviceLog and GetAlarm all forward to it.
    ''' </summary>
    Private _alarms As Basler.BESTCOMSPro.ccTool.App.Alarms
    Private _device As IDevice
    ''' <summary>
    ''' Set by the WorkerDone handler once an import run ends, whatever its outcome;
    ''' ResumeImportTask will not start another import after that.
    ''' </summary>
    Private _importAlarmsComplete As Boolean = False
    ''' <summary>
    ''' Set only by Pause when it stops a running import, so that ResumeImportTask knows there is an
    ''' interrupted run to restart.
    ''' </summary>
    Private _importAlarmsPaused As Boolean = False
    ''' <summary>
    ''' Holds the running import; it is Nothing whenever no import is in progress, because
    ''' WorkerDone and Pause dispose it and clear it.
    ''' </summary>
    Private WithEvents _asyncManager As AsyncManager(Of String, Boolean)
    ''' <summary>
    ''' Shared set that the worker refills at the end of each import and that DisplayAlarmsIndicator
    ''' reads through a new AlarmsDataSetWorker on each call.
    ''' </summary>
    Private WithEvents _alarmsDataSet As New AlarmsDataSet
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("MainLibrary.Alarms")
#End Region

#Region "Constructors"
    Public Sub New(app As IApplication, device As IDevice)
        _app = app
        _device = device

        _alarms = device.Alarms

        ' The import starts as soon as the object is built, so AlarmsData stays empty until the
        ' background run reaches its reload step.
        ImportAlarms()
    End Sub
#End Region

#Region "Public Methods"
    Public ReadOnly Property AlarmsData() As AlarmsDataSet
        Get
            Return _alarmsDataSet
        End Get
    End Property
    Public ReadOnly Property AlarmsList() As AlarmList
        Get
            Return _alarms.List
        End Get
    End Property

    ''' <summary>
    ''' Returns the collection's DeviceLog property, whereas DeviceLog below calls GetDeviceLogLive
    ''' on every access.
    ''' </summary>
    Public ReadOnly Property AlarmLog As AlarmLog
        Get
            Return _alarms.DeviceLog
        End Get
    End Property

    Public ReadOnly Property DeviceLog() As AlarmLog
        Get
            Return _alarms.GetDeviceLogLive()
        End Get
    End Property
    Public Function GetAlarm(alarmSourceName As String) As Alarm
        Return _alarms.GetAlarm(alarmSourceName)
    End Function
    ''' <summary>
    ''' Returns True as soon as it finds one active, visible alarm entry in the Pick state whose
    ''' stored DisableNotification is not set. For example, if an alarm has two picked entries and
    ''' the first has notifications disabled, the loop carries on to the second; if that one is
    ''' enabled, the result is True. If every picked entry is disabled, the result stays False.
    ''' </summary>
    Public Function DisplayAlarmsIndicator() As Boolean
        Dim displayIndicator As Boolean = False
        If Not _app.IsConnected Then
            Return False
        End If

        ' While an import is running, the shared data set may be refilled at any moment, so the
        ' method reports no indicator rather than read a set that is only partly loaded.
        If _asyncManager IsNot Nothing AndAlso _asyncManager.IsWorkerBusy Then
            Return False
        End If

        ' A new worker on each call, so its cached controller type ID is looked up again against
        ' whatever the last import loaded.
        Dim dataSetWorker As New AlarmsDataSetWorker(_app, _alarmsDataSet)

        For Each alarm As Alarm In AlarmsList
            ' Skips alarms that have no active entries and alarms whose security level is above
            ' the level the application currently holds.
            If alarm.ActiveAlarmsCount > 0 AndAlso alarm.SecurityLevel <= _app.SecurityLevel Then
                For Each alarmStatus As AlarmEntry In alarm.AlarmEntryList
                    If alarmStatus.Status = AlarmState.Pick Then
                        displayIndicator = Not dataSetWorker.GetDisableNotificationValue(alarm.Source, alarmStatus.BitNumber, alarmStatus.Description)
                        If displayIndicator Then
                            Exit For
                        End If
                    End If
                Next
                If displayIndicator Then
                    Exit For
                End If
            End If
        Next

        Return displayIndicator
    End Function

    ''' <summary>
    ''' Stops a running import and waits for it to finish before disposing the manager. An import
    ''' stopped this way returns before it writes anything to the database.
    ''' </summary>
    Public Sub Pause()
        Using log.VerboseCall()
            If _asyncManager IsNot Nothing AndAlso _asyncManager.IsWorkerBusy Then
                _importAlarmsPaused = True
                _asyncManager.StopWorkerAndWait()
                _asyncManager.Dispose()
                _asyncManager = Nothing
            End If
        End Using
    End Sub

    Public Sub ResumeImportTask()
        Using log.VerboseCall()
            ' Restarts the import from scratch only when a Pause interrupted it and no run has
            ' been marked complete. A paused run does not pick up where it stopped.
            If _importAlarmsPaused AndAlso Not _importAlarmsComplete Then
                ImportAlarms()
            End If
        End Using
    End Sub
#End Region

#Region "Private Methods"
    Private Sub ImportAlarms()
        ' The worker is handed a controller over the shared AlarmsData set, so a finished run
        ' reloads exactly the set that this class exposes.
        Dim alarmWorkerArgs As New AlarmWorkerArguments With {.app = _app, .device = _device, .alarmsDataSetController = New AlarmsDataSetWorker(_app, _alarmsDataSet)}
        _asyncManager = New AsyncManager(Of String, Boolean)("ImportAlarmsWorker", New AlarmWorker(alarmWorkerArgs))
        ' Replaces any previous manager reference; callers reach this only from the constructor or
        ' from ResumeImportTask after Pause has cleared the old manager.
        _asyncManager.StartWorker(True)
    End Sub
    ''' <summary>
    ''' Runs when the import finishes. The alarms indicator is refreshed only after a run that was
    ''' not interrupted and did not throw, but the import is marked complete in every case.
    ''' </summary>
    Private Sub _asyncManager_WorkerDone(sender As Object, e As Events.WorkerDoneEventArgs(Of Boolean)) Handles _asyncManager.WorkerDone
        If Not e.Interrupted AndAlso e.Exception Is Nothing Then
            _app.RefreshAlarmsIndicator()
        End If
        _importAlarmsComplete = True
        _asyncManager.Dispose()
        _asyncManager = Nothing
    End Sub
#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Stops a running import so that it does not keep writing to the database after
                ' the owner has been disposed.
                If _asyncManager IsNot Nothing AndAlso _asyncManager.IsWorkerBusy Then
                    _asyncManager.StopWorkerAndWait()
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region "AlarmsDataSetWorker"
    ''' <summary>
    ''' The bundle that is passed to the worker: the application for connection state, product
    ''' information and the ready flag, the device whose alarms are imported, and the controller
    ''' that reloads the shared set.
    ''' </summary>
    Private Class AlarmWorkerArguments
        Public app As IApplication
        Public device As IDevice
        Public alarmsDataSetController As AlarmsDataSetWorker
    End Class
    ''' <summary>
    ''' Background job that merges the device's alarm definitions into the database. DoWork returns
    ''' True after a full run and False when an interruption request stops it.
    ''' </summary>
    Private Class AlarmWorker
        Inherits Worker.WorkerBase(Of AlarmWorkerArguments, String, Boolean)

#Region "Constants"
#Region "Alarm Structure Tables and Fields"
        ''' <summary>
        ''' Table and column names in the application database; the four table names are the targets
        ''' of the final UpdateRecords calls.
        ''' </summary>
        Private Const CTRLR_TABLE As String = "ControllerTypes"
        Private Const CTRLR_PKEY As String = "ControllerTypeID"
        Private Const CTRLR_NAME As String = "Name"
        Private Const CTRLR_ID As String = "ControllerID"

        Private Const ALARM_TABLE As String = "AlarmStructures"
        Private Const ALARM_PKEY As String = "AlarmStructureID"
        Private Const ALARM_NAME As String = "Name"
        Private Const ALARM_SECLEVEL As String = "SecurityLevel"

        Private Const DES_TABLE As String = "AlarmDescriptions"
        Private Const DES_PKEY As String = "StringID"
        Private Const DES_ALARM_NUM As String = "BitNumber"
        Private Const DES_TEXT As String = "Description"
        Private Const DES_OVERRIDE As String = "OverrideNumber"
        Private Const DES_NOTIFICATION As String = "DisableNotification"

        Private Const ML_ID As String = "MLStringID"

        Private Const ML_TABLE As String = "MLStrings"
        Private Const ML_PKEY As String = "StringID"
        Private Const ML_LANG As String = "Language"
        Private Const ML_VALUE As String = "Value"

        ''' <summary>
        ''' Every alarm structure and description is stored under this language first; other UI
        ''' languages are added as extra string rows that share the same ID.
        ''' </summary>
        Private Const DEFAULT_LANGUAGE As String = "en"
#End Region
#End Region

        Private _alarmsDataSetWorker As AlarmsDataSetWorker
        Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("AlarmWorker")
        Public Sub New(alarmParams As AlarmWorkerArguments)
            MyBase.New(alarmParams)
            _alarmsDataSetWorker = alarmParams.alarmsDataSetController
        End Sub

        Protected Overrides Function DoWork(inputParams As AlarmWorkerArguments) As Boolean
            Using log.VerboseCall()
                Dim watch As Stopwatch = Stopwatch.StartNew()
                log.Verbose("Begin ImportAlarm")
                ' The alarms database is flagged not ready for the whole run and is set ready
                ' again only at the very end, so an interrupted or failed run leaves the flag
                ' False.
                inputParams.app.SetAlarmsDbReadyFlag(False)

                Dim ds As New AlarmsDataSet
                Try
                    inputParams.app.SetAlarmsDbReadyFlag(False)
                    ' Works on a private copy that holds every stored row, so that ID allocation
                    ' sees all existing IDs and the shared AlarmsData set is untouched until the
                    ' reload.
                    dsWorker.LoadDataSet(ds)

                    If inputParams.app.IsConnected Then
                        ' Verify controller type alarms are in the database.
                        Dim newController As Boolean = False
                        ' First pass, under the generic controller row (ControllerID -1), which is
                        ' the row LoadDataset and GetDisableNotificationValue later look up by
                        ' name. When that row is new, every alarm below is added without a lookup.
                        Dim controllerID As Integer = dsWorker.AddController(ds, inputParams.app.ProductInfo.ControllerType, -1, newController)

                        For Each alarm As Alarm In inputParams.device.Alarms.List
                            'Quick way to stop the worker if a stop request was given.
                            If InterruptionRequested Then
                                Return False
                            End If
                            Dim newAlarm As Boolean = False
                            ' The newController flag forces a new structure row, and the returned
                            ' newAlarm flag in turn forces new description rows for that alarm's
                            ' entries.
                            Dim alarmStructureID As Integer = dsWorker.AddAlarmStructure(inputParams.app, ds, controllerID, alarm, newController, newAlarm)

                            For Each alarmEntry As AlarmEntry In alarm.AlarmEntryList
                                'Quick way to stop the worker if a stop request was given.
                                If InterruptionRequested Then
                                    Return False
                                End If
                                ' Entries that have no English text are not stored, because
                                ' English is the key that descriptions are matched on.
                                If Not String.IsNullOrEmpty(alarmEntry(DEFAULT_LANGUAGE)) Then
                                    dsWorker.AddAlarmEntry(inputParams.app, ds, alarmStructureID, alarmEntry, newAlarm)
                                End If
                            Next
                        Next

                        ' Second pass, repeating the same merge under the row for this device's
                        ' own ControllerID, so each controller gets its own set of structure and
                        ' description rows.
                        controllerID = dsWorker.AddController(ds, inputParams.app.ProductInfo.ControllerType, inputParams.app.ProductInfo.ControllerID, newController)

                        For Each alarm As Alarm In inputParams.device.Alarms.List
                            'Quick way to stop the worker if a stop request was given.
                            If InterruptionRequested Then
                                Return False
                            End If
                            Dim newAlarm As Boolean = False
                            Dim alarmStructureID As Integer = dsWorker.AddAlarmStructure(inputParams.app, ds, controllerID, alarm, newController, newAlarm)

                            For Each alarmEntry As AlarmEntry In alarm.AlarmEntryList
                                'Quick way to stop the worker if a stop request was given.
                                If InterruptionRequested Then
                                    Return False
                                End If
                                If Not String.IsNullOrEmpty(alarmEntry(DEFAULT_LANGUAGE)) Then
                                    dsWorker.AddAlarmEntry(inputParams.app, ds, alarmStructureID, alarmEntry, newAlarm)
                                End If
                            Next
                        Next
                    End If
                    ' Runs even when the device is not connected, so any English string without a
                    ' row in the current UI language gets one.
                    dsWorker.UpdateMissingMLStrings(ds)

                    'Quick way to stop the worker if a stop request was given.
                    If InterruptionRequested Then
                        ' A stop request up to this point returns before any database write, so
                        ' the stored tables are either left as they were or updated from a
                        ' complete merge.
                        Return False
                    End If

                    Using mainDb As New AppDatabase
                        'Add rows from dataset to database tables.
                        mainDb.UpdateRecords(CTRLR_TABLE, ds.ControllerTypes)
                        mainDb.UpdateRecords(ALARM_TABLE, ds.AlarmStructures)
                        mainDb.UpdateRecords(DES_TABLE, ds.AlarmDescriptions)
                        mainDb.UpdateRecords(ML_TABLE, ds.MLStrings)
                    End Using

                    ' Refills the shared set from the database just written, then accepts its
                    ' changes so that the loaded rows count as unchanged.
                    _alarmsDataSetWorker.LoadDataset()
                    _alarmsDataSetWorker.FinishLoad()

                    inputParams.app.SetAlarmsDbReadyFlag(True)
                Finally
                    ' The scratch set is emptied and disposed on every exit path, including the
                    ' early interruption returns.
                    If ds IsNot Nothing Then
                        ds.Clear()
                        ds.Dispose()
                    End If
                End Try
                log.VerboseFormat("End ImportAlarm.  Elapsed time = {0}", watch.Elapsed.ToString())
            End Using
            Return True
        End Function
    End Class
    ''' <summary>
    ''' Wraps the shared AlarmsData set, filling it from the database for the current controller
    ''' type and answering notification lookups under a private lock.
    ''' </summary>
    Private Class AlarmsDataSetWorker
        Private _alarmsDataSet As AlarmsDataSet
        Private _app As IApplication
        ''' <summary>
        ''' Cache of the generic controller row's ControllerTypeID; -1 means not resolved yet, and
        ''' the lookup is repeated on each call until a matching row exists.
        ''' </summary>
        Private _controllerTypeID As Integer = -1
        Private _syncRoot As Object = New Object
        Private _log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("MainLibrary.Alarms.AlarmsDataSetWorker")

        Public Sub New(app As IApplication, alarmsDataSet As AlarmsDataSet)
            _app = app
            _alarmsDataSet = alarmsDataSet
        End Sub

        Public ReadOnly Property AlarmsDataSet As AlarmsDataSet
            Get
                Return _alarmsDataSet
            End Get
        End Property

        ''' <summary>
        ''' Takes the lock so that accepting changes does not overlap a GetDisableNotificationValue
        ''' call on the same worker instance.
        ''' </summary>
        Public Sub FinishLoad()
            SyncLock _syncRoot
                _alarmsDataSet.AcceptChanges()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Loads only the generic controller row (ControllerID -1) for this product's controller
        ''' type, then the structures under that row, the descriptions under those structures, and
        ''' every string in every language. Rows are added to the set as it stands; nothing is
        ''' cleared first.
        ''' </summary>
        Public Sub LoadDataset()
            Dim whereClause As String
            Using mainDb As New AppDatabase
                ' Single quotes in the controller name are doubled so that the name stays one SQL
                ' literal; for example A'B becomes 'A''B'.
                whereClause = String.Format("ControllerID = -1 and Name = '{0}'", Replace(_app.ProductInfo.ControllerType, "'", "''"))
                _alarmsDataSet.ControllerTypes.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableWhereCommand("ControllerTypes", whereClause)))

                For Each controllerType As AlarmsDataSet.ControllerTypesRow In _alarmsDataSet.ControllerTypes
                    whereClause = String.Format("ControllerTypeID = {0}", controllerType.ControllerTypeID)
                    _alarmsDataSet.AlarmStructures.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableWhereCommand("AlarmStructures", whereClause)))
                Next

                For Each alarmStructure As AlarmsDataSet.AlarmStructuresRow In _alarmsDataSet.AlarmStructures
                    whereClause = String.Format("AlarmStructureID = {0}", alarmStructure.AlarmStructureID)
                    _alarmsDataSet.AlarmDescriptions.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableWhereCommand("AlarmDescriptions", whereClause)))
                Next

                _alarmsDataSet.MLStrings.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableCommand("MLStrings")))
            End Using
        End Sub

        ''' <summary>
        ''' Resolves the controller type, then the alarm structure named by the alarm source, then
        ''' the description row with this bit number whose string in the current UI language equals
        ''' the given text. It returns that row's DisableNotification flag, or False when any step
        ''' finds no match.
        ''' </summary>
        Public Function GetDisableNotificationValue(alarmStructureName As String, bitNumber As Integer, alarmDescription As String) As Boolean
            Dim returnCode As Boolean = False
            Dim alarmStructureID As Integer = -1

            SyncLock _syncRoot
                If _controllerTypeID = -1 Then
                    Dim query = From controller As AlarmsDataSet.ControllerTypesRow In _alarmsDataSet.ControllerTypes
                                Where controller.Name = _app.ProductInfo.ControllerType And controller.ControllerID = -1
                                Select controller

                    Dim controllerType As AlarmsDataSet.ControllerTypesRow = Nothing
                    controllerType = query.FirstOrDefault()
                    If controllerType IsNot Nothing Then
                        _controllerTypeID = controllerType.ControllerTypeID
                    End If
                    controllerType = Nothing
                End If


                ' If the controller row was not found, _controllerTypeID is still -1 here and the
                ' query looks for structures with that ID.
                Dim alarmQuery = From alm As AlarmsDataSet.AlarmStructuresRow In _alarmsDataSet.AlarmStructures
                                 Where alm.ControllerTypeID = _controllerTypeID And alm.Name = alarmStructureName
                                 Select alm

                Dim alarmStructure As AlarmsDataSet.AlarmStructuresRow = Nothing
                alarmStructure = alarmQuery.FirstOrDefault()
                If alarmStructure IsNot Nothing Then
                    alarmStructureID = alarmStructure.AlarmStructureID
                    alarmStructure = Nothing
                End If

                If alarmStructureID >= 0 Then

                    ' The description is matched through its string in the current UI language
                    ' rather than the English Description column, because the text passed in comes
                    ' from the live alarm entry in the language being shown.
                    Dim query = (From entry As AlarmsDataSet.AlarmDescriptionsRow In _alarmsDataSet.AlarmDescriptions
                                 Join ml As AlarmsDataSet.MLStringsRow In _alarmsDataSet.MLStrings
                                 On entry.MLStringID Equals ml.MLStringID
                                 Where entry.AlarmStructureID = alarmStructureID And entry.BitNumber = bitNumber And ml.Language = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName And ml.Value = alarmDescription
                                 Select entry).FirstOrDefault()

                    If query IsNot Nothing Then
                        returnCode = query.DisableNotification
                    End If
                End If
            End SyncLock

            Return returnCode
        End Function
    End Class
#End Region

#Region "dsWorker"
    ''' <summary>
    ''' Shared helpers that merge device alarm data into a scratch AlarmsDataSet. New IDs are
    ''' allocated as the largest ID already in the table plus one, so the set must hold every stored
    ''' row before any of these are called.
    ''' </summary>
    Private Class dsWorker
        Private Const DEFAULT_LANGUAGE As String = "en"
        Private Shared ReadOnly _log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("MainLibrary.Alarms.dsWorker")
        ''' <summary>
        ''' Reads all four tables in full, with no filter, unlike LoadDataset, so that the ID
        ''' allocation in the other helpers cannot reuse a stored ID.
        ''' </summary>
        Public Shared Sub LoadDataSet(ByRef ds As AlarmsDataSet)
            Using mainDb As New AppDatabase
                ds.ControllerTypes.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableCommand("ControllerTypes")))
                ds.AlarmStructures.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableCommand("AlarmStructures")))
                ds.AlarmDescriptions.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableCommand("AlarmDescriptions")))
                ds.MLStrings.Load(mainDb.ReadData(mainDb.ReadAllDataFromTableCommand("MLStrings")))
            End Using
        End Sub
        ''' <summary>
        ''' Returns the ControllerTypeID of the row that matches both name and ControllerID, or adds
        ''' a row when none matches. For example, with stored IDs 3 and 7 a new row gets 8; with an
        ''' empty table FirstOrDefault yields 0, so the first row gets 1. newController reports
        ''' whether a row was added.
        ''' </summary>
        Public Shared Function AddController(ByRef ds As AlarmsDataSet, controllerName As String, controllerID As Integer, ByRef newController As Boolean) As Integer
            Dim returnControllerType As Integer = -1
            newController = False
            Dim query = From controller As AlarmsDataSet.ControllerTypesRow In ds.ControllerTypes
                            Where controller.Name = controllerName And controller.ControllerID = controllerID
                            Select controller

            Dim controllerType As AlarmsDataSet.ControllerTypesRow = Nothing
            controllerType = query.FirstOrDefault()
            If controllerType IsNot Nothing Then
                returnControllerType = controllerType.ControllerTypeID
            Else
                newController = True
                Dim descendingIDs = (From controller As AlarmsDataSet.ControllerTypesRow In ds.ControllerTypes
                             Order By controller.ControllerTypeID Descending
                             Select controller.ControllerTypeID)

                returnControllerType = descendingIDs.FirstOrDefault()
                returnControllerType += 1

                controllerType = ds.ControllerTypes.NewControllerTypesRow
                controllerType.ControllerTypeID = returnControllerType
                controllerType.ControllerID = controllerID
                controllerType.Name = controllerName
                ds.ControllerTypes.Rows.Add(controllerType)
            End If

            Return returnControllerType
        End Function
        ''' <summary>
        ''' Returns the AlarmStructureID for the alarm's source under the given controller type.
        ''' When forceAdd is True the lookup is skipped and a new row is always added, because a
        ''' controller row that was just created cannot have structures yet.
        ''' </summary>
        Public Shared Function AddAlarmStructure(app As IApplication, ByRef ds As AlarmsDataSet, controllerTypeID As Integer, alarm As Alarm, forceAdd As Boolean, ByRef newAlarm As Boolean) As Integer
            Dim returnAlarmStructure As Integer = -1
            Dim returnMLStringID As Integer = -1

            Dim alarmStructureName As String = alarm.Source

            newAlarm = False

            Dim alarmStructure As AlarmsDataSet.AlarmStructuresRow = Nothing
            If Not forceAdd Then
                Dim alarmQuery = From alm As AlarmsDataSet.AlarmStructuresRow In ds.AlarmStructures
                                     Where alm.ControllerTypeID = controllerTypeID And alm.Name = alarmStructureName
                                     Select alm

                alarmStructure = alarmQuery.FirstOrDefault()
            End If

            If alarmStructure IsNot Nothing Then
                returnAlarmStructure = alarmStructure.AlarmStructureID
                returnMLStringID = alarmStructure.MLStringID
            Else
                newAlarm = True

                returnAlarmStructure = GetNextAlarmID(ds)
                ' Reuses an English string row that has the same text, so structures with the same
                ' source name share one MLStringID.
                returnMLStringID = AddMLString(ds, DEFAULT_LANGUAGE, alarmStructureName)

                alarmStructure = ds.AlarmStructures.NewAlarmStructuresRow
                alarmStructure.AlarmStructureID = returnAlarmStructure
                alarmStructure.ControllerTypeID = controllerTypeID
                alarmStructure.Name = alarmStructureName
                alarmStructure.MLStringID = returnMLStringID

                ds.AlarmStructures.Rows.Add(alarmStructure)
            End If

            'Assumption is already default ml string is already in database from above.
            Dim currentLanguage As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
            ' For a non-English UI the structure's string in that language is set to the source
            ' name itself, which is the same text as the English row.
            If Not currentLanguage.Equals(DEFAULT_LANGUAGE) Then
                UpdateMLString(ds, returnMLStringID, currentLanguage, alarm.Source)
            End If

            Return returnAlarmStructure
        End Function
        ''' <summary>
        ''' Adds a description row for one alarm bit unless a row already has the same structure,
        ''' bit number and English text. If the English text changes, a new row is added rather than
        ''' the old one being updated, and new rows start with notifications enabled and
        ''' OverrideNumber 0.
        ''' </summary>
        Public Shared Sub AddAlarmEntry(app As IApplication, ByRef ds As AlarmsDataSet, alarmID As Integer, alarmEntry As AlarmEntry, forceAdd As Boolean)
            Dim returnMLStringID As Integer = -1

            Dim alarmDescription As AlarmsDataSet.AlarmDescriptionsRow = Nothing
            If Not forceAdd Then
                Dim query = From alm As AlarmsDataSet.AlarmDescriptionsRow In ds.AlarmDescriptions
                                 Where alm.AlarmStructureID = alarmID And alm.BitNumber = alarmEntry.BitNumber And alm.Description = alarmEntry(DEFAULT_LANGUAGE)
                                 Select alm

                alarmDescription = query.FirstOrDefault()
            End If

            If alarmDescription IsNot Nothing Then
                returnMLStringID = alarmDescription.MLStringID
            Else
                returnMLStringID = AddMLString(ds, DEFAULT_LANGUAGE, alarmEntry(DEFAULT_LANGUAGE))

                alarmDescription = ds.AlarmDescriptions.NewAlarmDescriptionsRow
                alarmDescription.AlarmStructureID = alarmID
                alarmDescription.BitNumber = alarmEntry.BitNumber
                alarmDescription.Description = alarmEntry(DEFAULT_LANGUAGE)
                alarmDescription.OverrideNumber = 0
                alarmDescription.DisableNotification = False
                alarmDescription.MLStringID = returnMLStringID

                ds.AlarmDescriptions.Rows.Add(alarmDescription)
            End If

            'Assumption is already default ml string is already in database from above.
            Dim currentLanguage As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
            If Not currentLanguage.Equals(DEFAULT_LANGUAGE) Then
                ' Stores the entry's text in the current UI language under the same MLStringID as
                ' the English text, replacing any earlier translation for that ID.
                UpdateMLString(ds, returnMLStringID, currentLanguage, alarmEntry(currentLanguage))
            End If
        End Sub

        ''' <summary>
        ''' Find-or-add by language and exact value: identical text in one language always maps to
        ''' one MLStringID, and a new row gets the largest ID plus one.
        ''' </summary>
        Private Shared Function AddMLString(ByRef ds As AlarmsDataSet, language As String, value As String) As Integer
            Dim returnMLStringID As Integer = -1
            Dim query = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                            Where ml.Language = language And ml.Value = value
                            Select ml

            Dim mlString = query.FirstOrDefault()
            If mlString IsNot Nothing Then
                returnMLStringID = mlString.MLStringID
            Else
                mlString = ds.MLStrings.NewMLStringsRow
                returnMLStringID = GetNextMLStringID(ds)
                mlString.MLStringID = returnMLStringID
                mlString.Language = language
                mlString.Value = value
                ds.MLStrings.Rows.Add(mlString)
            End If

            Return returnMLStringID
        End Function
        ''' <summary>
        ''' When id is -1 the row is found by language and value; otherwise by ID and language. A
        ''' row that is found has its value overwritten; when none is found, a row is added with the
        ''' given ID. The given ID is returned unless a match was found, in which case the matched
        ''' row's ID is returned.
        ''' </summary>
        Private Shared Function UpdateMLString(ByRef ds As AlarmsDataSet, id As Integer, language As String, value As String) As Integer
            Dim returnMLStringID = id
            Dim mlString As AlarmsDataSet.MLStringsRow = Nothing

            If returnMLStringID = -1 Then
                Dim query As EnumerableRowCollection(Of AlarmsDataSet.MLStringsRow) = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                                                                                      Where ml.Language = language And ml.Value = value
                                                                                      Select ml

                mlString = query.FirstOrDefault()
            Else
                Dim query As EnumerableRowCollection(Of AlarmsDataSet.MLStringsRow) = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                                                                       Where ml.MLStringID = returnMLStringID And ml.Language = language
                                                                       Select ml

                mlString = query.FirstOrDefault()
            End If

            If mlString IsNot Nothing Then
                returnMLStringID = mlString.MLStringID
                mlString.Value = value
            Else
                mlString = ds.MLStrings.NewMLStringsRow
                mlString.MLStringID = returnMLStringID
                mlString.Language = language
                mlString.Value = value
                ds.MLStrings.Rows.Add(mlString)
            End If

            Return returnMLStringID
        End Function
        ''' <summary>
        ''' Read-only lookup by language and value; it returns -1 when no string row matches.
        ''' </summary>
        Private Shared Function GetMLStringID(ByRef ds As AlarmsDataSet, language As String, value As String) As Integer
            Dim returnMLStringID As Integer = -1
            Dim query = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                            Where ml.Language = language And ml.Value = value
                            Select ml

            Dim mlString = query.FirstOrDefault()
            If mlString IsNot Nothing Then
                returnMLStringID = mlString.MLStringID
            End If

            Return returnMLStringID
        End Function

        ''' <summary>
        ''' The largest AlarmStructureID plus one, or 1 when the table is empty, since
        ''' FirstOrDefault returns 0 for an empty sequence.
        ''' </summary>
        Private Shared Function GetNextAlarmID(ByRef ds As AlarmsDataSet) As Integer
            Dim nextId As Integer
            Dim query = From alm As AlarmsDataSet.AlarmStructuresRow In ds.AlarmStructures
                            Order By alm.AlarmStructureID Descending
                            Select alm.AlarmStructureID

            nextId = query.FirstOrDefault()
            nextId += 1

            Return nextId
        End Function
        ''' <summary>
        ''' Same largest-plus-one rule for MLStringID; language rows share an ID, so the maximum
        ''' covers every language.
        ''' </summary>
        Private Shared Function GetNextMLStringID(ByRef ds As AlarmsDataSet) As Integer
            Dim nextId As Integer
            Dim query = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                            Order By ml.MLStringID Descending
                            Select ml.MLStringID

            nextId = query.FirstOrDefault()
            nextId += 1

            Return nextId
        End Function

        ''' <summary>
        ''' For a non-English UI, gives each English string that has no row in that language a copy
        ''' of the English text under the same ID. For example, with English IDs 1, 2 and 3 and
        ''' German only for 2, German rows 1 and 3 are added with the English values.
        ''' </summary>
        Public Shared Sub UpdateMissingMLStrings(ByRef ds As AlarmsDataSet)
            Dim currentLanguage As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName

            'Check if we are running in english mode.  No need to do anything else if so.
            If Not currentLanguage.Equals(DEFAULT_LANGUAGE) Then
                'Not running in English mode.

                'Get a list of all ml string ids from the mlstrings table for the current language.
                Dim q As EnumerableRowCollection(Of Integer) = From ml As AlarmsDataSet.MLStringsRow In ds.MLStrings
                                                               Where ml.Language = currentLanguage
                                                               Select ml.MLStringID

                Dim mlstringIDs As List(Of Integer) = q.ToList()

                ' Now get a list of the local language mlstring ids that do not exist.
                ' We do this by getting a list of ml strings ids from the mlstrings table for the default language (english)
                ' For each ml string that exists in the default language, get a list of the ids that do not match the id of the list created above
                ' Result is a list of ml string ids from the default language that doesn't have a corresponding id in the local language
                Dim missingIDs As List(Of Integer) = (From ml In ds.MLStrings
                                     Where ml.Language = DEFAULT_LANGUAGE
                                     Select ml.MLStringID).Except(mlstringIDs).ToList()


                ' Using the list of ml string ids that need to be added, get a default language value and create a new local language entry.
                For Each id As Integer In missingIDs
                    Dim ml = ds.MLStrings.NewMLStringsRow
                    ml.MLStringID = id
                    ml.Language = currentLanguage
                    ' Copies the text from the first English row with this ID; the English row is
                    ' always present, since the ID came from the English list.
                    ml.Value = (From m In ds.MLStrings
                                      Where m.Language = DEFAULT_LANGUAGE AndAlso m.MLStringID = id
                                      Select m.Value).FirstOrDefault()

                    ds.MLStrings.Rows.Add(ml)
                Next

            End If
        End Sub
    End Class
#End Region

End Class
