'***************************************************************
' ITableofTablesCollection.vb - Interface to the tables in device
'***************************************************************

Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Entries are keyed by table name. Exists lets a caller test a name before calling GetEntry, and
''' the collection can be enumerated as ITableEntry.
''' </summary>
Public Interface ITableofTablesCollection
    Inherits IEnumerable(Of ITableEntry)

    ''' <summary>
    ''' Gets a particular table entry
    ''' </summary>
    ''' <param name="tableName">Table name</param>
    ''' <returns>Table entry object</returns>
    Function GetEntry(tableName As String) As ITableEntry

    ''' <summary>
    ''' Does a particular table exist
    ''' </summary>
    ''' <param name="tableName">Name of table</param>
    ''' <returns>True if exists, else false</returns>
    Function Exists(tableName As String) As Boolean
End Interface
