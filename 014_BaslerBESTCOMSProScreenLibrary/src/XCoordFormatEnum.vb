''' <summary>
''' None, Duration or FormattedTime select how x-axis coordinates are shown.
''' </summary>
Friend Enum XCoordFormatEnum
    None
    Duration
    FormattedTime
End Enum
