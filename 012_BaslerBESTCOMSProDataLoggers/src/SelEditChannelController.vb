''' <summary>
''' Controls the selEditChannel form.  Note that the GridController class was not used
''' since the control generation has more complexity for this form 
'''  (the color button and different cType radiobutton per row fails)
''' </summary>
Friend Class SelEditChannelController
    Inherits SelEditController


#Region " Members "

    ''' <summary>
    ''' This datatable is a reference to the datatable owned by the DataStreamingController
    ''' </summary>
    ''' <remarks></remarks>
    Private _data As DataTable = Nothing

    ''' <summary>
    ''' Holds the list of possible Y scale values
    ''' </summary>
    ''' <remarks></remarks>
    Private _yScaleList As List(Of String)

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DataLoggers.SelEditChannelController")

#End Region

    ''' <summary>
    ''' Enumerates the allowed data exchange directions
    ''' </summary>
    ''' <remarks></remarks>
    Private Enum DataExchange
        Load = 0
        Save = 1
    End Enum

    ''' <summary>
    ''' Values are one-based because they are passed straight to the base class grid as column
    ''' numbers. Adding a member adds a column, and LoadControl and LoadHeader then need a case
    ''' for it.
    ''' </summary>
    Private Enum TableColumns
        ID = 1
        Name = 2
        Visible = 3
        Color = 4
        C1 = 5
        C2 = 6
    End Enum

#Region " Constructor "

    ''' <summary>
    ''' New controller instance
    ''' </summary>
    ''' <param name="dt">Pointer to the appropriate datatable. Channel list will show this type of channel</param>
    ''' <param name="yScaleList">list of available yAxis scale values</param>
    ''' <remarks></remarks>
    Public Sub New(dt As DataTable, yScaleList As List(Of String))

        _data = dt
        _yScaleList = yScaleList

    End Sub

