' Base for SelEdit dialogs that lay out a grid of generated controls in frm.uiTable, with an
' optional header row and an optional leading column of selector PictureBoxes. A caller first
' calls Initialize(form) to hook OK, Cancel and closing, then LoadControls. LoadControls runs the
' subclass Initialize to set the counts, LoadForm to create, place and fill the controls, and
' FormLoaded. OK runs ValidateData and then SaveData, records the selected row in SelectedIndex
' and closes with DialogResult.OK. Closing detaches the form and per-control handlers. Subclasses
' address cells from 1, while the arrays are indexed from 0.
#Region "Imports"

Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Utilities

#End Region

Friend MustInherit Class SelEditController

#Region "Instance Variables"
    ''' <summary>
    ''' Offsets of the data cells inside uiTable: 1 when there is a header row or selector column,
    ''' else 0. AddControlsToForm sets them.
    ''' </summary>
    Private RowStart As Integer = 0
    Private ColumnStart As Integer = 0
    ''' <summary>
    ''' One selector PictureBox per row; LoadControlsToMemory resizes this array.
    ''' </summary>
    Private SelControls() As Control = New Control(0) {}
    Private frm As SelEdit
    Private HeaderControls() As Control = New Control(0) {}
    ''' <summary>
    ''' Indexed (row - 1, col - 1) from the 1-based positions that subclasses use; GetControl does
    ''' the conversion.
    ''' </summary>
    Private TableControls(,) As Control = New Control(0, 0) {}
    Private ReadOnly log As Basler.TracerX.Logger = Basler.TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.SelEditController")

#End Region

#Region "Public Features"

    ''' <summary>
    ''' Initializes and shows the form
    ''' </summary>
    ''' <param name="f">The form</param>
    Public Sub Initialize(ByVal f As SelEdit)
        frm = f

        'Add event handlers to Form
        AddHandler f.uibtnOK.Click, AddressOf Me.uibtnOK_Click
        AddHandler f.uibtnCancel.Click, AddressOf Me.uibtnCancel_Click
        AddHandler f.FormClosing, AddressOf Me.FormClosing

    End Sub

#End Region

#Region "Protected Properties"
    ''' <summary>
    ''' Defaults that stay in effect unless the subclass Initialize changes them before the arrays
    ''' are sized.
    ''' </summary>
    Protected Property RowHeight As Integer = 32
    Protected Property ColumnCount As Integer = 1
    Protected Property RowCount As Integer = 2
    Protected Property HeaderExists As Boolean = True
    Protected Property SelectExists As Boolean = True
    ''' <summary>
    ''' 1-based selected row, or -1 for none. Setting it before LoadControls preselects a row, and
    ''' OK overwrites it with the marked row.
    ''' </summary>
    Public Property SelectedIndex As Integer = -1

#End Region

    Public Sub LoadControls()
        ' The order matters: the counts set by Initialize size the arrays that LoadForm fills.
        Initialize()
        LoadForm()
        FormLoaded()

    End Sub

#Region "Private Features"

    'Custom event for detecting form closing
    'This way we do not need to track the SelEdit form
    Private Sub FormClosing(ByVal sender As Object, ByVal e As EventArgs)
        FormClosing()
    End Sub


    Private Sub LoadForm(ByVal sender As Object, ByVal e As EventArgs)
        Initialize()
        LoadForm()
        FormLoaded()
    End Sub


#End Region

#Region "Must/May Inherit"
    Protected MustOverride Sub Initialize()
    Protected MustOverride Function LoadControl(ByVal row As Integer, ByVal col As Integer) As Control
    Protected Overridable Sub AddEventHandler(ByVal ctl As Control, ByVal col As Integer)
    End Sub

    ''' <summary>
    ''' Detaches the form handlers and the handler on every cell. Overrides should call this base so
    ''' that no delegates keep the controller referenced.
    ''' </summary>
    Protected Overridable Sub FormClosing()
        'Remove event handlers from Form
        RemoveHandler frm.Load, AddressOf LoadForm
        RemoveHandler frm.uibtnOK.Click, AddressOf uibtnOK_Click
        RemoveHandler frm.uibtnCancel.Click, AddressOf uibtnCancel_Click
        RemoveHandler frm.FormClosing, AddressOf Me.FormClosing

        RemoveCtrlEventHandlers()
    End Sub
    Protected Overridable Sub FormLoaded()
    End Sub

    Protected Overridable Function GetData() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' With no preselected row and a selector column present, OK stays disabled until the user
    ''' picks a row.
    ''' </summary>
    Protected Overridable Sub LoadForm()
        LoadControlsToMemory()
        AddControlsToForm()
        If (SelectedIndex <> -1) Then
            SelectRow(SelectedIndex)
        Else
            If SelectExists Then
                frm.uibtnOK.Enabled = False
            End If
        End If

    End Sub

    Protected Overridable Function LoadHeader(ByVal col As Integer) As String
        Return String.Empty
    End Function

    Protected Sub RemoveCtrlEventHandlers()
        ' Walks the 1-based cells through GetControl, so RowCount and ColumnCount must still match
        ' the arrays built by LoadControlsToMemory.
        For r As Integer = 1 To RowCount
            For c As Integer = 1 To ColumnCount
                Dim ctl As Control = GetControl(r, c)
                RemoveEventHandler(ctl, c)
            Next
        Next
    End Sub

    Protected Overridable Sub RemoveEventHandler(ByVal ctl As Control, ByVal col As Integer)
        'Remove event handler based on column index
    End Sub

    Protected Overridable Function SaveData() As Boolean
        Return True
    End Function

    Protected Overridable Function ValidateData() As Boolean
        Return True
    End Function

    Protected Sub AddControlsToForm()
        ' Any exception is logged and not rethrown, so the dialog can open with a partial grid.
        ' GetData's return value is not checked.
        Try
            'Add controls to main form here
            With frm.uiTable
                ' For example, 6 columns and 3 rows with headers and selectors give a 7 by 4 layout.
                .ColumnCount = ColumnCount + CInt(IIf(SelectExists, 1, 0))
                .RowCount = If(HeaderExists, RowCount + 1, RowCount)
                'add headers if there, xlate offset
                If HeaderExists Then
                    RowStart = 1
                End If
                If SelectExists Then
                    ColumnStart = 1
                End If

                'Adjust columns sizes for better display
                .ColumnStyles.Clear()
                For c As Integer = 0 To .ColumnCount - 1
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                Next
                'Make Send selection single line
                If SelectExists Then
                    ' The selector column gets a fixed 36-pixel width, and every row gets an
                    ' absolute height of RowHeight.
                    .ColumnStyles(0).SizeType = SizeType.Absolute
                    .ColumnStyles(0).Width = 36.0F
                End If

                .RowStyles.Clear()
                For r As Integer = 0 To .RowCount - 1
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, RowHeight))
                Next

                'headers
                If HeaderExists Then
                    For c As Integer = 0 To ColumnCount - 1
                        .Controls.Add(HeaderControls(c), c + ColumnStart, 0)
                    Next
                End If
                For r As Integer = 0 To RowCount - 1
                    For c As Integer = 0 To ColumnCount - 1
                        ' Cells are shifted by ColumnStart and RowStart so that they sit past the
                        ' selector column and below the header.
                        .Controls.Add(TableControls(r, c), c + ColumnStart, r + RowStart)
                    Next
                Next
                If SelectExists Then
                    For r As Integer = 0 To RowCount - 1
                        .Controls.Add(SelControls(r), 0, r + RowStart)
                    Next
                End If

                frm.uiSel.Visible = False

                'fill form controls with data here
                GetData()

            End With

        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    Protected Sub AlignRight()
        ' Moves the form left by its own width, so its right edge ends up where its left edge was.
        frm.Left -= frm.Width
    End Sub

    Protected Function FormatControlName(ByVal name As String, ByVal row As Integer, ByVal col As Integer) As String
        ' For example, ("uiCtl", 2, 5) gives "uiCtl_r2_c5", which GetControlRowCol parses back.
        Return String.Format("{0}_r{1}_c{2}", name, row, col)
    End Function

    Protected Function GetColumnControls(ByVal col As Integer) As List(Of Control)
        Dim ctlList As New List(Of Control)
        ' col is 1-based, and the list has one control per row, from top to bottom.
        For r As Integer = 0 To UBound(TableControls, 1)
            ctlList.Add(TableControls(r, col - 1))
        Next
        Return ctlList
    End Function

    Protected Function GetControl(ByVal row As Integer, ByVal col As Integer) As Control
        Return TableControls(row - 1, col - 1)
    End Function

    Protected Sub GetControlRowCol(ByVal ctrl As Control, ByRef row As Integer, ByRef col As Integer)
        ' Only the last two parts are used, so a base name containing underscores still parses.
        ' "uiCursor_r3_c5" gives row 3 and column 5. A name without an underscore leaves row and
        ' col unchanged.
        If ctrl.Name.Contains("_") Then
            Dim cname() As String = ctrl.Name.Split("_"c)
            row = CInt(cname(cname.Length - 2).Replace("r", String.Empty))
            col = CInt(cname(cname.Length - 1).Replace("c", String.Empty))
        End If
    End Sub

    Protected Function GetRowControls(ByVal row As Integer) As List(Of Control)
        Dim ctlList As New List(Of Control)
        For c As Integer = 0 To UBound(TableControls, 2)
            ' row is 1-based, and the list runs from left to right.
            ctlList.Add(TableControls(row - 1, c))
        Next
        Return ctlList
    End Function

    Protected Sub LoadControlsToMemory()
        Try
            'Initialize all controls here
            ReDim TableControls(RowCount - 1, ColumnCount - 1)
            ReDim HeaderControls(ColumnCount - 1)
            ReDim SelControls(RowCount - 1)

            If HeaderExists Then
                'header includes cursors
                For c As Integer = 0 To ColumnCount - 1
                    ' Header labels receive 1-based column numbers so that they match LoadHeader's
                    ' TableColumns-style values.
                    Dim lbl As New Label() With {.Text = LoadHeader(c + 1), .Name = FormatControlName("uiHeader", 0, c + 1), .Visible = True, .AutoSize = True}
                    HeaderControls(c) = lbl
                Next
            End If

            For r As Integer = 0 To RowCount - 1
                For c As Integer = 0 To ColumnCount - 1
                    Dim ctl As Control = LoadControl(r + 1, c + 1)
                    ctl.Name = FormatControlName("uiCtl", r + 1, c + 1)
                    ctl.Visible = True
                    AddEventHandler(ctl, c + 1)
                    TableControls(r, c) = ctl
                Next
            Next

            If SelectExists Then
                'Create the character that selects
                For r As Integer = 0 To RowCount - 1
                    Dim pb As New PictureBox() With {.Name = FormatControlName("uiSel", r + RowStart, 0), .Dock = DockStyle.Fill}
                    AddHandler pb.Click, AddressOf RowSel
                    SelControls(r) = pb
                Next
            End If

        Catch ex As Exception
            log.Error(ex)
        End Try
    End Sub

    ''' <summary>
    ''' r is 1-based. A value outside 1 to the row count leaves every row unselected and OK
    ''' disabled, because UnselRows has already run.
    ''' </summary>
    Protected Sub SelectRow(ByVal r As Integer)
        'Select the character on first row
        If Not SelectExists Then Exit Sub
        UnselRows()
        If r > SelControls.Length Or r < 1 Then Exit Sub
        Dim ndx As Integer = r - 1
        ' Each selector gets its own clone of the marker image, and UnselRows disposes it later.
        DirectCast(SelControls(ndx), PictureBox).Image = CType(frm.uiSel.Image.Clone(), Drawing.Image)
        frm.uibtnOK.Enabled = True
    End Sub

#End Region

#Region "Handlers"

    ''' <summary>
    ''' Clicking a selector clears every other row and marks this one, so at most one row is marked.
    ''' </summary>
    Private Sub RowSel(ByVal sender As Object, ByVal e As EventArgs)
        UnselRows()
        Dim pb As PictureBox = DirectCast(sender, PictureBox)
        pb.Image = CType(frm.uiSel.Image.Clone(), Drawing.Image)
        frm.uibtnOK.Enabled = True
    End Sub

    Private Sub UnselRows()
        'Unselect all rows
        frm.uibtnOK.Enabled = False
        ' Each marker clone is detached and then disposed; OK stays disabled until a row is marked
        ' again.
        For Each ctl As Control In SelControls
            Dim img As Drawing.Image = DirectCast(ctl, PictureBox).Image
            DirectCast(ctl, PictureBox).Image = Nothing
            If img IsNot Nothing Then img.Dispose()
        Next
    End Sub

    Private Sub uibtnCancel_Click(ByVal sender As Object, ByVal e As EventArgs)
        frm.DialogResult = DialogResult.Cancel
        frm.Close()
    End Sub

    Private Sub uibtnOK_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' AndAlso means SaveData runs only after ValidateData passes, and a failure in either
        ' keeps the dialog open. The first selector that has an image gives the 1-based
        ' SelectedIndex.
        If ValidateData() AndAlso SaveData() Then
            If SelectExists Then
                Dim cnt As Integer = 1
                For Each ctl As Control In SelControls
                    If DirectCast(ctl, PictureBox).Image IsNot Nothing Then
                        SelectedIndex = cnt
                        Exit For
                    End If
                    cnt += 1
                Next
            End If
            frm.DialogResult = DialogResult.OK
            frm.Close()
        End If
    End Sub
#End Region

End Class
