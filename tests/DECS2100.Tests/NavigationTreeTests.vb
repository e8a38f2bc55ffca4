Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

' The screens of this assembly's tests draw through GDI+, which under Mono crashes when two draw at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The navigation trees of the DECS-2100 device database: each screen they name is made by the
''' plug-in's domain from its controller and view names, as the main view does when a node is
''' chosen.
''' </summary>
Public Class NavigationTreeTests

    <Theory>
    <InlineData("SettingsTreeSetup")>
    <InlineData("MeteringTreeSetup")>
    Public Sub EveryScreenOfTheTreeIsMadeByThePlugin(ByVal tree As String)
        Dim app As New Domain(New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture), Nothing)
        Dim screens As New List(Of String())
        Using db As New MainDatabase(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "DECS-2100.dat"))
            Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand(tree))
                While reader.Read()
                    If CBool(reader("ValidScreen").ToString()) Then screens.Add({reader("ControllerName").ToString(), reader("ViewName").ToString()})
                End While
            End Using
        End Using

        Assert.NotEmpty(screens)
        For Each screen As String() In screens
            Assert.True(TypeOf app.CreateController(screen(0)) Is BaseController, screen(0))
            Using view As BaseView = app.CreateView(screen(1))
                Assert.Equal(screen(1), view.Name)
            End Using
        Next
    End Sub

End Class
