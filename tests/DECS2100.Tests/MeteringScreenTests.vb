Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' The View Explorer's metering and analysis screens of the DECS-2100 plug-in connected to the
''' device stand-in, made as the main view makes them when their node is chosen.
''' </summary>
Public Class MeteringScreenTests

    Private Shared Function Connected() As Domain
        Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), Nothing, New StandIn("DECS-2100").Connect())
        app.ProcessShellCommand(ShellCommands.Command.Initialize)
        Application.DoEvents()
        Return app
    End Function

    Private Shared Function OpenScreen(ByVal app As Domain, ByVal controllerName As String, ByVal viewName As String) As BaseDataController
        Dim controller As BaseDataController = CType(app.CreateController(controllerName), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = controllerName, .ViewName = viewName, .TreeNodeName = viewName, .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .ViewType = TreeViewCollection.TreeViewLoadType.Metering})
        controller.View.Show()
        controller.UpdateScreenThreadSafe()
        Return controller
    End Function

    Private Shared Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return CType(view.Controls.Find(name, True).Single(), T)
    End Function

    <Fact>
    Public Sub WhiteNoiseResponseShowsTheHoldTimeOfTheDevicesSseBlock()
        Dim screen As BaseDataController = OpenScreen(Connected(), "WhiteNoiseResponseController", "WhiteNoiseResponseView")

        Dim holdTime As Double
        Dim label As Control = CType(screen.View.GetType().GetField("uiHoldTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(screen.View), Control)
        Assert.True(Double.TryParse(label.Text, holdTime), label.Text)
        screen.View.Close()
    End Sub

End Class
