' Dialog for choosing the serial settings of a modem link: port, baud rate, data bits, parity and
' stop bits. On load it fills each list and preselects the values last stored through RemoteHost,
' and OK writes the choices back to AppDatabase. Scan runs RemoteHost.ScanForModem on a
' BackgroundWorker and keeps the dialog's buttons disabled until the worker completes. A 5-second
' timer requests cancellation of a scan that runs too long. The port list is rebuilt each time its
' dropdown opens.
Imports System.ComponentModel
Imports System.IO.Ports
Imports Basler.BESTCOMSPro.CustomControls
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class RemoteComSettings
    Private WithEvents _searchThread As BackgroundWorker
    ''' <summary>
    ''' Set on the worker thread in ScanThread and read on the UI thread in SearchThreadDone; null
    ''' or empty there means no modem was found.
    ''' </summary>
    Private _foundPort As String


    ''' <summary>
    ''' Interval is 5000 ms. Started by uiScan_Click and stopped by SearchThreadDone; each Elapsed
    ''' in between asks the running worker to cancel.
    ''' </summary>
    Private WithEvents _timer As New System.Timers.Timer(5000)

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub OnFormLoad() Handles Me.Load
        Initialize()
        ' The handler is attached by hand because the dropdown event belongs to the ComboBox
        ' inside uiComPort, which a Handles clause on uiComPort cannot reach.
        AddHandler uiComPort.ComboBox.DropDown, AddressOf uiComPort_Refresh
    End Sub

    ''' <summary>
    ''' Each selection loop keeps the last index whose text equals the stored value and falls back
    ''' to index 0 when nothing matches. For example, a stored baud rate of 57600 selects index 3,
    ''' while a stored 4800 selects 9600.
    ''' </summary>
    Private Sub Initialize()
        Using db As New AppDatabase
            Dim tempComPort As String = RemoteHost.GetComPort(db)
            Dim tempDataBits As Integer = RemoteHost.GetLastDataBits(db)
            Dim tempStopBits As StopBits = RemoteHost.GetLastStopBits(db)
            Dim tempParity As Parity = RemoteHost.GetLastParity(db)
            Dim tempBaudRate As Integer = RemoteHost.GetLastBaudRate(db)

            For Each s As String In SerialPort.GetPortNames
                uiComPort.Items.Add(s)
            Next

            If uiComPort.Items.Count > 0 Then
                Dim indexSelected As Integer = 0
                For i = 0 To uiComPort.Items.Count - 1
                    If uiComPort.Items(i).ToString = tempComPort Then
                        indexSelected = i
                    End If
                Next
                uiComPort.SelectedIndex = indexSelected
            End If

            '' Section for the supported Baud Rates.
            uiBaudRate.Items.Add(9600)
            uiBaudRate.Items.Add(19200)
            uiBaudRate.Items.Add(38400)
            uiBaudRate.Items.Add(57600)
            uiBaudRate.Items.Add(115200)
            uiBaudRate.Items.Add(230400)
            uiBaudRate.Items.Add(460800)
            uiBaudRate.Items.Add(921600)

            If uiBaudRate.Items.Count > 0 Then
                Dim indexSelected As Integer = 0
                For i = 0 To uiBaudRate.Items.Count - 1
                    ' The items are Integers, so both sides are compared as current-culture text.
                    If uiBaudRate.Items(i).ToString = tempBaudRate.ToString(Globalization.CultureInfo.CurrentCulture) Then
                        indexSelected = i
                    End If
                Next
                uiBaudRate.SelectedIndex = indexSelected
            End If

            '' Initializes the data bit settings.
            uiDataBits.Items.Add(7)
            uiDataBits.Items.Add(8)

            If uiDataBits.Items.Count > 0 Then
                Dim indexSelected As Integer = 0
                For i = 0 To uiDataBits.Items.Count - 1
                    If uiDataBits.Items(i).ToString = tempDataBits.ToString(Globalization.CultureInfo.CurrentCulture) Then
                        indexSelected = i
                    End If
                Next
                uiDataBits.SelectedIndex = indexSelected
            End If

            ' The names come from the enum in value order, and Parity.ToString yields the same
            ' name, so a stored Even matches its entry.
            For Each s As String In [Enum].GetNames(GetType(Parity))
                uiParity.Items.Add(s)
            Next

            If uiParity.Items.Count > 0 AndAlso uiParity.Items.Count > 0 Then
                Dim indexSelected As Integer = 0
                For i = 0 To uiParity.Items.Count - 1
                    If uiParity.Items(i).ToString = tempParity.ToString() Then
                        indexSelected = i
                    End If
                Next
                uiParity.SelectedIndex = indexSelected
            End If

            ' Every StopBits name is listed, None included.
            For Each s As String In [Enum].GetNames(GetType(StopBits))
                uiStopBits.Items.Add(s)
            Next

            If uiStopBits.Items.Count > 0 AndAlso uiStopBits.Items.Count > 0 Then

                Dim indexSelected As Integer = 0
                For i = 0 To uiStopBits.Items.Count - 1
                    If uiStopBits.Items(i).ToString = tempStopBits.ToString() Then
                        indexSelected = i
                    End If
                Next
                uiStopBits.SelectedIndex = indexSelected
            End If
        End Using
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        SaveData()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uiScan_Click(sender As System.Object, e As System.EventArgs) Handles uiScan.Click

        ' These stay disabled until SearchThreadDone re-enables them, so OK or Cancel cannot close
        ' the dialog mid-scan.
        GroupBox1.Enabled = False
        OK_Button.Enabled = False
        Cancel_Button.Enabled = False

        ' A fresh worker is built for each scan, and assigning it to the WithEvents field hooks up
        ' DoWork and RunWorkerCompleted.
        _searchThread = New BackgroundWorker
        _searchThread.RunWorkerAsync()

        _timer.Start()

    End Sub

    Private Sub ScanThread() Handles _searchThread.DoWork
        ' The worker thread does not share the UI thread's culture, so it is copied here for any
        ' culture-dependent work in the scan.
        System.Threading.Thread.CurrentThread.CurrentCulture = Application.CurrentCulture
        _foundPort = String.Empty
        RemoteHost.ScanForModem(_foundPort)

    End Sub

    ''' <summary>
    ''' RunWorkerCompleted is raised on the thread that started the worker, here the UI thread, so
    ''' controls can be touched directly.
    ''' </summary>
    Private Sub SearchThreadDone() Handles _searchThread.RunWorkerCompleted

        If String.IsNullOrEmpty(_foundPort) Then

            CustomMessageBoxController.ShowMessage(Me,
                                                   ml_string(82, "A modem on this system was not found!"), "", ml_string(83, "Modem Not Found"),
                                                   MessageBoxButtons.OK, MessageBoxIcon.Asterisk, False, True)
        Else
            ' A found port that is not in the current list leaves the selection unchanged.
            If uiComPort.Items.Contains(_foundPort) Then
                uiComPort.SelectedItem = _foundPort
            End If
        End If

        _timer.Stop()
        GroupBox1.Enabled = True
        OK_Button.Enabled = True
        Cancel_Button.Enabled = True
        ' Cleared so the next scan creates a new worker.
        _searchThread = Nothing
    End Sub

    Private Sub TimerEplapsed(sender As Object, e As System.Timers.ElapsedEventArgs) Handles _timer.Elapsed
        _searchThread.CancelAsync()
    End Sub

    ''' <summary>
    ''' An empty port is saved when none is selected. Stop bits and parity are stored as the enum
    ''' names Initialize compares against.
    ''' </summary>
    Private Sub SaveData()
        Using db As New AppDatabase
            db.UpdateOrInsertAppSetting(AppSettingsEnum.ModemComPort, If(uiComPort.SelectedItem Is Nothing, String.Empty, uiComPort.SelectedItem.ToString))
            db.UpdateOrInsertAppSetting(AppSettingsEnum.ModemBaudRate, uiBaudRate.Text.ToString)
            db.UpdateOrInsertAppSetting(AppSettingsEnum.ModemDataBits, uiDataBits.Text.ToString)
            db.UpdateOrInsertAppSetting(AppSettingsEnum.ModemStopBits, uiStopBits.SelectedItem.ToString)
            db.UpdateOrInsertAppSetting(AppSettingsEnum.ModemParity, uiParity.SelectedItem.ToString)
        End Using
    End Sub

    Private Sub RemoteComSettings_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user-initiated close is vetoed, and only while uiScan reports disabled.
        If (e.CloseReason = CloseReason.UserClosing) AndAlso (Not uiScan.Enabled) Then e.Cancel = True
    End Sub

    Private Sub uiComPort_Refresh(sender As Object, e As System.EventArgs)

        '' We need to udpate the list of available ports EVERY time the user opens the dropdown.
        Dim tempSelection As String = If(uiComPort.SelectedItem Is Nothing, String.Empty, uiComPort.SelectedItem.ToString)
        uiComPort.Items.Clear()

        For Each s As String In SerialPort.GetPortNames
            uiComPort.Items.Add(s)
        Next

        If uiComPort.Items.Count > 0 Then
            Dim tIndexSelected As Integer = 0
            For i = 0 To uiComPort.Items.Count - 1
                If uiComPort.Items(i).ToString = tempSelection Then
                    tIndexSelected = i
                End If
            Next
            uiComPort.SelectedIndex = tIndexSelected
        End If


    End Sub

End Class
