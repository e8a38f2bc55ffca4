Imports System
Imports System.Windows.Forms

''' <summary>
''' dynamically creates table in SelEditChannel form used to pick or edit a set of repeating controls
''' </summary>
Friend MustInherit Class SelEditController

#Region " Private Members "

    'current starting rows and columns
    Private Property RowStart As Integer = 0
    ''' <summary>
    ''' These are offsets into the layout panel: 1 when a header row or selection column
    ''' occupies index 0, otherwise 0.
    ''' </summary>
    Private Property ColumnStart As Integer = 0

    ''' <summary>
    ''' Holds controls used to show selected index
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property SelControls As Control()


#Region " Members "

    ' Our high-level host window
    Private frm As SelEdit

    ' Next are the table data structures.

    ''' <summary>
    ''' Holds the controls used on the the header row
    ''' </summary>
    ''' <remarks></remarks>
    Private Property HeaderControls As Control()

    ''' <summary>
    ''' Holds the controls used in the table cells.
    ''' </summary>
    ''' <remarks></remarks>
    Private Property TableControls As Control(,)

    ''' <summary>Our logger object.</summary>
    Private ReadOnly log As TracerX.Logger =
        TracerX.Logger.GetLogger( _
            "Basler.BESTCOMSPro.DataLoggers.SelEditController")

    ''' <summary>Controls whether there is a selection column.</summary>
    Private _SelectExists As Boolean = True

    'index of the row initially selected
    Private _SelectedIndex As Integer = -1

#End Region

#End Region

#Region " Abstract Members "

    ''' <summary>
    ''' Sets the row/column counts of the table.
    ''' </summary>
    ''' <remarks></remarks>
    Protected MustOverride Sub Initialize()

    ''' <summary>
    ''' Creates the control shown in the given table cell.
    ''' </summary>
    ''' <param name="row">one-based row</param>
    ''' <param name="col">one-based column</param>
    ''' <remarks></remarks>
    Protected MustOverride Function LoadControl(row As Integer, col As Integer) As Control

#End Region

    ''' <summary>
    ''' Initiailze the form and set event handlers
    ''' </summary>
    ''' <param name="f">reference to the form to be initialized</param>
    ''' <remarks></remarks>
    Public Sub Initialize(f As SelEdit)

        ' This must be called before LoadControls, since every later step uses frm.
        frm = f

        'attach events to hosted controls
        AddHandler f.uibtnOK.Click, AddressOf uiBtnOK_Click
        AddHandler f.uibtnCancel.Click, AddressOf uiBtnCancel_Click
        AddHandler f.FormClosing, AddressOf FormClosing

    End Sub

