Option Strict On
Option Explicit On

''' <summary>
''' Creates a specific Table according to the name 
''' </summary>
Friend NotInheritable Class DeviceTableFactory

    Private Const BLOCK_TABLE As String = "BLOCK INDEX"
    Private Const ACT_RAM As String = "ACT RAM"
    Private Const ACT_FL As String = "ACT FL"
    Private Const PRODUCT_INFO As String = "PRODUCT INFO"
    Private Const LOGIN_RAM As String = "LOGIN RAM"
    Private Const STATE_TABLE As String = "MAIN STATES"
    Private Const PW_RAM As String = "PASSWORD RAM"
    Private Const PW_FL As String = "PASSWORD FL"
    Private Const CONFIG_TABLE As String = "CONFIG"

    Private Sub New()

    End Sub

    ''' <summary>Creates a Concrete table based on the Table Name.</summary>
    ''' <param name="TableName">Table Name.</param>
    ''' <returns>IDeviceTable.</returns>
    Public Shared Function GetConcreteTable(ByVal TableName As String) As IDeviceTable
        Dim adt As IDeviceTable = Nothing
        ' Matching is exact and case-sensitive after trimming. A Nothing name throws here.
        Select Case TableName.Trim 'to avoid some blank space problems
            Case PRODUCT_INFO
                adt = New ProductInfoTable
            Case LOGIN_RAM
                adt = New LoginPasswordTable
            Case STATE_TABLE
                adt = New StateTable
            Case PW_RAM
                adt = New PasswordsTable
            Case CONFIG_TABLE
                adt = New ConfigTable
            ' Any unrecognized name yields a GenericTable, so this method never returns
            ' Nothing.
            Case Else
                adt = New GenericTable
        End Select

        If Not adt Is Nothing Then
            ' The name is stored as passed, including any surrounding spaces.
            adt.TableName = TableName
        End If

        Return adt

    End Function

    ''' <summary>Gets a table object given a complete TableOfTables and a 
    '''  table ID.</summary>
    ''' <param name="tables">Table of tables to find the desired table in.</param>
    ''' <param name="TableName">Table ID of the table to find.</param>
    ''' <returns>The returned object does not have a ByteCount, BytesPerRecord, or 
    ''' ByteOffset set.</returns>
    Public Shared Function GetConcreteTable(ByVal tables As TableOfTables, ByVal TableName As String) As IDeviceTable
        Dim returnTable As IDeviceTable = Nothing

        For Each table As TableEntry In tables.TableList
            ' Only the entry's name is trimmed, not the requested name. The first match wins,
            ' and Nothing is returned when nothing matches.
            If table.TableName.Trim = TableName Then Return table.TableObject
        Next
        Return returnTable
    End Function
End Class
