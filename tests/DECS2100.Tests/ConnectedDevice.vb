Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.DECS_2100
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' A test's own device stand-in and its connection, as the shell hands a connection to the DECS-2100 plug-in,
''' with a shown shell for the plug-in's window if asked. Disposed, it ends what it started: the shell closed (or
''' a domain without one), then the connection ended and the stand-in stopped.
''' </summary>
Friend NotInheritable Class ConnectedDevice
    Implements IDisposable

    Private ReadOnly _device As New StandIn("DECS-2100")
    Friend ReadOnly Connection As IConnection
    Friend ReadOnly Shell As Form
    Private _app As Domain

    ''' <summary>With usb, the connection is the stand-in's over USB (StandIn.ConnectUsb), else over Ethernet.</summary>
    Friend Sub New(Optional ByVal withShell As Boolean = False, Optional ByVal usb As Boolean = False)
        Connection = If(usb, _device.ConnectUsb(), _device.Connect())
        If withShell Then Shell = New Form With {.IsMdiContainer = True, .Visible = True}
    End Sub

    ''' <summary>The plug-in's domain on the stand-in, initialized; with change, at the change level of the program's security object.</summary>
    Friend Function Open(Optional ByVal change As Boolean = False) As Domain
        ' The shell's UI thread has WinForms' synchronization context (its first control installs it): the jobs' results
        ' come back through its message loop (here Application.DoEvents), not on a test runner's thread.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Dim tool As New Basler.BESTCOMSPro.ccTool.Shell.ccTool(Globalization.CultureInfo.InvariantCulture)
        If change Then tool.AppSecurity.SecurityLevel = CByte(Basler.BESTCOMSPro.Utilities.SecurityLevel.Change)
        _app = New Domain(tool, Shell, Connection)
        _app.ProcessShellCommand(ShellCommands.Command.Initialize)
        Application.DoEvents()
        Return _app
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Shell IsNot Nothing Then Shell.Close() Else _app?.ClosePlugin()
        Connection.Disconnect()
        _device.Dispose()
    End Sub
End Class
