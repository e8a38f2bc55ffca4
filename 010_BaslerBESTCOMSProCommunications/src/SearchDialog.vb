Imports System.ComponentModel
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>
''' This form does a search on the serial port or ethernet port and returns
''' devices that are found using MODBUS protocol. 
''' </summary>
''' <remarks></remarks>
Friend Class SearchDialog
    Public Delegate Sub incrementProgressDel(ByVal numFoundDevices As Integer)
    Private _connParms As IConnectionParms
    Private _modbusList As IList(Of ModBusAddressEntry)
    Private _searchRunning As Boolean = False
    Private _dialogResult As DialogResult = DialogResult.OK
    Private WithEvents _asyncManager As AsyncManager(Of SearchThreadProgress, IList(Of ModBusAddressEntry))

    ''' <summary>
    ''' The list of found devices.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ModbusList() As IList(Of ModBusAddressEntry)
        Get
            ' This is Nothing until a search has started, and it is replaced at the start of each
            ' search.
            Return _modbusList
        End Get
    End Property

    ''' <summary>
    ''' Initializes the form by filling in some defaults.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Initialize(ByVal ConnParms As IConnectionParms)
        ' The result stays Cancel until a search starts, so closing without searching returns
        ' Cancel.
        _dialogResult = DialogResult.Cancel
        _connParms = ConnParms
        _connParms.AllowRetries = False
        _connParms.IsBridgeConnect = False

        'If reading a setting fails, then put in default value.
        uiStartRange.Text = AppDatabase.ReadSettingShared(AppSettingsEnum.Search_startRange, 1).ToString()
        uiEndRange.Text = AppDatabase.ReadSettingShared(AppSettingsEnum.Search_endRange, 10).ToString()
        uiTimeout.Text = AppDatabase.ReadSettingShared(AppSettingsEnum.Search_Timeout, 100).ToString()
    End Sub

    Private Sub uiSearchbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiSearchbtn.Click
        Search()
    End Sub

    ''' <summary>
    ''' Performs the search of devices.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Search()
        ' Any search attempt, even one rejected by the checks below, makes the dialog return OK.
        _dialogResult = DialogResult.OK

        'Check the ranges to make sure they are valid values.
        If Not IsNumeric(uiStartRange.EditValue) Or Not IsNumeric(uiEndRange.EditValue) Then
            CustomMessageBoxController.ShowMessage(Me, ml_string(85, "Range values must be numeric values between 1 and 255"), "", ml_string(86, "Range Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, False, True)
            Exit Sub
        End If

        'Check to see if the "from" value is bigger then the "to".
        Dim uiStartRangeVal As Integer = CInt(uiStartRange.EditValue)
        Dim uiEndRangeVal As Integer = CInt(uiEndRange.EditValue)
        If uiEndRangeVal < uiStartRangeVal Then
            CustomMessageBoxController.ShowMessage(Me, ml_string(87, "From range value cannot be greater than to range value"), "", ml_string(86, "Range Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, False, True)
            Exit Sub
        End If

        'Check to make sure the Time out value is valid.
        If Not IsNumeric(uiTimeout.EditValue) OrElse CInt(uiTimeout.EditValue) < 0 OrElse CInt(uiTimeout.EditValue) > 99999 Then
            CustomMessageBoxController.ShowMessage(Me, ml_string(88, "The timeout must be a numeric value between 0 and 99999"), "", ml_string(89, "Timeout Error"), MessageBoxButtons.OK, MessageBoxIcon.Hand, False, True)
            Exit Sub
        End If

        _searchRunning = True

        'Once started, change the button text to stop.
        uiClosebtn.Text = ml_string(90, "Stop")
        ' Close (now Stop) stays disabled until a progress report sets CanCancel to true.
        uiClosebtn.Enabled = False
        uiStartRange.Enabled = False
        uiEndRange.Enabled = False
        uiTimeout.Enabled = False
        uiSearchbtn.Enabled = False
        ' The bar gets one step per progress report. For addresses 1 to 10 the maximum is 12: ten
        ' addresses plus two more steps.
        uiProgressBar.Properties.Maximum = uiEndRangeVal - uiStartRangeVal + 3
        uiProgressBar.Properties.Minimum = 0
        uiProgressBar.Position = 0

        'Set the timeout in the connection parameters before passing it to the search thread.
        _connParms.ReceiveTimeout = TimeSpan.FromMilliseconds(CInt(uiTimeout.EditValue))

        Dim searchParams As New SearchThreadParams With {.ConnParms = _connParms, .StartAddress = uiStartRangeVal, .EndAddress = uiEndRangeVal}

        'Do the search.
        _modbusList = New List(Of ModBusAddressEntry)
        _asyncManager = New AsyncManager(Of SearchThreadProgress, IList(Of ModBusAddressEntry))("SearchThread", New SearchThread(searchParams))
        _asyncManager.StartWorker(True)
    End Sub

    ''' <summary>
    ''' Increment the number of devices found.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub incrementProgress(ByVal progress As SearchThreadProgress)
        Select Case progress.State
            Case SearchThreadState.Initializing
                'BR 41627: Display a message during thread initialization.  This is required for the Bridge search.
                uiFoundDevices.Text = String.Format(ml_string(91, "Initializing Search..."), progress.FoundCount)
            Case SearchThreadState.Connecting
                uiFoundDevices.Text = String.Format(ml_string(92, "Connecting..."), progress.FoundCount)
            Case SearchThreadState.Searching
                uiFoundDevices.Text = String.Format(ml_string(93, "Found: {0} Device(s)"), progress.FoundCount)
        End Select

        ' Every report advances the bar, whether or not a device answered.
        uiProgressBar.Increment(1)
        If progress.Found Then
            _modbusList.Add(progress.Entry)
        End If
        ' Each report decides whether the search may be stopped at this point.
        uiClosebtn.Enabled = progress.CanCancel
    End Sub

    Private Sub _asyncManager_WorkerProgress(ByVal sender As Object, ByVal e As Utilities.Events.WorkerProgressEventArgs(Of SearchThreadProgress)) Handles _asyncManager.WorkerProgress
        If uiProgressBar.InvokeRequired Then
            'This is a call back from a background thread so invoke the delegate to increment the progress bar.
            uiProgressBar.Invoke(New Action(Of SearchThreadProgress)(AddressOf incrementProgress), e.ProgressData)
        Else
            'This is a call from the main thread already so just update the progress bar.
            incrementProgress(e.ProgressData)
        End If
    End Sub

    Private Sub _asyncManager_WorkerDone(ByVal sender As Object, ByVal e As Utilities.Events.WorkerDoneEventArgs(Of System.Collections.Generic.IList(Of ModBusAddressEntry))) Handles _asyncManager.WorkerDone
        ' If a stop has already cleared _searchRunning, the list built from progress reports is
        ' kept. Otherwise the worker's result replaces it.
        If _searchRunning Then
            _modbusList = e.Result
        End If

        uiClosebtn.Enabled = True
        uiClosebtn.Text = ml_string(94, "Close")
        uiStartRange.Enabled = True
        uiEndRange.Enabled = True
        uiTimeout.Enabled = True
        uiSearchbtn.Enabled = True
        _searchRunning = False
    End Sub

    Private Sub uiClosebtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClosebtn.Click
        StopSearchOrCloseDialog()
    End Sub

    ''' <summary>
    ''' Stop search, if running, or closes the dialog.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StopSearchOrCloseDialog()
        If _searchRunning Then
            'Cancel was clicked so set the worker to stop.
            _asyncManager.StopWorkerAndWait()
            uiClosebtn.Text = ml_string(94, "Close")
            uiStartRange.Enabled = True
            uiEndRange.Enabled = True
            uiTimeout.Enabled = True
            uiSearchbtn.Enabled = True
            _searchRunning = False
        Else
            Me.DialogResult = _dialogResult
            Me.Close()
        End If

        'Save the current settings to the DB.
        AppDatabase.SaveSettingShared(AppSettingsEnum.Search_startRange, uiStartRange.Text)
        AppDatabase.SaveSettingShared(AppSettingsEnum.Search_endRange, uiEndRange.Text)
        AppDatabase.SaveSettingShared(AppSettingsEnum.Search_Timeout, uiTimeout.Text)
    End Sub

    Private Sub SearchDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter is ignored while a search is running, so a second worker is not started over
            ' the first.
            If _searchRunning = False Then
                Search()
            End If
        ElseIf e.KeyCode = Keys.Escape Then
            ' KeyPreview lets the form see Escape first, so this can run even while the Stop
            ' button is disabled.
            StopSearchOrCloseDialog()
        End If
    End Sub
End Class
