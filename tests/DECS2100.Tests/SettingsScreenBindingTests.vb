Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Each screen of the DECS-2100 Settings Explorer, opened by the plug-in's main view as a node of the
''' tree opens it over a settings file read from the stand-in: every settings control of the screen is
''' bound through the device database (an unbound one is left uninitialized, with its error border), and every
''' binding of the screen names one of its controls or properties.
''' The assignment selectors (EZSelectBlockNodeBase) of the data recorder are bound by their view instead.
''' </summary>
Public Class SettingsScreenBindingTests

    ''' <summary>The controls of a form, not those inside a settings control (its own parts).</summary>
    Private Shared Iterator Function AllControls(ByVal parent As Control) As IEnumerable(Of Control)
        For Each child As Control In parent.Controls
            Yield child
            If TypeOf child Is IEZSettingsControl Then Continue For
            For Each grandChild As Control In AllControls(child)
                Yield grandChild
            Next
        Next
    End Function

    <Fact>
    Public Sub EverySettingsControlOfEveryScreenIsBound()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim app As Domain = FileWindow.Open(shell)
        Application.DoEvents()

        Dim screens As New List(Of String())
        Using db As New MainDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "DECS-2100.dat"))
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("SettingsTreeSetup"))
                While reader.Read()
                    If CBool(reader("ValidScreen").ToString()) Then screens.Add({reader("ControllerName").ToString(), reader("ViewNameSuffix").ToString()})
                End While
            End Using
        End Using

        Dim unbound As New List(Of String)
        Dim main As IMainMDIViewController = CType(app, IApplication).MainMDIViewController
        For Each screen As String() In screens
            main.OpenNewView(screen(0), TreeViewCollection.TreeViewLoadType.Settings, screen(1))
            Application.DoEvents()
            Dim view As Form = main.GetController(screen(0), TreeViewCollection.TreeViewLoadType.Settings, screen(1)).View
            unbound.AddRange(From control In AllControls(view).OfType(Of IEZSettingsControl)()
                             Where Not control.DXInitialized() AndAlso Not TypeOf control Is EZSelectBlockNodeBase
                             Select view.Name & "." & CType(control, Control).Name)
            ' and each binding of the screen names one of its controls or a property it sets (others are logged as not found).
            unbound.AddRange(From b In CType(app, IApplication).GetDatabase().DB.GetViewSettingsPropertyBindings(view)
                             Where Not view.GetType().GetProperties().Any(Function(p) p.CanWrite AndAlso String.Equals(p.Name, b.UIElement, StringComparison.InvariantCultureIgnoreCase))
                             Select view.Name & "." & b.UIElement)
        Next
        shell.Close()
        Assert.True(unbound.Count = 0, String.Join(" ", unbound))
    End Sub

    ''' <summary>
    ''' Communications > Modbus Map names in its Assignment column the port each register's output is linked to, as
    ''' the other views name a port (the stand-in links METER's VOLTS and FREQ to the data logger's DL_DATA1 and DL_DATA2).
    ''' </summary>
    <Fact>
    Public Sub ModbusMapNamesThePortsTheRegistersAreLinkedTo()
        Dim shell As New Form With {.IsMdiContainer = True}
        shell.Show()
        Dim main As IMainMDIViewController = CType(FileWindow.Open(shell), IApplication).MainMDIViewController
        Application.DoEvents()
        main.OpenNewView("ModbusMapController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty)
        Application.DoEvents()

        Dim map As DevExpress.XtraTreeList.TreeList = CType(main.GetController("ModbusMapController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty).View.Controls.Find("uiModbusMap", True).Single(), DevExpress.XtraTreeList.TreeList)
        ' The registers' rows (those with a Modbus address) under Registers: name = assignment.
        Dim registers As String() = (From n In map.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()
                                     Where n.GetDisplayText(1) <> "" Select n.GetDisplayText(0) & "=" & n.GetDisplayText(3)).ToArray()
        shell.Close()
        Assert.Equal({"VOLTS=DL_DATA1", "AMPS=", "WATTS=", "VARS=", "FREQ=DL_DATA2", "PF="}, registers)
    End Sub

    ''' <summary>The Modbus Map's own bar (Show Print Preview, Export, Page Setup, Refresh) shows above the map, where Export can be clicked.</summary>
    <Fact>
    Public Sub ModbusMapShowsItsBarAboveTheMap()
        Dim shell As New Form With {.IsMdiContainer = True, .Size = New Drawing.Size(1000, 800)}
        shell.Show()
        Dim main As IMainMDIViewController = CType(FileWindow.Open(shell), IApplication).MainMDIViewController
        Application.DoEvents()
        main.OpenNewView("ModbusMapController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty)
        Application.DoEvents()

        Dim view As Form = main.GetController("ModbusMapController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty).View
        Dim bar As ToolStrip = FileWindow.AllControls(view).OfType(Of ToolStrip)().Single()
        Dim export As ToolStripItem = bar.Items.Cast(Of ToolStripItem)().Single(Function(i) i.Text = "Export")
        Dim place As Drawing.Point = view.PointToClient(bar.PointToScreen(export.Bounds.Location))
        Dim shown As Boolean = view.ClientRectangle.Contains(place)
        shell.Close()
        Assert.True(shown, place.ToString())
    End Sub

    ''' <summary>
    ''' Settings Explorer > Product Information shows its help text whole in the Help panel beside the product's
    ''' details: every character of the three lines lies inside the box.
    ''' </summary>
    <Fact>
    Public Sub ProductInformationShowsItsHelpTextWhole()
        Dim shell As New Form With {.IsMdiContainer = True, .Size = New Drawing.Size(1000, 800)}
        shell.Show()
        Dim main As IMainMDIViewController = CType(FileWindow.Open(shell), IApplication).MainMDIViewController
        Application.DoEvents()
        main.OpenNewView("ProductInfoController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty)
        Application.DoEvents()

        Dim help As TextBox = CType(main.GetController("ProductInfoController", TreeViewCollection.TreeViewLoadType.Settings, String.Empty).View.Controls.Find("uiHelpText", True).Single(), TextBox)
        Dim last As Drawing.Point = help.GetPositionFromCharIndex(help.Text.TrimEnd().Length - 1)
        Dim inside As Boolean = help.ClientRectangle.Contains(last)
        shell.Close()
        Assert.True(inside, last.ToString() & " " & help.ClientSize.ToString())
    End Sub

End Class
