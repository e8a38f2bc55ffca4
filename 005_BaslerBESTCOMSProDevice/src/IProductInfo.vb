' Product version formatting and dates, legacy detection, and password reading and setting per
' security level, where SetPassword reports success as a Boolean.
Imports Basler.BESTCOMSPro.Utilities

Public Interface IProductInfo


    Function FormattedAppVersion(Optional includeSvnVersion As Boolean = False) As String

    Function FormattedBootVersion(Optional includeSvnVersion As Boolean = False) As String

    Function GetAppVersionDate() As DateTime

    Function GetBootVersionDate() As DateTime

    Function IsLegacyDevice() As Boolean

    Function GetPassword(level As SecurityLevel) As String

    Function SetPassword(level As SecurityLevel, password As String) As Boolean

End Interface