#Region " Property Overrides "

    ''' <summary>
    '''   Gets or sets the height of each row. </summary>
    Protected Property RowHeight() As Integer = 32

    ''' <summary>
    '''   Gets or sets the number of columns of data. </summary>
    Protected Property ColumnCount() As Integer = 1

    ''' <summary>
    '''   Gets or sets the number of data rows. </summary>
    Protected Property RowCount() As Integer = 2

    ''' <summary>
    '''   Gets or sets a value indicating whether our grid will contain a 
    '''   header row. </summary>
    Protected Property HeaderExists() As Boolean = True

    ''' <summary>Gets or sets a value indicating whether our grid will contain a 
    '''   selection indicator column. </summary>
    Protected Property SelectExists() As Boolean
        Get

            Return _SelectExists

        End Get
        Set(value As Boolean)

            _SelectExists = value

        End Set
    End Property

    'index of row initially selected
    Public Property SelectedIndex As Integer
        Get
            Return _SelectedIndex
        End Get
        Set(value As Integer)
            _SelectedIndex = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Load the controls onto the form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub LoadControls()

        'set the row/col counts, allowing, or disallowing optional elements
        Initialize()
        ' Order matters: Initialize sets the row and column counts that LoadForm uses to size
        ' the arrays.
        LoadForm()
        FormLoaded()

    End Sub

    ''' <summary>
    ''' Handles Form Closing event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FormClosing(sender As Object, e As EventArgs)
        FormClosing()
    End Sub

    ''' <summary>
    ''' this handles the form OnLoad event.  The display object must be initialized prior to
    ''' showing the form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LoadForm(ByVal sender As Object, ByVal e As System.EventArgs)

        'set the row/col counts, allowing, or disallowing optional elements
        Initialize()
        LoadForm()
        FormLoaded()

    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Add event handlers to event controls
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub AddEventHandler(ctl As Control, col As Integer)
        'stub for overriding class
    End Sub

    ''' <summary>Perform actions that must occur when a form closes.</summary>
    Protected Overridable Sub FormClosing()

        ' Cancel event handlers.
        RemoveHandler frm.Load, AddressOf LoadForm
        ' This detaches the form-level handlers so the controller can be released once the
        ' form closes.
        RemoveHandler frm.uibtnOK.Click, AddressOf uiBtnOK_Click
        RemoveHandler frm.uibtnCancel.Click, AddressOf uiBtnCancel_Click
        RemoveHandler frm.FormClosing, AddressOf FormClosing

        'remove the event handlers from the event controls
        RemoveCtrlEventHandlers()
    End Sub

    ''' <summary>Perform actions that must occur when the form is loaded.</summary>
    Protected Overridable Sub FormLoaded()

    End Sub

    ''' <summary>
    ''' Retrieves the data from the form/user
    ''' </summary>
    ''' <returns>True, unless something failed</returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetData() As Boolean

        Return False

    End Function

    ''' <summary>
    ''' Responsible for the initialization of the display object.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub LoadForm()

        'Load the implementing class's controls into memory.
        LoadControlsToMemory()

        'add the controls to the form
        AddControlsToForm()

        'force the initially selected row if it was set
        If (SelectedIndex <> -1) Then
            ' SelectedIndex is one-based, and -1 means no row is preselected.
            SelectRow(SelectedIndex)
        Else
            'disable the OK button if the table exists unselected
            If SelectExists Then
                ' With a selection column and nothing selected, OK stays disabled until a row
                ' is picked.
                frm.uibtnOK.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>Load the display of a given header.</summary>
    ''' <remarks>Makes a good first cut, but shouldn't be relied on alone.</remarks>
    Protected Overridable Function LoadHeader(ByVal col As Integer) As String

        Return String.Empty

    End Function

    ''' <summary>
    ''' Remove event handlers from event controls
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RemoveCtrlEventHandlers()

        For r As Integer = 1 To RowCount
            For c As Integer = 1 To ColumnCount
                Dim ctl As Control = GetControl(r, c)
                RemoveEventHandler(ctl, c)
            Next
        Next

    End Sub

    Protected Overridable Sub RemoveEventHandler(ctl As Control, col As Integer)
        'stub for overriding class
    End Sub

#End Region



#Region " Data Exchange "

    ''' <summary>Save the data from the display object.</summary>
    Protected Overridable Function SaveData() As Boolean

        Return True

    End Function

    ''' <summary>Perform any implementing class-specific data validation.</summary>
    Protected Overridable Function ValidateData() As Boolean

        Return True

    End Function

#End Region


#Region " Form Generation Methods "

    ''' <summary>Add controls to the grid.</summary>
    Protected Sub AddControlsToForm()

        Try
            With frm.uiTable
                .ColumnCount = ColumnCount + CInt(IIf(SelectExists, 1, 0))
                ' This count includes the header row. For example, 5 data rows with a header
                ' gives 6 layout rows, with data starting at index 1.
                .RowCount = If(HeaderExists, RowCount + 1, RowCount)
                If HeaderExists Then
                    RowStart = 1
                End If

                If SelectExists Then
                    'indicates column with select bullet exists
                    .ColumnStyles(0).SizeType = SizeType.Absolute
                    .ColumnStyles(0).Width = 36.0F
                    ColumnStart = 1

                End If

                'set all columns to autosize as they are defined by the implementing class
                .ColumnStyles.Clear()
                For c As Integer = 0 To .ColumnCount - 1
                    .ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                Next

                'set all rows to the specified fixed height clear existing rowstyles
                .RowStyles.Clear()
                For r As Integer = 0 To .RowCount - 1

                    ' Every row, header included, gets the same fixed height of RowHeight, 32
                    ' pixels by default.
                    .RowStyles.Add(New RowStyle(SizeType.Absolute, Me.RowHeight))
                Next

                If HeaderExists Then
                    For c As Integer = 0 To ColumnCount - 1
                        .Controls.Add(HeaderControls(c), c + ColumnStart, 0)
                    Next
                End If

                'add the table controls

                For r As Integer = 0 To RowCount - 1
                    For c As Integer = 0 To ColumnCount - 1
                        ' Cells are placed using the zero-based array index plus the header
                        ' and selection offsets.
                        .Controls.Add(TableControls(r, c), c + ColumnStart, r + RowStart)
                    Next
                Next

                'add select controls
                If SelectExists Then
                    For r As Integer = 0 To RowCount - 1
                        ' Selection picture boxes always sit in layout column 0, next to their
                        ' data row.
                        .Controls.Add(SelControls(r), 0, r + RowStart)

                    Next
                End If

                'hide template object
                frm.uiSel.Visible = False

            End With


            'Load form's data into controls
            GetData()

        Catch ex As Exception
            ' Errors are logged and swallowed, so a layout or data-load failure leaves a
            ' partly filled form open.
            log.Error(ex)

        End Try

    End Sub

