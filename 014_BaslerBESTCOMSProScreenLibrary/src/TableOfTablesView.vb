''' <summary>
''' Lists the application's table of tables in one grid and, when a row for a different table is
''' clicked, reads that table's bytes over the connection and shows them as a hex dump, sixteen
''' bytes per row, in a second grid. Initialize stores the application before filling the list, and
''' the click handler remembers the last table name so that clicking the same table again does not
''' reload it.
''' </summary>
Public Class TableOfTablesView
    Dim _app As MainLibrary.IApplication

    Dim _selectedTable As String

    Public Overrides Sub Initialize(ByVal controller As MainLibrary.BaseController)
        MyBase.Initialize(controller)

        _app = controller.App

        ShowTableOfTables()

    End Sub

    Private Sub LoadTableData()

        If Not uiTableList.CurrentRow Is Nothing Then
            If _app.IsConnected Then
                uiData.Rows.Clear()
                uiData.Refresh()

                Dim tableName = uiTableList.CurrentRow.Cells(0).ToString()
                ' ShowTableOfTables stores addresses as "0x"-prefixed hex text, so the first two
                ' characters are dropped before parsing.
                Dim tableStartAddress = Long.Parse(uiTableList.CurrentRow.Cells(1).Value.ToString().Substring(2), Globalization.NumberStyles.AllowHexSpecifier)
                Dim tableEndAddress = Long.Parse(uiTableList.CurrentRow.Cells(2).Value.ToString().Substring(2), Globalization.NumberStyles.AllowHexSpecifier)
                Dim tableByteCount As Integer = Convert.ToInt32(uiTableList.CurrentRow.Cells(3).Value)

                Dim genericTable As New Communications.GenericTable
                genericTable.Initialize(_app.Connection)
                genericTable.Load(Convert.ToUInt32(tableStartAddress.ToString), tableByteCount)

                If Not genericTable.ByteList Is Nothing Then
                    ' Rows are aligned to 16-byte boundaries: for a start of 0x1234, padding is 4
                    ' and the first row is labelled 0x1230, leaving its first four byte cells
                    ' empty.
                    Dim dataPadding As Integer = tableStartAddress Mod 16
                    Dim rowOffset As Integer = tableStartAddress And &HFFFFFFF0
                    Dim startOffset = dataPadding
                    Dim readDataPtr = 0

                    While tableByteCount > 0
                        Dim rowIndex As Integer = uiData.Rows.Add()

                        uiData.Rows(rowIndex).HeaderCell.Value = rowOffset.ToString("X")

                        rowOffset = rowOffset + 16

                        For i As Integer = startOffset To 15
                            ' If fewer bytes were read than requested, the remaining cells stay
                            ' empty while the pointer still advances.
                            If readDataPtr < genericTable.ByteList.Count Then
                                uiData.Rows(rowIndex).Cells(i + 1).Value = genericTable.ByteList.Item(readDataPtr).ToString("X").PadLeft(2, "0"c)
                            End If

                            readDataPtr = readDataPtr + 1
                        Next

                        ' Only the first row is shortened by the padding; for 20 bytes at padding
                        ' 4, the count drops to 8 and then below zero, giving two rows.
                        tableByteCount = tableByteCount - (16 - startOffset)
                        startOffset = 0
                    End While

                    ' Make sure to autosize the table
                    uiData.AutoResizeColumns()
                    uiData.AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToDisplayedHeaders)

                End If
            End If
        End If

    End Sub

    Private Sub ShowTableOfTables()

        For Each item In _app.TableOfTables
            uiTableList.Rows.Add(item.Name, String.Format("0x{0}", item.StartAddress.ToString("X")), String.Format("0x{0}", item.EndAddress.ToString("X")), item.ByteCount)
        Next

        MyBase.Show()

    End Sub

    Private Sub uiTableList_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles uiTableList.CellClick

        If _selectedTable <> Convert.ToString(uiTableList.CurrentCell.OwningRow.Cells(0).Value) Then
            _selectedTable = Convert.ToString(uiTableList.CurrentCell.OwningRow.Cells(0).Value)
            LoadTableData()
        End If

    End Sub
End Class
