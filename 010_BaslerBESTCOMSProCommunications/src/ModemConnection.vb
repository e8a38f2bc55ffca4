Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' This class contains the methods necessary to create a point-to-point connection
'''   between an SEL Compatible device and a modem, over the modem connection.
''' To create a modem connection, follow these general steps:
''' <ol>
'''   <li>Send RESET to modem</li>
'''   <li>Send Common initialization string.</li>
'''   <li>Send device specific init string (user prompt).</li>
'''   <li>Send Dial string AT command, with phone number.</li>
'''   <li>Listen for "CONNECT" response from modem, or "NO CARRIER" response on failure.</li>
'''   <li>Send "+++" to return to command mode</li>
'''   <li>Send HANGUP command, "ATH"</li>
''' </ol>
''' </summary>
''' <remarks>
''' </remarks>
Friend Class ModemConnection
    Inherits DisposableSerialPort
    Implements IDisposable

#Region "Declarations"

    ''' <summary>
    ''' Time allowed for the dial reply, 75 s, which is far longer than the 3 s used for other
    ''' commands.
    ''' </summary>
    Public Const CONNECTION_TIMEOUT_MS As Integer = 75000

#Region "Command Strings"

    ''' <summary>
    ''' Common Modem commands that will be sent over the Com Port.
    ''' </summary>
    Public Structure Commands
        Public Count As Integer

        ''' <summary>Preceeds all commands.  Attention.</summary>
        Public Const SEND_AT As String = "AT"

        ''' <summary>Sets verbose mode on.</summary>
        Public Const SEND_VERBOSE As String = "V1"
        ''' <summary>Sets Verbose mode off.</summary>
        Public Const SEND_TERSE As String = "V0"

        ''' <summary>Dial</summary>
        Public Const DIAL_NUMBER As String = "D"

        ''' <summary>Hangup</summary>
        Public Const HANGUP As String = "H"

        ''' <summary>Default Baud</summary>
        Public Const DEFAULT_BAUD As String = "9600"

        ''' <summary>Send Reboot</summary>
        Public Const SEND_REBOOT As String = "Z0"

        ''' <summary>Send Local Echo Off</summary>
        Public Const SEND_LOCAL_ECHO_OFF As String = "E0"

        ''' <summary>Send "Online" Echo Off</summary>
        Public Const SEND_ONLINE_ECHO_OFF As String = "F0"

        ''' <summary>Send "Display Result Code"</summary>
        Public Const SEND_DISPLAY_RESULT_CODE As String = "Q0"

        ''' <summary>Pause</summary>
        Public Const PAUSE As String = ","

        ''' <summary>Wait</summary>
        Public Const WAIT As String = "W"

        ''' <summary>Send result code after operation</summary>
        Public Const SEND_RESULT_CODE_AFTER_OP As String = "X4"

        ''' <summary>Send Speaker On</summary>
        Public Const SEND_SPKR_ON As String = "M1"

        ''' <summary>Send Speaker Volume</summary>
        Public Const SEND_SPKR_VOL As String = "L3"

        ''' <summary>Send "FACTORY DEFAULTS/RESET"</summary>
        Public Const SEND_FACTORY_DEFAULTS As String = "&F"

    End Structure

#End Region

#Region "Response Strings"

    ''' <summary>
    ''' A list of possible response codes that the modem will send back.
    ''' </summary>
    Public Enum ResponseCodes
        OK = 0
        CONNECT = 1
        RING = 2
        NO_CARRIER = 3
        GENERAL_ERROR = 4
        CONNECT_1200 = 5
        NO_DIAL_TONE = 6
        BUSY = 7
        NO_ANSWER = 8
        CONNECT_0600 = 9
        CONNECT_2400 = 10
        CONNECT_4800 = 11
        CONNECT_9600 = 12
        CONNECT_7200 = 13
        CONNECT_12000 = 14
        CONNECT_14400 = 15
        CONNECT_19200 = 16
        CONNECT_38400 = 17
        CONNECT_57600 = 18
        CONNECT_115200 = 19
        CONNECT_230400 = 20
        CONNECT_75TX_1200RX = 22
        CONNECT_1200TX_75RX = 23
        DELAYED = 24
        BLACKLISTED = 32
        FAX = 33
        DATA = 35
    End Enum


    ''' <summary>
    ''' A list of English text responses
    ''' </summary>
    Public Structure Responses
        Public Count As Integer
        Public Const OK As String = "OK"
        Public Const CONNECT As String = "CONNECT"
        Public Const RING As String = "RING"
        Public Const NO_CARRIER As String = "NO CARRIER"
        Public Const MODEM_ERROR As String = "ERROR"
        Public Const NO_DIAL_TONE As String = "NO DIAL TONE"
        Public Const BUSY As String = "BUSY"
        Public Const NO_ANSWER As String = "NO ANSWER"
        Public Const CONNECT_0600 As String = "CONNECT 0600"
        Public Const CONNECT_2400 As String = "CONNECT 2400"
        Public Const CONNECT_4800 As String = "CONNECT 4800"
        Public Const CONNECT_7200 As String = "CONNECT 7200"
        Public Const CONNECT_9600 As String = "CONNECT 9600"
        Public Const CONNECT_12000 As String = "CONNECT 12000"
        Public Const CONNECT_14400 As String = "CONNECT 14400"
        Public Const CONNECT_19200 As String = "CONNECT 19200"
        Public Const CONNECT_38400 As String = "CONNECT 38400"
    End Structure

#End Region

#Region "Error Messages"

    ''' <summary>Modem connection Unsuccessful message.</summary>
    Public Shared ReadOnly Property MODEM_CONN_UNSUCCESSFUL() As String
        Get
            Return MLString.ml_string(77, "Modem connection unsuccessful!")
        End Get
    End Property

    ''' <summary>Modem connection successful message.</summary>
    Public Shared ReadOnly Property MODEM_CONN_SUCCESSFUL() As String
        Get
            Return MLString.ml_string(78, "Modem connection successful!")
        End Get
    End Property

#End Region

#Region "Instance Fields"

    Private _connectionSuccessful As Boolean = False
    Private _phoneNumber As String = String.Empty
    Private _promptForInitString As Boolean = False
    Private _comPortString As String
    Private WithEvents _generalTimer As New Timers.Timer(1000) '1 second interval

#End Region

#End Region

#Region "Properties"

    Public Property PromptForInitString() As Boolean
        Get
            Return _promptForInitString
        End Get
        Set(ByVal value As Boolean)
            _promptForInitString = value
        End Set
    End Property

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new instance of ModemConnection.  This object will open
    '''   a PC Com Port and setup the modem to have a point to point connection
    '''   with another Modem (our modem), then pass this connection on to some
    '''   other object.
    ''' </summary>
    ''' <param name="phoneNumber">String - Phone number to dial.  Include long
    '''   distance information. 
    ''' </param>
    Public Sub New(ByVal phoneNumber As String, ByVal ComPort As String)
        MyBase.New(ComPort)
        _comPortString = ComPort
        _phoneNumber = phoneNumber

    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>Creates the modem connection necessary to talk to the Relay.</summary>
    ''' <returns>Return True if the modem connection was successful.</returns>
    Public Function DoModemConnection() As Boolean
        ' Order matters: the port opens, the modem resets, AT&F restores defaults, then the
        ' custom, echo and option settings are sent, and the dial goes last. Only the dial reply
        ' sets the result, and replies to the middle steps are not checked.
        EventUtils.AddEventForTesting("DoModemConnect")
        Dim success As Boolean = True
        _connectionSuccessful = False

        'Add all modem intialization steps here.
        success = success AndAlso SetUpComPort()
        ' Reboot first sends +++ so a modem still online from an earlier call returns to command
        ' mode before ATZ0. If the port or the reboot fails, nothing else is sent and False is
        ' returned.
        success = success AndAlso Reboot(True)
        If success Then
            SetFactoryDefaults()
            SetCustomInitString()
            SetLocalEchoOff()
            SetOtherOptions()
            SendModemConnectionRequest()
        End If

        Return _connectionSuccessful
    End Function

    ''' <summary>Tear down the modem connection.</summary>
    Public Sub DoModemDisconnection()
        EventUtils.AddEventForTesting("DoModemDisconnect")
        Try
            Dim data As String = String.Empty

            ' +++ leaves the data connection so that ATH is read as a command.
            SetCommandMode()
            RequestHangUp()

            _connectionSuccessful = False
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        Finally
            Try
                ' Close is called only when the port name still appears among the machine's serial
                ' ports. Failures here are logged, not thrown.
                For Each str As String In My.Computer.Ports.SerialPortNames
                    If str = _comPortString Then
                        EventUtils.AddEventForTesting(String.Format("Close port {0}", _comPortString))
                        Me.Close()
                        Exit For
                    End If
                Next
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End Try
    End Sub


