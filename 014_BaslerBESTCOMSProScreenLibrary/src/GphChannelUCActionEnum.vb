''' <summary>
''' Graph control actions numbered from 100 upward, so GotoCursor1 is 100 and ClearGraph is 110.
''' </summary>
Friend Enum GphChannelUCActionEnum
    GotoCursor1 = 100
    MoveCursor1IntoView
    GotoCursor2
    MoveCursor2IntoView
    GotoSelectedItem
    MoveSelectedItemIntoView
    SetChannelsToDefaultScale
    AutoFitXAxis
    Zoom
    SetSelectedLine
    ClearGraph
End Enum
