#Region "Imports"

Imports Basler.BESTCOMSPro

#End Region 'Imports

''' <summary>
''' Class for non-ECM2 Devices
''' </summary>
''' <remarks>
''' All necessary methods for an older device are probably implemented already.
''' Trouble shooting happens on implementing them as needed.
''' </remarks>
Public Class LegacyDevice
    Inherits BaseBaslerDevice

#Region "Constructor"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region 'Constructor

#Region "Properties"

    Public Overrides ReadOnly Property IsLegacyDevice() As Boolean
        Get
            Return True
        End Get
    End Property

#End Region 'Properties

End Class
