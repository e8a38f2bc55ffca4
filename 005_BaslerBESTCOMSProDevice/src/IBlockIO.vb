Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Provides read-only access to properties shared between and input and an output port
''' </summary>
Public Interface IBlockIO
    ''' <summary>
    ''' Gets the defined engineer units on the IO. Setting not provided to this level since engineer
    ''' units are immutable on most types of ports.
    ''' </summary>
    ReadOnly Property EngineerUnits(ByVal config As ConfigType) As IEngineerUnits
    ''' <summary>
    ''' Gets the initials of the block
    ''' </summary>
    ReadOnly Property Initials(ByVal config As ConfigType) As String
    ''' <summary>
    ''' Gets and sets display symbol type (positive, negative, absolute)
    ''' </summary>
    ''' <param name="config">Configuration</param>
    ''' <value>Symbol type</value>
    Property SymbolType(ByVal config As ConfigType) As DisplaySymbolType
    ''' <summary>
    ''' Gets and sets the description
    ''' </summary>
    ''' <param name="config">Configuration</param>
    ''' <value>User description</value>
    Property UserDescription(ByVal config As ConfigType) As String

End Interface
