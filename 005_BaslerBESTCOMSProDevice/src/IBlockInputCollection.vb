Option Strict On
Option Explicit On


Imports System.Collections.Generic


''' <summary>
''' Input ports can be found by name or by number. GetPort returns Nothing for a port that is not
''' there, so check the result or call Exists first.
''' </summary>
Public Interface IBlockInputCollection
    Inherits IEnumerable(Of IBlockInput)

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
    Function GetPort(portName As String) As IBlockInput

    ''' <summary>
    ''' Gets the port by its number
    ''' </summary>
    ''' <param name="portNumber">Port number</param>
    ''' <returns>Port object or Nothing</returns>
    Function GetPort(portNumber As Integer) As IBlockInput
End Interface