#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reads only terse numeric result codes, as set by V0 in SetOtherOptions, so text such as "OK"
    ''' or "CONNECT" leaves success False. CR and LF are removed first, so "1" followed by CR LF
    ''' reads as code 1.
    ''' </summary>
    Private Sub ParseData(ByVal data As String)
        Dim success As Boolean = False
        Dim continueReading As Boolean = False

        Dim response As String = data.Replace(vbLf, String.Empty).Replace(vbCr, String.Empty).Trim()

        If IsNumeric(response) Then
            Select Case CType(response, ResponseCodes)
                Case ResponseCodes.OK

                Case ResponseCodes.BUSY, _
                    ResponseCodes.NO_ANSWER, _
                    ResponseCodes.NO_CARRIER, _
                    ResponseCodes.NO_DIAL_TONE
                    continueReading = True

                Case ResponseCodes.CONNECT, _
                        ResponseCodes.CONNECT_0600, _
                        ResponseCodes.CONNECT_1200, _
                        ResponseCodes.CONNECT_2400, _
                        ResponseCodes.CONNECT_4800, _
                        ResponseCodes.CONNECT_9600, _
                        ResponseCodes.CONNECT_12000, _
                        ResponseCodes.CONNECT_14400, _
                        ResponseCodes.CONNECT_19200, _
                        ResponseCodes.CONNECT_38400, _
                        ResponseCodes.CONNECT_57600, _
                        ResponseCodes.CONNECT_115200, _
                        ResponseCodes.CONNECT_230400, _
                        ResponseCodes.CONNECT_7200, _
                        CType(60, ResponseCodes)
                    ' Code 60 also counts as a connect.
                    success = True
                Case ResponseCodes.RING, _
                        ResponseCodes.GENERAL_ERROR
                    continueReading = True
                Case Else
                    continueReading = True
            End Select
        End If

        If String.IsNullOrEmpty(response) Then
            EventUtils.AddEventForTesting("Modem Response:  <EMPTY>")
        Else
            EventUtils.AddEventForTesting("Modem Response:  " & response & vbCrLf)
        End If

        ' Any result other than success clears _connectionSuccessful. Failure codes and unknown
        ' codes close the port, while OK and non-numeric text leave it open.
        If success Then
            HandleSuccessfulConnection()
        Else
            _connectionSuccessful = False
            If continueReading Then
                Me.Close()
            End If
        End If

    End Sub

    Private Function SetUpComPort() As Boolean
        Dim success As Boolean = False
        ' Set before Open so DTR and RTS are raised as soon as the port opens.
        DtrEnable = True
        RtsEnable = True
        Try
            Open()
            success = True
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
        Return success
    End Function

    ''' <summary>This method sends the ATZ0 command to the modem.  This command
    '''   tells the modem to reboot.</summary>
    Private Function Reboot(Optional ByVal setCommandModeFirst As Boolean = False) As Boolean
        Dim reply As String = String.Empty
        If setCommandModeFirst Then
            SetCommandMode()
        End If

        reply = Commands.SEND_AT & Commands.SEND_REBOOT

        Dim success As Boolean = SendModemCommand(reply, 500, True)
        ' Two seconds for the modem to restart before the next command. True only means that some
        ' reply came within 3 s.
        System.Threading.Thread.Sleep(2000)
        Return success
    End Function


    Private Sub SetCommandMode()
        Dim escapeCommand As String = String.Empty
        ' Hayes escape: one second of silence, three "+" characters with no CR, then another
        ' second of silence. No reply is read here.
        System.Threading.Thread.Sleep(1000)


        DiscardInBuffer()
        DiscardOutBuffer()

        System.Threading.Thread.Sleep(1000)

        escapeCommand = "+"

        SendModemCommand(escapeCommand, 0, False, False)

        System.Threading.Thread.Sleep(50)
        SendModemCommand(escapeCommand, 0, False, False)
        System.Threading.Thread.Sleep(50)
        SendModemCommand(escapeCommand, 0, False, False)
        System.Threading.Thread.Sleep(1000)
    End Sub

    Private Sub SetFactoryDefaults()
        DiscardInBuffer()
        DiscardOutBuffer()
        ' AT&F resets every option, so it must come before the init string and SetOtherOptions or
        ' it would undo them.
        SendModemCommand(Commands.SEND_AT & Commands.SEND_FACTORY_DEFAULTS, 250)
        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub SetCustomInitString()
        Dim initString As String = String.Empty

        ' InputBox returns empty text on Cancel or empty input, which skips this step. The text is
        ' sent as typed with CR LF added, so it must carry its own AT prefix.
        If _promptForInitString Then
            initString = InputBox(MLString.ml_string(80, "You may enter any modem specific initialization string here:"), MLString.ml_string(81, "Modem Init String"), "")
        End If

        If Not String.IsNullOrEmpty(initString) Then
            DiscardInBuffer()
            DiscardOutBuffer()
            SendModemCommand(initString, 1000)
            System.Threading.Thread.Sleep(2000)
        Else
            EventUtils.AddEventForTesting("No modem init string required.")
        End If

    End Sub

    Private Sub SetLocalEchoOff()
        DiscardInBuffer()
        DiscardOutBuffer()

        SendModemCommand(Commands.SEND_AT & Commands.SEND_LOCAL_ECHO_OFF, 250)

        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub RequestHangUp()
        DiscardInBuffer()
        DiscardOutBuffer()
        SendModemCommand(Commands.SEND_AT & Commands.HANGUP, 250)
        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub SetOtherOptions()
        Dim optionsCommand As String = String.Empty

        ' Builds "ATV0M1L3Q0X4". V0 switches replies to the numeric codes ParseData needs, Q0
        ' keeps result codes on, and X4 adds codes such as BUSY and NO DIAL TONE.
        optionsCommand = Commands.SEND_AT & Commands.SEND_TERSE   'terse
        optionsCommand &= Commands.SEND_SPKR_ON                   'speaker 
        optionsCommand &= Commands.SEND_SPKR_VOL                  'volume
        optionsCommand &= Commands.SEND_DISPLAY_RESULT_CODE      'display result codes.
        optionsCommand &= Commands.SEND_RESULT_CODE_AFTER_OP

        DiscardInBuffer()
        DiscardOutBuffer()
        SendModemCommand(optionsCommand, 500)
        System.Threading.Thread.Sleep(500)
    End Sub

    Private Sub HandleSuccessfulConnection()
        Dim message As String = MODEM_CONN_SUCCESSFUL
        _connectionSuccessful = True
        EventUtils.AddEventForTesting(message)
        ' DoModemConnection returns only after this 3 s pause.
        System.Threading.Thread.Sleep(3000)
    End Sub

    Private Function ReadData() As String
        Dim retVal As String = String.Empty
        ' Takes only the bytes already buffered, and zero bytes gives an empty array and empty
        ' text.
        Dim x As Integer = BytesToRead

        Dim bytes(0 To x - 1) As Byte

        Read(bytes, 0, x)
        retVal = BinaryUtils.ByteArrayToAscii(bytes)

        Return retVal
    End Function

    ''' <summary>
    ''' A negative time-out waits without limit for the first data. With a time-out, reading stops
    ''' the first time the input buffer is empty after a read.
    ''' </summary>
    Private Function ReadUntilAllDataReceived(Optional ByVal timeOutMs As Integer = -1, Optional ByRef timedOut As Boolean = False) As String
        Dim buffer As String = String.Empty
        Dim timeOutEnabled As Boolean = False
        timedOut = False
        ' A time-out of zero throws, because the timer interval must be positive.
        If timeOutMs >= 0 Then
            StartGeneralTimer(timeOutMs)
            timeOutEnabled = True
        End If

        If timeOutEnabled Then

            Try
                ' The timer's Elapsed handler clears Enabled on a pool thread. This loop polls it
                ' every 100 ms, and DoEvents lets window messages run meanwhile.
                Do While _generalTimer.Enabled 'only do this as long as the general timer is enabled or the serial data has not stopped coming in
                    'If no serial data has come in yet but the general timer is still counting down, wait until
                    '  either we time out or the serial data comes in.
                    While BytesToRead <= 0
                        System.Threading.Thread.Sleep(100)
                        Application.DoEvents()

                        If Not _generalTimer.Enabled Then
                            Exit Do
                        End If
                    End While

                    buffer &= ReadData()

                    If BytesToRead <= 0 Then
                        Exit Do
                    End If
                Loop
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try

        Else
            ' There is no exit until bytes arrive, so a silent modem blocks here.
            Do 'If time out is not applicable, wait for data and read until the serial data has stopped coming in
                While BytesToRead <= 0
                    System.Threading.Thread.Sleep(250)
                    Application.DoEvents()
                End While

                buffer &= ReadData()
            Loop While BytesToRead > 0
        End If


        ' An expired timer counts as a time-out and returns empty text, even when some data was
        ' read.
        If timeOutEnabled AndAlso Not _generalTimer.Enabled Then
            EventUtils.AddEventToEventLog(String.Format("Timeout waiting for data from modem after {0}ms", timeOutMs))
            timedOut = True
            Return String.Empty
        Else
            Return buffer
        End If


    End Function

    ''' <summary>
    ''' Sends a command to the Modem.
    '''   Return true if successful, false otherwise.
    ''' </summary>
    ''' <param name="command">The command string, should be in ASCII form. </param>
    ''' <param name="waitTimeMs">Optional - the amount of time to wait before sending
    '''   the command.</param>
    ''' <returns>Returns True if successful, False otherwise.</returns>
    Private Function SendModemCommand(ByVal command As String, _
                                      Optional ByVal waitTimeMs As Integer = 0, _
                                      Optional ByVal parseResponse As Boolean = True, _
                                      Optional ByVal appendCrLf As Boolean = True) As Boolean
        Dim success As Boolean = False
        ' waitTimeMs is a pause before sending, not a limit on the reply.
        System.Threading.Thread.Sleep(waitTimeMs)
        EventUtils.AddEventForTesting(String.Format("Modem Command:  {0}", command))

        If appendCrLf Then
            Write(command & vbCrLf)
        Else
            Write(command)
        End If

        If parseResponse Then
            ' Success means a reply arrived within 3 s, not that the reply was OK.
            Dim timeoutMilliseconds As Integer = 3000
            Dim timeoutOccurred As Boolean = False
            Dim response As String = ReadUntilAllDataReceived(timeoutMilliseconds, timeoutOccurred)

            If Not timeoutOccurred Then
                ParseData(response)
            End If

            'NOTE:
            '  If there is no response from the modem it probably means the command failed.  So a timeout signifies failure.
            '  However, this is the best guess we have at the moment until the error condition becomes known.
            success = Not timeoutOccurred
        Else
            success = True
        End If

        Return success
    End Function

    ''' <summary>
    ''' This function is called to create a modem connection request to the
    '''   specified phone number.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SendModemConnectionRequest()
        Try
            _connectionSuccessful = False
            Application.DoEvents()
            ' The dial string is ATD followed by the phone number as given. It ends with CR only,
            ' unlike the other commands.
            Dim data As String = Commands.SEND_AT & Commands.DIAL_NUMBER & _phoneNumber

            Application.DoEvents()
            EventUtils.AddEventForTesting(String.Format("Modem Connection Request:  {0}", data))
            Write(data & vbCr)

            data = String.Empty
            Dim timeoutOccured As Boolean = False
            ' A time-out skips parsing and leaves _connectionSuccessful False.
            data = ReadUntilAllDataReceived(CONNECTION_TIMEOUT_MS, timeoutOccured)

            'NOTE:
            '  If there is no response from the modem it probably means the connection failed.  So a timeout signifies failure.
            '  However, this is the best guess we have at the moment until the error condition becomes known.
            If Not timeoutOccured Then
                ParseData(data)
            End If

        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub

    Private Sub _generalTimer_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles _generalTimer.Elapsed
        ' Stopping here makes the auto-resetting timer fire only once per start.
        StopGeneralTimer()
    End Sub

    Private Sub StopGeneralTimer()
        _generalTimer.Enabled = False
    End Sub

    Private Sub StartGeneralTimer(ByVal timeIntervalMs As Integer)
        StopGeneralTimer()
        ' Interval must be positive, or the timer throws ArgumentException.
        _generalTimer.Interval = timeIntervalMs
        _generalTimer.Start()
    End Sub

#End Region

#Region " IDisposable Support "

    Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Disconnection runs first, then base disposal. Each failure is logged so that the other
        ' step still runs.
        If Not DisposedValue Then
            EventUtils.AddEventForTesting("Dispose ModemConnection")
            Try
                Me.DoModemDisconnection()
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try

            Try
                MyBase.Dispose()
            Catch ex As Exception
                EventUtils.AddExceptionToEventLog(ex, True)
            End Try
        End If
    End Sub

#End Region

End Class
