' Enables or disables the view's controls according to whether the logic block bound to each
' control is assigned in the Setup configuration. On each screen update, a disconnected device
' disables the controls. Otherwise UpdateControlState joins this view's UI bindings with their
' object definitions and groups the matching controls by block number. Each block is then looked
' up once, and its assigned state is copied to every control in its group before the base update
' runs.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.ccTool.App

Public Class LEDController
  Inherits BaseEZMeterController

  Private Structure ControlData
    Public ControlName As String
    Public BlockNumber As Integer
  End Structure

  Protected Overrides Sub UpdateScreen()
    If Not Me.App.IsConnected Then
      SetControlsEnabledProperty(False)
    Else
      UpdateControlState()
    End If

    MyBase.UpdateScreen()
  End Sub

  Private Sub UpdateControlState()
    Dim DB As DB_Data = Me.App.GetDatabase()

    Dim viewControls As IEnumerable(Of Control) = Me.GetAllViewControls(Nothing)

    'Enable controls if the blocks are assigned in settings otherwise disable
    Dim ledControlData = From bind In DB.DB.UIBindings
      Join odef In DB.DB.ObjDefs On bind.Key Equals odef.Key And bind.SubKey Equals odef.SubKey
      Where bind.UIView = Me.View.Name And odef.BlockIO.BlockNumber > 0
      Select New ControlData With {.ControlName = bind.UIElement, .BlockNumber = odef.BlockIO.BlockNumber}

    ' Grouping by block number means each block is queried once, however many controls share it. A
    ' block number that is missing from the block list leaves its controls disabled.
    For Each ctl As IGrouping(Of Integer, ControlData) In ledControlData.ToLookup(Function(x) x.BlockNumber)
      Dim assigned As Boolean = False
      Dim block As IBlock = Me.App.BlockList.GetBlock(ctl.Key)


      If block IsNot Nothing Then
        assigned = block.get_IsAssigned(ConfigType.Setup)
      End If

      For Each cItem As ControlData In ctl
        Dim ledCtrl As Control = (From ctlItem In viewControls Where ctlItem.Name = cItem.ControlName Select ctlItem).FirstOrDefault
        If ledCtrl IsNot Nothing Then
          ledCtrl.Enabled = assigned
        End If
      Next
    Next
  End Sub
End Class
