' Meter control extending IEZControl: Init takes the application and meter properties, Initialized
' reports setup, and SetValue/CurrentValue share an optional context, empty by default.
Imports Basler.BESTCOMSPro.Utilities

Public Interface IEZMeterControl
    Inherits IEZControl

    Sub Init(app As IApplication, properties As List(Of DXMeterProperty))

    Sub InitComplete()

    Sub SetValue(val As String, Optional Context As String = "")

    ReadOnly Property Initialized As Boolean

    Property SimulatedData As Boolean

    Function CurrentValue(Optional context As String = "") As String

End Interface
