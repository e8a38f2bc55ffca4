' Runs a modal dialog that edits a diagram's canvas size, paper size, orientation and page-break
' display, and stores the last-page scaling choices in user settings. The overloaded ShowDialog
' must be used: it stores the caller's PageSettings object, fills the controls while _initializing
' is set, and only then shows the form. The canvas size can be typed as an actual size in the
' selected units or as a number of pages, and the edit handlers keep the two pairs of editors in
' step through ConvertUnits. Apply (and OK, which clicks Apply) writes the values back into the
' same PageSettings object and raises OnApplySettings.
Imports System.Drawing.Printing
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities
Public Class DiagramPageSetupDialog

#Region " Class Fields "
    ''' <summary>
    ''' The member order must match the order of the uiUnitsGroup items, because the selected index
    ''' is stored straight into _currentUnits and index 2 is Pixels.
    ''' </summary>
    Private Enum Units
        Inches
        centiMeters
        Pixels
        PagesWide
        PagesHigh
    End Enum

    'Limits for pics
    Const MAX_PIXELS = 32000 ' This can be as defined by .Net as 1073741823  ( Max int )
    Const MIN_PIXELS = 1000 ' was 948, (4 inches at 237 d.p.i)

    ''' <summary>
    ''' Column names of the table built by LoadPaperSizes, used for combo rows and DataTable.Select
    ''' filters.
    ''' </summary>
    Private Const NAME_FIELD As String = "Name"
    Private Const HEIGHT_IN_FIELD As String = "Height_in"
    Private Const HEIGHT_MM_FIELD As String = "Height_mm"
    Private Const WIDTH_IN_FIELD As String = "Width_in"
    Private Const WIDTH_MM_FIELD As String = "Width_mm"

    ''' <summary>
    ''' Units of the text in uiActualWidth and uiActualHeight. The units handler must update it
    ''' before it sets new editor values, so that the change handlers convert with the new units.
    ''' </summary>
    Private _currentUnits As Units = Units.Pixels
    Private _initializing As Boolean

    Private _stdPaperTable As DataTable
    ''' <summary>
    ''' The caller's own object, not a copy. Orientation and paper size are written to it as soon as
    ''' their controls change, and the canvas size is written on Apply.
    ''' </summary>
    Private _pageSettings As PageSettings

    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.ScreenLibrary.DiagramPageSetupDialog")

    Public Event OnApplySettings(sender As Object, e As PageSettingsEventArgs)
