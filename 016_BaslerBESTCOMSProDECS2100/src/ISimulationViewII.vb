' Declares a view contract that exposes the simulation-on and PC-control-on states as string
' properties.
Option Explicit On
Option Strict On
Imports Basler.BESTCOMSPro.Utilities
Public Interface ISimulationViewII
   Property PropSimConOn() As String
   Property PropPCCtrlOn() As String
End Interface
