''' <summary>
''' Default implementation of the phase compensation host functionality
''' </summary>
''' <remarks></remarks>
Friend Class PhaseCompensationApp
    Implements Basler.BESTCOMSPro.DataLoggers.IPhaseCompensationApp

    ''' <summary>
    ''' Initializes a new instance of <see cref="PhaseCompensationApp"/>
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Updates the PSS time constants to the new values
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdatePSSTimeConstants(constants As TimeConstants) Implements IPhaseCompensationApp.UpdatePSSTimeConstants
        ' The controller calls this only when HasPSS is True, and this host returns False. It
        ' is therefore reached only by direct calls.
        Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' Retrieve the time constants from the device
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Function GetTimeConstantsFromPSS() As TimeConstants Implements IPhaseCompensationApp.GetTimeConstantsFromPSS
        ' As with the update, this host has no PSS, so reading constants always throws. HasPSS
        ' returning False keeps the controller from getting here.
        Throw New NotSupportedException

    End Function

    ''' <summary>
    ''' Gets a Boolean that indicates whether PSS is available
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasPSS() As Boolean Implements IPhaseCompensationApp.HasPSS
        'this host does not support this property.
        Return False
    End Function
    ''' <summary>
    ''' Determine if the device is a legacy product. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsLegacyDevice() As Boolean Implements IPhaseCompensationApp.IsLegacyDevice
        'this host does not support this property.
        Return False
    End Function
End Class
