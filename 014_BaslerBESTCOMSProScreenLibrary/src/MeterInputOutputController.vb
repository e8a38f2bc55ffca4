' Drives a meter input/output view from controller parameters. InitCustom reads the block numbers
' and the display type. Once initialization ends, the screen refreshes every 1000 ms. Each screen
' update passes the block list to the view and disables the controls when the device is
' disconnected.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities


Public Class MeterInputOutputController
  Inherits BaseEZMeterController

  Dim _view As IMeterInputOutputView
  Dim _blockNumberList As New List(Of Integer)

  Protected Overrides Sub InitCustom()
    _view = CType(Me.View, IMeterInputOutputView)

    _blockNumberList = Me.GetIntegerParameters("blocks")

    'Initialize the mode
    Dim viewDisplayType As List(Of Integer) = Me.GetIntegerParameters("displaytype")
    ' Only the first displaytype value is used. When none is given, an error is logged and the
    ' view's display type is left unchanged.
    If viewDisplayType.Count > 0 Then
      _view.DisplayType = CType(viewDisplayType(0), IMeterInputOutputView.MeterViewDisplayType)
    Else
      Me.Log.Error("Internal error View Type not specified!")
    End If

    MyBase.InitCustom()
  End Sub

  ''' <summary>
  ''' The screen counts as available only when at least one block number was configured.
  ''' </summary>
  Protected Function CheckRule_MeterInputsIsScreenAvailable(ByVal ruleid As String) As Boolean
    If _blockNumberList.Count = 0 Then
      Return False
    End If

    Return True
  End Function

  Private Sub MeterInputOutputController_EndInitialization() Handles MyClass.EndInitialization
    ' Enable auto refresh
    Me.AutoRefreshTimeIntervalMS = 1000
  End Sub

  Private Sub MeterInputsController_ScreenUpdated() Handles MyClass.ScreenUpdated
    _view.BindBlockList(_blockNumberList)

    If Not Me.App.IsConnected Then
      SetControlsEnabledProperty(False)
    End If
  End Sub
End Class
