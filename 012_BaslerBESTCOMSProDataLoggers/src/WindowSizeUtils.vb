''' <summary>
''' Supplies a fixed list of selectable time spans, each pairing a display label with its TimeSpan.
''' WindowSize is an immutable pair built through its public constructor, and its ToString returns
''' the label, so anything that shows objects by ToString shows the text. GetWindowSizeList builds a
''' new list on every call, ordered from 25 milliseconds to 12 months. The outer class cannot be
''' instantiated, so that shared method is its only entry point.
''' </summary>
Friend NotInheritable Class WindowSizeUtils
    ''' <summary>
    ''' Private, so the utility class, which has only a shared method, is never instantiated.
    ''' </summary>
    Private Sub New()
    End Sub
#Region "Nested type: WindowSize"

    Friend Class WindowSize

        Public Sub New(text As String, value As TimeSpan)
            _text = text
            _value = value
        End Sub

        ''' <summary>
        ''' Reachable only inside WindowSize; through it the fields keep their empty text and zero
        ''' span.
        ''' </summary>
        Private Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' These initializers take effect only through the private constructor; the public one
        ''' replaces both.
        ''' </summary>
        Private ReadOnly _text As String = String.Empty

        Private ReadOnly _value As TimeSpan = TimeSpan.FromMilliseconds(0)

        Public ReadOnly Property Text As String
            Get
                Return _text
            End Get
        End Property

        Public ReadOnly Property Value As TimeSpan
            Get
                Return _value
            End Get
        End Property

        ''' <summary>
        ''' Returns the description of the window size for display.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return _text
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Gets the list of window size values.
    ''' </summary>
    Public Shared Function GetWindowSizeList() As IEnumerable(Of WindowSize)
        ' Returns 28 entries in ascending order of duration, each labelled through
        ' MLString.ml_string with a number and an English text. Months are fixed day counts of 30,
        ' 90 and 180 days, and 12 months is 365 days, so these spans approximate calendar months.
        ' Each call allocates a fresh list, so a caller may change it without affecting other
        ' callers.
        Return New List(Of WindowSize) From
            {
                new WindowSize(MLString.ml_string(188, "25 msec"), TimeSpan.FromMilliseconds(25)),
                new WindowSize(MLString.ml_string(189, "50 msec"),  TimeSpan.FromMilliseconds(50)),
                new WindowSize(MLString.ml_string(190, "100 msec"), TimeSpan.FromMilliseconds(100)),
                new WindowSize(MLString.ml_string(191, "250 msec"), TimeSpan.FromMilliseconds(250)),
                new WindowSize(MLString.ml_string(192, "500 msec"), TimeSpan.FromMilliseconds(500)),
                new WindowSize(MLString.ml_string(193, "1 second"), TimeSpan.FromSeconds(1)),
                new WindowSize(MLString.ml_string(194, "2 seconds"),  TimeSpan.FromSeconds(2)),
                new WindowSize(MLString.ml_string(195, "5 seconds"), TimeSpan.FromSeconds(5)),
                new WindowSize(MLString.ml_string(196, "10 seconds"), TimeSpan.FromSeconds(10)),
                new WindowSize(MLString.ml_string(197, "30 seconds"), TimeSpan.FromSeconds(30)),
                new WindowSize(MLString.ml_string(198, "1 minute"), TimeSpan.FromMinutes(1)),
                new WindowSize(MLString.ml_string(199, "2 minutes"), TimeSpan.FromMinutes(2)),
                new WindowSize(MLString.ml_string(200, "5 minutes"), TimeSpan.FromMinutes(5)),
                new WindowSize(MLString.ml_string(201, "10 minutes"), TimeSpan.FromMinutes(10)),
                new WindowSize(MLString.ml_string(202, "30 minutes"), TimeSpan.FromMinutes(30)),
                new WindowSize(MLString.ml_string(203, "1 hour"), TimeSpan.FromHours(1)),
                new WindowSize(MLString.ml_string(204, "2 hours"), TimeSpan.FromHours(2)),
                new WindowSize(MLString.ml_string(205, "5 hours"), TimeSpan.FromHours(5)),
                new WindowSize(MLString.ml_string(206, "12 hours"), TimeSpan.FromHours(12)),
                new WindowSize(MLString.ml_string(207, "1 day"), TimeSpan.FromDays(1)),
                new WindowSize(MLString.ml_string(208, "2 days"), TimeSpan.FromDays(2)),
                new WindowSize(MLString.ml_string(209, "5 days"), TimeSpan.FromDays(5)),
                new WindowSize(MLString.ml_string(210, "1 week"), TimeSpan.FromDays(7)),
                new WindowSize(MLString.ml_string(211, "2 weeks"), TimeSpan.FromDays(14)),
                new WindowSize(MLString.ml_string(212, "1 month"), TimeSpan.FromDays(30)),
                new WindowSize(MLString.ml_string(213, "3 months"), TimeSpan.FromDays(90)),
                new WindowSize(MLString.ml_string(215, "6 months"), TimeSpan.FromDays(180)),
                new WindowSize(MLString.ml_string(214, "12 months"), TimeSpan.FromDays(365))
                }
    End Function

End Class
