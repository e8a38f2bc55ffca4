Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities
Imports System.Drawing

''' <summary>
''' Provides read-only access to block data plus assignment methods
''' </summary>
Public Interface IBlock
    Property Origin As Point
    Property Visible As Boolean
    Property UserDescription As String
    ReadOnly Property BlockDate As DateTime
    ReadOnly Property BlockGroup As Byte
    ReadOnly Property BlockName As String
    ReadOnly Property BlockNumber As Short
    ReadOnly Property BlockInputs As IBlockInputCollection
    ReadOnly Property BlockOutputs As IBlockOutputCollection
    ReadOnly Property BlockType As BlockType
    ReadOnly Property BlockTypeString As String
    ReadOnly Property BlockVersion As Byte
    ReadOnly Property BlockRevision As Byte
    ReadOnly Property Context As IContext
    ReadOnly Property ExecutionStrategy As UInt16
    ReadOnly Property ExecutionTime As Short
    ReadOnly Property IsAssigned As Boolean
    ReadOnly Property MaxExecutions As Short
    ReadOnly Property SpecialFunction As Short
    ReadOnly Property UserDefinitions As String
    Property ExecutionOrder As Integer
    Property ExecutionOrder(ByVal config As ConfigType) As Integer
    ''' <summary>
    ''' The execution order in a configuration, so block(config) reads it.
    ''' </summary>
    Default Property Item(ByVal config As ConfigType) As Integer

    ''' <summary>
    ''' Gets/sets the block location on the screen.
    ''' </summary>
    ''' <returns>System.Drawing.Point value</returns>
    Property Origin(ByVal config As ConfigType) As Point

    ''' <summary>
    ''' Gets/sets whether the block is on the screen
    ''' </summary>
    Property Visible(ByVal config As ConfigType) As Boolean

    ''' <summary>
    ''' Gets the execution loop this block is assigned to, if it is not a fixed
    ''' interrupt-execution block.
    ''' </summary>
    ReadOnly Property ExecutionStrategy(ByVal config As ConfigType) As UInt16

    ''' <summary>
    ''' Gets/Sets the optional description assigned by the user
    ''' </summary>
    Property UserDescription(ByVal config As ConfigType) As String

    ''' <summary>
    ''' Determines if this block type has been purchased
    ''' </summary>
    ''' <returns>True if purchased, else False</returns>
    Function IsPurchased() As Boolean

    ''' <summary>
    ''' Gets an object interface to the IO port
    ''' </summary>
    ''' <param name="portName">Name of port</param>
    ''' <param name="portType">Type of port</param>
    ''' <returns>IO port based on type or nothing if not found</returns>
    Function GetPort(portName As String, portType As PortType) As IBlockIO

    ''' <summary>
    ''' Gets an object interface to the IO port
    ''' </summary>
    ''' <param name="portNumber">Number of port</param>
    ''' <param name="portType">Type of port</param>
    ''' <returns>IO port based on type or nothing if not found</returns>
    Function GetPort(portNumber As Integer, portType As PortType) As IBlockIO

    ''' <summary>
    ''' Determines if the block is assigned to an execution
    ''' </summary>
    ReadOnly Property IsAssigned(ByVal config As ConfigType) As Boolean

    ''' <summary>
    ''' Sets the block as assigned to an execution
    ''' </summary>
    ''' <param name="config">Configuration to modify</param>
    ''' <param name="assigned">Assignment state</param>
    Sub SetAssigned(config As ConfigType, assigned As Boolean)

    ''' <summary>
    ''' Set the block's number of execution periods per slot.
    ''' </summary>
    ''' <param name="configType">Configuration to modify</param>
    ''' <param name="slotNumber">Slot to modify</param>
    ''' <param name="executionsPerCycle">Executions to assign</param>
    Sub SetExecutionsPerCycle(configType As ConfigType, slotNumber As Integer, executionsPerCycle As Integer)

    ''' <summary>
    ''' Assign the block to an execution slot.
    ''' </summary>
    ''' <param name="configType">Configuration to modify</param>
    ''' <param name="slotNumber">Slot to modify</param>
    Function SetExecutionSlot(configType As ConfigType, slotNumber As Integer) As UInt16

End Interface
