Imports System.Collections.Concurrent
Imports System.Threading
Imports System.Windows.Forms
Imports Basler.BESTCOMSPro.Communications
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.BESTCOMSPro.Utilities.ArchiveSerialization
Imports Basler.TracerX

''' <summary>
''' This class provides a container for block properties and a reference to the device that handles reading/writing
''' block information to the relay
''' </summary>
''' <remarks>Block configuration properties are read and written using download/upload functions implemented by the device</remarks>
Friend NotInheritable Class BlockList
    Implements IArchiveSerialization, IBlockCollection


    '---- Private Fields ---------------------------------------------------

    Private Const CURRENT_BLOCKLIST_VERSION_NUM As Short = 1
    ''' <summary>
    ''' Caps how many block names each warning section in Merge lists; any beyond 75 are
    ''' summarised by a "More...." line.
    ''' </summary>
    Private Const MAXIMUM_BAD_BLOCKS As Integer = 75

    Private ReadOnly _context As IContext = New Context
    Private ReadOnly _device As IDevice

    ''' <summary>
    ''' Keyed by block number. It is a concurrent dictionary because UploadFromDevice adds
    ''' blocks from parallel threads.
    ''' </summary>
    Private ReadOnly _concurrentBlockDictionary As New ConcurrentDictionary(Of Short, IBlock)
    ''' <summary>
    ''' Stays Nothing until InitializeLookups runs with at least one block, so name lookups
    ''' report nothing before the first load. Built with the default comparer, so names are
    ''' matched case-sensitively.
    ''' </summary>
    Private _blockNameLookup As Dictionary(Of String, Short)
    ''' <summary>
    ''' Drives Count, Exists by number, enumeration and save order. It is rebuilt only by
    ''' InitializeLookups, so blocks added through Add are not counted or enumerated until that
    ''' runs.
    ''' </summary>
    Private _sortedBlockNumbers As New List(Of Short)

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.Device.BlockList")


    '---- Constructors ------------------------------------------------------------------------

    ''' <summary>
    ''' Starts with an empty block list
    ''' </summary>
    Friend Sub New(device As IDevice)
        _device = device
    End Sub


    '---- Public Methods ----------------------------------------------------------------------

    Friend ReadOnly Property Context As IContext
        Get
            Return _context
        End Get
    End Property


    Public Function Count() As Integer Implements IBlockCollection.Count
        If _sortedBlockNumbers IsNot Nothing Then
            Return _sortedBlockNumbers.Count
        End If
        Return 0
    End Function


    Public Function Exists(blockName As String) As Boolean Implements IBlockCollection.Exists
        Dim retVal As Boolean = False

        If _blockNameLookup IsNot Nothing Then
            ' TryGetValue leaves 0 on a miss, and 0 is treated as not found, so a block
            ' numbered 0 can never be reached by name.
            Dim blockNumber As Short = Nothing
            _blockNameLookup.TryGetValue(blockName, blockNumber)

            If blockNumber > 0 Then
                retVal = Exists(CInt(blockNumber))
            End If
        End If

        Return retVal
    End Function


    Public Function Exists(blockNumber As Integer) As Boolean Implements IBlockCollection.Exists
        ' Checks the sorted number list rather than the dictionary, so a block that was added
        ' but not yet indexed reports False.
        Return (From entry In _sortedBlockNumbers
                Where entry = blockNumber
                Select entry).Any()
    End Function


    Public Function GetBlock(blockName As String) As IBlock Implements IBlockCollection.GetBlock
        Dim retVal As IBlock = Nothing

        If _blockNameLookup IsNot Nothing Then
            Dim blockNumber As Short = Nothing
            _blockNameLookup.TryGetValue(blockName, blockNumber)

            If blockNumber > 0 Then
                retVal = GetBlock(CInt(blockNumber))
            End If
        End If

        Return retVal
    End Function


    Public Function GetBlock(blockNumber As Integer) As IBlock Implements IBlockCollection.GetBlock
        Dim retVal As IBlock = Nothing

        If _concurrentBlockDictionary IsNot Nothing Then
            ' CShort throws OverflowException for numbers outside the Short range rather than
            ' returning Nothing.
            _concurrentBlockDictionary.TryGetValue(CShort(blockNumber), retVal)
        End If

        Return retVal
    End Function

    Public Function GetPort(blockName As String, portName As String, portType As PortType) As IBlockIO _
        Implements IBlockCollection.GetPort
        Dim retVal As IBlockIO = Nothing
        Dim block As IBlock = GetBlock(blockName)

        If block IsNot Nothing Then retVal = block.GetPort(portName, portType)

        Return retVal
    End Function

    Public Function GetPort(blockNumber As Integer, portNumber As Integer, portType As PortType) As IBlockIO _
        Implements IBlockCollection.GetPort
        Dim retVal As IBlockIO = Nothing
        Dim block As IBlock = GetBlock(blockNumber)

        If block IsNot Nothing Then retVal = block.GetPort(portNumber, portType)

        Return retVal
    End Function

    Friend Sub Clear()
        If _sortedBlockNumbers IsNot Nothing Then
            _sortedBlockNumbers.Clear()
        End If

        If _concurrentBlockDictionary IsNot Nothing Then
            _concurrentBlockDictionary.Clear()
        End If

        If _blockNameLookup IsNot Nothing Then
            _blockNameLookup.Clear()
        End If
    End Sub

    Friend Sub Merge(blocks As BlockList, Optional replace As Boolean = False)
        Using log.VerboseCall()
            If replace Then
                ' delete all the existing blocks and copy over the blocks from the new list
                Clear()
                ' Add throws on a duplicate block number. Because Clear ran first, this leaves
                ' the list partially filled.
                For Each newBlock As IBlock In blocks
                    Add(newBlock)
                Next
                InitializeLookups()
            Else
                Dim missingBlocks As New List(Of IBlock)                'blocks in the file that are not in the device
                Dim incompatibleBlocks As New List(Of IBlock)       'blocks whose file definition does not match the device

                ' add new blocks and overwrite matched blocks that have compatible types
                For Each otherBlock As IBlock In blocks
                    Dim existingBlock As IBlock = GetBlock(CInt(otherBlock.BlockNumber))
                    ' A block with the same number but a different name is looked up again by
                    ' name, so a block that was renumbered still matches.
                    If existingBlock Is Nothing OrElse existingBlock.BlockName <> otherBlock.BlockName Then
                        existingBlock = GetBlock(otherBlock.BlockName)
                    End If
                    If existingBlock IsNot Nothing Then
                        ' Blocks that fail this check are left unchanged in the controller and
                        ' are reported in the warning.
                        If Block.AreBlockTypesCompatible(otherBlock, ConfigType.Target) Then
                            DirectCast(existingBlock, Block).Merge(otherBlock, ConfigType.Target)
                        Else   'incompatible block types (related to hardware) and can't be merged.
                            incompatibleBlocks.Add(otherBlock)
                        End If
                    Else   'a block with those names cannot be reconciled with the "other" block. We can't find the block in the current blocklist
                        missingBlocks.Add(otherBlock)
                    End If
                Next

                ' Runs after every block has been merged, so inputs that point at blocks which
                ' are missing, unassigned or lack the port are cleared in a single pass.
                ValidateAssignments(ConfigType.Target)

                log.VerboseFormat("missing: {0}.  incompatible: {1}", missingBlocks.Count, incompatibleBlocks.Count)
                Dim buf As New Text.StringBuilder
                Dim fBadBlocksFound As Boolean = False
                If missingBlocks.Count > 0 Then
                    fBadBlocksFound = True
                    buf.AppendLine(MLString.ml_string(36,
                        "The following blocks are listed in the File but could not be loaded because they do not exist in the controller:"))
                    ' Lists at most MAXIMUM_BAD_BLOCKS names, separated by commas. For
                    ' example, 80 missing blocks show 75 names followed by "More....".
                    For iBlock As Integer = 0 To Math.Min(missingBlocks.Count, MAXIMUM_BAD_BLOCKS) - 1
                        If iBlock > 0 Then
                            buf.Append(", ")
                        End If
                        buf.Append(missingBlocks(iBlock).BlockName)
                    Next
                    If missingBlocks.Count > MAXIMUM_BAD_BLOCKS Then
                        buf.AppendLine()
                        buf.AppendLine(MLString.ml_string(37, "More...."))
                    End If
                End If
                If incompatibleBlocks.Count > 0 Then
                    ' Adds a blank line between the missing and incompatible sections when
                    ' both appear.
                    If fBadBlocksFound Then
                        buf.AppendLine()
                        buf.AppendLine()
                    End If

                    fBadBlocksFound = True
                    buf.AppendLine(MLString.ml_string(38,
                        "The following blocks are listed in the File but could not be loaded because the File definition of the block does not match the controller definition of the block:"))
                    For iBlock = 0 To Math.Min(incompatibleBlocks.Count, MAXIMUM_BAD_BLOCKS) - 1
                        If iBlock > 0 Then
                            buf.Append(", ")
                        End If
                        buf.Append(incompatibleBlocks(iBlock).BlockName)
                    Next

                    If incompatibleBlocks.Count > MAXIMUM_BAD_BLOCKS Then
                        buf.AppendLine()
                        buf.AppendLine(MLString.ml_string(37, "More...."))
                    End If
                End If

                ' The warning only reports problems. Blocks that merged successfully stay
                ' merged whether or not it is shown.
                If fBadBlocksFound Then
                    Dim msgTitle As String = MLString.ml_string(39, "Uploading Block Definitions")
                    CustomMessageBoxController.ShowMessage(buf.ToString(), "", msgTitle,
                         MessageBoxButtons.OK, MessageBoxIcon.Warning, False, True)
                End If
            End If
        End Using
    End Sub


    ' I create the block indexes and then do a query for the assigned blocks. I could not have expected them in any particular order so
    ' sort them by index and update the indexes so that these match the order of all assigned blocks. This sort will create blocks that are in order
    ' with no gap between the indexes. 
    Friend Sub UpdateStrategyTableIndexes(ByVal config As ConfigType)
        ' sort the blocks and update the index. This will fill in any gaps
        Dim query = From block In _concurrentBlockDictionary.Values
                    Where block.IsAssigned(config) AndAlso Not DirectCast(block, Block).IsMainline
                    Order By block(config)
                    Select block
        ' Takes a snapshot before reassigning, because the reassigned index is the sort key.
        ' Mainline blocks are skipped and keep their index. For example, indexes 3, 7, 9
        ' become 0, 1, 2.
        Dim list As IEnumerable(Of IBlock) = query.ToList()
        Dim index As Integer = 0
        For Each block In list
            block(config) = index ' reindex
            index += 1
        Next
    End Sub


    '---- Private Methods ---------------------------------------------------------------------

    Private Sub Add(block As IBlock)
        ' TryAdd is atomic, so parallel uploads can call this. A duplicate number throws and
        ' aborts the whole load.
        If Not _concurrentBlockDictionary.TryAdd(block.BlockNumber, block) Then
            Throw New Exception(
                String.Format("Block {0} - {1} has already been added.", block.BlockNumber, block.BlockName))
        End If
    End Sub

    Private Sub InitializeLookups()
        ' With no blocks, the previous lookups are kept: after Clear they are empty, and on a
        ' fresh list the name lookup stays Nothing.
        If _concurrentBlockDictionary.Count > 0 Then
            ' ToDictionary throws ArgumentException if two blocks share a name.
            _blockNameLookup = _concurrentBlockDictionary.ToDictionary(Function(entry) entry.Value.BlockName,
                                                                       Function(entry) entry.Value.BlockNumber)
            ' The sort gives ascending block-number order for enumeration and saving.
            _sortedBlockNumbers = _concurrentBlockDictionary.Keys.ToList()
            _sortedBlockNumbers.Sort()
        End If
    End Sub

    ' Given a config, check the assignments to verify the assignment is valid.
    ' This would be the case for valid blocks sections in the file
    ' We are looking for blocks that have been replaced by blocks of different types. For
    ' example a reclose is replaced by a protection funciton. When this is the case the 
    ' assignments pointing to the previous block will not exist for the new block. 

    '    This can also happen if a device is ESK'd. No config will
    '    reference the deleted blocks, but this is not ensured for the strategy. 
    Private Sub ValidateAssignments(ByVal config As ConfigType)

        ' Only the Target configuration may be validated; any other value throws.
        If config <> ConfigType.Target Then
            Throw New ArgumentException(String.Format(MLString.ml_string(40, "Operation not permitted for {0}"), config))
        End If

        For Each startingBlock In Me
            If startingBlock.IsAssigned(config) Then
                For Each input As IBlockInput In startingBlock.BlockInputs
                    Dim assignment = input(config)
                    ' Inputs with no source block number (0 or less) are left untouched.
                    If assignment.BlockNumber > 0 Then
                        Dim targetBlock = DirectCast(GetBlock(assignment.BlockNumber), Block)
                        ' Clears the input if the source block is gone, is not assigned in
                        ' this config, or has no output with that port number.
                        If targetBlock Is Nothing OrElse
                           (Not targetBlock.IsAssigned(config) OrElse
                            targetBlock.GetPort(assignment.PortNumber, PortType.Output) Is Nothing) Then
                            DirectCast(input, BlockInput).ClearAssignment(config)
                        End If
                    End If
                Next
            End If
        Next
    End Sub


    '---- Serialize ---------------------------------------------------------------------------

    Public Sub Serialize(ar As Archive) Implements IArchiveSerialization.Serialize

        If ar.IsStoring Then
            ' File layout: version, block count, then each block in ascending block-number
            ' order.
            ar.Write(CURRENT_BLOCKLIST_VERSION_NUM)
            ' Convert.ToInt16 throws OverflowException if there are more than 32767 blocks.
            ar.Write(Convert.ToInt16(Count()))
            For iBlock As Integer = 0 To Count() - 1
                DirectCast(GetBlock(_sortedBlockNumbers(iBlock)), Block).Serialize(ar)
            Next
        Else
            Dim version As Short
            ar.Read(version)

            Dim blockCount As Short
            ar.Read(blockCount)
            ' Adds to whatever is already held, so a file block whose number is already
            ' present throws.
            For iBlock As Integer = 1 To blockCount
                Dim block As New Block(_device)
                block.Serialize(ar)
                Add(block)
            Next
            InitializeLookups()
        End If
    End Sub

    Public Function GetEnumerator() As IEnumerator(Of IBlock) Implements IEnumerable(Of IBlock).GetEnumerator
        Return New BlockEnumerator(_sortedBlockNumbers, _concurrentBlockDictionary, _context)
    End Function

    Public Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function

    Private Class BlockEnumerator
        Implements IEnumerator(Of IBlock)

        Private ReadOnly _blockNumList As IList(Of Short)
        Private ReadOnly _blockDict As IDictionary(Of Short, IBlock)
        Private ReadOnly _flags As IContext
        Private _index As Integer = -1

        Private Sub New()
        End Sub

        Public Sub New(blockNumList As IList(Of Short), blockDictionary As IDictionary(Of Short, IBlock),
                       context As IContext)
            _blockNumList = blockNumList
            _blockDict = blockDictionary
            ' Takes its own copy of the context, so later changes to the list's context do not
            ' affect an enumeration already in progress.
            _flags = New Context(context)
        End Sub

        Public ReadOnly Property Current As IBlock Implements IEnumerator(Of IBlock).Current
            Get
                Dim blockNumber As Short = _blockNumList(_index)
                ' A ConfigurationType of -1 means no filter. Any other value yields only
                ' blocks assigned in that configuration.
                If _flags.ConfigurationType <> ConfigType.NA Then Return GetConfiguredEntry(blockNumber)   'get a specific configuration from the list
                Dim block As IBlock = Nothing
                _blockDict.TryGetValue(blockNumber, block)
                Return block
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            _index += 1
            Return _blockNumList.Count > _index
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            _index = -1
        End Sub

        ''' <summary>
        ''' Skips unassigned blocks by advancing the enumerator and recursing, so reading
        ''' Current can move the position. Read Current once per MoveNext. If no assigned block
        ''' remains, or a number has no block, it yields Nothing.
        ''' </summary>
        Private Function GetConfiguredEntry(blockNumber As Short) As IBlock
            Dim block As IBlock = Nothing
            _blockDict.TryGetValue(blockNumber, block)
            If block IsNot Nothing Then
                If block.IsAssigned(_flags.ConfigurationType) Then
                    ' This sets the configuration on the shared block object itself, not on a
                    ' copy.
                    DirectCast(block, Block).Context.ConfigurationType = _flags.ConfigurationType
                    Return block
                ElseIf MoveNext() Then
                    Return Current
                End If
            End If

            Return Nothing
        End Function

        '---- IDisposable ----------------------------------------------------

        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' Holds no resources; the flag only marks that Dispose was called.
            If Not Me.disposedValue Then
                If disposing Then
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class


    Friend Sub UploadFromDevice(token As CancellationToken, deviceInfo As IDeviceInfo)
        Using log.VerboseCall()

            ' Check if the device has set the location to read
            If _device.Connection Is Nothing Then
                Return
            End If

            Dim watch As New Stopwatch
            Try
                watch.Start()

                ' Stays 0 when the device has no product information.
                Dim ionameSize As Integer = 0
                If _device.ProductInfo IsNot Nothing Then
                    ionameSize = _device.ProductInfo.IONameSize
                End If

                'GetBlockList
                Dim options As New ParallelOptions() With {.CancellationToken = token}
                ' Blocks arrive in no particular order and from several threads;
                ' InitializeLookups sorts them afterwards. Cancellation surfaces as an
                ' exception from ForEach, and blocks already added stay in the dictionary.
                Parallel.ForEach(deviceInfo.BlockIndexTable,
                         options, 'allow cancel
                         Sub(entry)
                             Add(New Block(entry, _device, ionameSize))
                             options.CancellationToken.ThrowIfCancellationRequested()
                         End Sub)

                ' If cancelled, the lookups are not rebuilt, so blocks added in this call are
                ' not counted or enumerated.
                If token.IsCancellationRequested Then Return

                InitializeLookups()

                ' note: initialization of values is done by device.Upload

            Finally
                watch.Stop()
                ' Runs even on cancel or error. Count reflects the sorted list, not every
                ' block that was added.
                log.VerboseFormat("load {0} blocks in {1}", Me.Count, watch.ElapsedMilliseconds)
                watch = Nothing
            End Try
        End Using
    End Sub


End Class

'# 17578 -
'This task adds checks to the BlockList.Merge function when importing a file. If a block with the same name and number of the
'different type of block (in the file vs in the device), a warning box pops up on import.
