Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' File > Open of a settings file as the shell hands it to the DECS-2100 plug-in: the domain reads
''' the file and shows its window, with the navigation trees of the device database.
''' </summary>
Public Class OpenSettingsFileTests


    <Fact>
    Public Sub SettingsFileOpensTheWindowWithItsNavigationTrees()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        Dim app As New Domain(tool, shell)
        Dim opened As Boolean = False
        AddHandler app.DomainInitialized, Sub(cancel) opened = Not cancel
        app.ConnectionParms = New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.File, .ConnectionCommand = ConnectionCommand.ShowConfigurationFileDialog, .FileName = StandIn.SettingsFile}
        app.ProcessShellCommand(ShellCommands.Command.InitApplication)
        Application.DoEvents()

        Assert.True(opened)
        Dim window As Form = shell.MdiChildren.Single()
        Assert.Contains("DECS-2100", window.Text)
        Dim trees As List(Of TreeView) = FileWindow.AllControls(window).OfType(Of TreeView)().ToList()
        Assert.Contains(trees, Function(tree) tree.Nodes.Cast(Of TreeNode)().Any(Function(node) node.Text = "Limiters"))
        Assert.Contains(trees, Function(tree) tree.Nodes.Cast(Of TreeNode)().Any(Function(node) node.Text = "Control Panel"))
        shell.Close()
    End Sub

    ''' <summary>After File > Save As the window's caption (which the shell's Window menu lists) names the new file.</summary>
    <Fact>
    Public Sub SaveAsNamesTheNewFileInTheWindowsCaption()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        ChoosingFile(file, Sub() app.ProcessShellCommand(ShellCommands.Command.SaveFileAs))
        Assert.EndsWith(" - " & file, shell.MdiChildren.Single().Text)
        shell.Close()
    End Sub

End Class
