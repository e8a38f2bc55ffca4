''' <summary>
''' Selects the x-coordinate display format; an unset value is 0, which is None.
''' </summary>
Friend Enum XCoordFormatEnum
   None = 0
   Duration = 1
   FormattedTime = 2
End Enum
