''' <summary>
''' Lines up the columns of several tables: measure the widest control of each column over all
''' of them, then give every table those widths.
''' </summary>
Public NotInheritable Class TableLayoutPanelUtils

    Private Sub New()
    End Sub

    ''' <summary>For each column index, the largest preferred width of a control in that column of any table.</summary>
    Public Shared Function GetTableMaxColumnWidthsFromControls(ByVal tables() As TableLayoutPanel) As List(Of Integer)
        Dim widths As New List(Of Integer)
        For Each table As TableLayoutPanel In tables
            For Each ctrl As Control In table.Controls
                Dim col As Integer = table.GetColumn(ctrl)
                While widths.Count <= col
                    widths.Add(0)
                End While
                widths(col) = Math.Max(widths(col), ctrl.GetPreferredSize(Size.Empty).Width + ctrl.Margin.Horizontal)
            Next
        Next
        Return widths
    End Function

    ''' <summary>Gives the columns of every table the widths, in pixels.</summary>
    Public Shared Sub SetTableColumnWidths(ByVal widths As List(Of Integer), ByVal tables() As TableLayoutPanel)
        For Each table As TableLayoutPanel In tables
            For i As Integer = 0 To Math.Min(widths.Count, table.ColumnCount) - 1
                If i < table.ColumnStyles.Count Then
                    table.ColumnStyles(i).SizeType = SizeType.Absolute
                    table.ColumnStyles(i).Width = widths(i)
                Else
                    table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, widths(i)))
                End If
            Next
        Next
    End Sub

End Class
