''' <summary>
''' Reports this device's name and shell version; both are fixed, so the class holds no state.
''' </summary>
Public NotInheritable Class ShellVersionCheck
    Implements Basler.BESTCOMSPro.ShellLibrary.Interfaces.IVersionCheck

#Region " Constructors "
    ''' <summary>
    ''' ShellVersionCheck constructor.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

    ''' <summary>
    ''' The device name.
    ''' </summary>
    Friend ReadOnly Property Name() As String Implements ShellLibrary.Interfaces.IVersionCheck.Name
        Get
            ' Separate copy of the literal in ProgramData.DeviceTypeName; change both together.
            Return "BCM-2"
        End Get
    End Property


    ''' <summary>
    ''' The shell version allowed for this project. Stored in the package file.
    ''' </summary>
    Friend ReadOnly Property ShellCCVersion() As Integer Implements ShellLibrary.Interfaces.IVersionCheck.ShellCCVersion
        Get
            Return SHELL_VERSION
        End Get ' ShellCCVersion
    End Property

End Class ' ShellVersionCheck
