' Exposes the MW and MVAR values of the GEN_AC block as Double properties. Each get reads the
' value afresh through GetValue, with its METGEN_SubKeys member cast to Integer as the subkey. The
' parameterless IsAssigned forwards the key to the inherited check.
Imports Basler.BESTCOMSPro.MainLibrary

Public Class MetGenLogicBlock : Inherits BaseLogicBlock
#Region "Constants"

    Private Const KEY As String = "GEN_AC"

#End Region

#Region "Enums"


    Public Enum METGEN_SubKeys
        Voltage = 0
        Current = 1
        MW = 2
        MVAR = 3
        MVA = 4
        PowerFactor = 5
        Frequency = 6

    End Enum

#End Region

#Region "Construction"

    Public Sub New(app As MainLibrary.IApplication, configuration As Utilities.ConfigType)
        MyBase.New(app, configuration, KEY, "")
    End Sub

#End Region

#Region "Methods"

    Public Overloads Function IsAssigned() As Boolean
        Return IsAssigned(KEY)
    End Function

#End Region
    Public ReadOnly Property MW() As Double
        Get
            Return CDbl(GetValue(KEY, CInt(METGEN_SubKeys.MW), False))
        End Get
    End Property

    Public ReadOnly Property MVAR() As Double
        Get
            Return CDbl(GetValue(KEY, CInt(METGEN_SubKeys.MVAR), False))
        End Get
    End Property
End Class
