''' <summary>
''' Provides a simplified application interface for the Phase Compensation control on the Advanced Maths Control screen.
''' </summary>
Public MustInherit Class BasePhaseCompensationApp
    ''' <summary>
    ''' Wrapped application. Its IsConnected state is read only once, in the constructor, and its
    ''' ProductInfo answers IsLegacyDevice.
    ''' </summary>
    Private ReadOnly _app As MainLibrary.IApplication
    ''' <summary>
    ''' Stays None unless the application was connected when this object was built. Nothing updates
    ''' it afterwards, so a later connection is not reflected here.
    ''' </summary>
    Private ReadOnly _configType As Utilities.ConfigType = Utilities.ConfigType.None

    Protected Sub New(app As MainLibrary.IApplication)
        _app = app
        If app.IsConnected Then
            _configType = Utilities.ConfigType.Online
        End If
    End Sub

    Protected ReadOnly Property App As MainLibrary.IApplication
        Get
            Return _app
        End Get
    End Property
    Protected ReadOnly Property ConfigType As Utilities.ConfigType
        Get
            Return _configType
        End Get
    End Property

    ''' <summary>
    ''' Hands the construction-time config type to the derived IsPSSAssigned check.
    ''' </summary>
    Friend Overridable Function HasPSS() As Boolean
        Return IsPSSAssigned(_configType)
    End Function

    ''' <summary>
    ''' Thin wrapper that exposes the derived class's PSS read to Friend callers.
    ''' </summary>
    Friend Function GetTimeConstantsFromPSS() As TimeConstants
        Return GetPSSTimeConstants()
    End Function

    Friend Overridable Function IsLegacyDevice() As Boolean
        Return _app.ProductInfo.IsLegacyDevice()
    End Function

    ''' <summary>
    ''' Thin wrapper that exposes the derived class's PSS write to Friend callers.
    ''' </summary>
    Friend Sub SaveTimeConstantsToPSS(constants As TimeConstants)
        UpdatePSSTimeConstants(constants)
    End Sub

    Protected MustOverride Function GetPSSTimeConstants() As TimeConstants
    Protected MustOverride Function IsPSSAssigned(config As Utilities.ConfigType) As Boolean
    Protected MustOverride Sub UpdatePSSTimeConstants(constants As TimeConstants)

    ''' <summary>
    ''' Holds four phase stages, and each stage holds one lead/lag pair.
    ''' </summary>
    Protected Friend Class TimeConstants
        Public Property Phase1() As TimeConstant
        Public Property Phase2() As TimeConstant
        Public Property Phase3() As TimeConstant
        Public Property Phase4() As TimeConstant
    End Class

    Protected Friend Class TimeConstant
        Public Property Lead() As Double
        Public Property Lag() As Double
    End Class
End Class
