Option Strict On
Option Explicit On


''' <summary>
''' Output ports can be found by name or by number. GetPort returns Nothing for a missing port, so
''' check the result or call Exists first.
''' </summary>
Public Interface IBlockOutputCollection
    Inherits IEnumerable(Of IBlockOutput)

    ''' <summary>
    ''' Does a specific port exist
    ''' </summary>
    ''' <param name="portName">Name of port</param>
    ''' <returns>true if port exists in collection</returns>
    Function Exists(portName As String) As Boolean
    ''' <summary>
    ''' Does a specific port exist
    ''' </summary>
    ''' <param name="portNumber">Port number</param>
    ''' <returns>true if port exists in collection</returns>
    Function Exists(portNumber As Integer) As Boolean

    ''' <summary>
    ''' Gets the port by its name
    ''' </summary>
    ''' <param name="portName">Port name</param>
    ''' <returns>port object or Nothing</returns>
    Function GetPort(portName As String) As IBlockOutput

    ''' <summary>
    ''' Gets the port by its number
    ''' </summary>
    ''' <param name="portNumber">Port number</param>
    ''' <returns>Port object or Nothing</returns>
    Function GetPort(portNumber As Integer) As IBlockOutput
End Interface
