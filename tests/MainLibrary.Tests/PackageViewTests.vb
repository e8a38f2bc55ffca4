Imports System.Text
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary
Imports ICSharpCode.SharpZipLib.GZip
Imports ICSharpCode.SharpZipLib.Tar

''' <summary>A package uploader as a device plugin makes it, for a product named "Unknown".</summary>
Public Class TestPackageController
    Inherits BasePackageController

    Public Sub New()
        MyBase.New(New FirmwareManagerEventArgs(Nothing), PackageModes.Firmware)
        Initialize("MainLibrary.Tests")
    End Sub

    Public ReadOnly Property PackageView As DevicePackageView
        Get
            Return View
        End Get
    End Property
End Class

''' <summary>Tools > Upload Firmware: the Package Uploader window.</summary>
Public Class PackageViewTests

    ''' <summary>Open Package, Upload and Close lie inside the window, where the user can press them.</summary>
    <Fact>
    Public Sub ButtonsLieInsideTheWindow()
        Using view As New DevicePackageView(BasePackageController.PackageModes.Firmware)
            view.Show()
            For Each name As String In {"uiOpenPackage", "uiUploadButton", "uiClose"}
                Assert.True(view.Controls.Find(name, False).Single().Bottom <= view.ClientSize.Height, name)
            Next
        End Using
    End Sub

    ''' <summary>A package (.bef) holding only the given manifest.</summary>
    Private Shared Function MakePackage(ByVal manifest As String) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bef")
        Dim data As Byte() = Encoding.UTF8.GetBytes(manifest)
        Using tar As New TarOutputStream(New GZipOutputStream(IO.File.Create(file)), Encoding.UTF8)
            Dim entry As TarEntry = TarEntry.CreateTarEntry("metadata.xml")
            entry.Size = data.Length
            tar.PutNextEntry(entry)
            tar.Write(data, 0, data.Length)
            tar.CloseEntry()
        End Using
        Return file
    End Function

    ''' <summary>The user presses Open Package and chooses the package; the file list is what the window then shows.</summary>
    Private Shared Function OpenedFiles(ByVal manifest As String, Optional ByRef details As String() = Nothing) As String()
        Using controller As New TestPackageController()
            Dim view As DevicePackageView = controller.PackageView
            view.Show()
            ChoosingFile(MakePackage(manifest), Sub() CType(view.Controls.Find("uiOpenPackage", True).Single(), Button).PerformClick())
            Assert.Equal(Cursors.Default, view.Cursor)
            Dim files As String() = CType(view.Controls.Find("uiPackageFiles", True).Single(), CheckedListBox).Items.Cast(Of String)().ToArray()
            ' The details of the selected file: its node and the nodes of the files nested in it.
            Dim tree As TreeView = CType(view.Controls.Find("uiFileDetails", True).Single(), TreeView)
            details = tree.Nodes.Cast(Of TreeNode)().SelectMany(Function(n) n.Nodes.Cast(Of TreeNode)()).Select(Function(n) n.Text).ToArray()
            view.Close()
            Return files
        End Using
    End Function

    ''' <summary>A manifest written on one line, without whitespace between its elements, lists every file.</summary>
    <Fact>
    Public Sub OpenPackageListsEveryFileOfAManifestOnOneLine()
        Assert.Equal({"a.bin", "b.bin"}, OpenedFiles("<package><metadata><product>Unknown</product></metadata><file name=""a.bin""><type>Firmware</type></file><file name=""b.bin""><type>Firmware</type></file></package>"))
    End Sub

    ''' <summary>The files nested in a file element written on one line all show in the selected file's details.</summary>
    <Fact>
    Public Sub OpenPackageShowsEveryNestedFileOfAManifestOnOneLine()
        Dim details As String() = Nothing
        OpenedFiles("<package><metadata><product>Unknown</product></metadata><file name=""a.bin""><type>Firmware</type><file name=""s1.bin""/><file name=""s2.bin""/></file></package>", details)
        Assert.Contains("s1.bin", details)
        Assert.Contains("s2.bin", details)
    End Sub

    ''' <summary>A manifest the uploader cannot read opens no files, and the window stays usable.</summary>
    <Fact>
    Public Sub OpenPackageWithAnUnknownFileTypeListsNothing()
        Assert.Empty(OpenedFiles("<package>" & vbLf & "<metadata><product>Unknown</product></metadata>" & vbLf & "<file name=""a.bin""><type>Bootloader</type></file>" & vbLf & "</package>"))
    End Sub
End Class
