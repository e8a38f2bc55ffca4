Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.ECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' The ECS-2100 plug-in's domain over the stand-in's settings file, opened as the shell opens a
''' file, and its screens opened as the main view opens a node of its tree.
''' </summary>
Friend Module EcsSettingsFile

    Friend Function Open(ByVal shell As Form) As Domain
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        tool.AppSecurity.SecurityLevel = CByte(Basler.BESTCOMSPro.Utilities.SecurityLevel.Change)
        Dim app As New Domain(tool, shell)
        app.ConnectionParms = Parms()
        app.ProcessShellCommand(ShellCommands.Command.Initialize)
        Application.DoEvents()
        Return app
    End Function

    ''' <summary>The stand-in's settings file (PSSTYPE2 placed, TW1 = 5) as the shell hands an offline file on.</summary>
    Friend Function Parms() As ConnectionParameters
        Return New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.File, .ConnectionCommand = ConnectionCommand.OpenOfflineFile, .FileName = StandIn.SettingsFile("ECS-2100", "PSSTYPE2", "TW1", "5")}
    End Function

    Friend Function OpenScreen(ByVal app As Domain, ByVal controllerName As String, ByVal viewName As String) As BaseDataController
        Dim controller As BaseDataController = CType(app.CreateController(controllerName), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = controllerName, .ViewName = viewName, .TreeNodeName = viewName, .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
        controller.View.Show()
        controller.UpdateScreenThreadSafe()
        Return controller
    End Function

    Friend Function Find(Of T As Control)(ByVal view As Control, ByVal name As String) As T
        Return CType(view.Controls.Find(name, True).Single(), T)
    End Function

End Module
