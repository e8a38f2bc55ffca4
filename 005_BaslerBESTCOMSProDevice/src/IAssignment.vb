Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Provides read-only access to an assignment
''' </summary>
Public Interface IAssignment
    ''' <summary>
    ''' Gets the type of assignment (constant or a block port)
    ''' </summary>
    ReadOnly Property Type As AssignmentType
    ''' <summary>
    ''' Gets the name of the assigning block
    ''' </summary>
    ''' <returns>String block name</returns>
    ReadOnly Property BlockName As String
    ''' <summary>
    ''' Gets the number of assigning block
    ''' </summary>
    ''' <returns>Number value</returns>
    ReadOnly Property BlockNumber As Integer
    ''' <summary>
    ''' Gets the name of the assigning port
    ''' </summary>
    ''' <returns>String output port name</returns>
    ReadOnly Property PortName As String
    ''' <summary>
    ''' Gets the output number of the assigning port
    ''' </summary>
    ''' <returns>Integer output port number</returns>
    ReadOnly Property PortNumber As Integer

    ''' <summary>
    ''' Gets the string format of the constant if assigned.
    ''' </summary>
    ''' <returns>String value</returns>
    ReadOnly Property StringValue As String
    ''' <summary>
    ''' Gets the constant value if assigned.
    ''' </summary>
    ''' <returns>NumericValue value</returns>
    ReadOnly Property Value As NumericValue
End Interface
