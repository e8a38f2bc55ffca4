Imports System.Text
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.DataLibrary

Friend NotInheritable Class MonitorBL
    ''' <summary>
    ''' Variable containing reference to the TracerX logger for this class.
    ''' </summary>
    Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.MonitorBL")

    ''' <summary>
    ''' The event is Shared, so handlers stay attached until they are removed explicitly.
    ''' </summary>
    Public Shared Event MonitorChanged(ByVal sender As Object, ByVal e As MonitorDataEventArgs)

    ''' <summary>
    ''' Every caller in this class passes Nothing as sender. Handlers run on the calling thread
    ''' before the calling method returns.
    ''' </summary>
    Public Shared Sub OnMonitorChanged(ByVal sender As Object, ByVal e As MonitorDataEventArgs)
        RaiseEvent MonitorChanged(sender, e)
    End Sub


    Friend NotInheritable Class MonitorViews

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Delete an existing monitor view and all elements and engineering units from the database.
        ''' </summary>
        ''' <param name="monitorID">The unique ID of the monitor</param>
        ''' <returns>True if monitor successfully deleted, false if not</returns>
        Public Shared Function DeleteMonitor(ByVal monitorID As String) As Boolean
            Dim success As Boolean = False

            Try
                Using database As New AppDatabase()
                    ' Engineering units go first because this query finds them through
                    ' MonitorElements; once the elements are deleted, the subquery matches
                    ' nothing and those units are never removed. Keep the order units,
                    ' elements, view. The ID is inserted as text, so a null becomes an empty
                    ' string and each single quote is doubled to keep it inside the SQL
                    ' literal.
                    database.ExecuteQuery(DELETE_ENG_UNITS_QUERY.Replace("@ViewID", If(monitorID, String.Empty).Replace("'", "''")))
                    database.ExecuteQuery(DELETE_MONITOR_ELE_QUERY.Replace("@ViewID", If(monitorID, String.Empty).Replace("'", "''")))
                    ' The deletes do not check row counts, so an unknown ID still reports
                    ' success.
                    database.ExecuteQuery(DELETE_MONITOR_VIEW_QUERY.Replace("@ViewID", If(monitorID, String.Empty).Replace("'", "''")))
                End Using
                ' The event is raised only after all three deletes and after the database is
                ' disposed. An exception from a handler is caught below and makes the result
                ' False even though the rows are already gone.
                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.MonitorDeleted})
                success = True
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function

        ''' <summary>
        ''' Determine if a Monitor already exists, given the unique identifier of the monitor
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>True if the monitor is found, False if not</returns>
        Public Shared Function DoesMonitorExist(ByVal monitorID As String) As Boolean
            Dim exists As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        If monitors.Rows.Find(monitorID) IsNot Nothing Then
                            exists = True
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try
            Return exists
        End Function

        ''' <summary>
        ''' Gets the information about all monitors.
        ''' </summary>
        ''' <returns>DataTable with monitor information</returns>
        Public Shared Function GetMonitorList() As DataTable
            Dim table As New DataTable()

            Using database As New AppDatabase()
                ' Rows are read ordered by monitor name. This method has no Try, so database
                ' errors reach the caller.
                Dim command As String = database.ReadAllDataFromTableOrderedCommand(VIEW_TABLE, AppTables.MonitorViews.NAME.ToString())


                Using monitorReader As IDataReader = database.ReadData(command)
                    If monitorReader IsNot Nothing Then
                        table.Load(monitorReader)
                        'Set columns to use as primary keys
                        table.PrimaryKey = New DataColumn() {table.Columns(0)}
                        ' Loaded rows are marked Unchanged, so GetChanges later returns only
                        ' the edits made by the caller.
                        table.AcceptChanges()
                    End If
                End Using
            End Using

            Return table
        End Function

        ''' <summary>
        ''' Returns the name of the specified monitor.
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>The name of the monitor or String.Empty if monitor not found</returns>
        Public Shared Function GetMonitorName(ByVal monitorID As String) As String
            Dim monitorName As String = String.Empty

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)

                        If monitor IsNot Nothing Then
                            monitorName = monitor(1).ToString
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return monitorName
        End Function

        ''' <summary>
        ''' Determine whether a monitor is locked or not
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>True if locked, false if not locked</returns>
        Public Shared Function IsMonitorLocked(ByVal monitorID As String) As Boolean
            Dim isLocked As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)

                        If monitor IsNot Nothing Then
                            ' Column 6 holds the lock flag. A DBNull value makes
                            ' Convert.ToBoolean throw, and the Catch turns that into "not
                            ' locked".
                            isLocked = Convert.ToBoolean(monitor(6))
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return isLocked
        End Function

        ''' <summary>
        ''' Attempts to set the IsLocked field to true and update the database
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>True if operation successful, False if not</returns>
        Public Shared Function TryLockMonitor(ByVal monitorID As String) As Boolean
            'Default to fail
            Dim updated As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)

                        ' An already locked view returns False and raises no event. A True
                        ' result therefore means this call set the flag.
                        If monitor IsNot Nothing AndAlso Not Convert.ToBoolean(monitor(6)) Then
                            monitor(6) = True
                            If DoUpdateMonitorViewTable(monitors) Then
                                updated = True
                                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.MonitorViewLocked})
                            End If
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return updated
        End Function

        ''' <summary>
        ''' Attempts to set the IsLocked field to false and update the database
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>True if operation successful, False if not</returns>
        Public Shared Function UnLockMonitor(ByVal monitorID As String) As Boolean
            'Default to fail
            Dim updated As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)

                        If monitor IsNot Nothing Then
                            'Check if currently locked so we can unlock it
                            If Convert.ToBoolean(monitor(6)) Then
                                monitor(6) = False
                                If DoUpdateMonitorViewTable(monitors) Then
                                    updated = True
                                    OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.MonitorViewUnlocked})
                                End If
                            Else
                                'Already unlocked
                                updated = True
                            End If

                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return updated
        End Function

        ''' <summary>
        ''' Update the monitor view information with given view information.
        ''' </summary>
        ''' <param name="table">DataTable containing all monitor information</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function UpdateMonitorViewTable(ByVal table As DataTable) As Boolean
            Dim sucess As Boolean = False

            If DoUpdateMonitorViewTable(table) Then
                sucess = True
                ' No MonitorID is set because the table may hold changes for several views, so
                ' handlers receive Nothing.
                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.ReasonForChange = MonitorDataEventArgs.ChangeReason.UpdateMonitorView})
            End If

            Return sucess
        End Function

        ''' <summary>
        ''' This helper raises no event, so each public caller raises it with its own reason and
        ''' ID.
        ''' </summary>
        Private Shared Function DoUpdateMonitorViewTable(ByVal table As DataTable) As Boolean
            Dim sucess As Boolean = False

            Try
                Using database As New AppDatabase()
                    ' GetChanges returns Nothing when nothing was edited. In that case no
                    ' write happens and the result is still True.
                    Dim changes As DataTable = table.GetChanges()

                    If changes IsNot Nothing Then
                        'Update the table
                        database.UpdateRecords(VIEW_TABLE, changes)
                        ' AcceptChanges runs only after a successful write, so a failed write
                        ' leaves the edits pending for a retry. A repeated call does not
                        ' resend rows that were already written.
                        table.AcceptChanges()
                    End If
                End Using
                sucess = True
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return sucess
        End Function

        ''' <summary>
        ''' Lookup and change the monitor name if necessary for the given monitor ID
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <param name="name">Name of the monitor that we want to change to</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function TryUpdateMonitorName(ByVal monitorID As String, ByVal name As String) As Boolean
            Dim success As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)

                        ' Equals is an ordinal, case-sensitive string comparison. An identical
                        ' name gives False without writing. A change in case only is still
                        ' written.
                        If monitor IsNot Nothing AndAlso Not monitor(1).Equals(name) Then
                            monitor(1) = name
                            If DoUpdateMonitorViewTable(monitors) Then
                                success = True
                                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.UpdateMonitorView})
                            End If
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function

        ''' <summary>
        ''' Update the enable state of the refresh for the given monitor ID
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <param name="enable">True to enable refresh, false to disable</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function UpdateRefreshEnable(ByVal monitorID As String, ByVal enable As Boolean) As Boolean
            Dim success As Boolean = False

            Try

                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)
                        If monitor IsNot Nothing Then
                            'if check needed
                            If Not Convert.ToBoolean(monitor(4)).Equals(enable) Then
                                ' The flag is stored as an integer. Convert.ToInt32 gives 1
                                ' for True and 0 for False, not the -1 that CInt(True) would
                                ' give.
                                monitor(4) = Convert.ToInt32(enable)
                                If DoUpdateMonitorViewTable(monitors) Then
                                    success = True
                                    OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.UpdateMonitorView})
                                End If
                            Else
                                'no change, but report as success
                                success = True
                            End If
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function

        ''' <summary>
        ''' Update the refresh rate for the given monitor ID
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <param name="refreshRate">New refresh rate for monitor</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function UpdateRefreshRate(ByVal monitorID As String, ByVal refreshRate As TimeSpan) As Boolean
            Dim success As Boolean = False

            Try
                Using monitors As DataTable = MonitorViews.GetMonitorList()
                    If monitors IsNot Nothing Then
                        Dim monitor As DataRow = monitors.Rows.Find(monitorID)
                        ' Only the millisecond column is compared, and a rate that is already
                        ' stored gives False, not True. The caller cannot tell that case apart
                        ' from a failure.
                        If monitor IsNot Nothing AndAlso Not monitor(7).Equals(Math.Truncate(refreshRate.TotalMilliseconds)) Then
                            ' Both columns hold whole units truncated separately. For example,
                            ' 2.75 s is stored as 2 in column 5 and 2750 in column 7.
                            monitor(5) = Math.Truncate(refreshRate.TotalSeconds)
                            monitor(7) = Math.Truncate(refreshRate.TotalMilliseconds)
                            If DoUpdateMonitorViewTable(monitors) Then
                                success = True
                                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.MonitorID = monitorID, .ReasonForChange = MonitorDataEventArgs.ChangeReason.UpdateMonitorView})
                            End If
                        End If
                    End If
                End Using
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function
    End Class

    Friend NotInheritable Class MonitorElements

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Check if the specific column name exists in the MonitorElements table
        ''' </summary>
        ''' <param name="columnName">Name of column to check for in table</param>
        ''' <returns>True if column exists, false if not</returns>
        Public Shared Function ColumnExist(ByVal columnName As String) As Boolean
            Dim Exist As Boolean = False

            Using elementRef As DataTable = New DataTable
                Using database As New AppDatabase
                    ' All rows are loaded only to read the table schema. This method has no
                    ' Try, so database errors reach the caller.
                    elementRef.Load(database.ReadData(database.ReadAllDataFromTableCommand(ELEMENT_TABLE)))
                    If elementRef IsNot Nothing AndAlso elementRef.Columns.Contains(columnName) Then
                        Exist = True
                    End If
                End Using
            End Using

            Return Exist
        End Function
        ''' <summary>
        ''' Get the monitor definition for the given monitor ID
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>DataTable containing list of monitor elements</returns>
        Public Shared Function GetMonitorDefinition(ByVal monitorID As String) As DataTable
            Dim monitorElements As New DataTable()

            Using database As New AppDatabase()
                ' The ID is escaped the same way as in DeleteMonitor: null becomes empty and
                ' single quotes are doubled.
                Dim filter As String = String.Format("{0}='{1}'", AppTables.MonitorElements.ViewID.ToString, If(monitorID, String.Empty).Replace("'", "''"))
                Dim command As String = database.ReadAllDataFromTableWhereCommand(ELEMENT_TABLE, filter)

                monitorElements.Load(database.ReadData(command))
                'Set columns to use as primary keys
                monitorElements.PrimaryKey = New DataColumn() {monitorElements.Columns(1)}
                ' Any renumbering leaves the affected rows Modified in the returned table. The
                ' next UpdateMonitorElementsTable call then writes the compacted order.
                SortElements(monitorElements)
            End Using

            Return monitorElements
        End Function

        ''' <summary>
        ''' Update the monitor element information with given view information.
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <param name="table">DataTable containing the monitor element information</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function UpdateMonitorElementsTable(ByVal monitorID As String, ByVal table As DataTable) As Boolean
            Dim success As Boolean = False

            Try
                Using database As New AppDatabase()
                    Dim changes As DataTable = table.GetChanges()

                    If changes IsNot Nothing Then
                        'Update the table
                        database.UpdateRecords(ELEMENT_TABLE, changes)
                        table.AcceptChanges()
                    End If
                End Using
                success = True
                ' The event is raised even when there were no changes to write.
                OnMonitorChanged(Nothing, New MonitorDataEventArgs With {.ReasonForChange = MonitorDataEventArgs.ChangeReason.UpdateMonitorElements, .MonitorID = monitorID})
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function

        ''' <summary>
        ''' Renumbers column 2 to 0, 1, 2 … following the ElementOrder sort, which closes gaps.
        ''' For example, orders 3, 7, 10 become 0, 1, 2. The sort stays set on DefaultView
        ''' afterwards.
        ''' </summary>
        Public Shared Sub SortElements(ByVal table As DataTable)
            table.DefaultView.Sort = AppTables.MonitorElements.ElementOrder.ToString
            Dim count As Integer = 0
            For Each Xrecord As DataRowView In table.DefaultView
                ' A row is written only when its value differs, so rows already in place stay
                ' Unchanged and are not sent back to the database. A DBNull order value makes
                ' Convert.ToInt32 throw, and this method does not catch it.
                If Xrecord.Row IsNot Nothing AndAlso Not Convert.ToInt32(Xrecord.Row(2)).Equals(count) Then
                    Xrecord.Row(2) = count
                End If
                count += 1
            Next
        End Sub
    End Class

    Friend NotInheritable Class EngineeringUnits

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Get the list of engineering units used for a given monitor ID
        ''' </summary>
        ''' <param name="monitorID">The unique identifier for the monitor</param>
        ''' <returns>DataTable containing list of engineering units</returns>
        Public Shared Function GetEngrUnitsForMonitor(ByVal monitorID As String) As DataTable
            Dim engUnits As New DataTable()

            Using database As New AppDatabase()
                Dim strSQL As New StringBuilder()

                strSQL.Append("select * from EngineeringUnits")
                ' Selects only the units referenced by this view's elements. The ID is escaped
                ' the same way as elsewhere.
                strSQL.Append(String.Format(" where {0} in (select {1} from MonitorElements where {2} = '{3}')", _
                                                    AppTables.EngrUnits.EngUnitID.ToString(), _
                                                    AppTables.MonitorElements.EngUnitID.ToString, _
                                                    AppTables.MonitorElements.ViewID.ToString(), _
                                                    If(monitorID, String.Empty).Replace("'", "''")))
                engUnits.Load(database.ReadData(strSQL.ToString))

                'Set columns to use as primary keys
                engUnits.PrimaryKey = New DataColumn() {engUnits.Columns(0)}
            End Using

            Return engUnits
        End Function

        ''' <summary>
        ''' Update the Engineering Unit table with given information
        ''' </summary>
        ''' <param name="table">DataTable containing the engineering unit information</param>
        ''' <returns>True if successful, false if not</returns>
        Public Shared Function UpdateEngrUnits(ByVal table As DataTable) As Boolean
            Dim success As Boolean = False

            Try
                Using database As New AppDatabase()
                    Dim changes As DataTable = table.GetChanges()

                    If changes IsNot Nothing Then
                        'Update the table
                        database.UpdateRecords(ENGR_UNITS_TABLE, changes)
                        table.AcceptChanges()
                    End If
                End Using
                success = True
            Catch ex As Exception
                log.Error(ex)
            End Try

            Return success
        End Function
    End Class

    Private Sub New()

    End Sub

    ''' <summary>
    ''' Database name for the View table 
    ''' </summary>
    Private Const VIEW_TABLE As String = "MonitorViews"

    ''' <summary>
    ''' Database name for the Element table 
    ''' </summary>
    Private Const ELEMENT_TABLE As String = "MonitorElements"

    ''' <summary>
    ''' Database name for the Elng Units table 
    ''' </summary>
    Private Const ENGR_UNITS_TABLE As String = "EngineeringUnits"


    ''' <summary>
    ''' Database query to remove the entries in the EngineeringUnits table that are no longer used 
    ''' (these are the entries that are in use by a given ViewID, but the user doesn't want in this 
    ''' particular ViewID)
    ''' </summary>
    Private Const DELETE_ENG_UNITS_QUERY As String = "DELETE FROM EngineeringUnits WHERE EngUnitID IN (SELECT EngUnitID FROM MonitorElements WHERE ViewID='@ViewID')"

    ''' <summary>
    ''' Database query to remove all entries in the MonitorElements table for a given ViewID
    ''' </summary>
    Private Const DELETE_MONITOR_ELE_QUERY As String = "DELETE FROM MonitorElements WHERE ViewID='@ViewID'"

    ''' <summary>
    ''' Database query to remove a given ViewID from the MonitorViews table
    ''' </summary>
    Private Const DELETE_MONITOR_VIEW_QUERY As String = "DELETE FROM MonitorViews WHERE ViewID='@ViewID'"

End Class

''' <summary>
''' MonitorID is Nothing when the change is not tied to a single view.
''' </summary>
Friend NotInheritable Class MonitorDataEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Gets or sets the Monitor this selection of the overview was of.
    ''' </summary>
    ''' <value>The Monitor ID.</value>
    ''' <returns>The Monitor ID of the Monitor that was changed, if relevant.</returns>
    Public Property MonitorID() As String

    Public Property ReasonForChange() As ChangeReason

    ''' <summary>
    ''' The reason for the change
    ''' </summary>
    Public Enum ChangeReason
        ''' <summary>
        ''' Values are implicit, from 0 to 4. Inserting or reordering members changes the
        ''' numbers of the members that follow.
        ''' </summary>
        UpdateMonitorView
        UpdateMonitorElements
        MonitorViewLocked
        MonitorViewUnlocked
        MonitorDeleted
    End Enum
End Class
