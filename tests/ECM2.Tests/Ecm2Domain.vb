Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.MainLibrary

' Mono's WinForms is not made for forms on several threads: the test classes run one after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The ECM2 domain (011) as a device plug-in derives it, over a settings file, with a device
''' database the test makes.
''' </summary>
Friend NotInheritable Class Ecm2Domain
    Inherits Basler.BESTCOMSPro.ECM2.Domain

    Private _device As IDevice
    Private ReadOnly _programData As New TestProgramData()

    Friend Sub New(ByVal settingsFile As String, Optional ByVal tool As Basler.BESTCOMSPro.ccTool.Shell.IccTool = Nothing)
        MyBase.New(If(tool, TestDomain.LoggedOnTool()), Nothing)
        ConnectionParms = New ConnectionParameters With {.ConnectionMethod = ConnectionMethod.File, .ConnectionCommand = ConnectionCommand.ShowConfigurationFileDialog, .FileName = settingsFile}
        ProcessShellCommand(ShellCommands.Command.Initialize)
    End Sub

    ''' <summary>The domain on a connected device, as the plug-in is handed the shell's connection.</summary>
    Friend Sub New(ByVal connection As IConnection)
        MyBase.New(TestDomain.LoggedOnTool(), Nothing, connection)
    End Sub

    Protected Overrides ReadOnly Property Device As IDevice
        Get
            If _device Is Nothing Then
                _device = New BaslerDevice(Me, ccTool)
                InitializeDevice()
            End If
            Return _device
        End Get
    End Property

    Public Overrides ReadOnly Property ProgramData As IProgramData
        Get
            Return _programData
        End Get
    End Property

    Friend Property DatabaseFile As String

    Public Overrides ReadOnly Property DatabaseFileNamenPath As String
        Get
            Return DatabaseFile
        End Get
    End Property
End Class
