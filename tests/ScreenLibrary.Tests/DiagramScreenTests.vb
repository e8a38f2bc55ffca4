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
        Dim controller As DiagramViewController = ScreenTests.OpenScreen(Of DiagramViewController)(app, "DiagramView", "File")
        Dim area As Control = controller.View.Controls.Find("uiDrawArea", True).Single()

        ' AVR keeps the place the device's RAM gives it (the file was uploaded from RAM): its SETPOINT row is found as the view finds it.
        Dim wrapper As Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper = CType(GetType(DiagramViewController).GetProperty("_diagramView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controller), Basler.BESTCOMSPro.ccTool.App.IDiagramViewWrapper)
        wrapper.PanToBlock("AVR")
        Dim at As Drawing.Point = (From y In Enumerable.Range(0, area.Height \ 4) From x In Enumerable.Range(0, area.Width \ 4)
                                   Let item = wrapper.GetObjectAtPosition(x * 4, y * 4)
                                   Where item IsNot Nothing AndAlso item.Block IsNot Nothing AndAlso item.Input IsNot Nothing AndAlso item.Block.BlockName = "AVR" AndAlso item.Input.Name = "SETPOINT"
                                   Select New Drawing.Point(x * 4, y * 4)).First()
        Dim shown As EventHandler = Nothing
        shown = Sub()
                    Dim dialog As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) TypeOf f Is AssignInputDialog AndAlso f.Visible)
                    If dialog Is Nothing Then Return
                    RemoveHandler Application.Idle, shown
                    dialog.Controls.Find("uiValue", True).Single().Text = "7"
                    CType(dialog.Controls.Find("OK_Button", True).Single(), Button).PerformClick()
                End Sub
        AddHandler Application.Idle, shown
        Dim click As New MouseEventArgs(MouseButtons.Right, 1, at.X, at.Y, 0)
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

    ''' <summary>
    ''' File > Print Preview of the diagram (SettingsReport.PrintView, as the domain's PrintPreview runs it) opens the
    ''' preview over the application, its page showing the diagram's blocks. On its toolbar a click at each command's place
    ''' reaches that command (none is drawn over another), and Show Next Page turns from page 1 to page 2. Widened and zoomed
    ''' out, so that the last page is shorter than the view, the counter names the page Show Last and Show Prev Page went to.
    ''' </summary>
    <Fact>
    Public Sub ThePrintPreviewOpensOverTheApplicationShowingTheDiagramAndTurnsItsPages()
        Dim app As New DeviceAppDomain()
        app.BlockList(ConfigType.File).GetBlock("AVR").set_Visible(ConfigType.File, True)
        Dim controller As DiagramViewController = ScreenTests.OpenScreen(Of DiagramViewController)(app, "DiagramView", "File")
        Using shell As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Drawing.Rectangle(30, 40, 1000, 700)}
            shell.Show()
            controller.View.Show()
            Dim bounds As Drawing.Rectangle
            Dim pixels As New List(Of Integer)
            Dim reached As New List(Of String)
            Dim commands As New List(Of String)
            Dim counter As New List(Of String)
            Dim shown As EventHandler = Nothing
            shown = Sub()
                        Dim preview As Form = Application.OpenForms.OfType(Of Basler.BESTCOMSPro.Utilities.PrintPreviewDialog)().FirstOrDefault(Function(f) f.Visible)
                        If preview Is Nothing Then Return
                        RemoveHandler Application.Idle, shown
                        bounds = preview.Bounds
                        Dim pages As Control = preview.Controls.OfType(Of DevExpress.XtraPrinting.Control.PrintControl)().Single()
                        Using picture As New Drawing.Bitmap(pages.Width, pages.Height)
                            pages.DrawToBitmap(picture, New Drawing.Rectangle(Drawing.Point.Empty, pages.Size))
                            pixels.AddRange(From x In Enumerable.Range(0, pages.Width) From y In Enumerable.Range(0, pages.Height) Select picture.GetPixel(x, y).ToArgb())
                        End Using
                        Dim strips As List(Of ToolStrip) = preview.Controls.Cast(Of Control)().SelectMany(Function(c) c.Controls.OfType(Of ToolStrip)()).ToList()
                        Dim toolbar As ToolStrip = strips.Single(Function(s) Not TypeOf s Is MenuStrip AndAlso Not TypeOf s Is StatusStrip)
                        For Each item As ToolStripItem In toolbar.Items.Cast(Of ToolStripItem)().Where(Function(i) i.Available AndAlso i.Placement = ToolStripItemPlacement.Main AndAlso Not TypeOf i Is ToolStripSeparator)
                            commands.Add(item.Text)
                            Dim center As New Drawing.Point(item.Bounds.X + item.Bounds.Width \ 2, item.Bounds.Y + item.Bounds.Height \ 2)
                            reached.Add(toolbar.GetItemAt(center)?.Text)
                        Next
                        For Each command As String In {"Show Next Page", "Zoom Out", "Show Last Page", "Show Prev Page"}
                            If command = "Zoom Out" Then preview.Size = New Drawing.Size(1260, 1000)
                            toolbar.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = command).PerformClick()
                            counter.Add(strips.OfType(Of StatusStrip)().Single().Items(0).Text)
                        Next
                        preview.Close()
                    End Sub
            AddHandler Application.Idle, shown
            Dim report As New SettingsReport(shell, app)
            report.PrintView(controller.View, True)

            Assert.Equal(shell.Bounds, bounds)
            Assert.Contains(Drawing.Color.LightYellow.ToArgb(), pixels)
            Assert.Contains("Zoom In", commands)
            Assert.Equal(commands, reached)
            Assert.Equal({"Page 2 of 6", "Page 2 of 6", "Page 6 of 6", "Page 5 of 6"}, counter)
        End Using
    End Sub

    ''' <summary>
    ''' Printed to fit (Page Setup's default), each page of the diagram (Letter landscape, its own page setup) lies whole
    ''' on the paper: the scale the view sets for the link (ApplyCustomScaling) takes the page as it lies, and the page
    ''' the drawing is cut into (BeginPrint) is its paper's inches at 96 pixels, the printed pictures' unit.
    ''' </summary>
    <Fact>
    Public Sub EachDiagramPagePrintsWholeOnThePaper()
        Dim app As New DeviceAppDomain()
        Dim controller As DiagramViewController = ScreenTests.OpenScreen(Of DiagramViewController)(app, "DiagramView", "File")
        Dim link As New DevExpress.XtraPrinting.PrintableComponentLink() With {.PrintingSystem = New DevExpress.XtraPrinting.PrintingSystem()}
        CType(controller.View, IPrintable).ApplyCustomScaling(link)
        Dim wrapper As IDiagramViewWrapper = CType(GetType(DiagramViewController).GetProperty("DiagramView", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controller), IDiagramViewWrapper)
        Dim page As Drawing.Rectangle = wrapper.BeginPrint(False).First().Bounds
        wrapper.EndPrint()

        With link.PrintingSystem
            Assert.InRange(page.Width * .Document.ScaleFactor, 1, .PageSettings.UsablePageSizeInPixels.Width)
            Assert.InRange(page.Height * .Document.ScaleFactor, 1, .PageSettings.UsablePageSizeInPixels.Height)
        End With
    End Sub

    ''' <summary>A right press on a row of the block list let go beside the columns, off the rows, opens no menu and throws nothing.</summary>
    <Fact>
    Public Sub ARightPressOnTheBlockListLetGoOffItsRowsOpensNoMenu()
        Dim app As New DeviceAppDomain()
        Dim controller As DiagramViewController = ScreenTests.OpenScreen(Of DiagramViewController)(app, "DiagramView", "File")
        controller.View.Show()
        Dim blocks As DataGridView = CType(controller.View.Controls.Find("uiBlockList", True).Single(), DataGridView)
        Dim first As Drawing.Rectangle = blocks.GetCellDisplayRectangle(0, 0, False)

        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(blocks, {New MouseEventArgs(MouseButtons.Right, 1, first.X + 5, first.Y + 5, 0)})
        GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(blocks, {New MouseEventArgs(MouseButtons.Right, 1, blocks.ClientSize.Width - 3, first.Y + 5, 0)})

        Assert.False(CType(controller.View.GetType().GetProperty("BlockListContextMenu", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(controller.View), ContextMenuStrip).Visible)
        controller.View.Close()
    End Sub
End Class
