' Reads and writes the "MANADJ" block with the same sub key layout as the AC voltage adjust block.
' Its methods compare the reference with the two preset points, read the max and min limit flags,
' and write boolean inputs as text through the base class.
Imports Basler.BESTCOMSPro.UTILITIES
Imports Basler.BESTCOMSPro.MAINLIBRARY

Public Class ManAdjLogicBlock
    Inherits BaseLogicBlock

#Region "Constants"
    Private Const KEY As String = "MANADJ"
#End Region

#Region "Enums"
    ''' <summary>
    ''' Up and Down are aliases of 16 and 17, the raise and lower parameter sub keys.
    ''' </summary>
    Public Enum MANADJ_SubKeys As Integer
        Param_PC_Raise = 16
        Param_PC_Lower = 17
        PP1 = 20
        PP2 = 21
        Ref = 50
        RefAtMax_F1 = 57
        RefAtMin_F2 = 58
        ' The raise/lower inputs as the simulation panel names them.
        Up = Param_PC_Raise
        Down = Param_PC_Lower
    End Enum
#End Region

#Region "Constructors"

    Public Sub New(ByVal app As MAINLIBRARY.IApplication, ByVal configuration As CONFIGTYPE)
        MyBase.New(app, configuration, KEY)
    End Sub

#End Region

#Region "Set & Get Methods"

    Public Function IsRefAtPP1() As Boolean
        ' Rounding both sides to three decimals lets readings that differ only past the third
        ' decimal count as equal: 5.0001 and 5.0 match, 5.0009 and 5.0 do not.
        Dim roundedVal As Double = Math.Round(CDbl(GetValue(KEY, MANADJ_SubKeys.PP1, False)), 3)
        Dim roundedRef As Double = Math.Round(CDbl(GetValue(KEY, MANADJ_SubKeys.Ref, False)), 3)

        Return roundedVal.Equals(roundedRef)

    End Function

    Public Function IsRefAtPP2() As Boolean
        Dim roundedVal As Double = Math.Round(CDbl(GetValue(KEY, MANADJ_SubKeys.PP2, False)), 3)
        Dim roundedRef As Double = Math.Round(CDbl(GetValue(KEY, MANADJ_SubKeys.Ref, False)), 3)

        Return roundedVal.Equals(roundedRef)

    End Function

    Public Function IsSetpointAtMaxLimit() As Boolean
        Return CBool(GetValueBool(KEY, MANADJ_SubKeys.RefAtMax_F1, False))
    End Function

    Public Function IsSetpointAtMinLimit() As Boolean
        Return CBool(GetValueBool(KEY, MANADJ_SubKeys.RefAtMin_F2, False))
    End Function

    ''' <summary>
    ''' The boolean is sent as "True" or "False" text.
    ''' </summary>
    Public Sub UpdateBooleanValue(ByVal subKey As MANADJ_SubKeys, ByVal value As Boolean)
        UpdateBoolean(KEY, subKey, value.ToString())
    End Sub

#End Region

End Class
