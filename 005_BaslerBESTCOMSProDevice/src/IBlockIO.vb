Option Strict On
Option Explicit On


Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' Provides read-only access to properties shared between and input and an output port
''' </summary>
Public Interface IBlockIO
    ReadOnly Property BlockName As String
    ReadOnly Property BlockNumber As Integer
    ReadOnly Property Context As IContext
    ReadOnly Property DataType As IODataType
    ReadOnly Property DataTypeString As String
    ReadOnly Property DefaultBase As NumberBaseType
    Property DisplayBase As NumberBaseType
    Property DisplayBase(ByVal config As ConfigType) As NumberBaseType
    ReadOnly Property Initials As String
    ReadOnly Property IsParameter As Boolean
    ReadOnly Property IsVisible As Boolean
    ReadOnly Property PortNumber As Byte
    ReadOnly Property PortName As String
    ReadOnly Property PortType As PortType
    ReadOnly Property RamValueAddress As UInt32
    ReadOnly Property RamValueAddress(ByVal config As ConfigType) As UInt32
    ReadOnly Property ShortName As String
    Property SymbolType As DisplaySymbolType
    ReadOnly Property UserDefinitions As String
    Property UserDescription As String
    Function GetDetailReport() As String
    Function GetPropertiesString(Optional indentDepth As Integer = 0) As String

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
