Option Strict On
Option Explicit On

''' <summary>
''' Provides access to an output port; its members are those shared with inputs.
''' </summary>
Public Interface IBlockOutput
    Inherits IBlockIO
End Interface
