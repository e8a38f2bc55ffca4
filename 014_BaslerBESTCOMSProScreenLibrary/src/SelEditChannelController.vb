' Supplies the channel editing grid for the SelEdit dialog on top of SelEditController. Each
' DataTable row becomes a row of controls: an ID label, a name text box, a visible check box, a
' color button and two radio buttons in columns C1 and C2. GetData and SaveData, called by the
' base when loading and on OK, copy values between the table and the controls through
' DoDataExchange. Because the table is edited in place, GetDataTable returns the same instance
' with the edits. Radio clicks allow at most one checked row per cursor column and switch that
' row's Visible on.
#Region "Imports"

Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities

#End Region

Friend Class SelEditChannelController
    Inherits SelEditController

#Region "Enumerations"
    ''' <summary>
    ''' This enumeration is used to index data in and out of table controls
    ''' </summary>
    Private Enum TableColumns
        ID = 1
        Name
        Visible
        Color
        C1
        C2
    End Enum
#End Region

#Region "Types"
    ''' <summary>
    ''' Chooses the direction in DoDataExchange: Load copies table to controls, Save copies controls
    ''' to table.
    ''' </summary>
    Private Enum DataExchange
        Load
        Save
    End Enum


#End Region

#Region "Instance Variables"
    ''' <summary>
    ''' Table given to the constructor, with columns ID, Name, Visible, Color, C1 and C2; SaveData
    ''' writes back into this same object.
    ''' </summary>
    Private _data As DataTable = Nothing
    Private _yScaleList As List(Of String)
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.SelEditChannelController")


#End Region

#Region "Initialization"
    Public Sub New(ByVal dt As DataTable, ByVal yscaleList As List(Of String))
        _data = dt
        _yScaleList = yscaleList

    End Sub

    Protected Overrides Sub Initialize()
        ' Six members give six columns. Without a table, RowCount keeps the base default of 2.
        ColumnCount = System.Enum.GetValues(GetType(TableColumns)).Length
        If _data IsNot Nothing Then
            RowCount = _data.Rows.Count
        End If

    End Sub
#End Region

#Region "Overrides"

    ''' <summary>
    ''' Registers the event handler for the form control
    ''' </summary>
    ''' <param name="ctl">The control</param>
    ''' <param name="col">The column</param>
    ''' <remarks>The base controller uses this to set an action for dynamically added controls</remarks>
    Protected Overrides Sub AddEventHandler(ByVal ctl As Control, ByVal col As Integer)
        ' Values of col are the 1-based TableColumns values, and the ID and Name columns get no
        ' handler. For the cursor columns the handler goes on the radio inside the panel built by
        ' LoadControl, not on the panel itself.
        Select Case col
            Case TableColumns.Visible
                AddHandler DirectCast(ctl, CheckBox).Click, AddressOf VisibleClick
            Case TableColumns.Color
                AddHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
            Case TableColumns.C1, TableColumns.C2
                AddHandler CTypeRadioButton(ctl).Click, AddressOf RadioButtonClick
        End Select
    End Sub

    ''' <summary>
    ''' Fills form controls with data (display/database -> GUI)
    ''' </summary>
    ''' <returns>False if failed</returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetData() As Boolean
        Return DoDataExchange(DataExchange.Load)
    End Function

    ''' <summary>
    ''' Returns the constructor's table, which holds the saved edits once OK has succeeded.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Return _data
    End Function

    ''' <summary>
    ''' Initialize the form control based on table location
    ''' </summary>
    ''' <param name="row">The row</param>
    ''' <param name="col">The column</param>
    ''' <returns></returns>
    Protected Overrides Function LoadControl(ByVal row As Integer, ByVal col As Integer) As Control
        Dim ctr As Control
        ' The base renames every returned control to uiCtl_rR_cC, so a radio is wrapped in a panel
        ' to keep its own uiCursor_rR_cC name, which RadioButtonClick parses. A panel per radio
        ' also keeps WinForms from grouping radios across rows or across C1 and C2.
        Select Case col
            Case TableColumns.ID
                ctr = New Label() With {.Text = String.Empty, .Width = 25}
            Case TableColumns.Name
                ctr = New TextBox() With {.Text = String.Empty, .Width = 100}
            Case TableColumns.Visible
                ctr = New CheckBox() With {.Text = String.Empty, .Width = 15}
            Case TableColumns.Color
                ctr = New Button() With {.Text = "...", .Width = 36}
            Case TableColumns.C1, TableColumns.C2
                Dim radio As New RadioButton() With {.Text = String.Empty, .Width = 15, .Name = FormatControlName("uiCursor", row, col)}
                ctr = New Panel() With {.AutoSize = True}
                ctr.Controls.Add(radio)
            Case Else
                ctr = Nothing
        End Select
        Return ctr
    End Function

    Protected Overrides Function LoadHeader(ByVal col As Integer) As String
        Dim ret As String
        Select Case CType(col, TableColumns)
            Case TableColumns.ID
                ret = MLString.ml_string(10, "ID")
            Case TableColumns.Name
                ret = MLString.ml_string(229, "Name")
            Case TableColumns.Visible
                ret = MLString.ml_string(218, "Visible")
            Case TableColumns.Color
                ret = MLString.ml_string(1059, "Color")
            Case TableColumns.C1
                ' The cursor headers are fixed text, unlike the localized headers above.
                ret = "C1"
            Case TableColumns.C2
                ret = "C2"
            Case Else
                ret = String.Empty
        End Select
        Return ret
    End Function

    ''' <summary>
    ''' Removes the previously registered event handler for the form control
    ''' </summary>
    ''' <param name="ctl">The control</param>
    ''' <param name="col">The column</param>
    ''' <remarks>The base controller uses this to remove an action for dynamically added controls</remarks>
    Protected Overrides Sub RemoveEventHandler(ByVal ctl As Control, ByVal col As Integer)
        ' This must mirror AddEventHandler so that the same delegates are detached when the form
        ' closes.
        Select Case col
            Case TableColumns.Visible
                RemoveHandler DirectCast(ctl, CheckBox).Click, AddressOf VisibleClick
            Case TableColumns.Color
                RemoveHandler DirectCast(ctl, Button).Click, AddressOf ColorButtonClick
            Case TableColumns.C1, TableColumns.C2
                RemoveHandler CTypeRadioButton(ctl).Click, AddressOf RadioButtonClick
        End Select
    End Sub

    ''' <summary>
    ''' Saves the form control data to the object (GUI -> database)
    ''' </summary>
    ''' <returns>False if data not saved</returns>
    Protected Overrides Function SaveData() As Boolean
        Return DoDataExchange(DataExchange.Save)
    End Function

#End Region

#Region "Private Implementation"
    ''' <summary>
    ''' The chosen color is kept only in BackColor, which SaveData reads back as an ARGB integer.
    ''' Cancelling the dialog leaves the color unchanged.
    ''' </summary>
    Private Sub ColorButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim ctl As Button = DirectCast(sender, Button)
        Using cc As New ColorDialog()
            If cc.ShowDialog() = DialogResult.OK Then
                ctl.BackColor = cc.Color
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Unwraps the panel made by LoadControl and returns its first child. A control with no
    ''' children gives Nothing.
    ''' </summary>
    Private Function CTypeRadioButton(ByVal ctl As Control) As RadioButton
        If ctl.Controls.Count > 0 Then
            Return DirectCast(ctl.Controls(0), RadioButton)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Load maps the nth table row to grid row n, and Save walks grid rows 1 to RowCount into table
    ''' row n - 1. Any exception, such as a missing column, a DBNull conversion or a failed cast, is
    ''' logged and gives False. Rows copied before the failure stay changed.
    ''' </summary>
    Private Function DoDataExchange(ByVal dtype As DataExchange) As Boolean
        Try
            If dtype = DataExchange.Load Then
                Dim row As Integer = 1

                For Each sRow As DataRow In _data.Rows
                    GetControl(row, TableColumns.ID).Text = CStr(sRow("ID"))
                    GetControl(row, TableColumns.Name).Text = CStr(sRow("Name"))
                    DirectCast(GetControl(row, TableColumns.Visible), CheckBox).Checked = CBool(sRow("Visible"))
                    ' Color is stored as an ARGB integer. For example, -16777216 (0xFF000000)
                    ' loads as opaque black.
                    DirectCast(GetControl(row, TableColumns.Color), Button).BackColor = Drawing.Color.FromArgb(CInt(sRow("Color")))
                    CTypeRadioButton(GetControl(row, TableColumns.C1)).Checked = CBool(sRow("C1"))
                    CTypeRadioButton(GetControl(row, TableColumns.C2)).Checked = CBool(sRow("C2"))
                    row += 1
                Next
            Else
                For row As Integer = 1 To RowCount
                    Dim sRow As DataRow = _data.Rows(row - 1)
                    ' The ID comes back as the label's text, so the column receives a string.
                    sRow("ID") = GetControl(row, TableColumns.ID).Text
                    sRow("Name") = GetControl(row, TableColumns.Name).Text
                    sRow("Visible") = DirectCast(GetControl(row, TableColumns.Visible), CheckBox).Checked
                    sRow("Color") = DirectCast(GetControl(row, TableColumns.Color), Button).BackColor.ToArgb()
                    sRow("C1") = CTypeRadioButton(GetControl(row, TableColumns.C1)).Checked
                    sRow("C2") = CTypeRadioButton(GetControl(row, TableColumns.C2)).Checked
                Next
            End If
        Catch ex As Exception
            log.Error(ex)
            Return False

        End Try
        Return True
    End Function


    ''' <summary>
    ''' Row and column are parsed from the radio's name. All radios in that column are unchecked,
    ''' then the clicked one is checked, so clicking C1 in row 3 clears C1 in every other row,
    ''' leaves C2 alone and checks Visible in row 3.
    ''' </summary>
    Private Sub RadioButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim rb As RadioButton = DirectCast(sender, RadioButton)
        Dim row As Integer
        Dim col As Integer
        GetControlRowCol(rb, row, col)

        ' col is the 1-based TableColumns value parsed from the name, which is the form
        ' GetColumnControls expects.
        Dim radioCols As List(Of Control) = GetColumnControls(col)
        For Each ctl As Control In radioCols
            CTypeRadioButton(ctl).Checked = False
        Next
        rb.Checked = True

        'When the radio button is enabled (If C1 or C2 is enabled); The visible checkbox for that channel should also be checked
        'Set the check box for the channel in that row to true
        DirectCast(GetControl(row, TableColumns.Visible), CheckBox).Checked = True
    End Sub
    Private Sub VisibleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim rb As CheckBox = DirectCast(sender, CheckBox)

    End Sub

#End Region
End Class
