Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Keeps one copy of the program running per user. The first start listens on a local socket
''' (127.0.0.1, a free port), records the port under HKCU\RegistryKey (value UniqueIdentifier)
''' and reports StartUpEvent with NewInstance True. A later start finds the running copy there,
''' hands it its command line and ends; the running copy reports that command line through
''' StartUpEvent with NewInstance False, on the listener's thread, once Initialized is set.
''' </summary>
Public Class SingleInstanceHandler
    Implements IDisposable

    Private Shared ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("ShellLibrary.SingleInstanceHandler")
    Private _listener As TcpListener
    Private _disposed As Boolean

    Public Event StartUpEvent As EventHandler(Of StartUpEventArgs)

    Public Property RegistryKey As String = String.Empty
    Public Property UniqueIdentifier As String = String.Empty

    ''' <summary>
    ''' Set once the first start is ready for handed-on command lines; they wait until then.
    ''' </summary>
    Public Property Initialized As Boolean

    Public Sub Run(args As ReadOnlyCollection(Of String))
        If HandOn(args) Then Return

        _listener = New TcpListener(IPAddress.Loopback, 0)
        _listener.Start()
        Using key = Registry.CurrentUser.CreateSubKey(RegistryKey)
            key.SetValue(UniqueIdentifier, CType(_listener.LocalEndpoint, IPEndPoint).Port)
        End Using
        Dim listenerThread As New Thread(AddressOf Listen) With {.IsBackground = True, .Name = "SingleInstanceHandler"}
        listenerThread.Start(_listener)

        RaiseEvent StartUpEvent(Me, New StartUpEventArgs(True, args))
    End Sub

    ''' <summary>
    ''' Sends the command line, one argument a line, to the copy listening on the recorded port,
    ''' if it answers with this UniqueIdentifier. False when no running copy answers.
    ''' </summary>
    Private Function HandOn(args As ReadOnlyCollection(Of String)) As Boolean
        Dim port As Integer
        Using key = Registry.CurrentUser.OpenSubKey(RegistryKey)
            If key Is Nothing Then Return False
            port = CInt(key.GetValue(UniqueIdentifier, 0))
        End Using
        If port = 0 Then Return False

        Try
            Using client As New TcpClient()
                client.Connect(IPAddress.Loopback, port)
                client.ReceiveTimeout = 5000
                Using stream = client.GetStream(), reader As New StreamReader(stream), writer As New StreamWriter(stream)
                    If reader.ReadLine() <> UniqueIdentifier Then Return False
                    For Each arg As String In args
                        writer.WriteLine(arg)
                    Next
                End Using
            End Using
            Return True
        Catch ex As SocketException
            Return False
        Catch ex As IOException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Answers each later start with the UniqueIdentifier, reads its command line to the end and
    ''' reports it. Ends when the listener is stopped (Dispose).
    ''' </summary>
    Private Sub Listen(state As Object)
        Dim listener = CType(state, TcpListener)
        Do Until _disposed
            Dim args As New List(Of String)
            Try
                Using client = listener.AcceptTcpClient(), stream = client.GetStream(), reader As New StreamReader(stream), writer As New StreamWriter(stream)
                    client.ReceiveTimeout = 5000
                    writer.WriteLine(UniqueIdentifier)
                    writer.Flush()
                    Dim line As String = reader.ReadLine()
                    Do While line IsNot Nothing
                        args.Add(line)
                        line = reader.ReadLine()
                    Loop
                End Using
            Catch ex As IOException
                log.Error(ex)
                Continue Do
            Catch ex As SocketException
                Return
            Catch ex As ObjectDisposedException
                Return
            Catch ex As InvalidOperationException
                Return
            End Try

            Do Until Initialized OrElse _disposed
                Thread.Sleep(100)
            Loop
            If Not _disposed Then RaiseEvent StartUpEvent(Me, New StartUpEventArgs(False, args.AsReadOnly()))
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _disposed = True
        If _listener IsNot Nothing Then
            _listener.Stop()
            _listener = Nothing
        End If
    End Sub

End Class

''' <summary>
''' A start of the program: NewInstance tells the first start from a later one whose command line
''' (Args) was handed on.
''' </summary>
Public Class StartUpEventArgs
    Inherits EventArgs

    Public Sub New(newInstance As Boolean, args As ReadOnlyCollection(Of String))
        Me.NewInstance = newInstance
        Me.Args = args
    End Sub

    Public ReadOnly Property NewInstance As Boolean
    Public ReadOnly Property Args As ReadOnlyCollection(Of String)

End Class
