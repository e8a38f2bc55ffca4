Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>The Logon / Password screen (011) as the settings tree opens it.</summary>
Public Class LogonPasswordScreenTests

    <Fact>
    Public Sub PasswordScreenTakesNoPasswordBelowLevelThree()
        ' A tool of its own is built here because the other Ecm2Domain constructor takes
        ' TestDomain.LoggedOnTool(). Its security level is set to ViewOnly before the domain is
        ' made, so that level is already in force when the screen is created and updated.
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        tool.AppSecurity.SecurityLevel = CByte(Basler.BESTCOMSPro.Utilities.SecurityLevel.ViewOnly)
        Dim app As New Ecm2Domain(StandIn.SettingsFile, tool) With {.DatabaseFile = TestDomain.MakeDatabase()}

        ' CreateController finds the controller by name. Initialize takes a TreeViewItem filled
        ' the way the settings tree fills one, and View is read only after Initialize. The asserts
        ' come after UpdateScreenThreadSafe, so they see the state the screen sets for the current
        ' security level.
        Dim controller As BaseDataController = CType(app.CreateController("LogonPasswordController"), BaseDataController)
        controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = "LogonPasswordController", .ViewName = "LogonPasswordView", .TreeNodeName = "Logon / Password", .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .SecurityLevel = 1, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
        controller.View.Show()
        controller.UpdateScreenThreadSafe()
        ' The refusal shows in three ways: the password box is disabled, the clear button is
        ' disabled, and the ViewMessage carries its text.
        Assert.False(controller.View.Controls.Find("uiPassword", True).Single().Enabled)
        Assert.False(controller.View.Controls.Find("uiClearPassword", True).Single().Enabled)
        Assert.Equal("This function is not available for the current security level.", controller.View.Controls.OfType(Of ViewMessage)().Single().Message)
        controller.View.Close()
    End Sub

    ''' <summary>
    ''' On a connected device, a password set while logged on is taken, and so is its clearing: the screen sends each with
    ''' the session's access and logs out after it, so the device then asks for the new password.
    ''' </summary>
    <Fact>
    Public Sub PasswordSetAndClearedWhileLoggedOnIsTaken()
        ' Using disposes the StandIn device even when an assert fails. Disconnect at the end is
        ' reached only when every assert before it passes.
        Using device As New StandIn("DECS-2100")
            Dim connection As IConnection = device.Connect()
            Dim app As New Ecm2Domain(connection) With {.DatabaseFile = TestDomain.MakeDatabase()}
            Dim controller As BaseDataController = CType(app.CreateController("LogonPasswordController"), BaseDataController)
            controller.Initialize(app, New TreeViewCollection.TreeViewItem With {.ControllerName = "LogonPasswordController", .ViewName = "LogonPasswordView", .TreeNodeName = "Logon / Password", .ViewNameSuffix = String.Empty, .IsValidScreen = True, .IsScreenReady = True, .SecurityLevel = 1, .ViewType = TreeViewCollection.TreeViewLoadType.Settings})
            controller.View.Show()
            controller.UpdateScreenThreadSafe()
            ' The user confirms, and keeps the password in RAM only.
            Dim asked As New List(Of String)
            ' Application.Idle is also raised by the message loop of a modal dialog. Each time it
            ' fires, the handler records the title of every visible modal form and presses one of
            ' its buttons: No on "Save Password?", so the password stays in RAM, and Yes or OK on
            ' any other. First takes the first button in the form's control order whose text
            ' matches either choice, and throws if none does.
            Dim answer As EventHandler = Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList().ForEach(
                Sub(box)
                    asked.Add(box.Text)
                    box.Controls.OfType(Of Button)().First(Function(b) b.Text = If(box.Text = "Save Password?", "No", "Yes") OrElse b.Text = "OK").PerformClick()
                End Sub)
            Dim find As Func(Of String, Control) = Function(name) controller.View.Controls.Find(name, True).Single()
            ' The password and its verification get the same text, so the two agree before the set
            ' button is clicked.
            Dim setPassword As Action(Of String) = Sub(password)
                                                       find("uiPassword").Text = password
                                                       find("uiPasswordVerify").Text = password
                                                       CType(find("uiSetPassword"), Button).PerformClick()
                                                   End Sub
            ' The handler is removed in Finally, so dialogs raised in the tests that follow on the
            ' same thread are not answered by it.
            AddHandler Application.Idle, answer
            Try
                setPassword("first")
                ' A logon with the password just set succeeds only if the device took it. The
                ' second set is made while the first password is in force, so it tests a change as
                ' well as a first set.
                Assert.True(connection.Logon("first"))
                setPassword("second")
                Assert.True(connection.Logon("second"))
                CType(find("uiClearPassword"), Button).PerformClick()
            Finally
                RemoveHandler Application.Idle, answer
                controller.View.Close()
            End Try
            ' Each action raises one confirmation and one save question, so the titles come in
            ' pairs. The exact sequence shows that no dialog was skipped or raised twice.
            Assert.Equal({"Set Password", "Save Password?", "Set Password", "Save Password?", "Clear Password", "Save Password?"}, asked)
            ' No password is left: any logon is taken.
            Assert.True(connection.Logon("other"))
            ' The connection is ended before the Using block disposes the device it is connected
            ' to.
            connection.Disconnect()
        End Using
    End Sub

End Class
