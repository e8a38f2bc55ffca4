Option Strict On
Option Explicit On

''' <summary> Concrete Class for all generic Address Based Tables </summary>
Public Class GenericTable : Inherits BaseDeviceTable

End Class
