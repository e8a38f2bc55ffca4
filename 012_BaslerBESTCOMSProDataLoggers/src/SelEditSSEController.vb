' Edits a DataTable of SSE channel display settings through a grid of controls, one grid row per
' table row. The overrides size the grid, create a text box, check box or color button for each
' editable cell, and copy values between table and controls. GetData and SaveData both go through
' DoDataExchange, which maps grid row i to table row i - 1 and finds table columns by the enum
' member names.
Imports Basler.TracerX

Friend Class SelEditSSEController

    Inherits SelEditController

#Region " Constructors "

    Public Sub New(dt As DataTable)
        _data = dt
    End Sub

#End Region

#Region "Fields"

    Private ReadOnly _data As DataTable

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.SelEditSSEController")

#End Region

#Region "SelEditController Overrides"

    Protected Overrides Sub Initialize()

        ' The editable columns are Name, Visible and Color, numbered 1 to 3 in TableColumns;
        ' RowCount keeps its existing value when no table was given.
        Me.ColumnCount = 3
        If _data IsNot Nothing Then
            Me.RowCount = _data.Rows.Count
        End If
        Me.SelectExists = False

    End Sub

    Protected Overrides Sub AddEventHandler(ctl As Control, col As Integer)

        Select Case CType(col, TableColumns)
            Case TableColumns.Color
                ' Only the color button needs a handler; RemoveEventHandler detaches the same
                ' handler for the same column.
                AddHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
        End Select

    End Sub

    Protected Overrides Sub FormLoaded()
        AlignRight()
    End Sub

    Protected Overrides Function GetData() As Boolean
        Return DoDataExchange(DataExchange.Load)
    End Function

    Public Function GetDataTable() As DataTable
        Return _data
    End Function

    Protected Overrides Function LoadControl(row As Integer, col As Integer) As Control

        Dim ctl As Control = Nothing
        ' Column numbers outside Name, Visible and Color return Nothing.
        Select Case CType(col, TableColumns)
            Case TableColumns.Name
                ctl = New TextBox() With {.Text = String.Empty, .Width = 150}
            Case TableColumns.Visible
                ctl = New CheckBox() With {.Text = String.Empty, .Width = 15}
            Case TableColumns.Color
                ctl = New Button() With {.Text = "...", .Width = 36}
        End Select
        Return ctl

    End Function

    Protected Overrides Function LoadHeader(col As Integer) As String

        Select Case CType(col, TableColumns)
            Case TableColumns.ID
                Return MLString.ml_string(177, "ID")
            Case TableColumns.Name
                Return MLString.ml_string(178, "Name")
            Case TableColumns.Visible
                Return MLString.ml_string(179, "Visible")
            Case TableColumns.Color
                Return MLString.ml_string(180, "Color")
        End Select
        Return String.Empty

    End Function

    Protected Overrides Sub RemoveEventHandler(ctl As Control, col As Integer)

        Select Case CType(col, TableColumns)
            Case TableColumns.Color
                RemoveHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
        End Select

    End Sub

    Protected Overrides Function SaveData() As Boolean
        Return DoDataExchange(DataExchange.Save)
    End Function

    ''' <summary>
    ''' The button's BackColor is where the chosen color lives until SaveData writes it; cancelling
    ''' the dialog leaves it unchanged.
    ''' </summary>
    Private Sub ColorButtonClick(sender As Object, e As EventArgs)

        Dim btn As Button = DirectCast(sender, Button)

        Using colorDlg As New ColorDialog()

            If colorDlg.ShowDialog() = DialogResult.OK Then
                btn.BackColor = colorDlg.Color
            End If

        End Using

    End Sub

    Private Function DoDataExchange(direction As DataExchange) As Boolean

        Try
            If direction = DataExchange.Load Then
                Dim i As Integer = 1
                For Each dr As DataRow In _data.Rows
                    ' A DBNull name shows as empty text; Visible and Color are cast directly, so a
                    ' null in those throws and the exchange returns False.
                    Me.GetControl(i, CInt(TableColumns.Name)).Text = If(dr(TableColumns.Name.ToString()).Equals(DBNull.Value), String.Empty, CType(dr(TableColumns.Name.ToString()), String))
                    DirectCast(Me.GetControl(i, CInt(TableColumns.Visible)), CheckBox).Checked = CType(dr(TableColumns.Visible.ToString()), Boolean)
                    ' Colors are stored as ARGB integers, so -65536 shows as opaque red.
                    DirectCast(Me.GetControl(i, CInt(TableColumns.Color)), Button).BackColor = Color.FromArgb(CType(dr(TableColumns.Color.ToString()), Integer))
                    i += 1
                Next
            Else
                ' Writes RowCount rows, so the table must have at least that many; Initialize
                ' takes RowCount from the same table.
                For i As Integer = 1 To Me.RowCount
                    Dim dr As DataRow = _data.Rows(i - 1)
                    dr(TableColumns.Name.ToString()) = Me.GetControl(i, CInt(TableColumns.Name)).Text
                    dr(TableColumns.Visible.ToString()) = DirectCast(Me.GetControl(i, CInt(TableColumns.Visible)), CheckBox).Checked
                    ' ToArgb is the inverse of the FromArgb used on load, so an unchanged color is
                    ' written back as the same integer, and rows already written before an
                    ' exception keep their new values.
                    dr(TableColumns.Color.ToString()) = DirectCast(Me.GetControl(i, CInt(TableColumns.Color)), Button).BackColor.ToArgb()
                Next
            End If
        Catch x As Exception
            ' Errors are logged, and GetData and SaveData return False when the exchange
            ' stopped partway.
            log.Error(x)
            Return False
        End Try

        Return True
    End Function

#End Region

#Region " Enums "

    Private Enum DataExchange

        Load
        Save

    End Enum

    Private Enum TableColumns

        Name = 1
        Visible = 2
        Color = 3
        ID = 4

    End Enum

#End Region

End Class
