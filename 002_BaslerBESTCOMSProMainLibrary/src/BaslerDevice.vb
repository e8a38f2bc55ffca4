''' <summary>
''' The device of the current generation (ECM2 and its family) as the device domains create it.
''' </summary>
Public Class BaslerDevice
    Inherits BaseBaslerDevice

    Public Sub New(ByVal app As IApplication, ByVal ccTool As Basler.BESTCOMSPro.ccTool.Shell.IccTool)
        MyBase.New(app, ccTool)
    End Sub
End Class
