Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Adds assignment to the shared port members. Both the state and the setter take a ConfigType, so
''' assignment is read and written per configuration.
''' </summary>
Public Interface IBlockInput
    Inherits IBlockIO

    ''' <summary>
    ''' Determines assignment status
    ''' </summary>
    ReadOnly Property IsAssigned(ByVal config As ConfigType) As Boolean
    ''' <summary>
    ''' Sets the assignement of the input to another block output port
    ''' </summary>
    ''' <param name="config">Configuration</param>
    ''' <param name="assignment">assignment object</param>
    Sub SetAssignment(config As ConfigType, assignment As IAssignment)
    ''' <summary>
    ''' Gets the assignment of the input in a configuration, so input(config) reads it.
    ''' </summary>
    Default ReadOnly Property Assignment(ByVal config As ConfigType) As IAssignment
End Interface
