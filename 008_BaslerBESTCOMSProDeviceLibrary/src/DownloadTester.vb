' A form that repeatedly runs the table-of-tables load dialog against a connection handed in
' through ShowDialog, and counts the runs. A click on run clears the stop flag and calls RunTest.
' Each run stops the timer, checks whether to finish, shows the dialog for a new device over the
' stored connection, then updates the count and restarts the timer. The timer's tick calls RunTest
' again, which closes the loop. The config-file block-definition setting is forced off for each
' run and restored afterwards. The two mode checkboxes are kept opposite to each other.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Device

Public Class DownloadTester

   'The Download tester repeatedly loads the table of tables from a connected device.

   Private _connection As IConnection
   ''' <summary>
   ''' Counts the runs that have started. Fixed mode compares it with uiCount, and uiTestCount
   ''' displays it.
   ''' </summary>
   Private _testCounter As Integer = 0
   Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.DownloadTester")


   ''' <summary>
   ''' Stores the connection before the modal show, so that RunTest can use it later when a click or
   ''' a timer tick triggers it.
   ''' </summary>
   Public Overloads Function ShowDialog(ByVal owner As IWin32Window, connection As IConnection) As DialogResult
      Using log.VerboseCall()
         _connection=connection
         Return MyBase.ShowDialog(owner)
      End Using
   End Function


   Private Sub uiRunTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiRunTest.Click
      Using log.VerboseCall()
         uiStopTest.Checked = False
         RunTest()
      End Using
   End Sub


   Private Sub RunTest()

      Using log.VerboseCall()

         'turn off device table mechanism
         Dim useTableSetting As Boolean = ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile
         ' The original value is read before the Try, and the Finally puts it back, so it returns
         ' even on the early Exit Sub paths or on an exception.
         Try
            ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile = False

            ' Stopping first keeps ticks from re-entering RunTest while the modal dialog is open;
            ' the Done paths leave the timer stopped, which ends the loop.
            uiTimer.Stop()

            If uiStopTest.Checked Then
               MsgBox("Done")
               Exit sub
            End If

            ' For example, with a count of "3", runs 1 to 3 go ahead and the fourth call sees 3 >=
            ' 3 and stops; text that is not a number makes CInt throw.
            If uiFixedMode.Checked AndAlso _testCounter >= CInt(uiCount.Text) Then
               MsgBox("Done")
               Exit sub
            End If

            _testCounter+=1

            Dim result As DialogResult = DialogResult.Cancel

            Using dlg As New LoadTableOfTablesDialog With {.IgnoreMessages=True}
               dlg.StartPosition = FormStartPosition.Manual
               ' Places the dialog 10 pixels to the right of this form, level with its top; only
               ' the location is applied, so the zero sizes are ignored.
               dlg.SetBounds(Me.Left+Me.Width+10, Me.Top, 0, 0, BoundsSpecified.Location)
               Using device As BaslerDevice = New BaslerDevice With {.Connection=_connection}
                  result = dlg.ShowDialog(Nothing, device)
                  log.VerboseFormat("result: {0}", result)
               end Using
            End Using

            uiTestCount.Text = _testCounter.ToString()
            uiTimer.Start()
        
         Finally
            ConfigSettings.UserSettings.Get.Core.LoadBlockDefinitionsFromConfigFile = useTableSetting
         End Try
      End Using
   End Sub


   Private Sub uiContinuousMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiContinuousMode.CheckedChanged
      ' Setting the other box fires its handler, which writes back the value this box already has,
      ' so no further change event follows.
      uiFixedMode.Checked = Not uiContinuousMode.Checked
   End Sub

   Private Sub uiFixedMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiFixedMode.CheckedChanged
      uiCount.Enabled = uiFixedMode.Checked
      uiContinuousMode.Checked = Not uiFixedMode.Checked
   End Sub

   Private Sub DownloadTester_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
      uiContinuousMode.Checked = True
      uiCount.Enabled = False
      uiTestCount.Text = "0"
   End Sub

   ''' <summary>
   ''' Drives the repeat loop; RunTest starts the timer again only after a run completes.
   ''' </summary>
   Private Sub uiTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiTimer.Tick
      RunTest()
   End Sub
End Class
