Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary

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
End Class
