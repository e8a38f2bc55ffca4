' Reads and writes the lead and lag time constants of the PSS logic block for the current
' configuration, exposed as four phase-compensation stages. Phase1 maps to T1/T2, Phase2 to T3/T4,
' Phase3 to TB/TC and Phase4 to T10/T11, and reading and writing use the same pairing, so values
' return to the constants they came from. Both operations first check that the block is assigned
' to the configuration and throw NotSupportedException if it is not. Callers must therefore limit
' themselves to configurations where the block exists.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ScreenLibrary

Public Class PhaseCompensationApp
  Inherits BasePhaseCompensationApp

  ''' <summary>
  ''' This name is used to look up the block in the application's block list when checking
  ''' assignment.
  ''' </summary>
  Private Const BLOCK_NAME As String = "PSSTYPE2"

  ''' <summary>
  ''' Default constructor
  ''' </summary>
  Public Sub New(app As MainLibrary.IApplication)
    MyBase.New(app)
  End Sub

  ''' <summary>
  ''' Retrieve time constants from the logic
  ''' </summary>
  Protected Overrides Function GetPSSTimeConstants() As TimeConstants
    Dim tc As TimeConstants = Nothing
    ' If the block is unassigned, the method throws instead of returning, so it never returns
    ' Nothing.
    If IsPSSAssigned(ConfigType) Then
      ' The Using statement disposes the logic block after the eight reads, even if one of them
      ' throws.
      Using pssBlock As New PSSLogicBlock(App, ConfigType)
        tc = New TimeConstants()
        tc.Phase1 = New TimeConstant() _
          With {.Lead = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T1),
                .Lag = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T2)}
        tc.Phase2 = New TimeConstant() _
          With {.Lead = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T3),
                .Lag = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T4)}
        tc.Phase3 = New TimeConstant() _
          With {.Lead = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.TB),
                .Lag = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.TC)}
        tc.Phase4 = New TimeConstant() _
          With {.Lead = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T10),
                .Lag = pssBlock.GetTimeConstant(PSSLogicBlock.PSS_TimeConstants.T11)}
      End Using
    Else
      ' The message includes the configuration that was checked, taken from the ConfigType
      ' property.
      Throw New NotSupportedException(String.Format(ml_string(648, "The PSS block is not assigned to this configuration: {0}"), ConfigType))
    End If
    Return tc
  End Function

  ''' <summary>
  ''' Determine if the PSS block has been assigned to this configuration
  ''' </summary>
  ''' <param name="config">The desired configuration</param>
  Protected Overrides Function IsPSSAssigned(config As ConfigType) As Boolean
    Dim assigned As Boolean = False
    ' If no block with this name is in the list, the result stays False and no exception is
    ' raised.
    Dim block As IBlock = App.BlockList.GetBlock(BLOCK_NAME)
    If Not block Is Nothing Then
      assigned = block.get_IsAssigned(config)
    End If
    Return assigned
  End Function

  ''' <summary>
  ''' Update the PSS time constants with the values passed in.
  ''' </summary>
  ''' <param name="constants">The new values for the time constants</param>
  Protected Overrides Sub UpdatePSSTimeConstants(constants As TimeConstants)
    ' This uses the same assignment check as the read path, so no constant is written to a
    ' configuration that lacks the block.
    If IsPSSAssigned(ConfigType) Then
      Using pssBlock As New PSSLogicBlock(App, ConfigType)
        ' Each stage's Lead goes to the first constant of its pair and its Lag goes to the second.
        With constants
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T1, .Phase1.Lead)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T2, .Phase1.Lag)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T3, .Phase2.Lead)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T4, .Phase2.Lag)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.TB, .Phase3.Lead)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.TC, .Phase3.Lag)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T10, .Phase4.Lead)
          pssBlock.UpdateTimeConstant(PSSLogicBlock.PSS_TimeConstants.T11, .Phase4.Lag)
        End With
      End Using
    Else
      Throw New NotSupportedException(String.Format(ml_string(648, "The PSS block is not assigned to this configuration: {0}"), ConfigType))
    End If
  End Sub

End Class
