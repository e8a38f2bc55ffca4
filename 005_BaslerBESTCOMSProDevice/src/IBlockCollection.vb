Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Blocks can be found by name or by number. Both GetBlock and GetPort return Nothing when nothing
''' matches, so callers must check the result or call Exists first. Count is a method here, and the
''' collection can also be enumerated as IBlock. Name and number lookups are separate overloads, so
''' a caller must pick the key it actually holds.
''' </summary>
Public Interface IBlockCollection
    Inherits IEnumerable(Of IBlock)

#Region "Methods"

    ''' <summary>
    ''' Gets the number of blocks
    ''' </summary>
    ''' <returns>Number of blocks</returns>
    Function Count() As Integer

    ''' <summary>
    ''' Finds the block by its name
    ''' </summary>
    ''' <param name="blockName">Name of block to find</param>
    ''' <returns>true/false</returns>
    Function Exists(blockName As String) As Boolean

    ''' <summary>
    ''' Finds the block by its number
    ''' </summary>
    ''' <param name="blockNumber">Block number</param>
    ''' <returns>true/false</returns>
    Function Exists(blockNumber As Integer) As Boolean

    ''' <summary>
    ''' Get the block reference for the requested block.
    ''' </summary>
    ''' <param name="blockName">Name of block</param>
    ''' <returns>Valid block interface object or nothing if not found.</returns>
    Function GetBlock(blockName As String) As IBlock

    ''' <summary>
    ''' Get the block reference for the requested block.
    ''' </summary>
    ''' <param name="blockNumber">Number of block</param>
    ''' <returns>Valid block interface object or nothing if not found.</returns>
    Function GetBlock(blockNumber As Integer) As IBlock

    ''' <summary>
    ''' Get the requested I/O port
    ''' </summary>
    ''' <param name="blockName">Name of block</param>
    ''' <param name="portName">Name of port</param>
    ''' <param name="portType">Type of port</param>
    ''' <returns>Valid port interface object or nothing if not found.</returns>
    Function GetPort(blockName As String, portName As String, portType As PortType) As IBlockIO

    ''' <summary>
    ''' Get the requested I/O port
    ''' </summary>
    ''' <param name="blockNumber">Number of block</param>
    ''' <param name="portNumber">Number of port</param>
    ''' <param name="portType">Type of port</param>
    ''' <returns>Valid port interface object or nothing if not found.</returns>
    Function GetPort(blockNumber As Integer, portNumber As Integer, portType As PortType) As IBlockIO

#End Region

End Interface
