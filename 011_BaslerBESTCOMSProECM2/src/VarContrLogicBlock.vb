Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary

''' <summary>
''' Reads and updates the var-control setpoints and limit flags stored under the VARCONTR key.
''' </summary>
Public Class VarContrLogicBlock
  Inherits BaseLogicBlock

  ' the Key name for this logic block in the configurationData.xml file
  Private Const KEY As String = "VARCONTR"


  ''' <summary>
  ''' Main constructor
  ''' </summary>
  ''' <param name="app"></param>
  ''' <param name="configuration"></param>
  Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
    MyBase.New(app, configuration, "VARCONTR", "")
  End Sub

  ''' <summary>
  ''' Returns true when the reference equals the PP setpoint, both rounded to three decimals.
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Function IsRefAtPP() As Boolean
    ' Both values are rounded to three decimals before the exact Equals. For example, 0.1234 and
    ' 0.1231 both become 0.123 and compare equal.
    Dim varSetpointAsPP As Double = Math.Round(CDbl(GetValue(KEY, VARCONTR_SubKeys.PP, False)), 3)
    Dim refValue As Double = Math.Round(CDbl(GetValue(KEY, VARCONTR_SubKeys.Ref, False)), 3)

    Return varSetpointAsPP.Equals(refValue)
  End Function

  Public Function IsSetpointAtMaxLimit() As Boolean
    Return CBool(GetValueBool(KEY, VARCONTR_SubKeys.RefAtMax, False))
  End Function

  Public Function IsSetpointAtMinLimit() As Boolean
    Return CBool(GetValueBool(KEY, VARCONTR_SubKeys.RefAtMin, False))
  End Function

  ''' <summary>
  ''' Updates a boolean subkey.
  ''' </summary>
  ''' <param name="subKey">Logic Block subkey to be updated</param>
  ''' <param name="value">New Setting to be loaded to the relay.</param>
  ''' <remarks></remarks>
  Public Sub UpdateBooleanValue(ByVal subKey As VARCONTR_SubKeys, ByVal value As Boolean)
    ' no need to do a CanAssign, this will be taken cared of when comparing with the UI list
    UpdateBoolean(KEY, subKey, value.ToString, Nothing)
  End Sub

  ''' <summary>
  ''' These are sub-key numbers in the configuration data, so their values must match it and
  ''' cannot be renumbered.
  ''' </summary>
  Public Enum VARCONTR_SubKeys
    Param_PC_Raise = 15
    Param_PC_Lower = 16
    Enable_PP = 17
    PP = 18
    Ref = 52
    RefAtMax = 57
    RefAtMin = 58
    PC_Raise_O = 62
    PC_Lower_O = 63
    Enable_PP_O = 64
  End Enum
End Class
