Imports Basler.BESTCOMSPro.Utilities

Public Interface ISecurity

    ''' <summary>
    ''' Gets the settings module's controller ID.
    ''' </summary>
    ReadOnly Property ControllerID As UInt32

    ''' <summary>
    ''' Name of the exciter.
    ''' </summary>
    Property ExciterName As String

    ''' <summary>
    ''' Passwords are read and written per SecurityLevel, and SetPassword reports its outcome as a
    ''' Boolean.
    ''' </summary>
    Function GetPassword(level As SecurityLevel) As String

    Function IsBlockPurchased(blockNumber As Integer) As Boolean


    Function SetPassword(level As SecurityLevel, password As String) As Boolean
End Interface
