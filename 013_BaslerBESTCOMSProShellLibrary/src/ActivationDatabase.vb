Imports System.Data.Common
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' The activation keys, kept in the application database: table ActivationKeys (ID, numbered by
''' the database; ActivationKey, the key as entered).
''' </summary>
Friend Class ActivationDatabase
    Inherits AppDatabase

    ''' <summary>
    ''' Stores a new key.
    ''' </summary>
    Public Sub SaveKey(key As String)
        Using command As DbCommand = Connection.CreateCommand()
            command.CommandText = "Insert into ActivationKeys (ActivationKey) values (@key)"
            Dim parameter As DbParameter = command.CreateParameter()
            parameter.ParameterName = "@key"
            parameter.Value = key
            command.Parameters.Add(parameter)
            command.ExecuteNonQuery()
        End Using
    End Sub

End Class
