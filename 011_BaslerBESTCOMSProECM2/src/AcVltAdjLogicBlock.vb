' Reads and writes the "ACVLTADJ" block through the base logic block, using the block key plus a
' numeric sub key. It reports whether the reference equals either preset point and whether the
' setpoint is at its maximum or minimum limit flag. UpdateBooleanValue writes a boolean to any sub
' key as text.
Imports Basler.BESTCOMSPro.UTILITIES
Imports Basler.BESTCOMSPro.MAINLIBRARY


Public Class AcVltAdjLogicBlock
    Inherits BaseLogicBlock

#Region "Constants"
    Private Const KEY As String = "ACVLTADJ"
#End Region

#Region "Enums"
    ''' <summary>
    ''' Up and Down share the numbers 16 and 17 with Param_PC_Raise and Param_PC_Lower, so either
    ''' name addresses the same sub key.
    ''' </summary>
    Public Enum ACVLTADJ_SubKeys As Integer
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
        ' Both values are rounded to three decimals before Equals: for example, 120.0004 and 120.0
        ' both become 120.000 and match, but 120.0006 becomes 120.001 and does not.
        Dim roundedVal As Double = Math.Round(CDbl(GetValue(KEY, ACVLTADJ_SubKeys.PP1, False)), 3)
        Dim roundedRef As Double = Math.Round(CDbl(GetValue(KEY, ACVLTADJ_SubKeys.Ref, False)), 3)

        Return roundedVal.Equals(roundedRef)

    End Function

    Public Function IsRefAtPP2() As Boolean
        Dim roundedVal As Double = Math.Round(CDbl(GetValue(KEY, ACVLTADJ_SubKeys.PP2, False)), 3)
        Dim roundedRef As Double = Math.Round(CDbl(GetValue(KEY, ACVLTADJ_SubKeys.Ref, False)), 3)

        Return roundedVal.Equals(roundedRef)

    End Function

    Public Function IsSetpointAtMaxLimit() As Boolean
        Return CBool(GetValueBool(KEY, ACVLTADJ_SubKeys.RefAtMax_F1, False))
    End Function

    Public Function IsSetpointAtMinLimit() As Boolean
        Return CBool(GetValueBool(KEY, ACVLTADJ_SubKeys.RefAtMin_F2, False))
    End Function

    Public Sub UpdateBooleanValue(ByVal subKey As ACVLTADJ_SubKeys, ByVal value As Boolean)
        ' value.ToString() sends the text "True" or "False" to the base class.
        UpdateBoolean(KEY, subKey, value.ToString())
    End Sub

#End Region

End Class
