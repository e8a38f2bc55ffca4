''' <summary>
''' Time response kinds: a step, a sine and a swept sine.
''' </summary>
Friend Enum TimeResponseType
    TRStep
    TRSine
    TRSineSwept
End Enum
