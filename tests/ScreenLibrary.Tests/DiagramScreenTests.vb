Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.MainLibrary.TreeViewCollection
Imports Basler.BESTCOMSPro.ScreenLibrary
Imports Basler.BESTCOMSPro.Utilities

' GDI+ under Mono (libgdiplus, pango) is not safe for screens drawn on two test threads at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The logic diagram screen of a settings file, edited as a user does on it.</summary>
Public Class DiagramScreenTests

    <Fact>
    Public Sub AnInputPickedOnTheDiagramIsAssignedThroughTheAssignDialogAndSaved()
        Dim app As New DeviceAppDomain()
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".bpf")
        CType(app, IApplication).Device.AssociateFile(file)
        ' The stand-in's logic shows none of its blocks; AVR is shown as the block list's Display Block does.
        app.BlockList(ConfigType.File).GetBlock("AVR").set_Visible(ConfigType.File, True)
        Dim controller As DiagramViewController = CType(app.CreateController("DiagramViewController"), DiagramViewController)
        controller.Initialize(app, New TreeViewItem With {.ControllerName = "DiagramViewController", .ViewName = "DiagramView",
                                                          .TreeNodeName = "DiagramView", .ViewNameSuffix = "File"})
        Dim area As Control = controller.View.Controls.Find("uiDrawArea", True).Single()

        ' AVR has no place in the file, so the drawing sets it at (100, 20): SETPOINT is its first input row.
        Dim shown As EventHandler = Nothing
        shown = Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is AssignInputDialog AndAlso f.Visible)
                    If dialog Is Nothing Then Return
                    RemoveHandler Application.Idle, shown
                    dialog.Controls.Find("uiValue", True).Single().Text = "7"
                    CType(dialog.Controls.Find("OK_Button", True).Single(), Button).PerformClick()
                End Sub
        AddHandler Application.Idle, shown
        Dim click As New MouseEventArgs(MouseButtons.Right, 1, 110, 45, 0)
        For Each raise As String In {"OnMouseDown", "OnMouseUp"}
            GetType(Control).GetMethod(raise, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(area, {click})
        Next
        Dim menu As ContextMenuStrip = CType(controller.View.GetType().GetProperty("InputContextMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controller.View), ContextMenuStrip)
        menu.Items("tsInputMenuAssign").PerformClick()
        app.ProcessShellCommand(ShellCommands.Command.SaveFile)

        Dim reopened As Domain = New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture).createDomain()
        Assert.True(reopened.OpenConfigFile(file))
        Assert.Equal("7", reopened.BlockList.GetBlock("AVR").GetPort("SETPOINT", PortType.Input).get_Assignment(ConfigType.File).StringValue)
    End Sub
End Class
