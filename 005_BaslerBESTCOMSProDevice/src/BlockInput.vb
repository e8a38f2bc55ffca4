' Models one input port of a program block, keeping separate data for the Source,
' SourceUnconfigured and SourceSelected configurations through GetConfigData: assignment, assigned
' flag, connection-line visibility, connection points and their device addresses. Serialize stores
' and loads only the Source configuration, after the base class's data and in a fixed field order.
' On load it also registers the assignment with the device's assignment collection and picks the
' port type from IsParameter. UpdateAssignment and UpdateConnectionInfo fill the per-configuration
' data from device entries. Merge replaces it with another port's data after clearing what this
' port held.
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports System.Drawing
Imports System.Text
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

Friend Class BlockInput
    Inherits BlockIO
    Implements IBlockInput

    ''' <summary>
    ''' Version number written right after the base class data in the stored input record.
    ''' </summary>
    Private Const CURRENT_INPUT_VERSION_NUM As Short = 1
    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockInput")

    Public Overrides Function GetDetailReport() As String

        Dim sb As New StringBuilder()
        sb.Append(GetBaseReport())

        ' Each of the three configurations gets its base detail section, and the input-specific
        ' lines follow only when the port type is Input or OutputEnabled.
        For Each config As ConfigType In New ConfigType() {ConfigType.Source, ConfigType.SourceUnconfigured, ConfigType.SourceSelected}
            sb.Append(GetDetailReport(config))

            If PortType = PortType.Input OrElse PortType = PortType.OutputEnabled Then

                sb.AppendFormat("{0}{0}Visible: {1}", vbTab, GetConfigData(config).IsConnectionLineVisible)
                sb.AppendLine()

                sb.AppendFormat("{0}{0}Assigned: {1}", vbTab, GetConfigData(config).IsAssigned)
                sb.AppendLine()

                ' The configuration address is reported only for the unconfigured configuration,
                ' and only when that configuration is assigned.
                If config = ConfigType.SourceUnconfigured Then

                    If Me.IsAssigned(config) Then
                        sb.AppendFormat("{0}{0}Configuration Address: 0x{1:X}", vbTab, GetConfigData(config).ConfigurationEntryAddress)
                        sb.AppendLine()
                    End If

                End If

                Dim inputAssignment As IAssignment = Me.Assignment(config)

                If inputAssignment IsNot Nothing Then

                    If inputAssignment.Type <> AssignmentType.NotAssigned Then
                        If Me.IsAssigned(config) Then
                            sb.AppendFormat("{0}{0}Assignment: {1}", vbTab, inputAssignment.StringValue)
                            sb.AppendLine()
                        End If
                    End If

                End If

                ' UInteger.MaxValue marks a connection address that was never set; points loaded
                ' from an archive also carry this value.
                If GetConfigData(config).ConnectionUserAreaAddress <> UInteger.MaxValue Then
                    sb.AppendFormat("{0}{0}Connection Point Address: 0x{1:X}", vbTab, GetConfigData(config).ConnectionUserAreaAddress)
                    sb.AppendLine()
                End If

                If GetConfigData(config).ConnectionPoints IsNot Nothing Then
                    ' Point addresses are listed for every configuration except Source, while
                    ' point locations are listed for all three.
                    If config <> ConfigType.Source Then
                        For Each point As ConnectionPoint In GetConfigData(config).ConnectionPoints

                            sb.AppendFormat("{0}{0}Connection Point Address: 0x{1:X}", vbTab, point.UserAreaAddress)
                            sb.AppendLine()
                        Next

                    End If
                    For Each point As ConnectionPoint In GetConfigData(config).ConnectionPoints
                        sb.AppendFormat("{0}{0}Connection Point: ({1}, {2})", vbTab, point.Location.X, point.Location.Y)
                        sb.AppendLine()
                    Next
                End If

                sb.AppendFormat("{0}{0}Initials: {1}", vbTab, Initials(config))
                sb.AppendLine()
            End If

        Next

        Return sb.ToString()
    End Function

    Sub New(ByVal device As IDevice, ByVal blockNumber As Integer)
        MyBase.New(device, blockNumber)
    End Sub


    Friend Sub New(ByVal device As IDevice, ByVal blockNumber As Integer, ByVal portNameSize As Integer, ByVal deviceData As DeviceReadData)
        MyBase.New(device, blockNumber, PortType.Input, portNameSize, deviceData)
    End Sub

    Public ReadOnly Property Assignment() As IAssignment
        Get
            ' Depends on whichever configuration the Context currently selects, such as the one
            ' BlockInputList.GetPort copies in.
            Return Me.Assignment(Context.ConfigurationType)
        End Get
    End Property

    Public ReadOnly Property Assignment(ByVal config As ConfigType) As IAssignment Implements IBlockInput.Assignment
        Get

            ' Built from the stored data using the device, this port's data type and the display
            ' base of the same configuration.
            Return GetConfigData(config).GetAssignment(Device, Me.DataType, Me.DisplayBase(config))
        End Get
    End Property

    Public ReadOnly Property IsAssigned(ByVal config As ConfigType) As Boolean Implements IBlockInput.IsAssigned
        Get

            Return GetConfigData(config).IsAssigned
        End Get
    End Property

    Public ReadOnly Property IsConnectionLineVisible(ByVal config As ConfigType) As Boolean
        Get

            Return GetConfigData(config).IsConnectionLineVisible
        End Get
    End Property

    Friend Overloads Overrides Sub Serialize(ByVal ar As Archive)
        ' Storing order is class name, base data, version, initials, assigned flag as Int32, block
        ' number as Int16, integer value, float value, point count as a byte, each point's X and
        ' Y, then the visibility byte; the load branch reads in the same order, so both branches
        ' must change together.
        If ar.IsStoring() Then
            ar.WriteClassDefinition("CProgramBlockInput")

            MyBase.Serialize(ar)

            ar.Write(CURRENT_INPUT_VERSION_NUM)
            ar.Write(GetConfigData(ConfigType.Source).Initials)
            ar.Write(Convert.ToInt32(IsAssigned(ConfigType.Source)))

            Dim assignmentData As AssignmentCollection.AssignmentValue

            ' Block number and constant values come from the device's assignment collection, keyed
            ' by Source and the port name, not from this port's own config data.
            assignmentData = CType(Me.Device, BaseBaslerDevice).DeviceInfo.Assignments.GetAssignment(ConfigType.Source, PortName)

            ' Block numbers of zero or less are stored as -1. A block number above 32767 makes
            ' CShort throw an OverflowException.
            If assignmentData.BlockNumber > 0 Then
                ar.Write(CShort(assignmentData.BlockNumber))
            Else
                ar.Write(CShort(-1))
            End If

            'integer used for constants
            ar.Write(assignmentData.IntValue)

            'longfloat used for constants
            ar.Write(assignmentData.FloatValue)

            If GetConfigData(ConfigType.Source).ConnectionPoints Is Nothing Then
                ar.Write(CByte(0))
            Else
                ' More than 255 points makes CByte throw an OverflowException.
                ar.Write(CByte(GetConfigData(ConfigType.Source).ConnectionPoints.Count))
                For Each point As ConnectionPoint In GetConfigData(ConfigType.Source).ConnectionPoints
                    ar.Write(point.Location.X)
                    ar.Write(point.Location.Y)
                Next
            End If

            Dim isVisible As Byte

            isVisible = CByte(If(GetConfigData(ConfigType.Source).IsConnectionLineVisible, 1, 0))

            ar.Write(isVisible)

        Else
            ar.ReadClassDefinition("CProgramBlockInput")

            MyBase.Serialize(ar)

            Dim portInputVersion As Short
            Dim portNumber As Integer
            Dim blockNumber As Short
            Dim intValue As Integer
            Dim floatValue As Single
            Dim segmentNumber As Byte
            Dim deviceVisible As Byte

            ar.Read(portInputVersion)

            'always assume a source input
            ar.Read(GetConfigData(ConfigType.Source).Initials)
            ' Read as Int32, and any nonzero value means assigned.
            ar.Read(portNumber)
            GetConfigData(ConfigType.Source).IsAssigned = CBool(portNumber)

            ar.Read(blockNumber)
            ar.Read(intValue)
            ar.Read(floatValue)

            ' The loaded assignment goes both into this port's Source data and into the device's
            ' assignment collection under the port name.
            GetConfigData(ConfigType.Source).SetAssignment(blockNumber, intValue, floatValue)

            CType(Me.Device, BaseBaslerDevice).DeviceInfo.Assignments.AddAssignment(ConfigType.Source, PortName, blockNumber, intValue, floatValue, IsAssigned(ConfigType.Source))

            ' The count is a byte, so at most 255 points are read, and zero skips the loop. The
            ' archive holds only locations, so each point gets UInteger.MaxValue as its address.
            ar.Read(segmentNumber)
            For segment As Integer = 1 To segmentNumber
                Dim x, y As Integer
                ar.Read(x)
                ar.Read(y)

                GetConfigData(ConfigType.Source).AddConnectionPoint(New ConnectionPoint() With {
                                                                        .Location = New Point(x, y),
                                                                        .UserAreaAddress = UInteger.MaxValue
                                                                    })
            Next

            ar.Read(deviceVisible)
            GetConfigData(ConfigType.Source).IsConnectionLineVisible = deviceVisible <> 0

            ' The port type is not stored in the record. A parameter becomes OutputEnabled and
            ' anything else becomes Input.
            If IsParameter Then
                MyBase._portType = PortType.OutputEnabled
            Else
                MyBase._portType = PortType.Input
            End If

        End If

    End Sub

    Friend Overloads Overrides Sub Clear(ByVal config As Utilities.ConfigType)
        Call MyBase.Clear(config)
        ' Clearing also drops the assignment and, through ClearAssignment, the connection points.
        Call ClearAssignment(config)
    End Sub

    Friend Function GetConnectionPoints(ByVal config As ConfigType) As IEnumerable(Of ConnectionPoint)

        Return GetConfigData(config).ConnectionPoints
    End Function


    Overloads Friend Overrides Sub Merge(ByVal port As IBlockIO, Optional ByVal config As ConfigType = ConfigType.Source)
        MyBase.Merge(port, config)

        ' Data type handling and engineering units are copied only for Source, while assignment,
        ' visibility and connection points are copied for any configuration. The port is cast to
        ' BlockInput, so any other IBlockIO implementation throws InvalidCastException.
        If config = ConfigType.Source Then

            'Match datatypes and Defaultnumberbases so that when a constant is being copied from a 
            'real IO to an empty IO, the constant data type section of pasting will succeed
            If DataType <> port.DataType Then
                ' Display base and default base are taken from the source port only when the data
                ' types differ and the source's default base differs from the default for its type
                ' byte.
                If BlockIO.GetDefaultNumberBase(CType(port, BlockInput).TypeByte) <> port.DefaultBase Then

                    DisplayBase(config) = CType(port, BlockInput).GetDisplayBase(config)
                    SetDefaultBase(port.DefaultBase)

                End If
            End If

            GetConfigData(config).EngineerUnits = port.EngineerUnits(config)
        End If

        ' Clears this port's assignment and points first, so the source's values replace this
        ' port's data rather than being added to it.
        ClearAssignment(config)
        GetConfigData(config).IsAssigned = CType(port, IBlockInput).IsAssigned(config)

        GetConfigData(config).IsConnectionLineVisible = CType(port, BlockInput).IsConnectionLineVisible(config)

        GetConfigData(config).SetAssignment(CType(port, IBlockInput)(config))

        ' The point list is emptied before the source port's points are appended.
        ClearConnectionPoints(config)
        GetConfigData(config).AddConnectionPoints(CType(port, BlockInput).GetConnectionPoints(config))
    End Sub

    Overloads Friend Overrides Sub UpdateAssignment(ByVal configType As Utilities.ConfigType, ByVal info As AppConfigEntry)

        MyBase.UpdateAssignment(configType, info)

        'The raw value is stored in the RAM table of the port being assigned.
        'Get the output port that is assigned to this port
        If info.Assignment.Type = AssignmentType.Port Then

            ' For a port assignment, the RAM value address is taken from the assigned output's RAM
            ' table pointer. If no such output is found, the address keeps its old value.
            Dim port As BlockOutput = CType(Device.GetPort(info.Assignment.BlockNumber, info.Assignment.PortNumber, PortType.Output), BlockOutput)
            If port IsNot Nothing Then
                GetConfigData(configType).RamValueAddress = port.GetRamTablePointer()
            End If

        ElseIf info.Assignment.Type = AssignmentType.Constant Then

            ' A constant's value sits 6 bytes past the configuration entry, so an entry at 0x1000
            ' gives 0x1006. Other assignment types leave the address unchanged.
            GetConfigData(configType).RamValueAddress = CUInt(GetConfigData(configType).ConfigurationEntryAddress + 6)

        End If

    End Sub

    Friend Overrides Sub UpdateConnectionInfo(ByVal configType As Utilities.ConfigType, ByVal info As BlockConnection)

        'For inputs, the last point is always the point that is connected to the rung.
        If info.IsInput Then

            If info.HasUnits Then
                ' When units are present, they replace the engineering units and their table
                ' address, and the display base switches to Units.
                GetConfigData(configType).EngineerUnits = New EngineerUnits(info.Units)
                GetConfigData(configType).EngineerUnitsAddress = info.Units.TableAddress

                'set the display base to engineering units
                Me.DisplayBase(configType) = NumberBaseType.Units
            End If

            Dim inputPoints As New List(Of UInteger)

            If info.PointAddresses IsNot Nothing Then
                inputPoints.AddRange(info.PointAddresses)
            End If

            ' For an inserted point, the first address is dropped and the visibility and
            ' connection address are left alone. For a full entry, the first address is the line's
            ' connection address and the rest belong to the points. For example, addresses [A, P1,
            ' P2] with two points give connection address A and points P1 and P2.
            If info.IsInsertedPoint Then
                inputPoints.RemoveAt(0)
            Else

                GetConfigData(configType).IsConnectionLineVisible = info.IsVisible

                'strip off the connection address, if it exists
                If inputPoints.Count > 0 Then
                    GetConfigData(configType).ConnectionUserAreaAddress = inputPoints.Item(0)
                    inputPoints.RemoveAt(0)
                End If

            End If

            ' After the leading address is removed, there must be exactly one address per point,
            ' or the entry is rejected.
            If inputPoints.Count() <> info.Points.Count Then
                Throw New Exception(MLString.ml_string(25, "Invalid connection entry"))
            End If

            If inputPoints.Count > 0 Then

                ' An inserted point uses only the first location and address. It goes in at
                ' LineSegment, or is appended when LineSegment is at or past the current point
                ' count.
                If info.IsInsertedPoint Then
                    Dim inputPoint As New ConnectionPoint()

                    inputPoint.Location = New Point(info.Points(0).X, info.Points(0).Y)
                    inputPoint.UserAreaAddress = inputPoints.Item(0)

                    If info.LineSegment >= GetConfigData(configType).ConnectionPoints.Count Then
                        GetConfigData(configType).AddConnectionPoint(inputPoint)
                    Else
                        GetConfigData(configType).AddConnectionPoint(inputPoint, info.LineSegment)
                    End If
                Else

                    'Add the connections passed in to this port's config collection
                    For configPtCtr As Integer = 0 To inputPoints.Count - 1
                        ' Points from a full entry are appended to any already held, since nothing
                        ' here clears them first.
                        GetConfigData(configType).AddConnectionPoint(New ConnectionPoint() With {
                                                                        .Location = New Point(info.Points(configPtCtr).X, info.Points(configPtCtr).Y),
                                                                        .UserAreaAddress = inputPoints.Item(configPtCtr)
                                                                    })
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A NotAssigned assignment leaves IsAssigned as it was rather than clearing it. A Nothing
    ''' assignment throws.
    ''' </summary>
    Public Sub SetAssignment(ByVal config As ConfigType, ByVal assignment As IAssignment) Implements IBlockInput.SetAssignment

        If assignment.Type <> AssignmentType.NotAssigned Then
            GetConfigData(config).IsAssigned = True
        End If
        GetConfigData(config).SetAssignment(assignment)
    End Sub

    Friend Sub ClearAssignment(ByVal config As ConfigType)
        ' Removes the connection points as well as the assignment, so Clear and Merge lose the
        ' points too.
        Call ClearConnectionPoints(config)
        GetConfigData(config).ClearAssignment()
    End Sub

    Private Sub ClearConnectionPoints(ByVal config As ConfigType)
        GetConfigData(config).ClearConnectionPoints()
    End Sub

End Class
