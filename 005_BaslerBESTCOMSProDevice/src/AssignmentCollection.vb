Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' The input assignments of a device, per configuration and keyed by input port name. A port
''' assignment stores the source block number and its output number as IntValue; a constant stores
''' no block (0 or less) and its value as IntValue and FloatValue.
''' </summary>
Friend NotInheritable Class AssignmentCollection

    Friend Structure AssignmentValue
        Public BlockNumber As Integer
        Public IntValue As Integer
        Public FloatValue As Single
        Public IsAssigned As Boolean
    End Structure

    Private ReadOnly _device As IDevice
    Private ReadOnly _configs As New Dictionary(Of ConfigType, Dictionary(Of String, AssignmentValue))

    Friend Sub New(device As IDevice)
        _device = device
    End Sub

    Private Function GetConfig(config As ConfigType) As Dictionary(Of String, AssignmentValue)
        Dim values As Dictionary(Of String, AssignmentValue) = Nothing
        If Not _configs.TryGetValue(config, values) Then
            values = New Dictionary(Of String, AssignmentValue)
            _configs(config) = values
        End If
        Return values
    End Function

    Friend Sub AddAssignment(config As ConfigType, portName As String, blockNumber As Integer, intValue As Integer, floatValue As Single, isAssigned As Boolean)
        GetConfig(config)(portName) = New AssignmentValue With {.BlockNumber = blockNumber, .IntValue = intValue, .FloatValue = floatValue, .IsAssigned = isAssigned}
    End Sub

    Friend Sub ClearAssignment(config As ConfigType, portName As String)
        GetConfig(config).Remove(portName)
    End Sub

    ''' <summary>
    ''' The stored values, or all zero when the port has none.
    ''' </summary>
    Friend Function GetAssignment(config As ConfigType, portName As String) As AssignmentValue
        Dim value As AssignmentValue = Nothing
        GetConfig(config).TryGetValue(portName, value)
        Return value
    End Function

    ''' <summary>
    ''' Builds the assignment of the owner input, with the names of the source block and port.
    ''' </summary>
    Friend Function GetAssignment(config As ConfigType, device As IDevice, owner As IBlockIO, dataType As IODataType, displayType As NumberBaseType) As Assignment
        Dim value As AssignmentValue = GetAssignment(config, owner.PortName)
        If value.BlockNumber > 0 Then
            Dim result As New Assignment(value.BlockNumber, value.IntValue)
            Dim block As IBlock = device.GetBlock(value.BlockNumber)
            If block IsNot Nothing Then result.BlockName = block.BlockName
            Dim port As IBlockIO = device.GetPort(value.BlockNumber, value.IntValue, PortType.Output)
            If port IsNot Nothing Then result.PortName = port.PortName
            Return result
        ElseIf value.IsAssigned Then
            Dim constant As New NumericValue(value.IntValue)
            constant.SetValue(value.FloatValue)
            Return New Assignment(constant) With {.DataType = dataType, .DisplayType = displayType}
        End If
        Return New Assignment()
    End Function

    ''' <summary>
    ''' Names of the inputs assigned to output portNumber of block blockNumber.
    ''' </summary>
    Friend Function GetOutputAssignments(config As ConfigType, blockNumber As Integer, portNumber As Integer) As IEnumerable(Of String)
        Return (From entry In GetConfig(config)
                Where entry.Value.BlockNumber = blockNumber AndAlso entry.Value.IntValue = portNumber
                Select entry.Key).ToList()
    End Function
End Class
