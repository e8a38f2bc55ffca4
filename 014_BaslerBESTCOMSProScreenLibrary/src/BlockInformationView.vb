' Shows every block from the application's block list as a row in a list control and lets the user
' export that list to a CSV file. Initialize stores the application and then fills the list. The
' export handler asks for a file name through a save dialog that starts in the stored export
' folder, then writes the current list contents.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.ccTool.Interfaces

Public Class BlockInformationView
    Inherits MainLibrary.BaseSettingsView

    ''' <summary>
    ''' Flat row shape, so the list binds to simple properties rather than to the application's
    ''' block objects.
    ''' </summary>
    Private Class BlockData
        Public Property Name As String
        Public Property BlockNumber As Integer
        Public Property NumInputs As Integer
        Public Property NumOutputs As Integer
        Public Property GroupNumber As Integer
        Public Property Version As Integer
        Public Property Revision As Integer
        ''' <summary>
        ''' Built as month/day/year joined by slashes, with no zero padding.
        ''' </summary>
        Public Property RevDate As String
        Public Property BlockType As String
    End Class

    Private _app As MainLibrary.IApplication

    ''' <summary>
    ''' _app must be set before LoadBlocks runs, because the query reads _app.BlockList.
    ''' </summary>
    Public Overloads Overrides Sub Initialize(controller As MainLibrary.BaseController)
        _app = controller.App
        MyBase.Initialize(controller)

        LoadBlocks()
    End Sub

    Private Sub LoadBlocks()
        ' The query is assigned unevaluated, so the rows reflect BlockList when the control
        ' enumerates it.
        uiBlockList.DataSource = From blk In _app.BlockList
                                 Select New BlockData With {.BlockNumber = blk.BlockNumber,
                                                            .BlockType = blk.BlockType,
                                                            .GroupNumber = blk.GroupNumber,
                                                            .Name = blk.BlockName,
                                                            .NumInputs = blk.InputCount,
                                                            .NumOutputs = blk.OutputCount(),
                                                            .RevDate = $"{blk.CreationMonth}/{blk.CreationDay}/{blk.CreationYear}",
                                                            .Revision = blk.Revision,
                                                            .Version = blk.Version}
    End Sub

    Private Sub uiExportCsv_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles uiExportCsv.ItemClick
        Dim strInitDir As String = DataLibrary.AppDatabase.ReadSettingShared(DataLibrary.AppSettingsEnum.ScreenProp_FileExportPath)
        ' The CSV and All Files pairs are joined with "|" into one filter, which makes CSV the
        ' default choice.
        Dim strTypeName As String = MLString.ml_string(1286, "CSV Files (*.csv)|*.csv")
        strTypeName &= "|"
        strTypeName &= MLString.ml_string(995, "All Files (*.*)|*.*")

        Dim strFilename As String = String.Empty

        Using fileSaveDlg = New SaveFileDialog()
            With fileSaveDlg
                If Not String.IsNullOrEmpty(strInitDir) Then .InitialDirectory = strInitDir
                ' strFilename is still empty here, so no file name is suggested.
                .FileName = strFilename
                .Filter = strTypeName

                If .ShowDialog() = DialogResult.OK Then
                    strFilename = .FileName

                    ' The export only runs when the user confirms the dialog, and the chosen
                    ' folder is not saved back to the settings.
                    uiBlockList.ExportToCsv(strFilename)
                End If
            End With
        End Using
    End Sub
End Class
