' Enumerations for input assignment kind, block type flag bits with masks built from them
' (FixedInterruptMask 9 is Interrupt plus Fixed_Execution; NotPremiumMask 127 clears Premium), and
' event data tags.
Option Strict On
Option Explicit On


Public Enum AssignmentType
    NotAssigned
    Port
    Constant
End Enum

''' <summary>
''' identifies the type of block
''' </summary>
<Flags()>
Public Enum BlockType As Byte
    Undefined = 0

    Interrupt = 1
    Mainline = 2
    Hidden = 4
    Fixed_Execution = 8
    Invisible = 32
    Premium = 128

    NotPremiumMask = 127

    FixedInterruptMask = 9
End Enum

Friend Enum EventDataType
    UndefinedEvent
    EventRecorder = 17746 'hex 4552 = ER
    DataLogger = 17484 '"DL"
    SSEBlockEvent = 21317
End Enum