#End Region

    Protected Overrides Sub Initialize()

        ' Column count follows the enum, six columns here.
        Me.ColumnCount = System.Enum.GetValues(GetType(TableColumns)).Length
        If _data IsNot Nothing Then
            ' This must match the table's row count: loading walks every data row, and saving
            ' indexes _data.Rows by grid row.
            Me.RowCount = _data.Rows.Count
        End If

    End Sub

    Protected Overrides Sub AddEventHandler(ctl As Control, col As Integer)

        Select Case col
            Case TableColumns.Visible
                ' Every handler added here needs a matching removal in RemoveEventHandler,
                ' which runs when the form closes.
                AddHandler DirectCast(ctl, CheckBox).Click, AddressOf VisibleClick
            Case TableColumns.Color
                AddHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
            Case TableColumns.C1, TableColumns.C2
                AddHandler CTypeRadioButton(ctl).Click, AddressOf RadioButtonClick
        End Select

    End Sub

    Protected Overrides Function GetData() As Boolean

        Return DoDataExchange(DataExchange.Load)

    End Function

    Public Function GetDataTable() As DataTable
        Return _data
    End Function

    Protected Overrides Function LoadControl(row As Integer, col As Integer) As Control

        Dim ctrl As Control

        Select Case col

            Case TableColumns.ID
                ctrl = New Label With {.Text = String.Empty, .Width = 25}

            Case TableColumns.Name
                ctrl = New TextBox With {.Text = String.Empty, .Width = 100}

            Case TableColumns.Visible
                ctrl = New CheckBox With {.Text = String.Empty, .Width = 15}

            Case TableColumns.Color
                ctrl = New Button With {.Text = "...", .Width = 36}

            Case TableColumns.C1, TableColumns.C2    'TABLE_COLUMN_C2
                ' The inner radio button keeps this row/column name, and RadioButtonClick
                ' parses it to find its cell. The base class renames the outer panel to
                ' "uiCtl_...".
                Dim rb As New RadioButton With {.Text = String.Empty, .Width = 15, .Name = FormatControlName("uiCursor", row, col)}

                ' Each radio button sits in its own panel. Otherwise all radio buttons in the
                ' shared table container would be mutually exclusive across both cursor
                ' columns. Exclusivity within a column is done in RadioButtonClick.
                Dim pnl As New Panel With {.AutoSize = True}
                pnl.Controls.Add(rb)
                ctrl = pnl

            Case Else
                ' The base class sets Name on whatever is returned here, so every enum column
                ' needs a case.
                ctrl = Nothing
        End Select

        Return ctrl

    End Function

    Protected Overrides Function LoadHeader(col As Integer) As String

        Select Case CType(col, TableColumns)

            Case TableColumns.ID
                Return ml_string(177, "ID")

            Case TableColumns.Name
                Return ml_string(178, "Name")

            Case TableColumns.Visible
                Return ml_string(179, "Visible")

            Case TableColumns.Color
                Return ml_string(180, "Color")

            Case TableColumns.C1
                Return ml_string(82, "C1")        'TABLE_COLUMN_CURSOR_1

            Case TableColumns.C2
                Return ml_string(81, "C2")        'TABLE_COLUMN_CURSOR_2

            Case Else
                Return String.Empty

        End Select

    End Function

    Protected Overrides Sub RemoveEventHandler(ctl As Control, col As Integer)


        Select Case col
            Case TableColumns.Visible
                RemoveHandler DirectCast(ctl, CheckBox).Click, AddressOf VisibleClick
            Case TableColumns.Color
                RemoveHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
            Case TableColumns.C1, TableColumns.C2
                RemoveHandler CTypeRadioButton(ctl).Click, AddressOf RadioButtonClick
        End Select

    End Sub

    Protected Overrides Function SaveData() As Boolean

        Return DoDataExchange(DataExchange.Save)

    End Function

    Private Sub ColorButtonClick(sender As Object, e As EventArgs)

        'launch color dialog to set button backcolor
        Dim btn As Button = DirectCast(sender, Button)

        Using dlg As New ColorDialog
            If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                btn.BackColor = dlg.Color
            End If
        End Using

    End Sub

    Private Function CTypeRadioButton(ctl As Control) As RadioButton

        If ctl.Controls.Count > 0 Then
            Return DirectCast(ctl.Controls(0), RadioButton)
        Else
            ' Callers dereference the result, so cursor cells must always hold a panel
            ' containing the radio button.
            Return Nothing
        End If

    End Function
    Private Function DoDataExchange(direction As DataExchange) As Boolean

        Try

            'transfer data between controls and underlying data

            If direction = DataExchange.Load Then

                'load control with data
                Dim r As Integer = 1

                ' Grid rows are one-based and follow the DataTable row order. The table must
                ' have ID, Name, Visible, Color, C1 and C2 columns.
                For Each dr As DataRow In _data.Rows

                    GetControl(r, TableColumns.ID).Text = CStr(dr("ID"))
                    GetControl(r, TableColumns.Name).Text = CStr(dr("Name"))
                    DirectCast(GetControl(r, TableColumns.Visible), CheckBox).Checked = CBool(dr("Visible"))
                    ' Color is stored as a signed ARGB integer; for example, opaque red is
                    ' -65536.
                    DirectCast(GetControl(r, TableColumns.Color), Button).BackColor = Color.FromArgb(CInt(dr("Color")))
                    CTypeRadioButton(GetControl(r, TableColumns.C1)).Checked = CBool(dr("C1"))
                    CTypeRadioButton(GetControl(r, TableColumns.C2)).Checked = CBool(dr("C2"))

                    r += 1
                Next

            Else

                'get and save data to data table
                For r As Integer = 1 To Me.RowCount
                    ' This writes straight into the rows of the shared DataTable, so other
                    ' holders of that table see the edits immediately.
                    Dim dr As DataRow = _data.Rows(r - 1)        'zero-based

                    dr("ID") = GetControl(r, TableColumns.ID).Text
                    dr("Name") = GetControl(r, TableColumns.Name).Text
                    dr("Visible") = DirectCast(GetControl(r, TableColumns.Visible), CheckBox).Checked
                    dr("Color") = DirectCast(GetControl(r, TableColumns.Color), Button).BackColor.ToArgb
                    dr("C1") = CTypeRadioButton(GetControl(r, TableColumns.C1)).Checked
                    dr("C2") = CTypeRadioButton(GetControl(r, TableColumns.C2)).Checked

                Next

            End If

        Catch ex As Exception
            ' Errors are logged. A failure partway leaves earlier rows exchanged and later
            ' rows untouched, and GetData and SaveData return False.
            log.Error(ex)
            Return False
        End Try

        Return True
    End Function
    Private Sub RadioButtonClick(sender As Object, e As EventArgs)

        'handle cursor radiobutton click
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        Dim row, col As Integer
        ' The row and column come from the radio button's name, for example "uiCursor_r3_c5"
        ' gives row 3 and column 5.
        GetControlRowCol(rb, row, col)

        'unselect all other cursors in this column
        Dim cc As List(Of Control) = GetColumnControls(col)
        For Each c As Control In cc
            ' Every cursor in the column is cleared, including the clicked one, so at most one
            ' row holds C1 and one holds C2.
            CTypeRadioButton(c).Checked = False
        Next

        'select the proper one
        rb.Checked = True

        'Visible is implied
        DirectCast(GetControl(row, TableColumns.Visible), CheckBox).Checked = True

    End Sub

    Private Sub VisibleClick(sender As Object, e As EventArgs)

        ' Setting Checked in code does not raise Click, so RadioButtonClick forcing Visible
        ' does not reach this handler.
        Dim ckb As CheckBox = DirectCast(sender, CheckBox)

        'nothing to do here

    End Sub

End Class
