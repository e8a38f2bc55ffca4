' Declares the contracts between simulation views and their controller. A view can be disposed,
' refreshed and marked modal. The controller reports whether it is editable, its configuration, a
' block number for each view name, and whether PC control, the simulation and turbine mode are on.
Option Explicit On
Option Strict On
Imports Basler.BESTCOMSPro.Utilities
Friend Interface ISimulationView
    Inherits IDisposable
    Sub UpdateView()
    Property IsModal() As Boolean
End Interface

Friend Interface ISimulationControllerBase
    ReadOnly Property IsEditable() As Boolean
    ReadOnly Property Configuration() As ConfigType
    Function GetViewBlockNumber(ByVal viewName As String) As Integer
End Interface

Friend Interface ISimulationController
    Inherits ISimulationControllerBase

    ReadOnly Property IsSimPcControlEnabled() As Boolean
    ReadOnly Property IsSimRunning() As Boolean
    ReadOnly Property IsTurbineModeOn() As Boolean

End Interface
