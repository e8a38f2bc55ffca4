' Builds a two-level tree of alarm structures and their localized alarm descriptions for the
' alarms configuration view, and keeps each description's disable-notification flag in step with
' the tree's check boxes. At initialization the data loads at once if the alarm database is ready;
' otherwise a background worker polls until it is, then loads. LoadDataSet fills the view's first
' table with structure rows as roots and description rows as their children, then binds it to the
' view. Check changes go down through SetCheckedChildNodes, which edits matching AlarmDescriptions
' rows in memory, and up through SetCheckedParentNodes; UpdateNotificationState then writes that
' table to the database.
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.MainLibrary
Imports DevExpress.XtraTreeList.Nodes

Public Class AlarmsConfigurationController
    Inherits BaseDataController

#Region "Constants"
    Private Const CTRLR_TABLE = "ControllerTypes"
    Private Const CTRLR_PKEY = "ControllerTypeID"
    Private Const CTRLR_NAME = "Name"
    Private Const CTRLR_ID = "ControllerID"

    Private Const ALARM_TABLE = "AlarmStructures"
    Private Const ALARM_PKEY = "AlarmStructureID"
    Private Const ALARM_NAME = "Name"
    Private Const ALARM_SECLEVEL = "SecurityLevel"

    ''' <summary>
    ''' DES_TABLE is the table name that UpdateNotificationState passes to UpdateRecords.
    ''' </summary>
    Private Const DES_TABLE = "AlarmDescriptions"
    Private Const DES_PKEY = "StringID"
    Private Const DES_ALARM_NUM = "BitNumber"
    Private Const DES_TEXT = "Description"
    Private Const DES_OVERRIDE = "OverrideNumber"
    Private Const DES_NOTIFICATION = "DisableNotification"

#End Region
    Private _app As IApplication
    Private _view As AlarmsConfigurationView
    ''' <summary>
    ''' Set in InitializeController and on security level changes: True whenever the application's
    ''' security level is below 2, so level 1 is read-only and level 2 is not.
    ''' </summary>
    Private _isReadOnly As Boolean = False

    Protected Overrides Sub InitializeController(app As IApplication, viewname As String, viewnamesuffix As String, viewText As String)
        Me._app = app
        ' The cast runs before the base initialization. TryCast gives Nothing when the base view
        ' is another type, and LoadDataSet depends on _view.
        Me._view = TryCast(MyBase.View, AlarmsConfigurationView)

        MyBase.InitializeController(app, viewname, viewnamesuffix, viewText)
        Me._isReadOnly = app.SecurityLevel < 2

        ' When the database is not ready, loading is deferred to the worker's completion handler
        ' instead of blocking here.
        If (_app.AlarmsDbReady) Then
            LoadDataSet()
        Else
            _waitForDbReady = New System.ComponentModel.BackgroundWorker
            _waitForDbReady.RunWorkerAsync()
        End If

    End Sub

    Friend ReadOnly Property IsReadOnly As Boolean
        Get
            Return Me._isReadOnly
        End Get
    End Property

#Region "TreeList Methods"
    ''' <summary>
    ''' Works bottom-up from a node whose child changed. If any child's DisableNotification differs
    ''' from checked, the node gets Nothing (indeterminate); if all children match or it has none,
    ''' the node gets checked.
    ''' </summary>
    Friend Sub SetCheckedParentNodes(node As TreeListNode, checked As Boolean)
        'check if all the child nodes have the same check value as this node.
        'if they do then make this node match the child nodes
        'if they don't then set this node to the indeterminate value (represented by null)
        If node Is Nothing Then Exit Sub

        ' The flag starts False and flips to True at the first child that differs, so True here
        ' means the children are mixed.
        Dim allChecksSame As Boolean = False
        For i = 0 To node.Nodes.Count - 1
            Dim nodeCheck As Boolean = CBool(node.Nodes(i).Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString))
            If (Not checked.Equals(nodeCheck)) Then
                allChecksSame = Not allChecksSame
                Exit For
            End If
        Next

        If (allChecksSame) Then
            node.Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = Nothing
        Else
            node.Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = checked
        End If

        ' Walks up one level at a time, stopping when ParentNode is Nothing at a root.
        SetCheckedParentNodes(node.ParentNode, checked)
    End Sub

    ''' <summary>
    ''' Works top-down: it writes the new flag into the backing AlarmDescriptions row, then into
    ''' every descendant node and its row. Nothing reaches the database until
    ''' UpdateNotificationState runs.
    ''' </summary>
    Friend Sub SetCheckedChildNodes(node As TreeListNode, checked As Boolean)
        Dim alarmstructureid = Convert.ToInt32(node.Item(AlarmsConfigurationController.MainListFields.AlarmStructureID.ToString).ToString)
        Dim stringid = Convert.ToInt32(node.Item(AlarmsConfigurationController.MainListFields.StringID.ToString).ToString)

        ' Structure rows carry StringID -1, so only description rows touch the AlarmDescriptions
        ' table.
        If stringid > 0 Then
            ' Key values are given as StringID, then AlarmStructureID; a row missing from the
            ' table is skipped silently.
            Dim row = _app.Alarms.AlarmsData.AlarmDescriptions.Rows.Find(New Object() {stringid, alarmstructureid})

            If row IsNot Nothing Then
                With row
                    Try
                        .BeginEdit()
                        .Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = checked
                    Catch ex As Exception
                        Log.Error(ex)
                    Finally
                        ' EndEdit runs even after a logged failure, so the row never stays in edit
                        ' mode.
                        .EndEdit()
                    End Try
                End With
            End If
        End If

        'now call set child nodes for all of this nodes children
        For Each child As TreeListNode In node.Nodes
            ' Sets the child's cell first, then recurses so grandchildren and their data rows
            ' follow.
            child.Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = checked
            SetCheckedChildNodes(child, checked)
        Next

    End Sub
#End Region

    ''' <summary>
    ''' Saves the whole in-memory AlarmDescriptions table, including edits from
    ''' SetCheckedChildNodes, then refreshes the alarms indicator.
    ''' </summary>
    Friend Sub UpdateNotificationState()
        'update the database
        Using db = New AppDatabase
            db.UpdateRecords(DES_TABLE, Me.App.Alarms.AlarmsData.AlarmDescriptions)
        End Using

        _app.RefreshAlarmsIndicator()

    End Sub

    Private Sub LoadDataSet()

        'find the max alarm structure id
        'we need this to be sure and set the parent-child relationships for the manual alarm descriptions correctly
        Dim maxid As Integer = -1
        ' Rows go into the first table of the view's AlarmData and are bound only after both loops
        ' finish.
        Dim table = Me._view.AlarmData.Tables(0)

        Dim alarms = (From alarm In Me._app.Alarms.AlarmsData.AlarmStructures
                      Order By alarm.AlarmStructureID
                      Select alarm)

        For Each td In alarms
            Dim row As DataRow = table.NewRow

            If row IsNot Nothing Then
                With row
                    .Item(AlarmsConfigurationController.MainListFields.ID.ToString) = td.AlarmStructureID
                    ' ParentID 0 makes each structure a root node.
                    .Item(AlarmsConfigurationController.MainListFields.ParentID.ToString) = 0
                    .Item(AlarmsConfigurationController.MainListFields.AlarmStructureID.ToString) = td.AlarmStructureID
                    .Item(AlarmsConfigurationController.MainListFields.Description.ToString) = td.Name
                    .Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = False
                    ' -1 marks a structure row with no description of its own.
                    .Item(AlarmsConfigurationController.MainListFields.StringID.ToString) = -1

                End With
                table.Rows.Add(row)

                If td.AlarmStructureID > maxid Then
                    maxid = td.AlarmStructureID
                End If
            End If

        Next

        'now do the alarm descriptions according to the selected language.
        '***There are 2 database JOIN  operators missing in LINQ. We need to do a LEFT OUTER JOIN
        'and a RIGHT OUTER JOIN to include all the AlarmDescriptions entries. Without them
        'an inner join is used. If an entry does not have an MLStrings entry then the AlarmDescription
        'entry will not be included and the alarmDescriptions DataSet will have less rows than expected.
        Dim es = From entry In Me._app.Alarms.AlarmsData.AlarmDescriptions
                 Join ml In Me._app.Alarms.AlarmsData.MLStrings On entry.MLStringID Equals ml.MLStringID
                 Where ml.Language = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
                 Select New Alarm With {.AlarmStructureID = entry.AlarmStructureID, .BitNumber = entry.BitNumber,
                 .Description = ml.Value, .DisableNotification = entry.DisableNotification, .StringID = entry.StringID}

        ' Only descriptions whose MLStrings entry matches the UI culture's two-letter language,
        ' such as "en", are returned.
        For Each ed In es

            Dim row As DataRow = table.NewRow

            If row IsNot Nothing Then
                With row
                    ' The offset keeps description IDs above every structure ID. For example, with
                    ' maxid 12 and StringID 5 the ID is 17, and its ParentID points to its
                    ' structure's root row.
                    .Item(AlarmsConfigurationController.MainListFields.ID.ToString) = maxid + ed.StringID
                    .Item(AlarmsConfigurationController.MainListFields.ParentID.ToString) = ed.AlarmStructureID
                    .Item(AlarmsConfigurationController.MainListFields.AlarmStructureID.ToString) = ed.AlarmStructureID
                    .Item(AlarmsConfigurationController.MainListFields.Description.ToString) = ed.Description
                    .Item(AlarmsConfigurationController.MainListFields.BitNumber.ToString) = ed.BitNumber
                    .Item(AlarmsConfigurationController.MainListFields.StringID.ToString) = ed.StringID
                    .Item(AlarmsConfigurationController.MainListFields.DisableNotification.ToString) = ed.DisableNotification

                End With
                table.Rows.Add(row)
            End If
        Next

        'assign the dataset to the view
        Me._view.BindAlarms(table)
    End Sub

    ' ReSharper disable once MemberCanBePrivate.Global
    Friend Enum MainListFields
        ''' <summary>
        ''' Member names double as column names in the view's table, through ToString.
        ''' </summary>
        ID
        ParentID
        AlarmStructureID
        StringID
        BitNumber
        Description
        DisableNotification
    End Enum

    Private Sub AlarmsConfigurationController_SecurityLevelChanged(newSecurityLevel As Integer) Handles Me.SecurityLevelChanged
        ' Recomputes the read-only flag with the same threshold used at initialization.
        Me._isReadOnly = MyBase.App.SecurityLevel < 2
    End Sub

    Private WithEvents _waitForDbReady As System.ComponentModel.BackgroundWorker

    Private Sub _waitForDbReady_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _waitForDbReady.DoWork
        ' Polls every 100 ms on the worker thread until the database reports ready.
        While _app.AlarmsDbReady = False
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Private Sub _waitForDbReady_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _waitForDbReady.RunWorkerCompleted
        ' The worker is released before loading, since it is only needed once.
        _waitForDbReady.Dispose()
        LoadDataSet()
    End Sub

    ''' <summary>
    ''' Holds one joined description row from the LINQ query in LoadDataSet.
    ''' </summary>
    Private Class Alarm
        Public Property StringID As Int32
        Public Property AlarmStructureID As Int32
        Public Property Description As String
        Public Property BitNumber As Int32
        Public Property DisableNotification As Boolean

    End Class

End Class
