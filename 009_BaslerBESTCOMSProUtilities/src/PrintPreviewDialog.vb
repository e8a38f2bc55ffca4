' A Windows form that previews a DevExpress printing system and lets the user choose printer,
' paper size, orientation and scaling. The constructor sets the icon, configures which printing
' commands the system shows and how it handles page setup, fills the option controls from the
' values on PageSetupDialog, and only then attaches the printing system to the preview control.
' Each option control writes its choice back and calls SetPageProperties, which copies the
' PageSetupDialog values into the attached system's page settings. When the printing system raises
' PageSettingsChanged, the controls are refilled. The _initialized flag keeps change events raised
' during that refill from writing values back.
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraPrinting.Control
Imports System.Drawing.Printing
Imports System.Reflection
Imports Basler.TracerX
Imports Basler.ConfigSettings

Public Class PrintPreviewDialog
    ''' <summary>
    ''' Traces SetPageProperties and some event handlers through VerboseCall scopes.
    ''' </summary>
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Utilities.PrintPreviewDialog")

#Region "Nested class for adding a page setup dialog."
    ' Based on an example from the DevExpress support center.
    Private Class PageSetupDialogHandler
        Implements ICommandHandler
        Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Utilities.PrintPreviewDialog.PageSetupDialogHandler")


        ''' <summary>
        ''' Claims only the PageSetup command, so every other command is left to the printing
        ''' system's other handlers.
        ''' </summary>
        Public Function CanHandleCommand(ByVal command As DevExpress.XtraPrinting.PrintingSystemCommand, ByVal printControl As DevExpress.XtraPrinting.IPrintControl) As Boolean _
            Implements DevExpress.XtraPrinting.ICommandHandler.CanHandleCommand
            Return command = PrintingSystemCommand.PageSetup
        End Function

        ''' <summary>
        ''' Shows PageSetupDialog, owned by the preview's parent form when the control is a WinForms
        ''' PrintControl and with no owner otherwise. On OK, it copies the printer name and then the
        ''' margins, paper and orientation into the page settings. handled is set to True even when
        ''' the dialog is cancelled, so the built-in page setup dialog never appears for this
        ''' command.
        ''' </summary>
        Public Sub HandleCommand(ByVal command As DevExpress.XtraPrinting.PrintingSystemCommand, ByVal args() As Object, ByVal printControl As DevExpress.XtraPrinting.IPrintControl, ByRef handled As Boolean) _
            Implements DevExpress.XtraPrinting.ICommandHandler.HandleCommand
            Using (log.VerboseCall())
                If Not CanHandleCommand(command, printControl) Then Return

                Dim parentForm As Form = Nothing
                Dim xtraPrintControl As PrintControl = TryCast(printControl, PrintControl)
                If xtraPrintControl IsNot Nothing Then parentForm = xtraPrintControl.ParentForm
                If PageSetupDialog.ShowDialog(parentForm) = Windows.Forms.DialogResult.OK Then
                    Dim pageSettings As XtraPageSettingsBase = printControl.PrintingSystem.PageSettings
                    pageSettings.PrinterName = PageSetupDialog.PrinterName
                    pageSettings.Assign(PageSetupDialog.Margins, PageSetupDialog.MinMargins, PageSetupDialog.PaperKind, PageSetupDialog.PageSize, PageSetupDialog.Landscape, PageSetupDialog.PaperName)
                End If
                handled = True
            End Using
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' False until the constructor finishes. InitializeReportOptions also clears it while it fills
    ''' the controls, so the change handlers return early instead of writing values back.
    ''' </summary>
    Private _initialized As Boolean

    ''' <summary>
    ''' Private, so callers must use the constructor that takes a printing system.
    ''' </summary>
    Private Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Order matters here: commands and controls are prepared before the system is attached, and
    ''' _initialized is set last, so selection events raised during setup are ignored.
    ''' </summary>
    Public Sub New(ByVal printSystem As PrintingSystem)
        InitializeComponent()

        ' Loads the main library by assembly name to read its embedded icon; Assembly.Load throws
        ' if that assembly cannot be found.
        Dim utils As Assembly = Assembly.Load("Basler.BESTCOMSPro.MainLibrary")
        Me.Icon = ResourceUtilities.GetEmbeddedIcon("BaslerIcon_2013.ico", utils)
        utils = Nothing

        InitializeCommands(printSystem)
        InitializeReportOptions()

        Me.uiPrintControl.PrintingSystem = printSystem

        _initialized = True
    End Sub

    ''' <summary>
    ''' The setter configures commands on the new system before showing it. It does not refill the
    ''' option controls; they refresh when that system raises PageSettingsChanged.
    ''' </summary>
    Public Property Report As PrintingSystemBase
        Get
            Return uiPrintControl.PrintingSystem
        End Get

        Set(value As PrintingSystemBase)
            InitializeCommands(value)
            uiPrintControl.PrintingSystem = value
        End Set
    End Property

    Private Sub InitializeCommands(ByVal ps As PrintingSystemBase)
        ' Wire in file menu for paper size
        RemoveHandler ps.PageSettingsChanged, New EventHandler(AddressOf PageSettingsChangedHandler)
        AddHandler ps.PageSettingsChanged, New EventHandler(AddressOf PageSettingsChangedHandler)

        ' Show the page setup dialog
        ps.AddCommandHandler(New PageSetupDialogHandler())

        ' The toolbar keeps direct print, every Export command, page layout views, the magnifier
        ' and page setup. It hides Print, Open, Save, the Send commands, backgrounds, watermark,
        ' header/footer editing, the document map, Scale and Customize.
        ps.SetCommandVisibility(PrintingSystemCommand.Customize, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Print, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.PrintDirect, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.DocumentMap, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.FillBackground, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Background, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Watermark, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Open, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Save, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.EditPageHF, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.FillBackground, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.MultiplePages, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.Magnifier, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.PageLayout, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.PageLayoutContinuous, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.PageLayoutFacing, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.Scale, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.Customize, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportCsv, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportFile, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportGraphic, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportHtm, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportMht, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportPdf, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportRtf, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportTxt, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportXls, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportXlsx, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.ExportXps, CommandVisibility.All)
        ps.SetCommandVisibility(PrintingSystemCommand.SendCsv, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendFile, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendGraphic, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendMht, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendPdf, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendRtf, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendTxt, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendXls, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendXlsx, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.SendXps, CommandVisibility.None)
        ps.SetCommandVisibility(PrintingSystemCommand.PageSetup, CommandVisibility.All)
    End Sub

    ''' <summary>
    ''' The flag is saved and restored in Finally, so an exception while filling the controls still
    ''' restores it. When this runs from the constructor, the saved value is False and stays False.
    ''' </summary>
    Private Sub InitializeReportOptions()
        Dim _wasInit As Boolean = _initialized
        _initialized = False
        Try
            uiPrinterName.Text = PageSetupDialog.PrinterName

            uiPaperSize.Properties.Items.Clear()
            ' The paper list is rebuilt from the names in PaperSizeCollection and then matched
            ' against PaperName.
            uiPaperSize.Properties.Items.AddRange((From paper As PaperSize In PageSetupDialog.PaperSizeCollection Select paper.PaperName).ToArray())
            uiPaperSize.SelectedItem = PageSetupDialog.PaperName
            ' Relies on each combo box listing its items in enum order: an enum value of 1 selects
            ' the second item.
            uiOrientationMode.SelectedIndex = CInt(PageSetupDialog.Orientation)
            uiScaleMode.SelectedIndex = CInt(PageSetupDialog.PageScaleMode)
            uiScalePercentValue.Value = PageSetupDialog.ScalePercent
        Finally
            _initialized = _wasInit
        End Try
    End Sub

    ''' <summary>
    ''' Pushes the current PageSetupDialog values into the attached system, using the same
    ''' printer-then-Assign steps as PageSetupDialogHandler.
    ''' </summary>
    Private Sub SetPageProperties()
        Using (log.VerboseCall())
            Dim pageSettings As XtraPageSettingsBase = Me.uiPrintControl.PrintingSystem.PageSettings
            pageSettings.PrinterName = PageSetupDialog.PrinterName
            pageSettings.Assign(PageSetupDialog.Margins, PageSetupDialog.MinMargins, PageSetupDialog.PaperKind, PageSetupDialog.PageSize, PageSetupDialog.Landscape, PageSetupDialog.PaperName)
        End Using
    End Sub

    ''' <summary>
    ''' The PageSetup command is routed to PageSetupDialogHandler. The controls are then refilled,
    ''' because the dialog may have changed the printer or paper.
    ''' </summary>
    Private Sub uiSelectPrinter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiSelectPrinter.Click
        uiPrintControl.PrintingSystem.ExecCommand(PrintingSystemCommand.PageSetup)
        InitializeReportOptions()
    End Sub

    Private Sub uiExportToPDF_Click(sender As Object, e As EventArgs) Handles uiExportToPDF.Click
        ' Runs the PDF export command on whichever system is currently attached.
        uiPrintControl.PrintingSystem.ExecCommand(PrintingSystemCommand.ExportPdf)
    End Sub

    Private Sub uiPrint_Click(sender As Object, e As EventArgs) Handles uiPrint.Click
        ' Prints with PrintDirect, the print command left visible on the toolbar.
        uiPrintControl.PrintingSystem.ExecCommand(PrintingSystemCommand.PrintDirect)
    End Sub

    ''' <summary>
    ''' Refilling clears _initialized, so the control changes it causes do not call
    ''' SetPageProperties and raise this event again.
    ''' </summary>
    Private Sub PageSettingsChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs)
        Using (log.VerboseCall())
            InitializeReportOptions()
        End Using
    End Sub

    ''' <summary>
    ''' The selected index is cast straight to ScaleMode. The percentage box is enabled only for
    ''' AdjustToPercentage.
    ''' </summary>
    Private Sub uiScaleMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiScaleMode.SelectedIndexChanged
        If Not _initialized Then Return

        PageSetupDialog.PageScaleMode = CType(uiScaleMode.SelectedIndex, PageSetupDialog.ScaleMode)
        Dim bEnablePercentage As Boolean = False

        If PageSetupDialog.PageScaleMode = PageSetupDialog.ScaleMode.AdjustToPercentage Then
            bEnablePercentage = True
        End If
        uiScalePercentValue.Enabled = bEnablePercentage

        SetPageProperties()
    End Sub

    Private Sub uiOrientationMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiOrientationMode.SelectedIndexChanged
        If Not _initialized Then Return
        ' The index is stored in the global print settings rather than on PageSetupDialog.
        ' SetPageProperties then reads PageSetupDialog.Landscape.
        UserSettings.Get.GlobalPrintSettings.Orientation = uiOrientationMode.SelectedIndex
        SetPageProperties()
    End Sub

    Private Sub uiPaperSize_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiPaperSize.SelectedIndexChanged
        Using (log.VerboseCall())
            If Not _initialized Then Return
            ' The selected paper name is stored on PageSetupDialog, and SetPageProperties then
            ' passes it to Assign.
            PageSetupDialog.PaperName = uiPaperSize.SelectedItem.ToString()
            SetPageProperties()
        End Using
    End Sub

    Private Sub uiScalePercentValue_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiScalePercentValue.EditValueChanged
        If Not _initialized Then Return
        ' Convert.ToInt32 rounds the decimal spinner value to the nearest even integer on a tie:
        ' 50.5 becomes 50 and 51.5 becomes 52.
        PageSetupDialog.ScalePercent = Convert.ToInt32(uiScalePercentValue.Value)
        SetPageProperties()
    End Sub

End Class
