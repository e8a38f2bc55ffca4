Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The assignment of an input: an output port of another block, a constant value, or nothing.
''' For a port, Value holds the port number, as the Application Configuration Table stores it.
''' </summary>
Friend Class Assignment
    Implements IAssignment

    Private ReadOnly _type As AssignmentType
    Private ReadOnly _blockNumber As Integer = -1
    Private ReadOnly _portNumber As Integer
    Private ReadOnly _value As NumericValue

    ''' <summary>
    ''' An input that is not assigned.
    ''' </summary>
    Friend Sub New()
        _type = AssignmentType.NotAssigned
        _value = New NumericValue(0)
    End Sub

    ''' <summary>
    ''' An input assigned to output portNumber of block blockNumber.
    ''' </summary>
    Friend Sub New(blockNumber As Integer, portNumber As Integer)
        _type = AssignmentType.Port
        _blockNumber = blockNumber
        _portNumber = portNumber
        _value = New NumericValue(portNumber)
    End Sub

    ''' <summary>
    ''' An input assigned to a constant.
    ''' </summary>
    Friend Sub New(value As NumericValue)
        _type = AssignmentType.Constant
        _value = value
    End Sub

    Public ReadOnly Property Type As AssignmentType Implements IAssignment.Type
        Get
            Return _type
        End Get
    End Property

    Public Property BlockName As String = String.Empty Implements IAssignment.BlockName

    Public ReadOnly Property BlockNumber As Integer Implements IAssignment.BlockNumber
        Get
            Return _blockNumber
        End Get
    End Property

    Public Property PortName As String = String.Empty Implements IAssignment.PortName

    Public ReadOnly Property PortNumber As Integer Implements IAssignment.PortNumber
        Get
            Return _portNumber
        End Get
    End Property

    ''' <summary>
    ''' The port name for a port assignment, else the constant as text.
    ''' </summary>
    Public ReadOnly Property StringValue As String Implements IAssignment.StringValue
        Get
            If _type = AssignmentType.Port Then Return PortName
            Return _value.StringValue
        End Get
    End Property

    Public ReadOnly Property Value As NumericValue Implements IAssignment.Value
        Get
            Return _value
        End Get
    End Property

    Public Property DataType As IODataType
        Get
            Return _value.DataType
        End Get
        Set(value As IODataType)
            _value.DataType = value
        End Set
    End Property

    Public Property DisplayType As NumberBaseType
        Get
            Return _value.Context.DisplayBase
        End Get
        Set(value As NumberBaseType)
            _value.Context.DisplayBase = value
        End Set
    End Property
End Class
