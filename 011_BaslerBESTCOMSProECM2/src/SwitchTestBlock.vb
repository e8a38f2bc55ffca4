Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.DataLibrary

''' <summary>Switch Test Injection block class</summary>
Public Class SwitchTestBlock
    Inherits BaseLogicBlock

#Region "Constants and Private Variables"
    Private Const KEY As String = "SWITCHTEST"
    Private _isFileInternalConnected As Boolean
    Private _isRAMInternalConnected As Boolean = False
    Private _testInjectionList As List(Of TestInjectionSignals) = New List(Of TestInjectionSignals)()

#End Region

#Region "Enumerations"
    ''' <summary>
    ''' Values 1 to 29 are switch inputs and 101 to 126 are test outputs. Each function's test
    ''' value is 97 above its enable value (ACREG 4 to 101, USER 29 to 126), but the pairing
    ''' used at run time comes from the table. These numbers are compared with database SubKey
    ''' values, so they must not be renumbered.
    ''' </summary>
    Public Enum PortKeys
        INT_SIG = 1
        EXT_SIG = 2
        EXT_EN = 3
        ACREG_EN = 4
        ACMIX_EN = 5
        MANMIX1_EN = 6
        MANMIX2_EN = 7
        PSSWATT_EN = 8
        PSSDELTAW_EN = 9
        PSSTORS_EN = 10
        VRC_EN = 11
        PFC_EN = 12
        REGSLCT2_EN = 13
        REGSLCT3_EN = 14
        REGPID_EN = 15
        OEL00_EN = 16
        OEL01_EN = 17
        OEL300_EN = 18
        OEL301_EN = 19
        INS_EN = 20
        HXL_EN = 21
        OVL_EN = 22
        MEL_EN = 23
        UEL_EN = 24
        MFEL_EN = 25
        UVL_EN = 26
        VARL_EN = 27
        GCL_EN = 28
        USER_EN = 29
        ACREG_TEST = 101
        ACMIX_TEST = 102
        MANMIX1_TEST = 103
        MANMIX2_TEST = 104
        PSSWATT_TEST = 105
        PSSDELTAW_TEST = 106
        PSSTORS_TEST = 107
        VRC_TEST = 108
        PFC_TEST = 109
        REGSLCT2_TEST = 110
        REGSLCT3_TEST = 111
        REGPID_TEST = 112
        OEL00_TEST = 113
        OEL01_TEST = 114
        OEL300_TEST = 115
        OEL301_TEST = 116
        INS_TEST = 117
        HXL_TEST = 118
        OVL_TEST = 119
        MEL_TEST = 120
        UEL_TEST = 121
        MFEL_TEST = 122
        UVL_TEST = 123
        VARL_TEST = 124
        GCL_TEST = 125
        USER_TEST = 126
    End Enum
#End Region

#Region "Structures"
    ''' <summary>
    ''' The other fields are meaningful only when Valid is True.
    ''' </summary>
    Private Structure SwitchTestPorts
        Public EnableParm As PortKeys
        Public OutputPort As PortKeys
        Public TestSignal As IPort
        Public Valid As Boolean
    End Structure
#End Region

#Region "Private Classes"
    Private Class TestInjectionSignals
        Public BlockName As String
        Public BlockNumber As Integer
        Public BlockVersion As Integer
        Public PortName As String
        Public PortNumber As Integer
        Public PortType As PortType
        Public EnablePortKey As String
        Public EnablePortSubKey As PortKeys
        Public TestPortKey As String
        Public TestPortSubKey As PortKeys
    End Class
#End Region

