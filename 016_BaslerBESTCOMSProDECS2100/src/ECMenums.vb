''' <summary>
''' Declares exciter types, where Stationary is an alias with the same value as Static, and autotune
''' logic block keys with fixed, non-sequential numbers.
''' </summary>
Public Enum ATExciterType
   Rotary
   [Static]
   Stationary = [Static]
End Enum

Friend Enum AUTOTUNE_LogicBlockKeys
   Enabled = 2
   Mode = 4
   SoftStartTime = 5
   PP = 7
   K1 = 15
   SteadyStateTimeDelay = 9
   StepKP = 10
   StepMagnitude = 11
   StepDuration = 12
   Rate = 16
   Threshold = 8
   Status = 17
   Active = 18
End Enum
