Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The Logon / Password screen (011) as the settings tree opens it, at security level 1.</summary>
Public Class LogonPasswordScreenTests

    <Fact>
    Public Sub PasswordScreenTakesNoPasswordBelowLevelThree()
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        tool.AppSecurity.SecurityLevel = CByte(Basler.BESTCOMSPro.Utilities.SecurityLevel.ViewOnly)
        Dim app As New Ecm2Domain(StandIn.SettingsFile, tool) With {.DatabaseFile = TestDomain.MakeDatabase()}

        Dim controller As BaseDataController = CType(app.CreateController("LogonPasswordController"), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = "LogonPasswordController", .ViewName = "LogonPasswordView", .TreeNodeName = "Logon / Password", .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .SecurityLevel = 1, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
        controller.View.Show()
        controller.UpdateScreenThreadSafe()
        Assert.False(controller.View.Controls.Find("uiPassword", True).Single().Enabled)
        Assert.False(controller.View.Controls.Find("uiClearPassword", True).Single().Enabled)
        Assert.Equal("This function is not available for the current security level.", controller.View.Controls.OfType(Of ViewMessage)().Single().Message)
        controller.View.Close()
    End Sub

End Class