#End Region

    Public Class PageSettings
        ''' <summary>
        ''' Canvas size is in pixels. PaperSize uses hundredths of an inch, so Letter is 850 x 1100.
        ''' </summary>
        Public Property CanvasSize As Size = New Size(MAX_PIXELS, MAX_PIXELS)
        Public Property Orientation As PageOrientation = PageOrientation.Portrait
        Public Property PaperSize As PaperSize = New PaperSize("Letter", 850, 1100)
        Public Property ShowPageBreaks As Boolean = False

        Public Overrides Function ToString() As String
            Return String.Format("CanvasSize: {0}.  PaperSize: {1}.  Orientation: {2}.  ShowPageBreaks: {3}", CanvasSize, PaperSize, Orientation, ShowPageBreaks)
        End Function
    End Class

    Public Class PageSettingsEventArgs
        Inherits EventArgs
        Public Property Settings As PageSettings
    End Class

    ''' <summary>
    ''' The flag stays set only while the controls are filled, so the paper-size handler updates its
    ''' labels without overwriting PaperSize or the page counts.
    ''' </summary>
    Public Overloads Function ShowDialog(owner As IWin32Window, settings As PageSettings) As DialogResult
        _initializing = True

        _pageSettings = settings
        InitializeScreen()

        _initializing = False

        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' get what the string in the edit box would be if the units changed
    ''' </summary>
    Private Function ConvertUnits(value As String, fromUnits As Units, toUnits As Units) As String
        ' Values are passed around as strings taken from the editors. Results from inches, cm and
        ' pixels are rounded to two decimals or to whole pixels, and page-based results are not
        ' rounded.
        If toUnits = fromUnits Then
            Return value
        End If

        ' Page counts are only computed from pixels. For example, PagesWide to PagesHigh goes
        ' PagesWide to Pixels through the recursive call, then Pixels to PagesHigh below.
        If toUnits = Units.PagesHigh OrElse toUnits = Units.PagesWide Then
            'Convert to pixels first because the other units are relative.
            value = ConvertUnits(value, fromUnits, Units.Pixels)
            fromUnits = Units.Pixels
        End If

        ' The screen DPI of this form's Graphics sets pixels per inch, so the same pixel count
        ' maps to different inches on different displays.
        Using g As Graphics = Me.CreateGraphics()
            Select Case fromUnits

                Case Units.centiMeters
                    Select Case toUnits
                        Case Units.Inches
                            value = Math.Round(Convert.ToSingle(value) / 2.54, 2).ToString()

                        Case Units.Pixels
                            ' Example at 96 DPI: 2.54 cm is 1 inch, which becomes 96 pixels.
                            value = Convert.ToInt32(Convert.ToSingle(value) * g.DpiX / 2.54).ToString()

                    End Select

                Case Units.Inches

                    Select Case toUnits
                        Case Units.centiMeters
                            value = Math.Round(Convert.ToSingle(value) * 2.54, 2).ToString()

                        Case Units.Pixels
                            value = Convert.ToInt32(Convert.ToSingle(value) * g.DpiX).ToString()
                    End Select

                'TfS 578 to enforce integer
                Case Units.Pixels
                    Select Case toUnits
                        Case Units.centiMeters
                            ' Example at 96 DPI: 1000 px is 10.4166 in, which becomes 26.46 cm.
                            value = Math.Round(2.54 * (Convert.ToInt32(value) / g.DpiX), 2).ToString()

                        Case Units.Inches
                            value = Math.Round(Convert.ToInt32(value) / g.DpiX, 2).ToString()

                        Case Units.PagesHigh
                            ' Page height in inches is the paper's Height/100 in portrait and its
                            ' Width/100 in landscape. Letter in portrait at 96 DPI is 11 * 96 =
                            ' 1056 px per page, so 2112 px gives 2 pages high.
                            If _pageSettings.Orientation = PageOrientation.Portrait Then
                                value = Math.Round(CDbl(value) / ((_pageSettings.PaperSize.Height / 100.0) * g.DpiY), 2).ToString()
                            Else
                                value = Math.Round(CDbl(value) / ((_pageSettings.PaperSize.Width / 100.0) * g.DpiY), 2).ToString()
                            End If

                        Case Units.PagesWide
                            If _pageSettings.Orientation = PageOrientation.Portrait Then
                                value = Math.Round(CDbl(value) / ((_pageSettings.PaperSize.Width / 100.0) * g.DpiX), 2).ToString()
                            Else
                                value = Math.Round(CDbl(value) / ((_pageSettings.PaperSize.Height / 100.0) * g.DpiX), 2).ToString()
                            End If
                    End Select

                ' Despite its name, height holds the page width in inches for the current
                ' orientation. For example, 2 pages wide on portrait Letter is 2 * 8.5 = 17 in, or
                ' 1632 px at 96 DPI.
                Case Units.PagesWide
                    Dim height As Double
                    If _pageSettings.Orientation = PageOrientation.Portrait Then
                        height = (_pageSettings.PaperSize.Width / 100.0)
                    Else
                        height = (_pageSettings.PaperSize.Height / 100.0)
                    End If

                    Select Case toUnits
                        Case Units.centiMeters
                            value = height * 2.54 * CDbl(value)

                        Case Units.Inches
                            value = height * CDbl(value)

                        Case Units.Pixels
                            value = height * CDbl(value) * g.DpiX
                    End Select

                Case Units.PagesHigh
                    Dim height As Double
                    If _pageSettings.Orientation = PageOrientation.Portrait Then
                        height = (_pageSettings.PaperSize.Height / 100.0)
                    Else
                        height = (_pageSettings.PaperSize.Width / 100.0)
                    End If

                    Select Case toUnits
                        Case Units.centiMeters
                            value = height * 2.54 * CDbl(value)

                        Case Units.Inches
                            value = height * CDbl(value)

                        Case Units.Pixels
                            value = height * CDbl(value) * g.DpiY
                    End Select

            End Select
        End Using

        Return value
    End Function

    Private Sub InitializeScreen()
        ' The table must be loaded before FindPaperSize queries it. FindPaperSize must run before
        ' the loop below, because it replaces the paper name with a name from the table so the
        ' combo match can succeed.
        LoadPaperSizes()
        FindPaperSize()

        uiPortrait.Checked = _pageSettings.Orientation = PageOrientation.Portrait
        uiLandscape.Checked = _pageSettings.Orientation = PageOrientation.Landscape

        For Each item As DataRowView In uiPaperSizes.Items
            If item(NAME_FIELD).ToString = _pageSettings.PaperSize.PaperName Then
                uiPaperSizes.SelectedItem = item
                Exit For
            End If
        Next

        uiShowPageBreaks.Checked = _pageSettings.ShowPageBreaks

        ' Selecting Pixels here makes the conversions below pass the pixel canvas size through
        ' unchanged while _currentUnits is Pixels.
        uiUnitsGroup.SelectedIndex = 2 'pixels

        uiActualSize.Checked = True

        uiActualWidth.Properties.IsFloatValue = False
        uiActualHeight.Properties.IsFloatValue = False

        uiActualWidth.Text = ConvertUnits(_pageSettings.CanvasSize.Width.ToString, _currentUnits, Units.Pixels)
        uiActualHeight.Text = ConvertUnits(_pageSettings.CanvasSize.Height.ToString, _currentUnits, Units.Pixels)

        ' Unchecking leaves the page editors disabled, so the texts set next do not feed back into
        ' the actual-size editors.
        uiPageSize.Checked = False

        uiPageHeight.Properties.IsFloatValue = True
        uiPageWidth.Properties.IsFloatValue = True

        uiPageHeight.Text = ConvertUnits(_pageSettings.CanvasSize.Height.ToString, _currentUnits, Units.PagesHigh)
        uiPageWidth.Text = ConvertUnits(_pageSettings.CanvasSize.Width.ToString, _currentUnits, Units.PagesWide)

        uiShrinkLastPage.Checked = ConfigSettings.UserSettings.Get.DiagramView.ScaleLastPage

        Dim scaleValue = ConfigSettings.UserSettings.Get.DiagramView.ScaleValue
        ' A stored zero leaves the scale editor at its designer value. Otherwise the value is held
        ' as a percentage, so 75 shows as 0.75.
        If scaleValue <> 0 Then
            uiPageScale.EditValue = scaleValue / 100
        End If

    End Sub

    Private Sub FindPaperSize()
        Dim targetSize As PaperSize = _pageSettings.PaperSize

        ' Hundredths of an inch become inches, so 850 becomes 8.5, matching the table's Width_in
        ' values.
        Dim targetWidth = targetSize.Width / 100
        Dim targetHeight = targetSize.Height / 100

        'Look for paper sizes with the same name.
        Dim filter = String.Format("Name = '{0}'", targetSize.PaperName)
        Dim dataRows = _stdPaperTable.Select(filter)
        ' A name match replaces the dimensions with the table's values, converted back to
        ' hundredths of an inch.
        If dataRows.Count > 0 Then
            'Found one.
            targetWidth = CInt(Convert.ToSingle(dataRows(0)(WIDTH_IN_FIELD).ToString()) * 100)
            targetHeight = CInt(Convert.ToSingle(dataRows(0)(HEIGHT_IN_FIELD).ToString()) * 100)

            Dim size As New PaperSize(dataRows(0)(NAME_FIELD).ToString, Convert.ToInt32(targetWidth), Convert.ToInt32(targetHeight))
            _pageSettings.PaperSize = size

            Return
        End If

        'No matches, look for paper sizes with same dimensions.
        Dim paperName As String = String.Empty
        ' The first query swaps width and height, so a landscape-sized paper still matches its
        ' portrait row. The second query tries the dimensions as given. dataRows holds whichever
        ' query matched, and the row lookup below relies on that.
        filter = String.Format("Width_in = '{0}' and Height_in = '{1}'", targetHeight, targetWidth)
        dataRows = _stdPaperTable.Select(filter)
        If dataRows.Count > 0 Then
            paperName = dataRows(0)(NAME_FIELD).ToString()
        Else
            filter = String.Format("Width_in = '{0}' and Height_in = '{1}'", targetWidth, targetHeight)
            dataRows = _stdPaperTable.Select(filter)
            If dataRows.Count > 0 Then
                paperName = dataRows(0)(NAME_FIELD).ToString()
            End If
        End If

        ' When nothing matches, PaperSize keeps its incoming value and the combo selection in
        ' InitializeScreen finds no item.
        If Not String.IsNullOrEmpty(paperName) Then
            targetWidth = CInt(Convert.ToSingle(dataRows(0)(WIDTH_IN_FIELD).ToString()) * 100)
            targetHeight = CInt(Convert.ToSingle(dataRows(0)(HEIGHT_IN_FIELD).ToString()) * 100)

            Dim size As New PaperSize(paperName, Convert.ToInt32(targetWidth), Convert.ToInt32(targetHeight))
            _pageSettings.PaperSize = size
        End If
    End Sub

    Private Sub LoadPaperSizes()
        Dim version As String = AppDatabase.ReadSystemSettingShared(SystemSettingEnum.DatabaseVersion)

        Dim sql As New System.Text.StringBuilder

        ' The query depends on the stored database version. Versions 1.1 and 1.2 concatenate the
        ' size columns directly, while other versions format them with STR to one decimal for
        ' inches and none for mm. ANSI rows show inch sizes, ISO rows show mm sizes, and rows are
        ' ordered by Style, then PaperID.
        If Not String.IsNullOrEmpty(version) Then
            If version.Equals("1.1") OrElse version.Equals("1.2") Then
                sql.AppendLine("SELECT PaperID, Style, Name, Width_in, Height_in, Width_mm, Height_mm,")
                sql.AppendLine("Name + '  (' + Width_in + ' X ' + Height_in + ') in' AS DisplayString")
                sql.AppendLine("FROM StdPaperSizes")
                sql.AppendLine("WHERE (Style = 'ANSI')")
                sql.AppendLine("UNION")
                sql.AppendLine("SELECT PaperID, Style, Name, Width_in, Height_in, Width_mm, Height_mm,")
                sql.AppendLine("Name + '  (' + Width_mm + ' X ' + Height_mm + ') mm' AS DisplayString")
                sql.AppendLine("FROM StdPaperSizes AS StdPaperSizes_1")
                sql.AppendLine("WHERE (Style = 'ISO')")
                sql.AppendLine("ORDER BY Style, PaperID")
            Else
                sql.AppendLine("SELECT PaperID, Style, Name, Width_in, Height_in, Width_mm, Height_mm,")
                sql.AppendLine("Name + '  (' + LTRIM(STR(Width_in,4,1)) + ' X ' + LTRIM(STR(Height_in,4,1)) + ') in' AS DisplayString")
                sql.AppendLine("FROM StdPaperSizes")
                sql.AppendLine("WHERE (Style = 'ANSI')")
                sql.AppendLine("UNION")
                sql.AppendLine("SELECT PaperID, Style, Name, Width_in, Height_in, Width_mm, Height_mm,")
                sql.AppendLine("Name + '  (' + LTRIM(STR(Width_mm,4,0)) + ' X ' + LTRIM(STR(Height_mm,4,0)) + ') mm' AS DisplayString")
                sql.AppendLine("FROM StdPaperSizes AS StdPaperSizes_1")
                sql.AppendLine("WHERE (Style = 'ISO')")
                sql.AppendLine("ORDER BY Style, PaperID")
            End If
        End If

        Using db As New AppDatabase
            ' The same table feeds the combo and the Select filters in FindPaperSize.
            _stdPaperTable = db.GetTable(sql.ToString)
            uiPaperSizes.DataSource = _stdPaperTable
            uiPaperSizes.DisplayMember = "DisplayString"
        End Using
    End Sub

    ''' <summary>
    ''' Recomputes the page counts from the unchanged actual size after the paper or orientation
    ''' changes. When the page editors are enabled, their change handler then converts the new
    ''' counts back into the actual editors.
    ''' </summary>
    Private Sub UpdateCanvasLayout()
        uiPageHeight.Text = ConvertUnits(uiActualHeight.EditValue.ToString, _currentUnits, Units.PagesHigh)
        uiPageWidth.Text = ConvertUnits(uiActualWidth.EditValue.ToString, _currentUnits, Units.PagesWide)
    End Sub

    Private Sub uiOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOK.Click
        ' Runs the Apply handler first, so settings are saved and the event is raised before the
        ' dialog closes.
        uiApply.PerformClick()

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub uiCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub uiApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiApply.Click
        'Save Settings changes
        ConfigSettings.UserSettings.Get.DiagramView.ScaleLastPage = uiShrinkLastPage.Checked

        ' Stored as a percentage: 0.75 in the editor is saved as 75, which InitializeScreen
        ' divides back.
        ConfigSettings.UserSettings.Get.DiagramView.ScaleValue = CDbl(uiPageScale.EditValue) * 100

        ' The canvas always comes from the actual-size editors, whichever mode is checked. The
        ' page editors only mirror them. The converted strings are turned into integers
        ' implicitly.
        _pageSettings.CanvasSize = New Size(ConvertUnits(uiActualWidth.Text, _currentUnits, Units.Pixels),
                                            ConvertUnits(Me.uiActualHeight.Text, _currentUnits, Units.Pixels))

        _pageSettings.ShowPageBreaks = uiShowPageBreaks.Checked

        _pageSettings.Orientation = If(uiPortrait.Checked, PageOrientation.Portrait, PageOrientation.Landscape)

        ' Subscribers receive the same object that was passed to ShowDialog.
        RaiseEvent OnApplySettings(Me, New PageSettingsEventArgs With {.Settings = _pageSettings})

    End Sub

    Private Sub uiActualSize_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uiPageSize.CheckedChanged, uiActualSize.CheckedChanged
        If sender Is uiActualSize Then
            ' The two check boxes behave like a radio pair. The Equals guard skips the assignment
            ' once they already disagree, which stops each change from re-entering this handler
            ' without end.
            If Not uiPageSize.Checked.Equals(Not uiActualSize.Checked) Then
                uiPageSize.Checked = Not uiActualSize.Checked
            End If
        ElseIf sender Is uiPageSize Then
            If Not uiActualSize.Checked.Equals(Not uiPageSize.Checked) Then
                uiActualSize.Checked = Not uiPageSize.Checked
            End If
        End If

        ' The Enabled state also gates the edit handler below, so only the active pair of editors
        ' drives the other.
        uiActualHeight.Enabled = uiActualSize.Checked
        uiActualWidth.Enabled = uiActualSize.Checked

        uiPageHeight.Enabled = uiPageSize.Checked
        uiPageWidth.Enabled = uiPageSize.Checked
    End Sub

    Private Sub uiActualHeight_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles uiActualHeight.EditValueChanged, uiActualWidth.EditValueChanged, uiPageScale.EditValueChanged, uiPageWidth.EditValueChanged, uiPageHeight.EditValueChanged
        ' The Enabled checks stop the values bouncing back and forth: a change written into a
        ' disabled editor is ignored here, so each edit converts in one direction only.
        If sender Is uiActualHeight AndAlso uiActualHeight.Enabled Then
            uiPageHeight.Text = ConvertUnits(uiActualHeight.EditValue.ToString, _currentUnits, Units.PagesHigh)
        ElseIf sender Is uiActualWidth AndAlso uiActualWidth.Enabled Then
            uiPageWidth.Text = ConvertUnits(uiActualWidth.EditValue.ToString, _currentUnits, Units.PagesWide)
        ElseIf sender Is uiPageHeight AndAlso uiPageHeight.Enabled Then
            uiActualHeight.Text = ConvertUnits(uiPageHeight.EditValue.ToString, Units.PagesHigh, _currentUnits)
        ElseIf sender Is uiPageWidth AndAlso uiPageWidth.Enabled Then
            uiActualWidth.Text = ConvertUnits(uiPageWidth.EditValue.ToString, Units.PagesWide, _currentUnits)
        End If
    End Sub

    Private Sub uiPaperSizes_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles uiPaperSizes.SelectedIndexChanged
        Dim item As DataRowView = TryCast(uiPaperSizes.SelectedItem, DataRowView)

        If item IsNot Nothing Then
            uiPrintHeight_in.Text = item(HEIGHT_IN_FIELD).ToString()
            uiPrintHeight_mm.Text = item(HEIGHT_MM_FIELD).ToString()
            uiPrintWidth_in.Text = item(WIDTH_IN_FIELD).ToString()
            uiPrintWidth_mm.Text = item(WIDTH_MM_FIELD).ToString()

            ' During initialization PaperSize has already been set by FindPaperSize, so only the
            ' labels are updated.
            If Not _initializing Then

                ' Inches from the table are scaled to hundredths of an inch, so 8.5 becomes 850,
                ' as PaperSize expects.
                Dim targetWidth As Integer = Convert.ToSingle(item(WIDTH_IN_FIELD).ToString()) * 100
                Dim targetHeight As Integer = Convert.ToSingle(item(HEIGHT_IN_FIELD).ToString()) * 100

                Dim theSize As New PaperSize(item(NAME_FIELD).ToString(), targetWidth, targetHeight)
                _pageSettings.PaperSize = theSize

                UpdateCanvasLayout()
            End If
        End If
    End Sub

    Private Sub uiUnitsGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles uiUnitsGroup.SelectedIndexChanged
        Dim oldUnits = _currentUnits

        ' The texts are read before _currentUnits changes, while they still hold values in the old
        ' units.
        Dim heightString As String = uiActualHeight.EditValue.ToString
        Dim widthString As String = uiActualWidth.EditValue.ToString

        ' Relies on the Units member order matching the group's item order.
        _currentUnits = uiUnitsGroup.SelectedIndex

        ' Whole pixels only, and decimals for every other unit.
        Dim bIsFloat As Boolean = _currentUnits <> Units.Pixels

        'give user Size in new units - the label will already have changed.
        uiActualHeight.Properties.IsFloatValue = bIsFloat
        ' The limits are set before the value, so the converted value falls within the new range.
        uiActualHeight.Properties.MaxValue = ConvertUnits(MAX_PIXELS, Units.Pixels, _currentUnits)
        uiActualHeight.Properties.MinValue = ConvertUnits(MIN_PIXELS, Units.Pixels, _currentUnits)

        'convert
        uiActualHeight.EditValue = ConvertUnits(heightString, oldUnits, _currentUnits)

        uiActualWidth.Properties.IsFloatValue = bIsFloat
        uiActualWidth.Properties.MaxValue = ConvertUnits(MAX_PIXELS, Units.Pixels, _currentUnits)
        uiActualWidth.Properties.MinValue = ConvertUnits(MIN_PIXELS, Units.Pixels, _currentUnits)

        uiActualWidth.EditValue = ConvertUnits(widthString, oldUnits, _currentUnits)
    End Sub

    Private Sub uiPortrait_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiPortrait.CheckedChanged, uiLandscape.CheckedChanged
        ' This runs for both radio buttons and is not gated by _initializing, so it also runs
        ' while InitializeScreen sets them.
        _pageSettings.Orientation = If(uiPortrait.Checked, PageOrientation.Portrait, PageOrientation.Landscape)
        UpdateCanvasLayout()
    End Sub

    Private Sub uiShrinkLastPage_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles uiShrinkLastPage.CheckedChanged
        ' The scale editor only applies when the last page is shrunk.
        Me.uiPageScalePanel.Enabled = Me.uiShrinkLastPage.Checked
    End Sub
End Class
