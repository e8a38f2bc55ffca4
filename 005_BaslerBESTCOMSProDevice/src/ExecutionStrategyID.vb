''' <summary>
''' Execution strategy values of the EXE and MLB tables; None (0) means the block is not executed.
''' </summary>
Friend Enum ExecutionStrategyID As UShort
    None = 0
End Enum