#Region "Constructor"
    ''' <summary>Initializes a new instance of the <see cref="SwitchTestBlock" /> class</summary>
    ''' <param name="app">The application.</param>
    ''' <param name="configuration">The configuration.</param>
    Public Sub New(ByVal app As IApplication, ByVal configuration As ConfigType)
        MyBase.New(app, configuration, KEY, "")
        ' Loaded once here so that connection and lookup calls need no database access.
        LoadTable()
    End Sub

#End Region

#Region "Properties"
    ''' <summary>Determines if the internal signal is connected to the block</summary>
    ''' <returns>Boolean</returns>
    Default Public Property IsInternalSignalConnected(ByVal config As ConfigType) As Boolean
        Get
            ' Only File and Ram have a flag; any other configuration reads False and ignores
            ' writes.
            Select Case config
                Case ConfigType.File
                    Return _isFileInternalConnected
                Case ConfigType.Ram
                    Return _isRAMInternalConnected
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            Select Case config
                Case ConfigType.File
                    _isFileInternalConnected = value
                Case ConfigType.Ram
                    _isRAMInternalConnected = value
            End Select
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>Determines if the block exists</summary>
    ''' <param name="config">The config.</param>
    ''' <returns>True if the block exists, false otherwise</returns>
    Public Function DoesBlockExist(ByVal config As ConfigType) As Boolean
        Dim result As Boolean = False
        Dim switchBlock As IBlock = App.BlockList.GetBlock(GetBlockNumber(KEY))

        ' A missing block counts as not existing rather than as an error.
        If switchBlock IsNot Nothing Then
            If switchBlock.get_IsAssigned(config) Then
                result = True
            End If
        End If
        Return result
    End Function

    ''' <summary>Gets the selected test port.</summary>
    ''' <param name="config">The config.</param>
    ''' <returns>The slected block IO, null otherwise</returns>
    Public Function GetSelectedTestPort(ByVal config As ConfigType) As IBlockIO
        Dim switchBlock As IBlock = App.BlockList.GetBlock(GetBlockNumber(KEY))
        Dim FoundTestPoint As IBlockIO


        If switchBlock IsNot Nothing Then
            For Each bio As IBlockIO In DirectCast(switchBlock, Block).ParameterList
                If bio IsNot Nothing AndAlso bio.Type = PortType.Logic AndAlso bio.DataType = IODataType.DIS AndAlso Convert.ToBoolean(bio.get_Value(config).IntegerValue) = True Then
                    ' Matches the switch port to its definition by key, block number, version,
                    ' port number and port type.
                    Dim ObjDef = (From def As DB_ObjDef In DbData.DB.ObjDefs Where def.Key = KEY And def.BlockIO.BlockNumber = bio.ParentBlock.BlockNumber And def.BlockIO.Version = bio.ParentBlock.Version And def.BlockIO.PortNumber = bio.IONumber And def.BlockIO.PortType = bio.Type Select def).FirstOrDefault
                    If ObjDef IsNot Nothing Then
                        ' SubKey holds the PortKeys number of the switch, and CInt throws if
                        ' it is not numeric.
                        Dim enableSubKey As Integer = CInt(ObjDef.SubKey)
                        ' The user switch maps straight to USER_TEST without the table. This
                        ' matches GetSwitchTestPorts, which routes sources without a table row
                        ' to USER.
                        If enableSubKey <> PortKeys.USER_EN Then
                            Dim KeyLookup = (From item As TestInjectionSignals In _testInjectionList Where item.EnablePortSubKey = enableSubKey Select item.TestPortSubKey).FirstOrDefault
                            If KeyLookup >= 0 Then
                                Dim tpPort As SwitchTestBlock.PortKeys = KeyLookup
                                FoundTestPoint = GetPort(tpPort)
                            End If
                        ElseIf enableSubKey = PortKeys.USER_EN Then
                            FoundTestPoint = GetPort(PortKeys.USER_TEST)
                        End If
                    End If
                    ' The loop stops at the first switch found set, even when no database
                    ' definition resolves it to a test port. ConnectTestSignal keeps at most
                    ' one switch set.
                    Exit For
                End If
            Next
        Else
            'no block? no problem
            FoundTestPoint = Nothing
        End If
        Return FoundTestPoint
    End Function

    ''' <summary>Checks to see if the block is assigned, same as DoesBlockExist</summary>
    ''' <param name="config">The config.</param>
    ''' <returns>True if it exists, false otherwise</returns>
    Public Function IsAssigned(ByVal config As ConfigType) As Boolean
        Return MyBase.IsAssigned(KEY, config)
    End Function

    ''' <summary>Determines whether [is external signal enabled] [the specified configuration].</summary>
    ''' <param name="config">The configuration.</param>
    Public Function IsExternalSignalEnabled(ByVal config As ConfigType) As Boolean
        Dim bRet As Boolean = False
        Dim bio As IBlockIO = GetPort(PortKeys.EXT_EN)
        If bio IsNot Nothing AndAlso bio.Type = PortType.AnalogInput AndAlso bio.DataType = IODataType.DIS Then
            bRet = Convert.ToBoolean(bio.get_Value(ConfigurationType).IntegerValue)
        End If
        Return bRet
    End Function

    ''' <summary>Gets the port assignment</summary>
    ''' <param name="port">The port.</param>
    ''' <returns>The Asssignment</returns>
    Public Function GetAssignment(ByVal port As PortKeys) As Assignment
        Return GetPortAssignment(KEY, port, ConfigurationType)
    End Function

    ''' <summary>Gets the port</summary>
    ''' <param name="port">The port.</param>
    ''' <returns>The port</returns>
    Public Function GetPort(ByVal port As PortKeys) As IBlockIO
        Return GetBlockIO(KEY, port, ConfigurationType)
    End Function

    ''' <summary>Connects the test signal to the enable output associated with the source block</summary>
    ''' <param name="blockNumber">The block number.</param>
    ''' <param name="blockVersion">The block version.</param>
    ''' <param name="portNumber">The port number.</param>
    ''' <param name="portType">The port type.</param>
    ''' <param name="config">The configuration to use for the action.</param>
    ''' <returns>True if it was successful, false otherwise</returns>
    ''' <remarks>If the internal signal is not connected, this will return false. 
    ''' If the external input is enabled this will return false.</remarks>
    Public Function ConnectTestSignal(ByVal blockNumber As Integer, ByVal blockVersion As Integer,
                                      ByVal portNumber As Integer, ByVal portType As PortType,
                                      ByVal config As ConfigType) As Boolean
        Dim bRet As Boolean = False

        ' Reads the default property, IsInternalSignalConnected, for this configuration.
        If Not Me(config) Then
            Return False
        End If

        'If the external signal is enabled, do not make this call
        If IsExternalSignalEnabled(config) Then
            Return False
        End If

        ' GetPort and GetAssignment read ConfigurationType rather than a parameter, so it must
        ' be set to config before the port lookup and the output check below.
        ConfigurationType = config

        ' Get the required information to make the assignment
        Dim portdefs As SwitchTestPorts = GetSwitchTestPorts(blockNumber, blockVersion, portNumber, portType)
        If portdefs.Valid Then
            'Make sure that no other ether switch is selected
            Dim switchBlock = App.BlockList.GetBlock(GetBlockNumber(KEY))
            If switchBlock IsNot Nothing Then
                ' Every switch that is set is cleared first, so after the call at most the one
                ' switch enabled by CheckAndEnableOutput is on.
                For Each bio As IBlockIO In DirectCast(switchBlock, Block).ParameterList
                    If bio IsNot Nothing AndAlso bio.Type = PortType.Logic AndAlso bio.DataType = IODataType.DIS AndAlso Convert.ToBoolean(bio.get_Value(config).IntegerValue) = True Then
                        'found a port that has been set to 1
                        bio.AssignLogicFalse(config)
                    End If
                Next
            End If

            'make the assignment
            bRet = CheckAndEnableOutput(portdefs.EnableParm, portdefs.OutputPort, portdefs, config)
        Else
            bRet = False
        End If
        Return bRet
    End Function

    Private Function CheckAndEnableOutput(ByVal enableParm As PortKeys, ByVal testOutput As PortKeys, ByVal portDef As SwitchTestPorts, ByVal config As ConfigType) As Boolean
        Dim bRet As Boolean = False
        Dim enablePort As IBlockIO = GetPort(enableParm)
        Dim outport As IBlockIO = GetPort(testOutput)
        If enablePort IsNot Nothing AndAlso enablePort.Type = PortType.Logic AndAlso enablePort.DataType = IODataType.DIS Then
            If outport IsNot Nothing AndAlso outport.Type = PortType.AnalogOutput Then
                ' First check to force an assignment to be done only to the source signal
                For Each lnk As Link In outport.get_Links(config)
                    Dim ep As IPort = lnk.EndPoint
                    Dim blocknum As Integer = ep.Block.BlockNumber
                    Dim portnum As Integer = ep.PortNumber
                    Dim epPortType As PortType = ep.PortType
                    If blocknum.Equals(portDef.TestSignal.BlockNumber) AndAlso
                        portnum.Equals(portDef.TestSignal.PortNumber) AndAlso
                        epPortType.Equals(portDef.TestSignal.PortType) Then
                        ' match found make no change
                        bRet = True
                    Else
                        'remove the other link/signal
                        lnk.EndPoint.IOPoint.AssignZeroValue(config)
                    End If
                Next

                'Make the desired assignment
                If bRet = False Then
                    ' The assignment names the test output port and is applied to the source's
                    ' IO point.
                    Dim assign As Assignment = New Assignment(outport.ParentBlock.BlockNumber, outport.IONumber, outport.Type)
                    bRet = portDef.TestSignal.IOPoint.UpdateAssignment(assign, config)
                End If
                ' Check to see if the enable bit needs to be set
                If bRet = True AndAlso Convert.ToBoolean(enablePort.get_Value(config).IntegerValue) = False Then
                    'assign the logic 1
                    enablePort.AssignLogicTrue(config)
                End If
            End If
        End If
        Return bRet
    End Function

    ''' <summary>Gets the switch test ports.</summary>
    ''' <param name="blockNumber">The block number.</param>
    ''' <param name="blockVersion">The block version.</param>
    ''' <param name="portNumber">The port number.</param>
    ''' <param name="portType">Type of the port.</param>
    Private Function GetSwitchTestPorts(ByVal blockNumber As Integer, ByVal blockVersion As Integer, ByVal portNumber As Integer, ByVal portType As PortType) As SwitchTestPorts
        Dim Ports As SwitchTestPorts
        ' Stays False when the block number and version, or the port, do not resolve.
        ' ConnectTestSignal then returns False without touching any switch.
        Ports.Valid = False

        ' if this is the case the port is from the switch test block
        Dim srcBlock = App.BlockList.GetBlock(blockNumber, blockVersion)
        If srcBlock IsNot Nothing Then
            Dim ioport = srcBlock.GetPort(portNumber, portType)
            If ioport IsNot Nothing Then
                ' CheckAndEnableOutput compares this against link endpoints by block number,
                ' port number and port type only; version is not compared.
                Ports.TestSignal = New Port(srcBlock, ioport)
                ' All four fields must match. With duplicate rows, the first one loaded wins.
                Dim matchedResults = (From item As TestInjectionSignals In _testInjectionList Where item.BlockNumber = blockNumber And item.BlockVersion = blockVersion And item.PortNumber = portNumber And item.PortType = portType Select item).FirstOrDefault
                If matchedResults IsNot Nothing Then
                    Ports.EnableParm = matchedResults.EnablePortSubKey
                    Ports.OutputPort = matchedResults.TestPortSubKey
                Else
                    ' Assume the user test signal as all other sig blocks should be accounted for
                    Ports.EnableParm = PortKeys.USER_EN
                    Ports.OutputPort = PortKeys.USER_TEST
                End If
                ' Valid depends only on the source block and port existing. A source absent
                ' from the table is still valid and is routed to the user switch.
                Ports.Valid = True
            End If
        End If
        Return Ports
    End Function

    ''' <summary>loads the test injection table.</summary>
    Private Sub LoadTable()
        ' Any read or conversion error is logged and swallowed. Rows read before the failure
        ' stay in the list, and sources without a row fall back to the user test signal.
        Try
            If (Me._testInjectionList Is Nothing) Then
                Me._testInjectionList = New List(Of SwitchTestBlock.TestInjectionSignals)()
            End If
            Using db As MainDatabase = New MainDatabase(Me.App.DatabaseFileNamenPath)
                Using reader As IDataReader = db.ReadData(db.ReadAllDataFromTableCommand("TestInjectionSignals"))
                    ' Rows are appended without clearing; the table is loaded only from the
                    ' constructor, so each instance reads it once.
                    While reader.Read
                        ' Integer columns are converted straight into PortType and PortKeys,
                        ' so the table must hold the same numbers as those enumerations.
                        Me._testInjectionList.Add(New SwitchTestBlock.TestInjectionSignals With
                                {
                                  .BlockName = reader("BlockName").ToString(),
                                  .BlockNumber = Convert.ToInt32(reader("BlockNumber")),
                                  .BlockVersion = Convert.ToInt32(reader("BlockVersion")),
                                  .PortName = reader("PortName").ToString(),
                                  .PortNumber = Convert.ToInt32(reader("PortNumber")),
                                  .PortType = Convert.ToInt32(reader("PortType")),
                                  .EnablePortKey = reader("EnableSignal_Key").ToString(),
                                  .EnablePortSubKey = Convert.ToInt32(reader("EnableSignal_SubKey")),
                                  .TestPortKey = reader("TestSignal_Key").ToString(),
                                  .TestPortSubKey = Convert.ToInt32(reader("TestSignal_SubKey"))
                              })
                    End While
                End Using
            End Using
        Catch ex As Exception
            EventUtils.AddExceptionToEventLog(ex, True)
        End Try
    End Sub
#End Region

#Region "Dispose"
    ''' <summary>Disposes of memory allocated that is not managed by the .NET Framework.</summary>
    ''' <param name="disposing">true to free both managed and un-managed resources; false to free only un-managed resources.</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The table is released only on the managed path; the base class is disposed last in
        ' both cases.
        If disposing Then
            If Me._testInjectionList IsNot Nothing Then
                Me._testInjectionList.Clear()
                Me._testInjectionList = Nothing
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region
End Class
