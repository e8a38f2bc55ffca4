Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The limiter settings screens of part 011 over the stand-in's settings file: the screen's pickup
''' setting is bound through the device database to the stand-in's AVR SETPOINT (123).
''' </summary>
Public Class LimiterScreenTests

    <Fact>
    Public Sub UnderVoltageLimiterShowsTheFileValueAndWritesAChangedOneBack()
        Dim app As New Ecm2Domain(StandIn.SettingsFile)
        Dim avr As IBlock = app.BlockList(ConfigType.File).GetBlock("AVR")
        app.DatabaseFile = TestDomain.MakeDatabase(
            New Object() {"ObjDefs", "AVR", "1", "AVR", avr.BlockNumber, CStr(avr.Version), "SETPOINT", avr.FindInput("SETPOINT").IONumber, CInt(PortType.Input)},
            New Object() {"ObjDefsCompatibility", "AVR", "1", "AVR", "1", avr.BlockNumber, avr.Version, avr.Revision},
            New Object() {"UiBindings", 1, "AVR", "1", "UVL_View", "uiLimiterPickupSG0"})

        Dim controller As New Basler.BESTCOMSPro.ECM2.UVL_Controller()
        Dim view As BaseView = controller.CreateEZView(app, "UVL_View", "UVL")
        view.Show()
        controller.UpdateScreenThreadSafe()
        Dim box As TextBox = view.Controls.Find("uiLimiterPickupSG0", True).Single().Controls.Find("uiText", True).OfType(Of TextBox)().Single()
        Assert.Equal("123", box.Text)

        Application.DoEvents()
        box.Focus()
        box.Text = "150"
        view.Controls.Find("uiLimiterDelaySG0", True).Single().Focus()
        Assert.Equal(150.0F, avr.FindInput("SETPOINT").get_Value(ConfigType.File).FloatValue)
        view.Close()
    End Sub

    ''' <summary>Save on the Ethernet settings screen before any configuration entry is loaded leaves the screen as it is.</summary>
    <Fact>
    Public Sub EthernetSaveBeforeAnEntryIsLoadedDoesNothing()
        Using view As New Basler.BESTCOMSPro.ECM2.EthernetSettingsView()
            view.Show()
            Dim save As Button = view.Controls.Find("uiSave", True).OfType(Of Button)().Single()
            save.PerformClick()

            Assert.True(view.Visible)
        End Using
    End Sub

End Class
