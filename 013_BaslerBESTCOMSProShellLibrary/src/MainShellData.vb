''' <summary>
''' The shell's run modes and version, kept once for the whole program (ShellUtils.ShellData). The
''' modes are off unless the command line turns them on (ShellUtils.ParseCommandLine); the shell
''' hands them on to each plugin it starts.
''' </summary>
Public Class MainShellData

    ''' <summary>
    ''' Product description shown in the About view.
    ''' </summary>
    Public Const DESCRIPTION As String = "Configuration and monitoring software for excitation control systems"

    Public Property InTestMode As Boolean
    Public Property InDeveloperMode As Boolean
    Public Property InEditMode As Boolean
    Public Property InEmulationMode As Boolean
    Public Property InInfoMode As Boolean
    Public Property DisplayBetaString As Boolean

    ''' <summary>
    ''' When set, the shell opens the last configuration file again once it is shown.
    ''' </summary>
    Public Property RunLastFile As Boolean

    Public Property BESTCOMSProVersion As String = String.Empty

End Class
