Imports Basler.ConfigSettings

''' <summary>
''' The graph options of the data-logger views, read from and written to the user settings
''' (UserSettings.Get.GraphOptions) at once. The screen library keeps the same settings for its
''' monitor views under the same names.
''' </summary>
Friend NotInheritable Class DataLoggerSettings

    ''' <summary>
    ''' A private constructor together with NotInheritable means the class is used only through its
    ''' shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Shared ReadOnly Property Options As GraphOptionsSection
        Get
            ' Every property goes through this getter on each access. Nothing is cached here, so
            ' reads show the current UserSettings.Get.GraphOptions, and writes go straight into
            ' it.
            Return UserSettings.Get.GraphOptions
        End Get
    End Property

    Public Shared Property Cursor_SetSliderColor As Boolean
        Get
            Return Options.Cursors.SetSliderToCursorColor
        End Get
        Set(value As Boolean)
            Options.Cursors.SetSliderToCursorColor = value
        End Set
    End Property

    Public Shared Property Cursor_SnapToDataPoint As Boolean
        Get
            Return Options.Cursors.SnapToPoint
        End Get
        Set(value As Boolean)
            Options.Cursors.SnapToPoint = value
        End Set
    End Property

    Public Shared Property General_ViewTimePane As Boolean
        Get
            ' The time pane setting is kept in the ShowStartDate field.
            Return Options.ShowStartDate
        End Get
        Set(value As Boolean)
            Options.ShowStartDate = value
        End Set
    End Property

    ''' <summary>Stored as a Win32 color (red in the low byte), so alpha is not kept.</summary>
    Public Shared Property Gph_Color As Color
        Get
            ' For example, Color.Red (255, 0, 0) is stored by ToWin32 as 255. Reading back gives
            ' an opaque red, and any partial alpha that was set becomes 255.
            Return ColorTranslator.FromWin32(Options.Grid.BackGroundColor)
        End Get
        Set(value As Color)
            Options.Grid.BackGroundColor = ColorTranslator.ToWin32(value)
        End Set
    End Property

    Public Shared Property Gph_GridHeight As Integer
        Get
            Return Options.Grid.Height
        End Get
        Set(value As Integer)
            Options.Grid.Height = value
        End Set
    End Property

    Public Shared Property Gph_HideGrid As Boolean
        Get
            Return Options.Grid.HideGridLines
        End Get
        Set(value As Boolean)
            Options.Grid.HideGridLines = value
        End Set
    End Property

    Public Shared Property Label_DisplayNames As Boolean
        Get
            Return Options.Channels.DisplayChannelNames
        End Get
        Set(value As Boolean)
            Options.Channels.DisplayChannelNames = value
        End Set
    End Property

    Public Shared Property Line_BoldSelected As Boolean
        Get
            Return Options.Channels.HighlightSelectedChannel
        End Get
        Set(value As Boolean)
            Options.Channels.HighlightSelectedChannel = value
        End Set
    End Property

    Public Shared Property Line_MouseOverShowPts As Boolean
        Get
            Return Options.DataLines.ShowPointValuesOnMouseOver
        End Get
        Set(value As Boolean)
            Options.DataLines.ShowPointValuesOnMouseOver = value
        End Set
    End Property

    Public Shared Property Line_ShowSymbols As Boolean
        Get
            Return Options.DataLines.DisplayPoints
        End Get
        Set(value As Boolean)
            Options.DataLines.DisplayPoints = value
        End Set
    End Property

    ''' <summary>
    ''' The stored numbering differs from the line type shown: stored 0, 1, 2, 3 read as 0, 3, 1, 2
    ''' (any other stored value reads as 1), and the setter stores the inverse.
    ''' </summary>
    Public Shared Property Line_Type As Integer
        Get
            ' The stored value is used as an index into this table. For example, stored 1 reads as
            ' shown(1) = 3, and stored 7 or -1 reads as 1.
            Dim shown As Integer() = {0, 3, 1, 2}
            Dim stored As Integer = Options.DataLines.LineType
            Return If(stored >= 0 AndAlso stored <= 3, shown(stored), 1)
        End Get
        Set(value As Integer)
            ' This table is the inverse of the getter's, so values round-trip: 3 stores as 1,
            ' which reads back as 3, and 1 stores as 2, which reads back as 1. A value outside
            ' 0..3 is ignored, and the stored value stays as it was.
            Dim stored As Integer() = {0, 2, 3, 1}
            If value >= 0 AndAlso value <= 3 Then
                Options.DataLines.LineType = stored(value)
            End If
        End Set
    End Property

    Public Shared Property Line_ZoomAll As Boolean
        Get
            Return Options.Channels.ZoomAllChannels
        End Get
        Set(value As Boolean)
            Options.Channels.ZoomAllChannels = value
        End Set
    End Property

    Public Shared Property SelectedItem_SetSliderColor As Boolean
        Get
            Return Options.Channels.SetSliderToChannelColor
        End Get
        Set(value As Boolean)
            Options.Channels.SetSliderToChannelColor = value
        End Set
    End Property

    Public Shared Property XAxis_Format As XCoordFormatEnum
        Get
            ' The stored integer is converted without a range check, so a number that is not one
            ' of the enum's members comes back as that number.
            Return CType(Options.XAxis.Format, XCoordFormatEnum)
        End Get
        Set(value As XCoordFormatEnum)
            ' Convert.ToInt32 stores the enum's underlying number, which the getter converts back.
            Options.XAxis.Format = Convert.ToInt32(value)
        End Set
    End Property

    Public Shared Property XAxis_ShowDates As Boolean
        Get
            Return Options.XAxis.ShowDates
        End Get
        Set(value As Boolean)
            Options.XAxis.ShowDates = value
        End Set
    End Property

    Public Shared Property Channel_ScaleLinesIndependently As Boolean
        Get
            Return Options.Channels.ScaleChannelsIndependently
        End Get
        Set(value As Boolean)
            Options.Channels.ScaleChannelsIndependently = value
        End Set
    End Property

    Public Shared Property ShowTriggerPosition As Boolean
        Get
            Return Options.ShowTriggerPosition
        End Get
        Set(value As Boolean)
            Options.ShowTriggerPosition = value
        End Set
    End Property

    ''' <summary>A negative stored value, such as -1, means automatic.</summary>
    Public Shared Function IsAuto(val As Integer) As Boolean
        ' Zero and any positive value count as a fixed setting.
        Return val < 0
    End Function

End Class
