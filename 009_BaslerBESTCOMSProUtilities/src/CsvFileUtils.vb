Imports System.IO
Imports System.Globalization

''' <summary>
''' Contains utilities for saving and reading CSV (Comma-separated value) files.
''' </summary>
''' <remarks>There are other characters rather than a comma that can be used as the delimiting character.</remarks>
Public NotInheritable Class CsvFileUtils

#Region "Constructor"

    'Don't allow instantiation of this class.
    Private Sub New()
    End Sub

#End Region

#Region "Save method"

    ''' <summary>
    ''' Saves the specified data table to a CSV file.
    ''' </summary>
    ''' <param name="fileName">CSV file name</param>
    ''' <param name="table">Data table to save</param>
    Public Shared Sub SaveCsvFile(ByVal fileName As String, ByVal table As DataTable)

        Dim separator As String = CultureInfo.CurrentCulture.TextInfo.ListSeparator

        Using writer As New StreamWriter(fileName, False)

            'write the heading row
            Dim columnCount As Integer = table.Columns.Count
            For i As Integer = 0 To columnCount - 1
                writer.Write(QuoteField(table.Columns(i).ToString, separator))
                If i < columnCount - 1 Then
                    writer.Write(separator)
                End If
            Next i
            writer.Write(writer.NewLine)

            'write all the rows of data
            For Each row As DataRow In table.Rows
                For i As Integer = 0 To columnCount - 1
                    If Not Convert.IsDBNull(row(i)) Then
                        writer.Write(QuoteField(row(i).ToString, separator))
                    End If
                    If i < columnCount - 1 Then
                        writer.Write(separator)
                    End If
                Next i
                writer.Write(writer.NewLine)
            Next row

            writer.Close()

        End Using

    End Sub

    'Encloses a field in quotes, doubling inner quotes, when it holds the separator, a quote or a line break.
    Public Shared Function QuoteField(ByVal value As String, ByVal separator As String) As String
        If value.Contains(separator) OrElse value.Contains("""") OrElse value.Contains(vbCr) OrElse value.Contains(vbLf) Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function

#End Region

End Class
