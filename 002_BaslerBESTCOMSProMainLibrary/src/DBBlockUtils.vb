' Answers questions about blocks and their input/output ports in the application's block lists,
' which are indexed by configuration type, and rewires assignments between ports. Most lookups go
' through _app.BlockList(cfgType) and GetBlockio, which turn a missing block or port into Nothing,
' an empty string, False or -1. The view checks take a form's block numbers and required versions
' from the database and test each one with BlockExistsInConfiguration and GetBlock. The database
' handle is fetched once in the constructor, and Dispose only sets a flag.
Imports Basler.BESTCOMSPro.ccTool.app
Imports Basler.BESTCOMSPro.Utilities

Public Class DBBlockUtils
    Implements IDisposable

    ''' <summary>
    ''' Every block-list lookup in the class goes through this object, indexing BlockList by
    ''' configuration type.
    ''' </summary>
    Private _app As IApplication
    ''' <summary>
    ''' Fetched once in New. Only the view checks use it, through its DB member.
    ''' </summary>
    Private _dbdata As DB_Data
    Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.MainLibrary.DBBlockUtils")

    ''' <summary>
    ''' GetDatabase is called on app at once, so a Nothing app fails here.
    ''' </summary>
    Public Sub New(app As IApplication)
        _app = app
        _dbdata = _app.GetDatabase
    End Sub
    'Returns 'True' if both block I/O are equal, by comparing their block, version, port and porttype.
    Public Function IsBlockIOEqual(blk1 As IBlockIO, blk2 As IBlockIO) As Boolean
        ' Fields are checked in order: block number, version, name, port number, port type. The
        ' first mismatch returns False, so two ports on different blocks with the same name are
        ' unequal.
        If blk1.ParentBlock.BlockNumber <> blk2.ParentBlock.BlockNumber Then
            Return False
        ElseIf blk1.ParentBlock.Version <> blk2.ParentBlock.Version Then
            Return False
        ElseIf blk1.Name <> blk2.Name Then
            Return False
        ElseIf blk1.Port.PortNumber <> blk2.Port.PortNumber Then
            Return False
        ElseIf blk1.Port.PortType <> blk2.Port.PortType Then
            Return False
        Else
            Return True
        End If
    End Function

    'Returns True if the 'input' is assigned to the output 'port'
    Public Function IsInputAssignmentEqual(input As IBlockIO, port As IBlockIO) As Boolean
        ' A Nothing port never matches. Only an input whose assignment points at an output can
        ' match, and then its block number, port number and port type must all agree with the
        ' port. Input, user-defined and any other assignment types fall through to False.
        If port IsNot Nothing Then
            With input.Assignment
                Select Case .PortType
                    Case PortType.INPUT
                        Return False
                    Case PortType.OUTPUT
                        If .BlockNumber <> port.ParentBlock.BlockNumber Then
                            Return False
                        ElseIf .PortNumber <> port.Port.PortNumber Then
                            Return False
                        ElseIf .PortType <> port.Port.PortType Then
                            Return False
                        End If
                        Return True
                    Case PortType.USER_DEFINED
                        Return False
                End Select
            End With
        End If
        Return False
    End Function

    'Returns True if the 'find' input is connected to the given 'output' port
    Public Function DoesOutputContainAssignment(output As IBlockIO, find As IBlockIO) As Boolean
        If find IsNot Nothing AndAlso output IsNot Nothing Then
            For Each lnk In output.Links
                ' Matches on the end point's block name, port number and port type. The first
                ' matching link returns True, and an output with no links gives False.
                If lnk.EndPoint.BlockName = find.ParentBlock.BlockName AndAlso lnk.EndPoint.IOPoint.Port.PortNumber = find.Port.PortNumber AndAlso lnk.EndPoint.IOPoint.Port.PortType = find.Port.PortType Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function
    Public Function GetBlock(CfgType As ConfigType, blockNum As Integer) As IBlock
        Dim blk = _app.BlockList(CfgType).GetBlock(blockNum)
        If blk Is Nothing Then
            Return Nothing
        End If
        Return blk
    End Function
    Public Function GetBlock(CfgType As ConfigType, blockName As String) As IBlock
        Dim blk = _app.BlockList(CfgType).GetBlock(blockName)
        If blk Is Nothing Then
            Return Nothing
        End If
        Return blk
    End Function
    ''' <summary>
    ''' Gives an empty string when GetBlockio finds no block or port.
    ''' </summary>
    Public Function GetSystemName(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As String
        Dim blkio = GetBlockio(configType, blocknum, portnum, iotype)
        If blkio Is Nothing Then
            Return String.Empty
        End If
        Return blkio.Name
    End Function
    Public Function GetBlockio(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As IBlockIO
        ' A missing block gives Nothing, and any exception from GetPort is also turned into
        ' Nothing, so callers only need to test for Nothing.
        Dim blk = _app.BlockList(configType).GetBlock(blocknum)
        If blk Is Nothing Then
            Return Nothing
        Else
            Try
                Return blk.GetPort(portnum, iotype)
            Catch ex As Exception
                Return Nothing
            End Try
        End If
    End Function
    Public Function GetAssignment(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As Assignment
        ' Nothing when GetBlockio finds no port. Otherwise the port's Assignment property is
        ' returned.
        Dim blkio = GetBlockio(configType, blocknum, portnum, iotype)
        If blkio Is Nothing Then
            Return Nothing
        Else
            Return blkio.Assignment
        End If
    End Function
    Public Function GetAssignmentName(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As String
        Dim asgmnt = GetAssignment(configType, blocknum, portnum, iotype)
        If asgmnt Is Nothing Then
            Return String.Empty
        Else
            ' The port is resolved by the assignment's block name rather than its number, unlike
            ' the overload that takes an Assignment. An empty result can mean no assignment or no
            ' such port.
            Return GetBlockPortName(configType, asgmnt.BlockName, asgmnt.PortNumber, asgmnt.PortType)
        End If
    End Function
    Public Function IsAssigned(configType As ConfigType, blocknum As Integer) As Boolean
        ' NONE is answered False before BlockList is touched.
        If configType = ConfigType.NONE Then
            Return False
        End If
        Dim blk = _app.BlockList(configType).GetBlock(blocknum)
        If blk Is Nothing Then
            Return False
        End If
        Return blk.IsAssigned
    End Function
    Public Function IsAssigned(configType As ConfigType, blocknum As Integer, blockVersion As Integer) As Boolean
        If configType = ConfigType.NONE Then
            Return False
        End If
        'rules: block must be assigned, block number and block version must match
        Dim retval As Boolean = False
        Dim blk = _app.BlockList(configType).GetBlock(blocknum)
        If blk IsNot Nothing Then
            ' The version must be equal. A block present with version 3 when 2 is asked for gives
            ' False, as does an unassigned block. Assignment is asked for this configuration type
            ' through get_IsAssigned, unlike the two-argument overload.
            If blk.Version = blockVersion Then
                If blk.get_IsAssigned(configType) Then
                    retval = True
                End If
            End If
        End If
        Return retval
    End Function
    Public Function IsAssignmentConstantType(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As Boolean
        ' Missing ports count as not constant, so EZUpdateAssignment goes on to its other checks
        ' for them.
        Dim blkio = GetBlockio(configType, blocknum, portnum, iotype)
        If blkio Is Nothing Then
            Return False
        End If
        Return blkio.IsConstantType
    End Function
    ''' <summary>
    ''' Never returns Nothing. Parameters and missing ports give an empty list, otherwise one entry
    ''' per link end point: the inputs an output feeds, or the output an input is assigned to (the
    ''' EZ block list looks up an input's source here).
    ''' </summary>
    Public Function GetOutputAssignments(configType As ConfigType, blocknum As Integer, portnum As Integer, iotype As PortType) As IEnumerable(Of DB_BlockIO)
        Dim obj As New List(Of DB_BlockIO)
        Dim blkio As IBlockIO
        ' Only INPUT and OUTPUT are looked up. Any other port type returns the empty list.
        If iotype = PortType.OUTPUT Or iotype = PortType.Input Then
            blkio = GetBlockio(configType, blocknum, portnum, iotype)
            If blkio Is Nothing Then
                Return obj
            End If
            For Each lnk In blkio.Links
                ' Each link end point becomes a new DB_BlockIO. An output feeding three inputs
                ' therefore yields three entries, in link order.
                Dim item As New DB_BlockIO(_app)
                item.SetProperties(lnk.EndPoint)
                obj.Add(item)
            Next
        End If
        Return obj
    End Function
    Public Function GetBlockIOFromName(cfgType As ConfigType, name As String) As IBlockIO
        'loop through outputs
        For Each blk As Block In _app.BlockList(cfgType)
            If blk IsNot Nothing Then
                For Each blkout As BlockOutput In blk.OutputList
                    If blkout IsNot Nothing Then
                        If blkout.Name.ToLower = name.ToLower Then
                            Return blkout
                        End If
                    End If
                Next
            End If
        Next
        'loop through inputs
        For Each blk As Block In _app.BlockList(cfgType)
            If blk IsNot Nothing Then
                For Each blkin As BlockInput In blk.InputList
                    If blkin IsNot Nothing Then
                        If blkin.Name.ToLower = name.ToLower Then
                            Return blkin
                        End If
                    End If
                Next
            End If
        Next
        Return Nothing
    End Function

    Public Function CreateAssignmentFromIBlockIO(blkio As IBlockIO) As Assignment
        ' Points at blkio's own block, port number and port type rather than at the source held in
        ' blkio.Assignment.
        Return New Assignment(blkio.ParentBlock.BlockNumber, blkio.Port.PortNumber, blkio.Port.PortType)
    End Function

    Public Function GetAssignmentName(cfgType As ConfigType, asgmnt As Assignment) As String
        Dim result As String = String.Empty
        If asgmnt IsNot Nothing Then
            ' Constants are shown by their string value, and block links by the linked port's name
            ' through the number-based lookup. Any other assignment type, or Nothing, gives an
            ' empty string.
            If asgmnt.Type = AssignmentType.CONSTANT Then
                result = asgmnt.StringValue
            ElseIf asgmnt.Type = AssignmentType.BLOCK_IO Then
                result = GetBlockPortName(cfgType, asgmnt.BlockNumber, asgmnt.PortNumber, asgmnt.PortType)
            End If
        End If

        Return result
    End Function

    Public Function GetBlockPortNumber(cfgType As ConfigType, blkName As String, portName As String, biotype As PortType) As Integer
        Dim blk = _app.BlockList(cfgType).GetBlock(blkName)
        If blk Is Nothing Then
            Return -1
        End If
        Dim blkio = blk.GetPort(portName, biotype)
        If blkio Is Nothing Then
            ' -1 means the block or the port name on it was not found.
            Return -1
        Else
            Return blkio.Port.PortNumber
        End If
    End Function

    Public Function GetBlockPortName(cfgType As ConfigType, blknum As Integer, portNum As Integer, biotype As PortType) As String
        Dim blk = _app.BlockList(cfgType).GetBlock(blknum)
        ' GetBlock can return Nothing. The GetPort call on it then throws inside the Try, which
        ' also yields an empty string.
        Try
            Dim blkio = blk.GetPort(portNum, biotype)
            If blkio Is Nothing Then
                Return String.Empty
            End If
            Return blkio.Name
        Catch ex As Exception
            'if there is any problem getting the name, return empty string
            Return String.Empty
        End Try
    End Function

    Public Function GetBlockPortName(cfgType As ConfigType, blkName As String, portNum As Integer, biotype As PortType) As String
        ' Works like the number overload but finds the block by name, so an unknown name ends in
        ' the same empty string.
        Dim blk = _app.BlockList(cfgType).GetBlock(blkName)
        Try
            Dim blkio = blk.GetPort(portNum, biotype)
            If blkio Is Nothing Then
                Return String.Empty
            End If
            Return blkio.Name
        Catch ex As Exception
            'if there is any problem getting the name, return empty string
            Return String.Empty
        End Try
    End Function

    Public Function IsMatch(blknum As Integer, portnum As Integer, portType As PortType, asgn2 As Assignment) As Boolean
        ' Block number, port number and port type must all equal the assignment's. For example,
        ' block 5 port 2 OUTPUT does not match block 5 port 2 INPUT.
        If blknum = asgn2.BlockNumber AndAlso portnum = asgn2.PortNumber AndAlso portType = asgn2.PortType Then Return True
        Return False
    End Function

    Public Function EZUpdateAssignment(target As IBlockIO, source As IBlockIO, dxblock As DXBlock) As Boolean
        ' The configuration comes from the block being edited, not from target or source.
        Dim cfgType = dxblock.ConfigurationType

        ' Returns True only when an UpdateAssignment call was made. In every call the input being
        ' wired is passed first and its new source second.
        If target.Port.PortType = PortType.INPUT Then
            ' Identifies the target input itself, which is the port being rewired.
            Dim newAsgnmt As New Assignment(target.ParentBlock.BlockNumber, target.Port.PortNumber, target.Port.PortType)

            'Constant types (things like Not or 10) cannot have their assignments changed.
            If IsAssignmentConstantType(cfgType, target.ParentBlock.BlockNumber, target.Port.PortNumber, target.Port.PortType) Then
                Return False
            ElseIf source.Port.PortType = PortType.INPUT Then
                ' For input onto input, the target takes over whatever already feeds the source
                ' input. If the source input reads block 4 port 1 OUTPUT, the target is assigned
                ' block 4 port 1 OUTPUT too.
                Dim asgn As New Assignment(source.Assignment.BlockNumber, source.Assignment.PortNumber, source.Assignment.PortType)
                dxblock.UpdateAssignment(newAsgnmt, asgn, Nothing)
                Return True
            ElseIf source.Port.PortType = PortType.OUTPUT Then
                ' No need to call source.SetAssignmentToUserDefined(cfgType) here--if the source is already the
                ' target of something else, it will automatically change its source to a UDS. Calling this also
                ' results in fluctuating icon arrows.
                Dim sourceAsgnmt As New Assignment(source.ParentBlock.BlockNumber, source.Port.PortNumber, source.Port.PortType)
                ' The target input is assigned directly to the source output.
                dxblock.UpdateAssignment(newAsgnmt, sourceAsgnmt, Nothing)
                Return True
            Else
                Return False
            End If
        ElseIf target.Port.PortType = PortType.OUTPUT Then
            ' With an output target the roles swap: the source input is rewired to read from the
            ' target output. An output dropped onto an output is refused.
            If source.Port.PortType = PortType.INPUT Then
                Dim target_asgnmnt As New Assignment(target.ParentBlock.BlockNumber, target.Port.PortNumber, target.Port.PortType)
                Dim src_asgnmnt As New Assignment(source.ParentBlock.BlockNumber, source.Port.PortNumber, source.Port.PortType)
                dxblock.UpdateAssignment(src_asgnmnt, target_asgnmnt, Nothing)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Public Function AssignDefaultValue(blkio As IBlockIO) As Boolean
        Try
            ' LOGIC and STATUS points get logic False, and all other data types get a zero value.
            ' Any exception, such as from a Nothing blkio or port, makes the method return False.
            If blkio.Port.IOPoint.DataType = IODataType.LOGIC Or blkio.Port.IOPoint.DataType = IODataType.STATUS Then
                blkio.AssignLogicFalse()
            Else
                blkio.AssignZeroValue()
            End If
        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

    Public Function BlockExists(cfgType As ConfigType, blockNum As Integer) As Boolean
        ' Only tests presence in the block list. BlockExistsInConfiguration also requires the
        ' block to be assigned.
        Return GetBlock(cfgType, blockNum) IsNot Nothing
    End Function

    Public Function BlockExists(cfgType As ConfigType, blockName As String) As Boolean
        Return GetBlock(cfgType, blockName) IsNot Nothing
    End Function

    Public Function BlockExistsInConfiguration(name As String, cfgType As ConfigType) As Boolean
        ' Presence alone is not enough: the block must also report IsAssigned.
        Dim blk = _app.BlockList(cfgType).GetBlock(name)
        If blk Is Nothing Then
            Return False
        Else
            Return blk.IsAssigned
        End If
    End Function

    Public Function BlockExistsInConfiguration(num As Integer, cfgType As ConfigType) As Boolean
        Dim blk = _app.BlockList(cfgType).GetBlock(num)
        If blk Is Nothing Then
            Return False
        Else
            Return blk.IsAssigned
        End If
    End Function

    Public Function BlockExistsInAnyConfiguration(name As String) As Boolean
        ' Returns True when the block is assigned in STANDARD, A or B. Only a miss in all three
        ' gives False.
        If BlockExistsInConfiguration(name, ConfigType.STANDARD) Then
            Return True
        ElseIf BlockExistsInConfiguration(name, ConfigType.A) Then
            Return True
        ElseIf BlockExistsInConfiguration(name, ConfigType.B) Then
            Return True
        End If
        Return False
    End Function

    Public Function DoViewBlocksExistForAnyConfigType(formName As String) As Boolean
        ' True only when every block of the view is assigned within one configuration. Blocks
        ' split across configurations do not count: view blocks 3 and 7, with 3 only in A and 7
        ' only in B, give False.
        If DoViewBlocksExistForTheCurrentConfigType(ConfigType.STANDARD, formName) = True Then
            Return True
        ElseIf DoViewBlocksExistForTheCurrentConfigType(ConfigType.A, formName) = True Then
            Return True
        ElseIf DoViewBlocksExistForTheCurrentConfigType(ConfigType.B, formName) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function DoViewBlocksExistForTheCurrentConfigType(cfgType As ConfigType, formName As String) As Boolean
        ' A view with no block numbers passes the loop and gives True, unlike the version check,
        ' which gives False for an empty view.
        Dim uniqueBlockNumList = _dbdata.DB.GetViewUniqueBlockNumList(formName, True)
        For Each blockNum In uniqueBlockNumList
            ' The first block that is missing or unassigned in cfgType ends the check with False.
            If BlockExistsInConfiguration(blockNum, cfgType) = False Then
                Return False
            End If
        Next
        Return True
    End Function

    'Return true if all blocks exist in the given configType and they all have the required versions.
    Public Function AreViewBlockVersionsValidForAnyConfigType(formName As String) As Boolean
        ' As in the existence check, all of the view's blocks must pass within a single
        ' configuration, trying STANDARD, then A, then B.
        If AreViewBlockVersionsValidForTheCurrentConfigType(ConfigType.STANDARD, formName) = True Then
            Return True
        ElseIf AreViewBlockVersionsValidForTheCurrentConfigType(ConfigType.A, formName) = True Then
            Return True
        ElseIf AreViewBlockVersionsValidForTheCurrentConfigType(ConfigType.B, formName) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    'Return true if all blocks exist in the given configType and they all have the required versions.
    Public Function AreViewBlockVersionsValidForTheCurrentConfigType(cfgType As ConfigType, formName As String) As Boolean
        If cfgType = ConfigType.NONE Then Return False
        ' Each entry pairs a block key with its required version text.
        Dim uniqueNumsAndVersion = _dbdata.DB.GetUniqueBlockNumVersionForView(formName)
        ' A view that lists no blocks is treated as invalid.
        If uniqueNumsAndVersion.Count = 0 Then
            Return False
        End If
        Dim allVersionsMatch As Boolean = True
        For Each kvp In uniqueNumsAndVersion
            If BlockExistsInConfiguration(kvp.Key, cfgType) = False Then
                Return False
            Else
                'Make sure versions match
                Dim blk = GetBlock(cfgType, kvp.Key)
                Dim version = kvp.Value
                ' Versions are compared as trimmed text, so block version 2 matches a stored " 2".
                ' A mismatch does not stop the loop, so a later missing block still returns False
                ' at once.
                If CStr(blk.Version).Trim <> version.Trim Then
                    allVersionsMatch = False
                End If
            End If
        Next
        Return allVersionsMatch
    End Function

    Public Function IsBlockVersionValidForTheCurrentConfigType(cfgType As ConfigType, formName As String, dbBlockName As String) As Boolean
        'Return true if the block exists in the given configType and it has the required version.
        Dim blkNum As Integer = _dbdata.DB.GetBlockNumForView(formName, dbBlockName)
        If BlockExistsInConfiguration(blkNum, cfgType) = False Then
            Return False
        End If
        Dim requiredVersion = _dbdata.DB.GetBlockVersionForView(formName, dbBlockName)
        Dim blk = GetBlock(cfgType, blkNum)
        Return CStr(blk.Version).Trim = requiredVersion.Trim
    End Function

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only records disposal. Nothing reads disposedValue or releases anything, so the instance
        ' keeps its application and database references.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
