' Presents graph display preferences as flat, named properties. Most of them hold no value
' locally: each read and write goes to UserSettings.Get.GraphOptions at the moment of access. Only
' FileName and Screen_SaveSettings are stored in the instance, and BaseDataLogger uses these to
' pick a file name and to decide whether to save on Close. Some properties convert between forms:
' colours pass through Win32 colour integers, the x-axis format is cast to and from an enum, and
' the line type is remapped between two numbering schemes. Two helpers test integer preferences
' for automatic values.
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.DataLibrary
Imports Basler.BESTCOMSPro.Communications
Imports Basler.ConfigSettings

Friend Class DataLoggerSettings

#Region "Class Fields"
    ''' <summary>
    ''' Stored in the instance, unlike the pass-through properties; BaseDataLogger.AdjustFileName
    ''' falls back to it when no file name is passed.
    ''' </summary>
    Private _fileName As String
    ''' <summary>
    ''' Also stored in the instance; BaseDataLogger.Close writes the settings to the database only
    ''' when this is True.
    ''' </summary>
    Private screenSaveSettings As Boolean
#End Region

#Region "Constructor"
    Public Sub New()

    End Sub
#End Region

#Region "Class Properties"
    ''' <summary>
    ''' Each pass-through property fetches UserSettings.Get on every access, so nothing is cached
    ''' here and a value written is what the next read returns from that options object.
    ''' </summary>
    Public Property Cursor_SetSliderColor As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Cursors.SetSliderToCursorColor
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Cursors.SetSliderToCursorColor = value
        End Set
    End Property

    Public Property Cursor_SnapToDataPoint As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Cursors.SnapToPoint
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Cursors.SnapToPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing; AdjustFileName treats Nothing and an empty string the same way and moves
    ''' on to the Documents folder.
    ''' </summary>
    Public Property FileName As String
        Get
            Return _fileName
        End Get
        Set(value As String)
            _fileName = value
        End Set
    End Property

    ''' <summary>
    ''' The property name differs from the backing option, which is ShowStartDate; several others
    ''' below are renamed in the same way.
    ''' </summary>
    Public Property General_ViewTimePane As Boolean
        Get
            Return UserSettings.Get.GraphOptions.ShowStartDate
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.ShowStartDate = value
        End Set
    End Property

    ''' <summary>
    ''' The option is kept as a Win32 colour integer, so ColorTranslator converts in both
    ''' directions, and alpha is not carried through that form.
    ''' </summary>
    Public Property Gph_Color As Color
        Get
            Return ColorTranslator.FromWin32(UserSettings.Get.GraphOptions.Grid.BackGroundColor)
        End Get
        Set(value As Color)
            UserSettings.Get.GraphOptions.Grid.BackGroundColor = ColorTranslator.ToWin32(value)
        End Set
    End Property

    Public Property Gph_GridHeight As Integer
        Get
            Return UserSettings.Get.GraphOptions.Grid.Height
        End Get
        Set(value As Integer)
            UserSettings.Get.GraphOptions.Grid.Height = value
        End Set
    End Property

    Public Property Gph_HideGrid As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Grid.HideGridLines
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Grid.HideGridLines = value
        End Set
    End Property

    Public Property Line_BoldSelected As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Channels.HighlightSelectedChannel
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Channels.HighlightSelectedChannel = value
        End Set
    End Property

    Public Property Label_DisplayNames As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Channels.DisplayChannelNames
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Channels.DisplayChannelNames = value
        End Set
    End Property

    Public Property Line_MouseOverShowPts As Boolean
        Get
            Return UserSettings.Get.GraphOptions.DataLines.ShowPointValuesOnMouseOver
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.DataLines.ShowPointValuesOnMouseOver = value
        End Set
    End Property

    Public Property Line_ShowSymbols As Boolean
        Get
            Return UserSettings.Get.GraphOptions.DataLines.DisplayPoints
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.DataLines.DisplayPoints = value
        End Set
    End Property

    ''' <summary>
    ''' Maps stored values to exposed values as follows: stored 0, 1, 2 and 3 read as 0, 3, 1 and 2,
    ''' and any other stored number reads as 1. For example, a stored 1 returns 3.
    ''' </summary>
    Public Property Line_Type As Integer
        Get
            Select Case UserSettings.Get.GraphOptions.DataLines.LineType
                Case 0
                    Return 0
                Case 1
                    Return 3
                Case 2
                    Return 1
                Case 3
                    Return 2
                Case Else
                    Return 1
            End Select
        End Get
        Set(value As Integer)
            ' Reverses the getter's mapping, so writing 3 stores 1 and reading it back gives 3
            ' again; a value outside 0 to 3 matches no case and leaves the stored type unchanged.
            Select Case value
                Case 0
                    UserSettings.Get.GraphOptions.DataLines.LineType = 0
                Case 3
                    UserSettings.Get.GraphOptions.DataLines.LineType = 1
                Case 1
                    UserSettings.Get.GraphOptions.DataLines.LineType = 2
                Case 2
                    UserSettings.Get.GraphOptions.DataLines.LineType = 3
            End Select
        End Set
    End Property

    Public Property Line_ZoomAll As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Channels.ZoomAllChannels
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Channels.ZoomAllChannels = value
        End Set
    End Property

    Public Property SelectedItem_SetSliderColor As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Channels.SetSliderToChannelColor
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Channels.SetSliderToChannelColor = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field defaults to False, so a fresh instance is not written to the database on
    ''' Close unless this is set.
    ''' </summary>
    Public Property Screen_SaveSettings As Boolean
        Get
            Return screenSaveSettings
        End Get
        Set(value As Boolean)
            screenSaveSettings = value
        End Set
    End Property

    ''' <summary>
    ''' The stored integer is cast with no range check, so a number that matches no enum member
    ''' comes back unchanged as that number.
    ''' </summary>
    Public Property XAxis_Format As XCoordFormatEnum
        Get
            Return CType(UserSettings.Get.GraphOptions.XAxis.Format, XCoordFormatEnum)
        End Get
        Set(value As XCoordFormatEnum)
            UserSettings.Get.GraphOptions.XAxis.Format = Convert.ToInt32(value)
        End Set
    End Property

    Public Property XAxis_ShowDates As Boolean
        Get
            Return UserSettings.Get.GraphOptions.XAxis.ShowDates
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.XAxis.ShowDates = value
        End Set
    End Property

    Public Property Channel_ScaleLinesIndependently As Boolean
        Get
            Return UserSettings.Get.GraphOptions.Channels.ScaleChannelsIndependently
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.Channels.ScaleChannelsIndependently = value
        End Set
    End Property

    Public Property ShowTriggerPosition As Boolean
        Get
            Return UserSettings.Get.GraphOptions.ShowTriggerPosition
        End Get
        Set(value As Boolean)
            UserSettings.Get.GraphOptions.ShowTriggerPosition = value
        End Set
    End Property
#End Region

#Region "Methods"
    'Need to check a lot of settings for an Auto value of so basically
    'we are all preferences of type int32
    Public Function IsAuto(val As Integer) As Boolean
        ' Any negative value counts as automatic: -1 and -50 give True, and 0 gives False.
        Return val < 0
    End Function


    ''' <summary>
    ''' Grid height counts as automatic only at exactly 50 or -1; other negatives, such as -2, give
    ''' False here, unlike IsAuto.
    ''' </summary>
    Public Function IsGridHeightAuto(val As Integer) As Boolean
        Return val = 50 Or val = -1
    End Function


#End Region

End Class
