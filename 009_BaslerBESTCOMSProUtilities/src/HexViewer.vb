''' <summary>
''' Shows a block of bytes as a hex dump in a grid, with an Address column followed by eight byte
''' columns. ShowDialog stores the data and the start address, and the Shown handler then builds a
''' DataTable from them and binds it to uiGridControl, so the data must be set before the form
''' appears. Row addresses are the start address rounded down to a multiple of eight and printed in
''' hex. For example, a start of 0x13 gives a first row labelled 10 whose bytes fill columns 3 to 7,
''' and later rows start at column 0. Empty data gives no rows.
''' </summary>
Public Class HexViewer

#Region " Properties "

    Private Property DumpStartAddress As UInteger

    Private Property DumpData As IEnumerable(Of Byte)

    Private Property BytesPerRow As Integer = 8

#End Region


#Region " Constructor "

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Displays the data as a hex dump in a dialog
    ''' </summary>
    ''' <param name="owner">The owner window</param>
    ''' <param name="data">The data to be displayed</param>
    ''' <param name="startAddress">The starting address of the data to be displayed</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Function ShowDialog(owner As IWin32Window, data As IEnumerable(Of Byte), startAddress As UInteger) As DialogResult
        Me.DumpData = data
        Me.DumpStartAddress = startAddress
        Return MyBase.ShowDialog(owner)
    End Function

#End Region

#Region " Private Methods "

    Private Sub DumpToScreen()
        Dim hexTable As DataTable = CreateDataTable()

        Dim startColumnNumber As Integer = DumpStartAddress Mod BytesPerRow
        Dim dataIndex As Integer = 0
        Dim rowAddress As UInteger = DumpStartAddress - startColumnNumber Mod BytesPerRow

        While (dataIndex < DumpData.Count)
            Dim dt As DataRow = hexTable.NewRow
            dt(0) = rowAddress.ToString("X")
            For nextColumn = startColumnNumber To BytesPerRow - 1
                If (dataIndex >= DumpData.Count) Then
                    Exit For
                End If
                dt(nextColumn + 1) = DumpData.ElementAtOrDefault(dataIndex).ToString("X2")
                dataIndex += 1
            Next
            startColumnNumber = 0
            rowAddress += BytesPerRow
            hexTable.Rows.Add(dt)
        End While

        Me.uiGridControl.DataSource = hexTable
    End Sub

    Private Function CreateDataTable() As DataTable
        Dim dtConfig As New DataTable()
        dtConfig.Columns.Add("Address")
        For i = 0 To BytesPerRow - 1
            dtConfig.Columns.Add(i.ToString())
        Next

        Return dtConfig
    End Function

#End Region

#Region " Event Handlers "

    Private Sub HexViewer_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        DumpToScreen()
    End Sub

#End Region


End Class
