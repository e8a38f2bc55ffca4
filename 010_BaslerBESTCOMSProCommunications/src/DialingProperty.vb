' Stores telephone dialing settings, one row per location in the CurrentLocations table, and
' tracks which location is selected. An instance holds one row. A CurrentLocationID of -1 means it
' has not been stored yet, so Save inserts it with a new key; otherwise Save updates the row with
' that key. The shared readers build instances from rows: GetDialingPropertiesList returns all of
' them, while GetCurrentDialProperty follows the SelectedLocationID app setting written by
' SelectMe and falls back to the first row. All SQL is built as text, with string fields passed
' through EscapeSql.
Imports Basler.BESTCOMSPro.DataLibrary


' based on table in DB with CurrentLocationID
Friend Class DialingProperty
    Private _areaCode As String
    Private _countryCode As String
    Private _localOutsideLine As String
    Private _longOutsideLine As String
    Private _hasCallWaiting As Boolean
    Private _callWaitingNum As String
    Private _dialAllAsLong As Boolean
    Private _description As String
    ''' <summary>
    ''' -1 marks an unsaved object. Save relies on it to choose between insert and update, and
    ''' Insert replaces it with the new key.
    ''' </summary>
    Private _currentLocationID As Integer = -1

    Public Property AreaCode() As String
        Get
            Return _areaCode
        End Get
        Set(ByVal value As String)
            _areaCode = value
        End Set
    End Property
    Public Property CountryCode() As String
        Get
            Return _countryCode
        End Get
        Set(ByVal value As String)
            _countryCode = value
        End Set
    End Property
    Public Property LocalOutsideLine() As String
        Get
            Return _localOutsideLine
        End Get
        Set(ByVal value As String)
            _localOutsideLine = value
        End Set
    End Property
    Public Property LongOutsideLine() As String
        Get
            Return _longOutsideLine
        End Get
        Set(ByVal value As String)
            _longOutsideLine = value
        End Set
    End Property
    Public Property HasCallWaiting() As Boolean
        Get
            Return _hasCallWaiting
        End Get
        Set(ByVal value As Boolean)
            _hasCallWaiting = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the flag to the 1 or 0 that Insert and Update write into the database.
    ''' </summary>
    Public ReadOnly Property HasCallWaitingBit() As Integer
        Get
            If _hasCallWaiting Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property
    Public Property CallWaitingNum() As String
        Get
            Return _callWaitingNum
        End Get
        Set(ByVal value As String)
            _callWaitingNum = value
        End Set
    End Property
    Public Property DialAllAsLong() As Boolean
        Get
            Return _dialAllAsLong
        End Get
        Set(ByVal value As Boolean)
            _dialAllAsLong = value
        End Set
    End Property
    Public ReadOnly Property DialAllAsLongBit() As Integer
        Get
            If _dialAllAsLong Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property
    Public Property CurrentLocationID() As Integer
        Get
            Return _currentLocationID
        End Get
        Set(ByVal value As Integer)
            _currentLocationID = value
        End Set
    End Property

    ''' <summary>
    ''' One connection is opened per call and passed to Insert or Update, so the key lookup and the
    ''' insert run on the same connection.
    ''' </summary>
    Public Sub Save()
        Using DB As New AppDatabase

            If CurrentLocationID = -1 Then
                Insert(DB)
            Else
                Update(DB)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Writes this object's key as the selected location, which GetCurrentDialProperty tries first.
    ''' Calling it on an unsaved object stores -1.
    ''' </summary>
    Public Sub SelectMe()
        Using DB As New AppDatabase
            DB.UpdateOrInsertAppSetting(AppSettingsEnum.SelectedLocationID, Me.CurrentLocationID.ToString)
        End Using
    End Sub

    ''' <summary>
    ''' Deletes the row by key only. It leaves the selected-location setting as it is, so if this
    ''' was the selected row, GetCurrentDialProperty then finds no match and falls back to the first
    ''' row.
    ''' </summary>
    Public Sub Delete()
        Using DB As New AppDatabase
            Dim deleteCmd As String = String.Format("DELETE FROM CurrentLocations WHERE CurrentLocationID = {0}", Me.CurrentLocationID)
            DB.ExecuteQuery(deleteCmd)
        End Using
    End Sub


    ''' <summary>
    ''' Reads every row of CurrentLocations into its own new object, in the order the reader returns
    ''' them; an empty table gives an empty list. CBool on a null column value would throw.
    ''' </summary>
    Public Shared Function GetDialingPropertiesList() As List(Of DialingProperty)
        Dim dialPropList As New List(Of DialingProperty)
        Dim getdialPropsCmd As String
        Using DB As New AppDatabase
            getdialPropsCmd = DB.ReadAllDataFromTableCommand("CurrentLocations")
            Using rdr As IDataReader = DB.ReadData(getdialPropsCmd)
                While rdr.Read
                    Dim dial As New DialingProperty

                    dial.AreaCode = rdr("AreaCode").ToString
                    dial.CountryCode = rdr("CountryCode").ToString
                    dial.LocalOutsideLine = rdr("LocalOutsideLine").ToString
                    dial.LongOutsideLine = rdr("LongOutsideLine").ToString
                    dial.HasCallWaiting = CBool(rdr("HasCallWaiting"))
                    dial.CallWaitingNum = rdr("CallWaitingNum").ToString
                    dial.DialAllAsLong = CBool(rdr("DialAllAsLong"))
                    dial.Description = rdr("Description").ToString
                    dial.CurrentLocationID = CInt(rdr("CurrentLocationID"))

                    dialPropList.Add(dial)
                End While
            End Using
        End Using

        Return dialPropList
    End Function

    ''' <summary>
    ''' Tries the location stored in SelectedLocationID first. If the setting is missing or not a
    ''' number, or no row has that key, it takes the first row the table returns and records that
    ''' row's key as the new selection. Returns Nothing when the table is empty.
    ''' </summary>
    Public Shared Function GetCurrentDialProperty() As DialingProperty
        Dim currentId As Integer = -1
        Dim dialProp As DialingProperty = Nothing
        Dim readCmd As String = String.Empty
        Using db As New AppDatabase

            'If currentId setting is available try to read it
            ' if not, get the first location available
            If Integer.TryParse(db.ReadSetting(AppSettingsEnum.SelectedLocationID), currentId) Then
                readCmd = db.ReadAllDataFromTableWhereCommand("CurrentLocations", String.Format("CurrentLocationID = {0}", currentId))
                Using rdr As IDataReader = db.ReadData(readCmd)
                    If rdr.Read Then
                        dialProp = New DialingProperty

                        dialProp.CurrentLocationID = currentId
                        dialProp.Description = rdr("Description").ToString
                        dialProp.AreaCode = rdr("AreaCode").ToString
                        dialProp.CountryCode = rdr("CountryCode").ToString
                        dialProp.LocalOutsideLine = rdr("LocalOutsideLine").ToString
                        dialProp.LongOutsideLine = rdr("LongOutsideLine").ToString
                        dialProp.HasCallWaiting = CBool(rdr("HasCallWaiting"))
                        dialProp.CallWaitingNum = rdr("CallWaitingNum").ToString
                        dialProp.DialAllAsLong = CBool(rdr("DialAllAsLong"))

                    End If
                End Using
            End If

            'if we didnt find a value, read the first available one
            If dialProp Is Nothing Then
                ' Reached when the setting did not parse or matched no row. If the table is also
                ' empty, the selection written afterwards uses currentId as the TryParse step left
                ' it: 0 after a parse failure, or the unmatched key otherwise.
                readCmd = db.ReadAllDataFromTableCommand("CurrentLocations")
                Using rdr As IDataReader = db.ReadData(readCmd)
                    If rdr.Read Then
                        dialProp = New DialingProperty

                        currentId = CInt(rdr("CurrentLocationID"))
                        dialProp.CurrentLocationID = currentId
                        dialProp.Description = rdr("Description").ToString
                        dialProp.AreaCode = rdr("AreaCode").ToString
                        dialProp.CountryCode = rdr("CountryCode").ToString
                        dialProp.LocalOutsideLine = rdr("LocalOutsideLine").ToString
                        dialProp.LongOutsideLine = rdr("LongOutsideLine").ToString
                        dialProp.HasCallWaiting = CBool(rdr("HasCallWaiting"))
                        dialProp.CallWaitingNum = rdr("CallWaitingNum").ToString
                        dialProp.DialAllAsLong = CBool(rdr("DialAllAsLong"))

                    End If
                End Using

                'set this as the chosen dialing properites
                db.UpdateOrInsertAppSetting(AppSettingsEnum.SelectedLocationID, currentId.ToString)

            End If
        End Using
        Return dialProp
    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; for example, it's
    ''' becomes it''s. Nothing stays Nothing, which String.Format and &amp; both turn into an empty
    ''' string, giving ''.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then
            Return Nothing
        End If
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Takes the highest existing key and adds one: with keys 3 and 7, the new row gets 8. On an
    ''' empty table MAX returns a null that prints as an empty string, so the key stays 0 and the
    ''' row gets 1. The key is set on this object before the insert, so a later Save updates instead
    ''' of inserting again.
    ''' </summary>
    Private Sub Insert(ByVal database As MainDatabase)
        Dim nextLocationId As Integer = 0
        Dim readLastQuery As New Text.StringBuilder
        readLastQuery.Append("select max(CurrentLocationID) from CurrentLocations")

        'get the last index for the primary key
        Using rdr As IDataReader = database.ReadData(readLastQuery.ToString)
            While rdr.Read
                If rdr(0).ToString.Length > 0 Then
                    nextLocationId = Convert.ToInt32(rdr(0).ToString)
                End If
            End While
        End Using
        'increment for new row
        Me.CurrentLocationID = nextLocationId + 1

        Dim strInsertCommand As New Text.StringBuilder
        Dim fullInsertCommand As String
        ' This order must match both the column list and the placeholder numbers below: {0}, {4}
        ' and {6} are numbers left unquoted, and the rest are quoted text.
        Dim insertData As Object() = New Object() {Me.CurrentLocationID, EscapeSql(Description), EscapeSql(AreaCode), EscapeSql(CountryCode), Me.HasCallWaitingBit, EscapeSql(CallWaitingNum), Me.DialAllAsLongBit, EscapeSql(LongOutsideLine), EscapeSql(LocalOutsideLine)}

        strInsertCommand.Append("INSERT INTO CurrentLocations(")
        strInsertCommand.Append("CurrentLocationID, ")
        strInsertCommand.Append("Description, ")
        strInsertCommand.Append("AreaCode, ")
        strInsertCommand.Append("CountryCode, ")
        strInsertCommand.Append("HasCallWaiting, ")
        strInsertCommand.Append("CallWaitingNum, ")
        strInsertCommand.Append("DialAllAsLong, ")
        strInsertCommand.Append("LongOutsideLine, ")
        strInsertCommand.Append("LocalOutsideLine, ")
        strInsertCommand.Append("CreateDate, ")
        strInsertCommand.Append("LastModified)")

        strInsertCommand.Append("VALUES(")
        ' CreateDate and LastModified are filled from the database server clock through GETDATE
        ' rather than from a value in this process.
        strInsertCommand.Append(String.Format("{0}, '{1}', '{2}', '{3}', {4}, '{5}', {6}, '{7}', '{8}', GETDATE(), GETDATE()) ", insertData))
        fullInsertCommand = strInsertCommand.ToString

        database.ExecuteQuery(fullInsertCommand)
    End Sub
    ''' <summary>
    ''' Rewrites every editable column of the row whose key is CurrentLocationID and refreshes
    ''' LastModified, leaving CreateDate as inserted. The bit fields go in quoted, as '1' or '0'.
    ''' </summary>
    Private Sub Update(ByVal database As MainDatabase)
        Dim strCommand As New Text.StringBuilder

        strCommand.Append("UPDATE CurrentLocations SET ")
        strCommand.Append("Description = '" & EscapeSql(Description) & "', ")
        strCommand.Append("AreaCode = '" & EscapeSql(AreaCode) & "', ")
        strCommand.Append("CountryCode = '" & EscapeSql(CountryCode) & "', ")
        strCommand.Append("HasCallWaiting = '" & CStr(HasCallWaitingBit) & "', ")
        strCommand.Append("CallWaitingNum = '" & EscapeSql(CallWaitingNum) & "', ")
        strCommand.Append("DialAllAsLong = '" & CStr(DialAllAsLongBit) & "', ")
        strCommand.Append("LongOutsideLine = '" & EscapeSql(LongOutsideLine) & "', ")
        strCommand.Append("LocalOutsideLine = '" & EscapeSql(LocalOutsideLine) & "', ")
        strCommand.Append("LastModified = GETDATE() ")
        strCommand.Append("WHERE CurrentLocationID = " & CStr(CurrentLocationID))

        database.ExecuteQuery(strCommand.ToString)
    End Sub


End Class
