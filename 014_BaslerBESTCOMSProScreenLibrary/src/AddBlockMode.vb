Option Strict On

Public Enum AddBlockMode
    ''' <summary>
    ''' AddBlock is 0, so an unset AddBlockMode means AddBlock.
    ''' </summary>
    AddBlock
    ConfigureBlock
End Enum
