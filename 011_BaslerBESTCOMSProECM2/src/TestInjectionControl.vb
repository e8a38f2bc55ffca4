' Drop-down port selector that shows and sets a switch test block's test signal instead of its
' normal binding. This happens only when Initialize has supplied the block, the block is assigned,
' and its internal signal is connected. DXSetBinding runs the base binding on its first call. In
' test mode it then reloads the list and selects the endpoint of the test port's first link.
' Selection and manual assignment events send the chosen port to ConnectTestSignal before the base
' handler runs.
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App


Public Class TestInjectionControl
  Inherits EZSelectBlockNodeTall

  Private _switchTestBlock As SwitchTestBlock

  ''' <summary>
  ''' Set by the first DXSetBinding call, so later test-mode refreshes skip the base binding, while
  ''' non-test calls still reach it.
  ''' </summary>
  Private _initialized As Boolean = False


  Public Overrides Sub DXInitControl(ByVal iapp As IApplication, ByVal cfg As ConfigType, ByVal dxChanged As EZDataExchangeSettings.DXControlDataChanged, ByVal dxLogBlock As DXBlock)
    MyBase.DXInitControl(iapp, cfg, dxChanged, dxLogBlock)
  End Sub
  Public Sub Initialize(ByVal block As SwitchTestBlock)
    _switchTestBlock = block
  End Sub

  ''' <summary>
  ''' Determines whether or not we need to update the control with new data.
  ''' </summary>
  ''' <remarks></remarks>
  Public Overrides Sub DXSetBinding(ByVal blkio As Basler.BESTCOMSPro.ccTool.App.IBlockIO)
    If Not _initialized Then
      MyBase.DXSetBinding(blkio)
      _initialized = True
    End If

    If _switchTestBlock IsNot Nothing AndAlso _switchTestBlock.IsAssigned(MyBase.cfgType) AndAlso _switchTestBlock.IsInternalSignalConnected(MyBase.cfgType) _
       AndAlso blkio IsNot Nothing Then
      ' Refreshing is skipped while the list is open, leaving the user's pending choice untouched.
      If Not Me.DroppedDown Then
        Dim spcPort As IBlockIO = _switchTestBlock.GetSelectedTestPort(cfgType)

        Me.ReloadList()

        ' Now connect the drop down list to the represent the signal
        If spcPort IsNot Nothing AndAlso spcPort.get_Links(cfgType).Count > 0 Then
          ' Only the first link's endpoint is shown; with no test port or no links the selection
          ' is cleared.
          Me.SetSelectedItem(spcPort.get_Links(cfgType).Item(0).EndPoint)
        Else
          Me.SetSelectedItem(Nothing)
        End If
      End If
    Else
      MyBase.DXSetBinding(blkio)
    End If

  End Sub

  Protected Overloads Overrides Sub OnManualAssignmentSelected(ByVal e As Basler.BESTCOMSPro.MainLibrary.CustomPortSelectedEventArguments)
    If _switchTestBlock IsNot Nothing AndAlso _switchTestBlock.IsAssigned(MyBase.cfgType) AndAlso _switchTestBlock.IsInternalSignalConnected(MyBase.cfgType) Then
      ' e.Handled takes ConnectTestSignal's result, but the base handler below runs either way.
      e.Handled = Me._switchTestBlock.ConnectTestSignal(e.BlockNumber, e.BlockVersion, e.PortNumber, e.PortType, MyBase.cfgType)
    End If

    MyBase.OnManualAssignmentSelected(e)
  End Sub

  Protected Overloads Overrides Sub OnSelectionChanged(ByVal e As Basler.BESTCOMSPro.MainLibrary.CustomPortSelectedEventArguments)
    ' Determine if we are in test mode and if so, then perform the assignment
    If _switchTestBlock IsNot Nothing AndAlso _switchTestBlock.IsAssigned(MyBase.cfgType) AndAlso _switchTestBlock.IsInternalSignalConnected(MyBase.cfgType) Then
      e.Handled = Me._switchTestBlock.ConnectTestSignal(e.BlockNumber, e.BlockVersion, e.PortNumber, e.PortType, MyBase.cfgType)
    End If

    MyBase.OnSelectionChanged(e)
  End Sub

End Class