#End Region

#Region " Supporting Methods "

    ''' <summary>Moves the form to the left by its own width.</summary>
    Protected Sub AlignRight()

        ' Only the form's left edge changes, so the form ends up with its right edge where its
        ' left edge was.
        frm.Left = frm.Left - frm.Width

    End Sub

#End Region

#Region " Utility Functions "


    ''' <summary>Converts row/column to control name.</summary>
    Protected Function FormatControlName(ByVal name As String, ByVal row As Integer, ByVal col As Integer) As String
        ' For example, ("uiCtl", 2, 3) gives "uiCtl_r2_c3"; GetControlRowCol reverses this
        ' format.
        Return String.Format("{0}_r{1}_c{2}", name, row.ToString, col.ToString)

    End Function

    ''' <summary>Retrieves the controls in a column.</summary>
    Protected Function GetColumnControls(ByVal col As Integer) As List(Of Control)

        Dim ctls As New List(Of Control)
        ' The column argument is one-based. The list holds one control per data row, in row
        ' order.
        For r As Integer = 0 To UBound(TableControls, 1)
            ctls.Add(TableControls(r, col - 1))
        Next

        Return ctls


    End Function

    ''' <summary>Retrieves the control with the specified row and column.</summary>
    Protected Function GetControl(ByVal row As Integer, ByVal col As Integer) As Control

        ' Row and column are one-based, so (1, 1) is TableControls(0, 0). Values out of range
        ' throw IndexOutOfRangeException.
        Return TableControls(row - 1, col - 1)

    End Function

    ''' <summary>Returns the row and column associated with a control, or zero is not on the table.</summary>
    Protected Sub GetControlRowCol(ByVal ctrl As Control, ByRef row As Integer, ByRef col As Integer)

        ' A name without "_" leaves row and col as the caller passed them.
        If ctrl.Name.Contains("_") Then

            'make row/col assignment
            Dim vals As String() = ctrl.Name.Split("_"c)
            ' Only the last two underscore-separated parts are read, so the base name may
            ' itself contain underscores. A non-numeric part throws InvalidCastException.
            row = CInt(vals(vals.Length - 2).Replace("r", String.Empty))
            col = CInt(vals(vals.Length - 1).Replace("c", String.Empty))

        End If

    End Sub

    ''' <summary>Returns list of controls in a given row</summary>
    Protected Function GetRowControls(row As Integer) As List(Of Control)

        Dim ctls As New List(Of Control)
        For c As Integer = 0 To UBound(TableControls, 2)
            ctls.Add(TableControls(row - 1, c))
        Next

        Return ctls

    End Function

    ''' <summary>Load the needed controls into memory.</summary>
    Protected Sub LoadControlsToMemory()
        Try

            'redim the header and table space
            ReDim TableControls(0 To RowCount - 1, 0 To ColumnCount - 1)
            ' The arrays are reallocated on every load, so the counts must be final before
            ' this runs.
            ReDim HeaderControls(0 To ColumnCount - 1)
            ReDim SelControls(0 To RowCount - 1)

            'create the header controls and name them so we can perform a left-to-right alignment search later
            If HeaderExists Then
                For c As Integer = 0 To ColumnCount - 1
                    Dim lbl As New Label With {.Text = LoadHeader(c + 1),
                                               .Name = FormatControlName("uiHeader", 0, c + 1),
                                               .Visible = True,
                                               .AutoSize = True}

                    HeaderControls(c) = lbl
                Next
            End If


            'Create the data controls and name them
            For r As Integer = 0 To RowCount - 1

                For c As Integer = 0 To ColumnCount - 1

                    Dim ctl As Control = LoadControl(r + 1, c + 1)
                    ' This overwrites any name LoadControl gave the control, so per-cell
                    ' lookups must use a child control's name or the array position.
                    ctl.Name = FormatControlName("uiCtl", r + 1, c + 1)
                    ctl.Visible = True

                    'add a generic event handler
                    AddEventHandler(ctl, c + 1)

                    'assign the control to the table
                    TableControls(r, c) = ctl

                Next
            Next

            'create selection controls
            If SelectExists Then

                For r As Integer = 0 To RowCount - 1

                    Dim ctrl As New PictureBox With {.Name = FormatControlName("uiSel", r + RowStart, 0), .Dock = DockStyle.Fill}
                    ' Each picture box gets the same handler; RowSel finds its row through the
                    ' sender.
                    AddHandler ctrl.Click, AddressOf RowSel  'add event handler
                    SelControls(r) = ctrl

                Next

            End If

        Catch ex As Exception
            log.Error(ex)

        End Try

    End Sub

    ''' <summary>select specified row (used when adding a row)</summary>
    Protected Sub SelectRow(r As Integer)

        'remove selection
        UnselRows()

        'add selection
        If (r <= SelControls.Length) And (r > 0) Then

            Dim c As Integer = r - 1  '(zero relative)
            ' The template image is cloned, so each picture box holds its own copy.
            ' Out-of-range values leave no row selected and OK disabled.
            CType(SelControls(c), PictureBox).Image = CType(frm.uiSel.Image.Clone, Image)
            frm.uibtnOK.Enabled = True

        End If

    End Sub

    ''' <summary>use the selControls pictureboxes to select which row</summary>
    Private Sub RowSel(sender As Object, e As System.EventArgs)

        'remove selection
        UnselRows()

        'add selection onto this row
        CType(sender, PictureBox).Image = CType(frm.uiSel.Image.Clone, Image)
        frm.uibtnOK.Enabled = True

    End Sub

    ''' <summary>Remove sel bullets</summary>
    Private Sub UnselRows()
        ' Every path that marks a row re-enables OK after this, so OK is enabled only while a
        ' bullet is shown.
        frm.uibtnOK.Enabled = False
        For Each c As Control In SelControls
            Dim img As Image = CType(c, PictureBox).Image
            CType(c, PictureBox).Image = Nothing
            If img IsNot Nothing Then img.Dispose()
        Next
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub uiBtnCancel_Click(sender As Object, e As EventArgs)

        frm.DialogResult = Windows.Forms.DialogResult.Cancel
        frm.Close()

    End Sub

    Private Sub uiBtnOK_Click(sender As Object, e As EventArgs)

        ' Validation runs first, and the AndAlso skips saving when it fails. The form then
        ' stays open.
        If ValidateData() AndAlso
            SaveData() Then

            'set selected index if selecting is allowed
            If SelectExists Then

                ' SelectedIndex becomes the one-based position of the first marked row. If
                ' none is marked, it keeps its previous value.
                Dim index As Integer = 1
                For Each c As Control In SelControls
                    If CType(c, PictureBox).Image IsNot Nothing Then
                        SelectedIndex = index
                        Exit For
                    End If
                    index += 1
                Next


            End If

            frm.DialogResult = DialogResult.OK
            frm.Close()
        End If

    End Sub

#End Region

End Class
