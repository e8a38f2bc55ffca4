''' <summary>
''' A PhaseCompensationApp class that isn't expected to be called.
''' </summary>
Public Class DefaultPhaseCompensationApp
    Inherits BasePhaseCompensationApp
    ''' <summary>
    ''' Reports no stabilizer and refuses both reading and writing.
    ''' </summary>
    Public Sub New(app As MainLibrary.IApplication)
        MyBase.New(app)
    End Sub

    ''' <summary>
    ''' Always throws NotSupportedException, whatever HasPSS returned.
    ''' </summary>
    Protected Overrides Sub UpdatePSSTimeConstants(constants As TimeConstants)
        Throw New NotSupportedException
    End Sub

    Protected Overrides Function GetPSSTimeConstants() As BasePhaseCompensationApp.TimeConstants
        Throw New NotSupportedException
    End Function

    ''' <summary>
    ''' Always False, so HasPSS reports no stabilizer for any config type.
    ''' </summary>
    Protected Overrides Function IsPSSAssigned(config As Utilities.ConfigType) As Boolean
        ' can't get time constants for PSS3-5
        Return False
    End Function
End Class
