''' <summary>
''' Enum values for graph channel panel user control actions.
''' </summary>
''' <remarks></remarks>
Enum GphChannelUCActionEnum
   ''' <summary>
   ''' Later members count up from 100, so inserting one shifts them; ClearGraph is 110.
   ''' </summary>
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
