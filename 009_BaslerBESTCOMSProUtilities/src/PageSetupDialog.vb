' Keeps one shared set of page-setup values (printer, paper size, paper source, orientation, scale
' and margins) and a modal form for editing them. Most shared read properties call
' InitializePrintSettings first. That routine runs once per Initialized flag: it resolves the
' printer from the stored user settings, an installed printer or a no-printer fallback, then
' matches paper size and source by name, with fallbacks. The form's Load copies the resolved
' values into the controls, and choosing another printer reloads the size and source lists. OK
' writes the controls back to the stored user settings; any other close restores the stored
' printer name on the shared printer settings.
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.ConfigSettings

Imports Basler.TracerX

Public Class PageSetupDialog

    ''' <summary>
    ''' One shared form instance reused by ShowDialog; it is replaced only when missing or disposed.
    ''' </summary>
    Private Shared _dlg As New PageSetupDialog
    ''' <summary>
    ''' Shared by every instance and shared property; the print dialog edits its PrinterName
    ''' directly, which is why FormClosing restores the name unless OK was pressed.
    ''' </summary>
    Private Shared ReadOnly _printSettings As New DialogPrinterSettings
    ''' <summary>
    ''' The resolved values that the shared properties return; only InitializePrintSettings and
    ''' uiOK_Click assign them.
    ''' </summary>
    Private Shared _paperSize As PaperSize
    Private Shared _paperSource As PaperSource
    ''' <summary>
    ''' A query over the StdPaperSizes table rows, used wherever the printer reports no paper sizes.
    ''' </summary>
    Private Shared _stdPaperSizes As IEnumerable(Of PaperSize)

    ''' <summary>
    ''' Per-dialog working choice: seeded from the shared values at Load and replaced by a newly
    ''' picked printer's defaults, so Cancel leaves the shared values untouched.
    ''' </summary>
    Private _selectedPaperSize As PaperSize
    Private _selectedPaperSource As PaperSource

    Private Shared ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Utilities.PageSetupDialog")

    ''' <summary>
    ''' False makes the next InitializePrintSettings call resolve everything again; PaperName's
    ''' setter clears it.
    ''' </summary>
    Private Shared Property Initialized As Boolean = False

    ''' <summary>
    ''' Values match the uiScaleMode list index and the stored ScaleMode; the extra names are
    ''' aliases, so Fit, FitToSelection and FitToPage all equal 0, and Percent, Custom and
    ''' AdjustToPercentage all equal 1.
    ''' </summary>
    Public Enum ScaleMode
        FitToPage = 0
        AdjustToPercentage = 1
        ' ScreenLibrary (014) diagram printing.
        Custom = AdjustToPercentage
        FitToSelection = FitToPage
        ' MainLibrary (002) report printing.
        Percent = AdjustToPercentage
        Fit = FitToPage
    End Enum

    ' Indicate parent form for page setup dialog to be modal to.
    Public Overloads Shared Function ShowDialog(ByVal owner As Form) As DialogResult
        ' Creating a page setup dialog that is not modal causes a problem in XtraReports v14.1
        ' when dialog tries to access PrinterSettings.PaperSizes property. The dialog blocks after
        ' calling the PaperSizes getter. So the parent window can't close when then dialog is up. 
        ' This disposes and recreates that modeless dialog once again.
        If _dlg Is Nothing OrElse _dlg.IsDisposed Then
            ' Dispose modeless dialog.
            _dlg = Nothing

            ' Recreaate the page setup dialog.
            _dlg = New PageSetupDialog()
        End If

        ' Take ownership from old form.
        _dlg.Owner = Nothing

        ' Assign new owner form.
        _dlg.Owner = owner

        ' Return value from new dialog.
        Return _dlg.ShowDialog()
    End Function

    ''' <summary>
    ''' Resolves the shared settings before copying them into the working fields, because
    ''' LoadPaperSizes and LoadPaperSources select entries by the working fields' names. Orientation
    ''' and scale mode are stored as list indexes and assigned straight to SelectedIndex.
    ''' </summary>
    Private Sub PageSetupDialog_Load(sender As Object, e As EventArgs) Handles Me.Load

        InitializePrintSettings()

        _selectedPaperSize = _paperSize
        _selectedPaperSource = _paperSource

        LoadPaperSizes()
        LoadPaperSources()

        ' Init dialog with current printer settings.
        uiOrientationMode.SelectedIndex = UserSettings.Get().GlobalPrintSettings.Orientation

        uiPrinter.Text = _printSettings.PrinterName

        uiScaleMode.SelectedIndex = UserSettings.Get().GlobalPrintSettings.ScaleMode
        uiScalePercentValue.Value = UserSettings.Get().GlobalPrintSettings.ScalePercent
    End Sub

    ''' <summary>
    ''' Rounds the printer's default-page hard margins up, using X for left and right and Y for top
    ''' and bottom. Example: HardMarginX 12.4 and HardMarginY 16 give Margins(13, 13, 16, 16). With
    ''' no usable printer the access throws, both stay 0 and the result is Margins(0, 0, 0, 0).
    ''' </summary>
    Public Shared ReadOnly Property MinMargins As Margins
        Get

            InitializePrintSettings()

            Dim x = 0
            Dim y = 0

            Try
                If _printSettings.DefaultPageSettings IsNot Nothing Then
                    x = Math.Ceiling(_printSettings.DefaultPageSettings.HardMarginX)
                    y = Math.Ceiling(_printSettings.DefaultPageSettings.HardMarginY)
                End If
            Catch exc As InvalidPrinterException
                ' Here in the case that there is no Kyocera printer driver installed.
            End Try

            Return New Margins(x, x, y, y)
        End Get
    End Property

    ''' <summary>
    ''' Adds the stored user margin to the hard margin on each side. Example: stored Left 10 with
    ''' MinMargins.Left 13 gives 23. Every uninitialized pass resets the stored margins to 10, 10,
    ''' 50 and 25, so those are the values read right after initialization.
    ''' </summary>
    Public Shared ReadOnly Property Margins As Margins
        Get
            InitializePrintSettings()

            Dim settings = UserSettings.Get().GlobalPrintSettings

            Dim mins = MinMargins

            Return New Margins(settings.LeftMargin + mins.Left, settings.RightMargin + mins.Right, settings.TopMargin + mins.Top, settings.BottomMargin + mins.Bottom)
        End Get
    End Property

    Public Shared ReadOnly Property Orientation As PageOrientation
        Get
            InitializePrintSettings()
            Return UserSettings.Get().GlobalPrintSettings.Orientation
        End Get
    End Property

    Public Shared ReadOnly Property PaperSize As PaperSize
        Get
            InitializePrintSettings()

            Return _paperSize
        End Get
    End Property

    ''' <summary>
    ''' An invalid printer reaches the fallback too, because DialogPrinterSettings returns an empty
    ''' collection for it.
    ''' </summary>
    Public Shared ReadOnly Property PaperSizeCollection As IEnumerable(Of PaperSize)
        Get
            InitializePrintSettings()

            ' Here in the case that there is no Kyocera printer driver installed and the settings paper sizes 
            ' collection is empty.
            If _printSettings.PaperSizes Is Nothing OrElse _printSettings.PaperSizes.Count = 0 Then
                Return _stdPaperSizes
            Else
                ' The cast is needed because PaperSizeCollection is not generic.
                Return From paper In _printSettings.PaperSizes Select DirectCast(paper, PaperSize)
            End If
        End Get
    End Property

    Public Shared ReadOnly Property PrinterName As String
        Get
            InitializePrintSettings()

            Return _printSettings.PrinterName
        End Get
    End Property

    ''' <summary>
    ''' Width and height come from PaperSize in hundredths of an inch and are not swapped for
    ''' landscape.
    ''' </summary>
    Public Shared ReadOnly Property PageSize As Size
        Get
            InitializePrintSettings()

            Return New Size(PaperSize.Width, PaperSize.Height)
        End Get
    End Property

    ''' <summary>
    ''' Setting stores the name, then forces a full re-resolve so that PaperSize picks the matching
    ''' entry. If nothing matches, the fallback rules in InitializePrintSettings apply; when no
    ''' printers are installed, they can overwrite the stored name.
    ''' </summary>
    Public Shared Property PaperName As String
        Get
            Return PaperSize.PaperName
        End Get
        Set(value As String)
            UserSettings.Get().GlobalPrintSettings.PaperSize = value
            Initialized = False
            InitializePrintSettings()
        End Set
    End Property

    Public Shared ReadOnly Property PaperKind As PaperKind
        Get
            InitializePrintSettings()

            Return PaperSize.Kind
        End Get
    End Property

    Public Shared ReadOnly Property Landscape As Boolean
        Get
            InitializePrintSettings()

            Return Orientation = PageOrientation.Landscape
        End Get
    End Property

    ''' <summary>
    ''' Scale mode and percent read and write the stored settings directly, without initialization.
    ''' </summary>
    Public Shared Property PageScaleMode As ScaleMode
        Get
            Return UserSettings.Get().GlobalPrintSettings.ScaleMode
        End Get
        Set(value As ScaleMode)
            UserSettings.Get().GlobalPrintSettings.ScaleMode = value
        End Set
    End Property

    Public Shared Property ScalePercent As Int32
        Get
            Return UserSettings.Get().GlobalPrintSettings.ScalePercent
        End Get
        Set(value As Int32)
            UserSettings.Get().GlobalPrintSettings.ScalePercent = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: the standard sizes load first because both the no-printer branch and the
    ''' paper-size fallback read them. The printer name is set next, then paper size and source are
    ''' matched by name against that printer's lists.
    ''' </summary>
    Private Shared Sub InitializePrintSettings()

        If Not Initialized Then

            LoadStandardPaperSizes()

            ' Init report with current printer settings.
            ' Drawing.Printing.PrinterSettings.InstalledPrinters.Count causes unhandled error
            ' when you try to print to a remote printer and the remote machine is NOT connected. 
            Dim prtCount = 0

            ' Set the default margins
            UserSettings.Get().GlobalPrintSettings.LeftMargin = 10
            ' These stored margins are overwritten on every uninitialized pass, including the one
            ' that follows setting PaperName.
            UserSettings.Get().GlobalPrintSettings.RightMargin = 10
            UserSettings.Get().GlobalPrintSettings.TopMargin = 50
            UserSettings.Get().GlobalPrintSettings.BottomMargin = 25

            Try
                prtCount = PrinterSettings.InstalledPrinters.Count
            Catch ex As Win32Exception
                ' Can come here when printer is not on the network. 
            End Try

            ' The stored name is tried first; DialogPrinterSettings keeps even a name that matches
            ' no installed printer, and IsValid then reports whether it is usable.
            _printSettings.PrinterName = UserSettings.Get().GlobalPrintSettings.PrinterName

            ' Make sure user has a default printer to open printer setup dialog with.
            If _printSettings.IsValid Then
                ' When nothing was stored, the valid printer's own name and its default paper size
                ' and source are stored.
                If String.IsNullOrWhiteSpace(UserSettings.Get().GlobalPrintSettings.PrinterName) Then
                    log.VerboseFormat("Default: {0}", _printSettings.DefaultPageSettings)
                    UserSettings.Get().GlobalPrintSettings.PrinterName = _printSettings.PrinterName
                    UserSettings.Get().GlobalPrintSettings.PaperSize = _printSettings.DefaultPageSettings.PaperSize.PaperName
                    UserSettings.Get().GlobalPrintSettings.PaperSource = _printSettings.DefaultPageSettings.PaperSource.SourceName
                End If
            ElseIf prtCount = 0 Then
                ' Somewhere in here it is discovering that is no printer in the list.
                Dim noPrinters As String = MLString.ml_string(220, "No printers available.")

                ' Stores the localized no-printer name, a standard size whose name contains
                ' "Letter" (or the localized "Letter" text when none does), an automatic source
                ' and orientation 0.
                If String.IsNullOrWhiteSpace(UserSettings.Get().GlobalPrintSettings.PrinterName) OrElse
                    String.Compare(UserSettings.Get().GlobalPrintSettings.PrinterName, noPrinters) <> 0 Then

                    ' There is no available printer. Use the default settings. 
                    _printSettings.PrinterName = MLString.ml_string(220, "No printers available.")

                    UserSettings.Get().GlobalPrintSettings.PrinterName = _printSettings.PrinterName

                    ' Takes the first match in the standard list's Style-then-PaperID order.
                    Dim paperSizeName = (From ppr In _stdPaperSizes
                                        Where ppr.PaperName.Contains("Letter")
                                        Select ppr.PaperName).FirstOrDefault()

                    If Not String.IsNullOrWhiteSpace(paperSizeName) Then
                        UserSettings.Get().GlobalPrintSettings.PaperSize = paperSizeName
                    Else
                        UserSettings.Get().GlobalPrintSettings.PaperSize = MLString.ml_string(221, "Letter")
                    End If

                    UserSettings.Get().GlobalPrintSettings.PaperSource = MLString.ml_string(222, "Automatically Select")
                    UserSettings.Get().GlobalPrintSettings.Orientation = 0
                End If
            Else
                ' The stored printer is invalid but printers exist, so the first installed printer
                ' is used and its defaults are stored.
                _printSettings.PrinterName = PrinterSettings.InstalledPrinters(0)
                UserSettings.Get().GlobalPrintSettings.PrinterName = _printSettings.PrinterName
                UserSettings.Get().GlobalPrintSettings.PaperSize = _printSettings.DefaultPageSettings.PaperSize.PaperName
                UserSettings.Get().GlobalPrintSettings.PaperSource = _printSettings.DefaultPageSettings.PaperSource.SourceName
            End If

            ' Get paper size this is to be printed on.
            _paperSize = (From ppr As PaperSize In _printSettings.PaperSizes
                             Where ppr.PaperName = UserSettings.Get().GlobalPrintSettings.PaperSize
                             Select ppr).FirstOrDefault()

            ' No exact name match on the printer. With printers installed, the printer's default
            ' size is used and the stored name is left as it was. Otherwise the standard sizes are
            ' searched, and as a last step Letter is built at 850 x 1100 hundredths of an inch
            ' (8.5 x 11 in); whichever name is chosen is then stored.
            If _paperSize Is Nothing Then
                If prtCount > 0 AndAlso _printSettings.DefaultPageSettings.PaperSize IsNot Nothing Then
                    _paperSize = _printSettings.DefaultPageSettings.PaperSize
                Else
                    _paperSize = _stdPaperSizes.
                        Where(Function(ppr) ppr.PaperName = UserSettings.Get().GlobalPrintSettings.PaperSize).
                        Select(Function(ppr) ppr).
                        FirstOrDefault()

                    If _paperSize Is Nothing Then _paperSize = New PaperSize("Letter", 850, 1100)

                    UserSettings.Get().GlobalPrintSettings.PaperSize = _paperSize.PaperName
                End If
            End If

            ' Get paper source this is to be printed on.
            _paperSource = (From ppr As PaperSource In _printSettings.PaperSources
                           Where ppr.SourceName = UserSettings.Get().GlobalPrintSettings.PaperSource
                           Select ppr).FirstOrDefault()

            ' No source name matched. With printers installed, the printer's default source is
            ' used; otherwise an empty source with RawKind 0 is made and its name is stored.
            If _paperSource Is Nothing Then
                If prtCount > 0 AndAlso _printSettings.DefaultPageSettings.PaperSource IsNot Nothing Then
                    _paperSource = _printSettings.DefaultPageSettings.PaperSource
                Else
                    ' Just take a paper size rather than throwing the exception. 
                    _paperSource = New PaperSource With {.RawKind = 0}
                    UserSettings.Get().GlobalPrintSettings.PaperSource = _paperSource.SourceName
                End If
            End If

            ' Set only after every field is resolved, so an exception earlier leaves it False and
            ' the next access tries again.
            Initialized = True
        End If

    End Sub

    ''' <summary>
    ''' Hands the shared _printSettings to the print dialog, so a chosen printer is applied to it at
    ''' once; the old name is kept first so a change can be detected.
    ''' </summary>
    Private Sub uiPrinter_Click(sender As Object, e As EventArgs) Handles uiSelectPrinter.Click
        With uiPrintDialog
            .AllowCurrentPage = False
            .AllowPrintToFile = True
            .AllowSelection = False
            .ShowHelp = False
            .ShowNetwork = True
            .UseEXDialog = False
            .Document = New PrintDocument
            .PrinterSettings = _printSettings

            Dim printerName = _printSettings.PrinterName

            ' Only a different printer reloads the lists, with that printer's default size and
            ' source as the working choice; picking the same printer keeps the current picks. The
            ' new name is stored only on OK.
            If .ShowDialog = DialogResult.OK AndAlso Not printerName.Equals(.PrinterSettings.PrinterName) Then
                _printSettings.PrinterName = .PrinterSettings.PrinterName
                _selectedPaperSize = _printSettings.DefaultPageSettings.PaperSize
                _selectedPaperSource = _printSettings.DefaultPageSettings.PaperSource

                LoadPaperSizes()
                LoadPaperSources()

                uiPrinter.Text = _printSettings.PrinterName
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the list from the current printer and selects the entry whose name matches
    ''' _selectedPaperSize, falling back to the standard sizes when the printer lists none. If
    ''' nothing ends up selected, _selectedPaperSize itself is added and selected, so the working
    ''' choice shows even when the printer does not list it.
    ''' </summary>
    Private Sub LoadPaperSizes()

        uiPaperSize.Items.Clear()

        uiPaperSize.DisplayMember = "PaperName"
        ' Reads through the DialogPrinterSettings property, which yields nothing for an invalid
        ' printer.
        uiPaperSize.Items.AddRange((From paper In _printSettings.PaperSizes Select paper).ToArray())

        If uiPaperSize.Items.Count = 0 Then
            LoadStandardPaperSizes()
            uiPaperSize.Sorted = False
            ' Nothing is selected in this branch, so the block below adds and selects
            ' _selectedPaperSize.
            uiPaperSize.Items.AddRange(_stdPaperSizes.ToArray())
        Else
            If uiPaperSize.Items.Count > 0 Then
                If _paperSize Is Nothing Then
                    uiPaperSize.SelectedIndex = 0
                Else
                    uiPaperSize.SelectedItem = (From paper As PaperSize In uiPaperSize.Items
                                               Where paper.PaperName = _selectedPaperSize.PaperName
                                               Select paper).FirstOrDefault()
                End If
            End If
        End If

        If uiPaperSize.SelectedItem Is Nothing Then
            uiPaperSize.Items.Add(_selectedPaperSize)
            uiPaperSize.SelectedItem = _selectedPaperSize
        End If
    End Sub

    ''' <summary>
    ''' Same steps as LoadPaperSizes, but for sources and with no standard-list fallback; an empty
    ''' printer list leaves only _selectedPaperSource in the list.
    ''' </summary>
    Private Sub LoadPaperSources()

        uiPaperSource.Items.Clear()

        uiPaperSource.DisplayMember = "SourceName"
        uiPaperSource.Items.AddRange((From paper In _printSettings.PaperSources Select paper).ToArray())

        If uiPaperSource.Items.Count > 0 Then
            If _paperSource Is Nothing Then
                uiPaperSource.SelectedIndex = 0
            Else
                uiPaperSource.SelectedItem = (From paper As PaperSource In uiPaperSource.Items
                                              Where paper.SourceName = _selectedPaperSource.SourceName
                                              Select paper).FirstOrDefault()
            End If
        End If

        If uiPaperSource.SelectedItem Is Nothing Then
            uiPaperSource.Items.Add(_selectedPaperSource)
            uiPaperSource.SelectedItem = _selectedPaperSource
        End If
    End Sub

    ''' <summary>
    ''' Builds the query only when none is stored or the stored one yields no items; rows are
    ''' ordered by Style, then PaperID. ANSI rows are named with inch dimensions and other rows with
    ''' millimetres, but Width and Height always come from the inch columns times 100. Example:
    ''' Width_In 8.5 and Height_In 11 give 850 x 1100.
    ''' </summary>
    Private Shared Sub LoadStandardPaperSizes()

        If _stdPaperSizes Is Nothing OrElse _stdPaperSizes.Count = 0 Then
            Using db = New AppDatabase()
                Using dt = db.GetTable(db.ReadAllDataFromTableCommand("StdPaperSizes"))
                    _stdPaperSizes = (From row In dt
                                    Order By row.Field(Of String)("Style"), row.Field(Of Int32)("PaperID")
                                    Select New PaperSize With {.PaperName = IIf(row.Field(Of String)("Style") = "ANSI",
                                                       String.Format(MLString.ml_string(223, "{0} ({1} X {2}) in"), row.Field(Of String)("Name"), row.Field(Of Decimal)("Width_In"), row.Field(Of Decimal)("Height_In")),
                                                       String.Format(MLString.ml_string(224, "{0} ({1} X {2}) mm"), row.Field(Of String)("Name"), row.Field(Of Decimal)("Width_mm"), row.Field(Of Decimal)("Height_mm"))).ToString,
                                    .Width = row.Field(Of Decimal)("Width_In") * 100,
                                    .Height = row.Field(Of Decimal)("Height_In") * 100})
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes the dialog's choices to the stored user settings and is the only place the dialog
    ''' changes the shared _paperSize and _paperSource, so the shared properties report the new
    ''' values without re-initializing. Orientation and ScaleMode are stored as the list indexes.
    ''' </summary>
    Private Sub uiOK_Click(sender As Object, e As EventArgs) Handles uiOK.Click

        ' Update report with new settings
        ' Use user defined margins for all reports

        With UserSettings.Get().GlobalPrintSettings
            If (uiPaperSize.SelectedItem IsNot Nothing) Then
                _paperSize = TryCast(uiPaperSize.SelectedItem, PaperSize)
            End If

            If (uiPaperSource.SelectedItem IsNot Nothing) Then
                _paperSource = TryCast(uiPaperSource.SelectedItem, PaperSource)
            End If

            ' Update report with new settings.
            .Orientation = uiOrientationMode.SelectedIndex
            .PaperSize = _paperSize.PaperName
            .PaperSource = _paperSource.SourceName
            .PrinterName = _printSettings.PrinterName
            .ScaleMode = uiScaleMode.SelectedIndex
            .ScalePercent = uiScalePercentValue.Value

            ' Closes the modal form, and FormClosing then sees OK and keeps the new printer name.
            Me.DialogResult = DialogResult.OK

        End With
    End Sub

    Private Sub uiCancel_Click(sender As Object, e As EventArgs) Handles uiCancel.Click

        ' Closing puts the stored printer back (FormClosing).
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub PageSetupDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close other than OK puts the stored printer back.
        If Me.DialogResult <> DialogResult.OK Then
            _printSettings.PrinterName = UserSettings.Get().GlobalPrintSettings.PrinterName
        End If
    End Sub

    ''' <summary>
    ''' The percent field is enabled only for index 1 (AdjustToPercentage); index 0 and any other
    ''' index disable it.
    ''' </summary>
    Private Sub uiScaleMode_SelectedIndexChanged(sender As Object, e As EventArgs) Handles uiScaleMode.SelectedIndexChanged
        Dim val As Boolean = False

        Select Case uiScaleMode.SelectedIndex
            Case ScaleMode.AdjustToPercentage
                val = True
            Case Else
                val = False
        End Select

        ' Enable\Disable adjust to % control.
        uiScalePercentValue.Enabled = val
    End Sub

    ''' <summary>
    ''' The printer settings as Windows keeps them for a printer that is not installed (the "No
    ''' printers available." name): the name is kept and there are no paper sizes or sources. Mono
    ''' throws there instead (NullReferenceException when the name is set, InvalidPrinterException
    ''' for the lists).
    ''' </summary>
    Private Class DialogPrinterSettings
        Inherits PrinterSettings

        ''' <summary>
        ''' Shadows the base property, so it takes effect only through a DialogPrinterSettings
        ''' reference, as _printSettings is declared. A NullReferenceException from the base setter
        ''' is swallowed, leaving whatever name the base had already kept.
        ''' </summary>
        Public Shadows Property PrinterName As String
            Get
                Return MyBase.PrinterName
            End Get
            Set(value As String)
                Try
                    MyBase.PrinterName = value
                Catch ex As NullReferenceException
                    ' Mono has kept the name before failing to load the missing printer.
                End Try
            End Set
        End Property

        ''' <summary>
        ''' An invalid printer gives an empty collection instead of a query to the printer; callers
        ''' then fall back to standard sizes or the working choice.
        ''' </summary>
        Public Shadows ReadOnly Property PaperSizes As PaperSizeCollection
            Get
                Return If(IsValid, MyBase.PaperSizes, New PaperSizeCollection(New PaperSize() {}))
            End Get
        End Property

        ''' <summary>
        ''' Same rule as PaperSizes: an invalid printer yields an empty source collection.
        ''' </summary>
        Public Shadows ReadOnly Property PaperSources As PaperSourceCollection
            Get
                Return If(IsValid, MyBase.PaperSources, New PaperSourceCollection(New PaperSource() {}))
            End Get
        End Property
    End Class

End Class
