Imports System.IO.Ports
Imports System.IO

''' <summary>
''' This class provides wrappers for releasing standard resources. It is derived 
''' from the SerialPort base class with the dispose methods changed to handle 
''' mysterious testing exceptions. 
''' </summary>
Friend Class DisposableSerialPort : Inherits SerialPort

    ''' <summary>
    ''' Creates a serial port with the given port name and the default values
    ''' for the remaining serial port settings.
    ''' </summary>
    Public Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub


    ''' <summary>
    ''' Needed only so be able to explicitly set the stream class variable
    ''' so that we can Dispose it ourselves in our implementation of dispose.
    ''' </summary>
    ''' <remarks>
    ''' We should not dispose the stream here or set it to Nothing because
    ''' we would loose the actual disposed value. That leaves the base class
    ''' methods such as Read() thinking that they are OK and then encounter
    ''' a ObjectDisposable exception.
    ''' </remarks>
    Private m_SerialStream As Stream
    Private m_disposedValue As Boolean = False

    ''' <summary>
    ''' Allows subclasses of DisposableSerialPort to know the disposable state
    ''' </summary>
    Protected ReadOnly Property DisposedValue() As Boolean
        Get
            Return m_disposedValue
        End Get
    End Property

    ''' <summary>
    ''' Needed only so we can avoid conflict with the base class version.
    ''' </summary>
    Public Shared Shadows Function GetPortNames() As String()
        Return SerialPort.GetPortNames
    End Function

    ''' <summary>
    ''' Open this port. Make note of the SerialStream object for later cleanup purposes.
    ''' </summary>
    ''' <remarks>
    ''' While technically there is no object disposed exception with SerialPort.Stream 
    ''' there still exists a making it necessary to keep a reference to the stream object
    ''' that was first opened.
    ''' </remarks>
    Public Shadows Sub Open()
        ' Shadows rather than overrides: opening through a SerialPort-typed reference runs the
        ' base Open, and the stream is not captured.
        MyBase.Open()
        m_SerialStream = MyBase.BaseStream
        ' Keeps the captured stream's finalizer from running while this wrapper holds it.
        ' Dispose re-registers it at the end.
        GC.SuppressFinalize(m_SerialStream)
    End Sub

    ''' <summary>
    ''' Release resources held by this serial port object, suppressing any exceptions
    ''' that could occur during the dispose process. This is done via a testing hook 
    ''' that adds events to an event log.
    ''' </summary>
    Public Shadows Sub Dispose()

        ' Shadows, not overrides: a Using block or a call through SerialPort or IDisposable
        ' runs the base Dispose and skips this cleanup. The flag is set only after every step,
        ' so a repeated call does nothing.
        If Not m_disposedValue Then

            Utilities.EventUtils.AddEventForTesting(String.Format("Disposing connection to {0}", PortName))

            'Close the connection; prevent any exceptions from interrupting
            'the remaining clean up actions.
            Try
                ' Each step has its own Try so one failure cannot skip the later steps. The
                ' port is closed and disposed before its stream is handled directly.
                MyBase.Close()
            Catch ex As System.Exception
                'do nothing, ignore any errors because we do not want to stop the clean up
            End Try

            'Dispose of the SerialPort object without exceptions
            Try
                MyBase.Dispose()
            Catch ex As System.Exception
                'do nothing, ignore any errors
            End Try

            ' Close the stream
            Try
                ' The stream is Nothing when the port was never opened through this class's
                ' Open, so the stream steps are skipped.
                If m_SerialStream IsNot Nothing Then m_SerialStream.Close()
            Catch ex As System.Exception
                'do nothing, ignore any errors
            End Try

            ' dispose the stream
            Try
                If m_SerialStream IsNot Nothing Then m_SerialStream.Dispose()
            Catch ex As System.Exception
                'do nothing, ignore any errors
            End Try

            Try
                ' Undoes the SuppressFinalize from Open, after the stream has been closed and
                ' disposed.
                If m_SerialStream IsNot Nothing Then GC.ReRegisterForFinalize(m_SerialStream)
            Catch ex As System.Exception
                'do nothing, ignore any errors
            End Try

            m_disposedValue = True

        End If

    End Sub

End Class  ' DisposableSerialPort
