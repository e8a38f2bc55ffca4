Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' The connect dialog as the shell shows it (security level 1): an Ethernet host on 127.0.0.1, the
''' port from the application's Port setting and a typed Modbus address give a connection to the device.
''' </summary>
Public Class ConnectDialogTests

    <Fact>
    Public Sub OkGivesAConnectionToTheHostAtThePortSetting()
        ' The host tables are emptied before the dialog is built, so the only host offered is the
        ' one in the list passed to ShowDialog.
        HostListTests.EmptyHostTables()
        Using device As New FakeDevice(False), dlg As New ConnectDialog()
            ' The Port setting is written before ShowDialog, because the dialog takes the port
            ' from it. Using the FakeDevice's own port lets the connection reach that device.
            AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.Port, device.Port.ToString())
            Dim hosts As IList(Of IHost) = New List(Of IHost) From {New EthernetHost With {.Description = "device", .IPAddressText = "127.0.0.1", .Protocol = EthernetProtocol.TCP}}
            ' ShowDialog blocks in a modal loop, so the test drives the form from its Shown event.
            ' The address is typed and OK is clicked on the UI thread, which closes the dialog and
            ' lets ShowDialog return.
            AddHandler dlg.Shown, Sub()
                                      dlg.uiAddress.Text = "1"
                                      dlg.uiOK.PerformClick()
                                  End Sub

            Assert.Equal(DialogResult.OK, dlg.ShowDialog(Nothing, False, 1, ConnectionMethod.Ethernet, False, hosts))
            ' Connect is called after the dialog has returned, on the connection the dialog built,
            ' and that connection must report ECM2 as its controller type.
            Assert.True(dlg.Connection.Connect())
            Assert.Equal("ECM2", dlg.Connection.ControllerType)
        End Using
    End Sub

    ''' <summary>At level 5 the "View memory only" box shows whole above the OK/Cancel panel.</summary>
    <Fact>
    Public Sub MemoryOnlyBoxShowsWholeAtLevel5()
        Using dlg As New ConnectDialog()
            Dim box As Drawing.Rectangle, room As Drawing.Rectangle
            ' Both rectangles pass through screen coordinates into the dialog's client
            ' coordinates. The box, its parent's client area and the bottom panel's Top are
            ' therefore compared in one coordinate space.
            AddHandler dlg.Shown, Sub()
                                      box = dlg.RectangleToClient(dlg.uiMemoryOnly.RectangleToScreen(dlg.uiMemoryOnly.ClientRectangle))
                                      room = dlg.RectangleToClient(dlg.uiMemoryOnly.Parent.RectangleToScreen(dlg.uiMemoryOnly.Parent.ClientRectangle))
                                      ' Cancel ends the modal loop once the measurements are
                                      ' taken, and the assertion runs after ShowDialog returns.
                                      dlg.uiCancel.PerformClick()
                                  End Sub
            dlg.ShowDialog(Nothing, False, 5, ConnectionMethod.Ethernet, False, New List(Of IHost))
            ' Fails if the box extends outside its parent, or if its bottom lies below the top of
            ' the bottom panel. The failure message shows both rectangles.
            Assert.True(room.Contains(box) AndAlso box.Bottom <= dlg.uiPanelBottom.Top, box.ToString() & " not whole in " & room.ToString())
        End Using
    End Sub

    ''' <summary>The bridge dialog closed by OK (Mono reports that close as UserClosing) gives OK and the bridge chosen.</summary>
    <Fact>
    Public Sub BridgeDialogOkGivesTheBridgeChosen()
        Using dlg As New BridgeConnectDialog()
            AddHandler dlg.Shown, Sub()
                                      ' Choosing index 3 in the list must come back as
                                      ' BridgeChoosen 3. Initialize shows the dialog and returns
                                      ' its DialogResult.
                                      dlg.uiBridge.SelectedIndex = 3
                                      dlg.uiOk.PerformClick()
                                  End Sub
            Assert.Equal(DialogResult.OK, dlg.Initialize(New ConnectionParameters()))
            Assert.Equal(3, dlg.BridgeChoosen)
        End Using
    End Sub

    ''' <summary>The addresses the user adds in the alternate paths dialog and confirms are the bridge dialog's alternate paths.</summary>
    <Fact>
    Public Sub BridgeDialogGivesTheAlternatePathsChosen()
        HostListTests.EmptyHostTables()
        Dim parms As New ConnectionParameters()
        DirectCast(parms, IConnectionParms).ConnectionHost = New EthernetHost With {.Description = "device", .IPAddressText = "127.0.0.1", .Protocol = EthernetProtocol.TCP}
        ' Declared as Nothing first so that the lambda can refer to itself and remove its own
        ' handler.
        Dim choose As EventHandler = Nothing
        choose = Sub()
                     ' The alternate paths form opens modally from inside the Shown handler below,
                     ' so the test cannot reach it there. Instead it is found on Idle, which the
                     ' nested modal loop raises.
                     Dim paths As AlternatePaths = Application.OpenForms.OfType(Of AlternatePaths)().FirstOrDefault(Function(f) f.Visible)
                     ' Idle also fires before that form appears, and those calls do nothing.
                     If paths Is Nothing Then Return
                     ' The handler unsubscribes before clicking, so address 7 is added and
                     ' confirmed only once.
                     RemoveHandler Application.Idle, choose
                     paths.uiControllerAddress.Text = "7"
                     paths.uiAddBtn.PerformClick()
                     paths.uiOKBtn.PerformClick()
                 End Sub
        AddHandler Application.Idle, choose
        Using dlg As New BridgeConnectDialog()
            AddHandler dlg.Shown, Sub()
                                      dlg.uiAlternatePaths.PerformClick()
                                      dlg.uiOk.PerformClick()
                                  End Sub
            Try
                Assert.Equal(DialogResult.OK, dlg.Initialize(parms))
            Finally
                ' Removes the handler even if the form never appeared, so it cannot act during
                ' later tests.
                RemoveHandler Application.Idle, choose
            End Try
            ' Compares the alternate paths as a sequence: there must be exactly one address, and
            ' it must be 7.
            Assert.Equal({7}, dlg.AlternatePaths)
        End Using
    End Sub

    ''' <summary>An address beyond the Integer range typed in the alternate paths dialog is not added, and Add does not throw.</summary>
    <Fact>
    Public Sub AlternatePathAddressBeyondIntegerIsNotAdded()
        HostListTests.EmptyHostTables()
        Dim parms As New ConnectionParameters()
        DirectCast(parms, IConnectionParms).ConnectionHost = New EthernetHost With {.Description = "device", .IPAddressText = "127.0.0.1", .Protocol = EthernetProtocol.TCP}
        Dim failure As Exception = Nothing
        Using dlg As New AlternatePaths()
            AddHandler dlg.Shown, Sub()
                                      ' 99999999999 is above Integer.MaxValue (2147483647), so it
                                      ' cannot be held as an Integer address.
                                      dlg.uiControllerAddress.Text = "99999999999"
                                      ' An exception from Add is caught and kept rather than
                                      ' asserted here. Cancel still runs, so the modal loop always
                                      ' ends, and failure is checked after ShowDialog.
                                      Try
                                          dlg.uiAddBtn.PerformClick()
                                      Catch ex As Exception
                                          failure = ex
                                      End Try
                                      dlg.uiCancel.PerformClick()
                                  End Sub
            dlg.ShowDialog(parms)

            Assert.Null(failure)
            Assert.Empty(dlg.uiSelected.Items)
        End Using
    End Sub

    ''' <summary>OK in the modem port settings on a system with no serial port saves the other settings and does not throw.</summary>
    <Fact>
    Public Sub ModemSettingsOkWithNoSerialPortSaves()
        HostListTests.EmptyHostTables()
        ' Starting values are COM3 and 9600, so a later value of 19200 shows that OK saved the
        ' baud rate.
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.ModemComPort, "COM3")
        AppDatabase.UpdateOrInsertAppSettingShared(AppSettingsEnum.ModemBaudRate, "9600")
        Dim failure As Exception = Nothing
        Using dlg As New RemoteComSettings()
            AddHandler dlg.Shown, Sub()
                                      ' With the port list emptied, there is no port to select
                                      ' when OK is pressed. Baud rate index 1 is expected to be
                                      ' saved as 19200.
                                      dlg.uiComPort.Items.Clear()
                                      dlg.uiBaudRate.SelectedIndex = 1
                                      Try
                                          dlg.OK_Button.PerformClick()
                                      Catch ex As Exception
                                          failure = ex
                                          ' On failure, Cancel closes the dialog so ShowDialog
                                          ' returns, and the kept exception then fails the
                                          ' assertion below.
                                          dlg.Cancel_Button.PerformClick()
                                      End Try
                                  End Sub
            dlg.ShowDialog()
        End Using

        Assert.Null(failure)
        ' The setting is read after the dialog has been disposed, so the value comes from what OK
        ' wrote.
        Assert.Equal("19200", AppDatabase.ReadSettingShared(AppSettingsEnum.ModemBaudRate))
    End Sub

End Class
