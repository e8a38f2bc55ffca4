''' <summary>
''' Schema Element Name - PFCONTR.  Implement processing results of the Schema Element.
''' </summary>
''' <remarks></remarks>
Public Class PfContrLogicBlock
    Inherits MainLibrary.BaseLogicBlock
#Region "Externally Accessible constants"

    ''' <summary>
    ''' Each value is the subkey number that the methods below pass with KEY to read or write one
    ''' setting of the block.
    ''' </summary>
    Public Enum PFCONTR_SubKeys
        Param_PC_Raise = 17
        Param_PC_Lower = 18
        Enable_PP = 19
        PP = 20
        Ref = 52
        RefAtMax = 57
        RefAtMin = 58
    End Enum
#End Region

#Region "Class properties and variables"
    Private Const KEY As String = "PFCONTR"
#End Region

#Region "Class Constructor"

    ''' <summary>
    ''' PFContrLogicBlock Constructor
    ''' </summary>
    ''' <param name="app">Reference to the application instance (MDIChildForm)</param>
    ''' <param name="configuration">Reference to the Configuration</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal app As MainLibrary.IApplication, ByVal configuration As Utilities.ConfigType)
        ' KEY is passed as the block name and the fourth argument is empty, so every read and
        ' write below names KEY itself.
        MyBase.New(app, configuration, KEY, "")
    End Sub

#End Region

#Region "Methods"

    Public Function IsRefAtPP() As Boolean
        ' Both values are rounded to three decimals before comparing, so 0.8504 and 0.8496 each
        ' become 0.85 and count as equal.
        Dim pp As Double = Math.Round(CDbl(GetValue(KEY, PFCONTR_SubKeys.PP, False)), 3)
        Dim ref As Double = Math.Round(CDbl(GetValue(KEY, PFCONTR_SubKeys.Ref, False)), 3)
        Return pp.Equals(ref)
    End Function

    Public Function IsSetpointAtMaxLimit() As Boolean
        Return CBool(GetValueBool(KEY, PFCONTR_SubKeys.RefAtMax, False))
    End Function

    Public Function IsSetpointAtMinLimit() As Boolean
        Return CBool(GetValueBool(KEY, PFCONTR_SubKeys.RefAtMin, False))
    End Function

    Public Sub UpdateBooleanValue(ByVal subKey As PFCONTR_SubKeys, ByVal value As Boolean)
        ' The Boolean is sent as its text form, "True" or "False".
        MyBase.UpdateBoolean(KEY, subKey, value.ToString, Nothing)
    End Sub

#End Region

End Class
