''' <summary>
''' Interface for control testing operations.
''' </summary>
Public Interface IControlTesting

    Enum KeyUpTestOptions
        Unknown
        Control_T
        Control_Question
        None = Unknown
    End Enum

    Event KeysPressedForTesting(options As KeyUpTestOptions)

End Interface
