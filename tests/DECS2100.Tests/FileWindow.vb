Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The DECS-2100 window of the stand-in's settings file, opened in the shell as File > Open hands it on.</summary>
Friend Module FileWindow

    Friend Function Open(ByVal shell As Form) As Domain
        Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), shell)
        app.ConnectionParms = New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.File, .ConnectionCommand = ConnectionCommand.ShowConfigurationFileDialog, .FileName = StandIn.SettingsFile}
        app.ProcessShellCommand(ShellCommands.Command.InitApplication)
        Return app
    End Function

    ''' <summary>
    ''' Walks the tree depth first, giving each control before its own descendants and leaving out
    ''' the parent itself: a panel holding a button gives the panel, then the button.
    ''' </summary>
    Friend Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            For Each grandChild As Control In AllControls(child)
                Yield grandChild
            Next
        Next
    End Function
End Module
