Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Option store keyed by GraphOption cast to Integer; OptionChanged reports every processed item.
''' </summary>
Class GraphOptions
Inherits ZGphOptions

  Public Event OptionChanged(sender As Object, optionType As GraphOption)


  ''' <summary> Adds an item or changes the value of an item.
  '''           This should only be called on initialization.</summary>
  Public Sub AddOption(id As GraphOption, val As Object)
    SetOption(id, val)
  End Sub


  Public Overrides Sub ProcessItem(gph As ZedGraph.ZedGraphControl, id As Integer)
    'Check to see if this is a ZedGraph option and update the graph.
    If ZGphOptions.IsZedGraphOption(id) Then
      ProcessZedGraphItem(gph, id)
    End If

    ' Raised for every id, including ZedGraph options after the graph has been updated.
    RaiseEvent OptionChanged(Me, CType(id, GraphOption))
  End Sub


  ''' <summary> Sets an item. If it already exists the value will be changed. </summary>
  Public Overloads Sub SetOption(id As GraphOption, val As Object)
    Me(CInt(id)) = val
    ' The id is recorded as changed even when the new value equals the old one.
    _lstChanged.Add(CInt(id))
  End Sub


  Public Overrides Sub ShowGrid(gph As ZedGraph.ZedGraphControl, show As Boolean)
    gph.ThrowIfNull("gph")

    'Update the grid.
    With gph.GraphPane
      .XAxis.MajorGrid.IsVisible = show
      ' Minor grid lines are switched only on the X axis.
      .XAxis.MinorGrid.IsVisible = show

      .YAxis.MajorGrid.IsVisible = show
      .Y2Axis.MajorGrid.IsVisible = show
    End With

    ZGphUtils.Refresh(gph)
  End Sub

End Class
