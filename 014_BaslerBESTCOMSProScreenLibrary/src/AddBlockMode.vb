Option Strict On

Public Enum AddBlockMode
    ''' <summary>
    ''' AddBlock is 0, so an unset AddBlockMode means AddBlock.
    ''' </summary>
    AddBlock
    ConfigureBlock
    ''' <summary>The names the device plug-ins (016, 017) pass.</summary>
    Add = AddBlock
    Configure = ConfigureBlock
End Enum
