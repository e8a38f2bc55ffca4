Imports Basler.BESTCOMSPro.PhysicalLayer
Imports Basler.TracerX

''' <summary>
''' Manage USB communication connections
''' </summary>
''' <remarks>
''' On connection failure, this class must be disposed and a new instance created to attempt
''' reconnection.
''' </remarks>
Friend Class Usb
    Implements Modbus.IO.IStreamResource

#Region "Data Members"

    ''' <summary>
    ''' Create a new StartLogger for the communications service to use...
    ''' </summary>
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.Communications.Usb")
    ''' <summary>
    ''' Set to Nothing by Disconnect and created again on the next Read or Write through
    ''' CheckConnectionState, so code here must not assume it is always present.
    ''' </summary>
    Private _usb As BESTCOMSPro.PhysicalLayer.Usb
    Private _readTimeout As Integer?
    Private _isOpen As Boolean
    Private _disconnecting As Boolean
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks>
    ''' Caller must set <see cref="DeviceGuid"/> before attempting to connect.
    ''' </remarks>
    Public Sub New()
        ' Initialize the USB instance.
        Initialize()

        ' Reset the port.
        DiscardInBuffer()
    End Sub

    ''' <summary>
    ''' Constructor to initialize the USB instance.
    ''' </summary>
    ''' <remarks>
    ''' Caller must set <see cref="DeviceGuid"/> before attempting to connect.
    ''' </remarks>
    Public Sub New(receiveTimeOut As Integer)
        ' Initialize the USB instance.
        Initialize()

        ' Reset the port.
        DiscardInBuffer()

        ' Set the receive timeout.
        ReadTimeout = receiveTimeOut
    End Sub

    ''' <summary>
    ''' Set com port parameters.
    ''' </summary>
    Private Sub Initialize()
        ' An existing device object is reused and only re-initialised; a new one is created
        ' only after Disconnect or on first use.
        Using log.VerboseCall()
            If _usb Is Nothing Then
                ' Create a new com port instance.
                _usb = New BESTCOMSPro.PhysicalLayer.Usb
            End If
            ' Reset the usb.
            _usb.Initialize()
            If _readTimeout.HasValue Then
                _usb.Timeout = TimeSpan.FromMilliseconds(_readTimeout.Value)
            End If
        End Using
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Set the device GUID
    ''' </summary>
    Public Property DeviceGuid As String

    ''' <summary>
    ''' Zero is the value this stream reports to the Modbus library as meaning no timeout.
    ''' </summary>
    Public ReadOnly Property InfiniteTimeout As Integer Implements Modbus.IO.IStreamResource.InfiniteTimeout
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property Name As String Implements Modbus.IO.IStreamResource.Name
        Get
            Return "USB"
        End Get
    End Property

    ''' <summary>
    ''' Without a device object the getter returns 0. A timeout set earlier is kept and reapplied
    ''' when Disconnect drops the device object and a new one is created later.
    ''' </summary>
    Public Property ReadTimeout As Integer Implements Modbus.IO.IStreamResource.ReadTimeout
        Get
            Dim timeout As Integer = 0
            If _usb IsNot Nothing Then
                ' For example, a 5000 ms TimeSpan gives 5000.
                timeout = CInt(_usb.Timeout.TotalMilliseconds)
            End If
            Return timeout
        End Get
        Set(ByVal value As Integer)
            _readTimeout = value
            If _usb IsNot Nothing Then
                _usb.Timeout = TimeSpan.FromMilliseconds(value)
            End If
        End Set
    End Property

    Public Property WriteTimeout As Integer Implements Modbus.IO.IStreamResource.WriteTimeout
#End Region

#Region "Methods"
    Public Sub DiscardInBuffer() Implements Modbus.IO.IStreamResource.DiscardInBuffer
    End Sub

    ''' <summary>
    ''' Check to see if the USB is Open or not
    ''' </summary>
    Public Function IsOpen() As Boolean Implements Modbus.IO.IStreamResource.IsOpen
        ' This reports the device's own connection state, not _isOpen, so it can differ from
        ' the flag that Write checks.
        Dim usbIsOpen As Boolean = False
        If _usb IsNot Nothing Then
            usbIsOpen = _usb.IsConnected
        End If
        Return usbIsOpen
    End Function

    ''' <summary>
    ''' Reads a sequence of bytes from the stream and advances the read position within the stream.
    ''' </summary>
    Public Function Read(buffer As Byte(), offset As Integer, count As Integer) As Integer Implements Modbus.IO.IStreamResource.Read
        ' Stays -1 when there is no device object or the read throws, so the Modbus caller
        ' sees a negative count rather than an exception.
        Dim bytesRead As Integer = -1

        ' This may create and reconnect the device after an earlier Disconnect, using the
        ' stored DeviceGuid.
        CheckConnectionState()

        If _usb IsNot Nothing Then
            Try
                bytesRead = _usb.Read(buffer, offset, count)
                ' After this disconnect, the next Read or Write creates and connects a new
                ' device object.
                If bytesRead < 0 Then
                    ' Premature EOF.  Disconnect and stop further reads.
                    Disconnect()
                End If
            Catch ex As Exception
                ' Read exceptions are logged and swallowed without disconnecting, unlike
                ' Write.
                log.Error(ex)
            End Try
        End If

        Return bytesRead
    End Function

    ''' <summary>
    ''' Writes a sequence of bytes to the stream.
    ''' </summary>
    Public Sub Write(buffer As Byte(), offset As Integer, count As Integer) Implements Modbus.IO.IStreamResource.Write

        Try
            CheckConnectionState()
            ' When the connect attempt did not succeed, the bytes are not sent and an error
            ' is raised.
            If _isOpen = True Then
                _usb.Write(buffer, offset, count)
            Else
                Throw New System.IO.IOException("USB device is not connected.")
            End If
        Catch ex As Exception
            ' Any write failure disconnects, so the next call starts again from a new device
            ' object.
            log.Error(ex)
            ' Stream is broken. Disconnect so we won't try again.
            Disconnect()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Open the USB to use.
    ''' </summary>
    Public Sub Connect()
        Using log.VerboseCall()
            Try
                ' A blank DeviceGuid makes Connect a no-op that leaves _isOpen unchanged.
                If Not String.IsNullOrWhiteSpace(DeviceGuid) Then
                    ' _usb must exist here; the constructors and CheckConnectionState create
                    ' it before reaching this call.
                    _isOpen = _usb.Connect(DeviceGuid)
                End If
            Catch ex As Exception
                log.Error(ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Close the USB for other use.
    ''' </summary>
    Public Sub Disconnect()
        Using log.VerboseCall()
            Try
                log.VerboseFormat("Disconnecting USB device {0}", DeviceGuid)
                If _usb IsNot Nothing Then
                    Try
                        ' The flag is raised only while the physical disconnect runs, and the
                        ' Finally clears it even if that call throws.
                        _disconnecting = True
                        _usb.Disconnect()
                        _usb = Nothing
                    Finally
                        _disconnecting = False
                    End Try
                End If
                ' If the physical disconnect throws, this line is skipped and _isOpen keeps
                ' its old value until the next Connect.
                _isOpen = False
            Catch ex As Exception
                log.Error(ex)
            Finally
                ' This drops the device object even when disconnecting failed, so a later call
                ' always starts from a new instance.
                If _usb IsNot Nothing Then
                    _usb = Nothing
                End If
            End Try
        End Using
    End Sub

    Public Sub Destroy()
    End Sub

    ''' <summary>
    ''' Check connection state; reconnect if necessary
    ''' </summary>
    Private Sub CheckConnectionState()
        ' The device object is recreated lazily after Disconnect has released it.
        If _usb Is Nothing Then
            Initialize()
        End If

        If _usb IsNot Nothing Then
            If Not _usb.IsConnected Then
                ' This reconnects only with the stored DeviceGuid; a blank one leaves the
                ' device unconnected.
                Connect()
            End If
        End If
    End Sub
#End Region

#Region "IDisposable Implementation"
    'To detect redundant calls
    Private disposedValue As Boolean

    'IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Disconnect already releases _usb; a second Dispose call does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                Disconnect()
                _usb = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
