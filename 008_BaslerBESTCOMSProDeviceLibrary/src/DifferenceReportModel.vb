' Builds a ConfigDifferences dataset that sets two device configurations side by side, so a report
' can show where they differ. LoadDifferences is the one entry point. It rebuilds each side's
' Settings from its device and configuration type, fills the ProductInfo, BlockDifferences,
' BlockInfo and PortDifferences tables in that order, and then accepts the changes. Each block and
' port loader sorts items into three groups: only on the left, only on the right, and on both. It
' projects them into private BlockDiff, BlockInfoDiff or PortDiff records, with empty values for a
' missing side, then unions them and copies each one into a new table row. Port rows with a
' structural difference also flag their block row, so the port pass depends on the block rows
' already existing. DeviceData carries one side's device, settings, file name and configuration
' type, and disposes of them.
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities
Imports Basler.TracerX
Imports Basler.BESTCOMSPro.Communications

''' <summary>
''' Generate the data that describes the differences between 2 devices/configs.
''' </summary>
Friend Class DifferenceReportModel

    ''' <summary>
    ''' Created on the first read of ConfigDifferences. Every loader clears and refills its own
    ''' tables in this one dataset, so repeated LoadDifferences calls reuse the same dataset instead
    ''' of replacing it.
    ''' </summary>
    Private ReadOnly _configDifferences As New Lazy(Of ConfigDifferences)
    ''' <summary>
    ''' Created empty on the first read of DisallowedReasons; this class only exposes the collection
    ''' and does not fill it.
    ''' </summary>
    Private ReadOnly _disallowedReasons As New Lazy(Of DisallowedReasonsCollection)
    ''' <summary>
    ''' Stored by LoadDifferences even when the other side is Nothing, so LeftDevice and RightDevice
    ''' always reflect the most recent call.
    ''' </summary>
    Private _leftDevice As DeviceData
    Private _rightDevice As DeviceData

    Private ReadOnly log As Logger = Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.DifferenceReportHelper")

    Friend ReadOnly Property ConfigDifferences As ConfigDifferences
        Get
            Return Me._configDifferences.Value
        End Get
    End Property

    Public ReadOnly Property DisallowedReasons As DisallowedReasonsCollection
        Get
            Return Me._disallowedReasons.Value
        End Get
    End Property

    ''' <summary>
    ''' Each of these Include flags reads the user settings afresh on every get and returns the
    ''' inverse of the matching Ignore setting. A change to the compare options is therefore seen
    ''' without reloading the differences.
    ''' </summary>
    Friend ReadOnly Property IncludeAssignmentDifferences As Boolean
        Get
            Return Not ConfigSettings.UserSettings.Get().ConfigFileCompare.IgnoreAssignmentDifferences
        End Get
    End Property

    Friend ReadOnly Property IncludeExecutionStrategyDifferences As Boolean
        Get
            Return Not ConfigSettings.UserSettings.Get().ConfigFileCompare.IgnoreExecutionStrategyDifferences
        End Get
    End Property

    Friend ReadOnly Property IncludeUserDescriptionDifferences As Boolean
        Get
            Return Not ConfigSettings.UserSettings.Get().ConfigFileCompare.IgnoreUserDescriptionDifferences
        End Get
    End Property

    Friend ReadOnly Property LeftDevice As DeviceData
        Get
            Return Me._leftDevice
        End Get
    End Property

    Friend ReadOnly Property RightDevice As DeviceData
        Get
            Return Me._rightDevice
        End Get
    End Property

    ''' <summary>
    ''' Read straight from the user settings on each call, without inversion.
    ''' </summary>
    Friend ReadOnly Property ShowDifferencesOnly As Boolean
        Get
            Return ConfigSettings.UserSettings.Get().ConfigFileCompare.ShowDifferencesOnly
        End Get
    End Property

    ''' <summary>
    ''' Finds the BlockDifferences row for one block, matching both number and name. It returns
    ''' Nothing when no row matches, for example before any load or for a block that
    ''' LoadBlockDifferences did not list.
    ''' </summary>
    Public Function GetBlockRow(ByVal blockNumber As Integer, ByVal blockName As String) As ConfigDifferences.BlockDifferencesRow
        ' Scans the rows with LINQ instead of using the table's key lookup; the first match wins
        ' if several share the same number and name.
        Return Me.ConfigDifferences.BlockDifferences.Where(Function(block) block.BlockNumber = blockNumber AndAlso block.BlockName = blockName).FirstOrDefault
    End Function

    ''' <summary>
    ''' Rebuilds the dataset for a new pair of devices. Both sides must be non-Nothing for anything
    ''' to load. Otherwise the device references are still stored, but every table keeps what the
    ''' previous load left in it.
    ''' </summary>
    Friend Sub LoadDifferences(ByVal leftDevice As DeviceData, ByVal rightDevice As DeviceData)
        Using log.VerboseCall()
            Me._leftDevice = leftDevice
            Me._rightDevice = rightDevice

            If leftDevice IsNot Nothing AndAlso rightDevice IsNot Nothing Then
                ' Settings must be refilled first, because every loader below reads
                ' device.Settings for its block, context and port rows rather than querying the
                ' device for them.
                Me.FillSettings(leftDevice)
                Me.FillSettings(rightDevice)

                ' Block differences must be loaded before port differences. The port pass looks up
                ' block rows by name and number to set their PortStructureDifferenceExists flag,
                ' and those rows only exist after LoadBlockDifferences.
                Me.LoadProductInfo(leftDevice, rightDevice)
                Me.LoadBlockDifferences(leftDevice, rightDevice)
                Me.LoadBlockInfo(leftDevice, rightDevice)
                Me.LoadPortDifferences(leftDevice, rightDevice)

                ' Marks every added row as unchanged, so the dataset's change tracking starts
                ' clean after a load.
                Me.ConfigDifferences.AcceptChanges()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Replaces a side's Settings with a fresh one filled from its device. The previous Settings is
    ''' disposed and cleared first, so each load works from current device data rather than a stale
    ''' copy.
    ''' </summary>
    Private Sub FillSettings(ByVal device As DeviceData)
        If device.Settings IsNot Nothing Then
            device.Settings.Dispose()
            device.Settings = Nothing
        End If
        device.Settings = New Settings
        ' Fill receives both the device and its configuration type. The loaders still filter
        ' context rows by ConfigurationType themselves.
        device.Settings.Fill(device.Device, device.ConfigurationType)
    End Sub

    ''' <summary>
    ''' Load the list of block differences into the ReportDataset.
    ''' </summary>
    Private Sub LoadBlockDifferences(ByVal leftSettings As DeviceData, ByVal rightSettings As DeviceData)
        ' Produces one BlockDifferences row for each listed block, whether it is on the left only,
        ' the right only, or both sides. The missing side's columns are set to empty strings, zero
        ' and False.
        Using log.VerboseCall()

            'Get the list of blocks on each side that aren't on the other.
            Dim leftBlocks = leftSettings.Settings.Block.Select(Function(blk) leftSettings.Device.BlockList.GetBlock(CInt(blk.Number)))
            ' Each settings block row is mapped to the device's block object by number, so
            ' BlockEqualityComparer can compare the two sides. These queries are deferred, so the
            ' GetBlock lookups run again each time a sequence is enumerated.
            Dim rightBlocks = rightSettings.Settings.Block.Select(Function(blk) rightSettings.Device.BlockList.GetBlock(CInt(blk.Number)))
            ' Except keeps left blocks with no comparer match on the right and also drops
            ' duplicates. The left-only query below joins back to the settings rows on number and
            ' name, and keeps only rows whose block context matches the left configuration type. A
            ' block without a context row for that type gets no row at all.
            Dim leftOnlyBlocks = leftBlocks.Except(rightBlocks, New BlockEqualityComparer)
            ' An unassigned block still gets a row. Its strategy shows the localized "Not
            ' Assigned" text and its order is empty, so the flags computed below compare that text
            ' instead of a real strategy.
            Dim rightOnlyBlocks = rightBlocks.Except(leftBlocks, New BlockEqualityComparer)

            'List the blocks that are assigned to the left config type and exist on the left but not the right.
            Dim leftOnlyDiffs = From blk In leftSettings.Settings.Block
                                Join leftOnlyBlock In leftOnlyBlocks
                                On blk.Number Equals leftOnlyBlock.BlockNumber And blk.Name Equals leftOnlyBlock.BlockName
                                Join blkContext In leftSettings.Settings.BlockContext
                                On blk.Number Equals blkContext.BlockNumber
                                Where blkContext.Context = leftSettings.ConfigurationType
                                Select New BlockDiff With {.BlockName = blk.Name,
                                                           .BlockNumber = blk.Number,
                                                           .LeftBlockName = blk.Name,
                                                           .LeftBlockNumber = blk.Number.ToString,
                                                           .LeftBlockGroupId = blk.Group,
                                                           .LeftBlockType = blk.TypeString,
                                                           .LeftStrategy = If(blkContext.IsAssigned, blkContext.ExecutionStrategy, MLString.ml_string(92, "Not Assigned")),
                                                           .LeftOrder = If(blkContext.IsAssigned, blkContext.ExecutionOrder.ToString, String.Empty),
                                                           .LeftUserDescription = blkContext.UserDescription,
                                                           .LeftAssigned = blkContext.IsAssigned,
                                                           .RightBlockName = String.Empty,
                                                           .RightBlockNumber = String.Empty,
                                                           .RightBlockGroupId = 0,
                                                           .RightBlockType = String.Empty,
                                                           .RightStrategy = String.Empty,
                                                           .RightOrder = String.Empty,
                                                           .RightUserDescription = String.Empty,
                                                           .RightAssigned = False}

            'List the blocks that are assigned to the right config type and exist on the right but not the left.
            Dim rightOnlyDiffs = From blk In rightSettings.Settings.Block
                                 Join rightOnlyBlock In rightOnlyBlocks
                                 On blk.Number Equals rightOnlyBlock.BlockNumber And blk.Name Equals rightOnlyBlock.BlockName
                                 Join blkContext In rightSettings.Settings.BlockContext
                                 On blk.Number Equals blkContext.BlockNumber
                                 Where blkContext.Context = rightSettings.ConfigurationType
                                 Select New BlockDiff With {.BlockName = blk.Name,
                                                            .BlockNumber = blk.Number,
                                                            .LeftBlockName = String.Empty,
                                                            .LeftBlockNumber = String.Empty,
                                                            .LeftBlockGroupId = 0,
                                                            .LeftBlockType = String.Empty,
                                                            .LeftStrategy = String.Empty,
                                                            .LeftOrder = String.Empty,
                                                            .LeftUserDescription = String.Empty,
                                                            .LeftAssigned = False,
                                                            .RightBlockName = blk.Name,
                                                            .RightBlockNumber = blk.Number.ToString,
                                                            .RightBlockGroupId = blk.Group,
                                                            .RightBlockType = blk.TypeString,
                                                            .RightStrategy = If(blkContext.IsAssigned, blkContext.ExecutionStrategy, MLString.ml_string(92, "Not Assigned")),
                                                            .RightOrder = If(blkContext.IsAssigned, blkContext.ExecutionOrder.ToString, String.Empty),
                                                            .RightUserDescription = blkContext.UserDescription,
                                                            .RightAssigned = blkContext.IsAssigned}

            'Copy the lists to the ReportDataset.
            Me.ConfigDifferences.BlockDifferences.Clear()

            'List the blocks that exist in both configs, with the left and right values side by side.
            Dim leftDiffs = From leftBlock In leftSettings.Settings.Block
                            Join leftContext In leftSettings.Settings.BlockContext On leftBlock.Number Equals leftContext.BlockNumber
                            Where leftContext.Context = leftSettings.ConfigurationType
                            Join rightBlock In rightSettings.Settings.Block On leftBlock.Number Equals rightBlock.Number And leftBlock.Name Equals rightBlock.Name
                            Join rightContext In rightSettings.Settings.BlockContext On rightBlock.Number Equals rightContext.BlockNumber
                            Where rightContext.Context = rightSettings.ConfigurationType
                            Select New BlockDiff With {.BlockName = leftBlock.Name,
                                                       .BlockNumber = leftBlock.Number,
                                                       .LeftBlockName = leftBlock.Name,
                                                       .LeftBlockNumber = leftBlock.Number.ToString,
                                                       .LeftBlockGroupId = leftBlock.Group,
                                                       .LeftBlockType = leftBlock.TypeString,
                                                       .LeftStrategy = If(leftContext.IsAssigned, leftContext.ExecutionStrategy, MLString.ml_string(92, "Not Assigned")),
                                                       .LeftOrder = If(leftContext.IsAssigned, leftContext.ExecutionOrder.ToString, String.Empty),
                                                       .LeftUserDescription = leftContext.UserDescription,
                                                       .LeftAssigned = leftContext.IsAssigned,
                                                       .RightBlockName = rightBlock.Name,
                                                       .RightBlockNumber = rightBlock.Number.ToString,
                                                       .RightBlockGroupId = rightBlock.Group,
                                                       .RightBlockType = rightBlock.TypeString,
                                                       .RightStrategy = If(rightContext.IsAssigned, rightContext.ExecutionStrategy, MLString.ml_string(92, "Not Assigned")),
                                                       .RightOrder = If(rightContext.IsAssigned, rightContext.ExecutionOrder.ToString, String.Empty),
                                                       .RightUserDescription = rightContext.UserDescription,
                                                       .RightAssigned = rightContext.IsAssigned}

            ' The table was cleared above, so only this load's blocks remain. Union removes
            ' duplicates, and because BlockDiff is a structure, two entries are equal only when
            ' every field value matches. The both-sides query matches on number and name and
            ' requires a context row of each side's configuration type.
            For Each blockDiff As BlockDiff In leftDiffs.Union(leftOnlyDiffs).Union(rightOnlyDiffs)
                Dim diffRow = Me.ConfigDifferences.BlockDifferences.NewBlockDifferencesRow()
                diffRow.BlockName = blockDiff.BlockName
                ' BlockName and BlockNumber are set on every row, one-sided or not. They are the
                ' pair that GetBlockRow and the port pass use to find the row.
                diffRow.BlockNumber = blockDiff.BlockNumber

                diffRow.LeftBlockName = blockDiff.LeftBlockName
                diffRow.LeftBlockNumber = blockDiff.LeftBlockNumber
                diffRow.LeftBlockGroupId = blockDiff.LeftBlockGroupId
                diffRow.LeftBlockType = blockDiff.LeftBlockType
                diffRow.LeftStrategy = blockDiff.LeftStrategy
                diffRow.LeftOrder = blockDiff.LeftOrder
                diffRow.LeftUserDescription = blockDiff.LeftUserDescription
                diffRow.LeftAssigned = blockDiff.LeftAssigned

                diffRow.RightBlockName = blockDiff.RightBlockName
                diffRow.RightBlockNumber = blockDiff.RightBlockNumber
                diffRow.RightBlockGroupId = blockDiff.RightBlockGroupId
                diffRow.RightBlockType = blockDiff.RightBlockType
                diffRow.RightStrategy = blockDiff.RightStrategy
                diffRow.RightOrder = blockDiff.RightOrder
                diffRow.RightUserDescription = blockDiff.RightUserDescription
                diffRow.RightAssigned = blockDiff.RightAssigned

                ' A one-sided block always counts as a structural difference, because its missing
                ' side's name is an empty string. For a block on both sides, the names already
                ' match through the join and both numbers come from the same Number.ToString. Only
                ' a different type string can set the flag.
                diffRow.StructureDifferenceExists = (Not blockDiff.LeftBlockName.Equals(blockDiff.RightBlockName)) OrElse
                                                    (Not blockDiff.LeftBlockNumber.Equals(blockDiff.RightBlockNumber)) OrElse
                                                    (Not blockDiff.LeftBlockType.Equals(blockDiff.RightBlockType))
                ' Compares the displayed order and strategy text. For example, left assigned with
                ' order "3" against right unassigned with order "" sets the flag. So does any
                ' one-sided block, because its missing side's strategy is an empty string.
                diffRow.ExecutionStrategyDifferenceExists = (Not blockDiff.LeftOrder.Equals(blockDiff.RightOrder)) OrElse
                                                            (Not blockDiff.LeftStrategy.Equals(blockDiff.RightStrategy))

                Me.ConfigDifferences.BlockDifferences.Rows.Add(diffRow)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Builds the BlockInfo table as four key/value rows per block: version, date, input count and
    ''' output count. Left and right values sit side by side, for blocks on either side or both.
    ''' </summary>
    Private Sub LoadBlockInfo(ByVal leftSettings As DeviceData, ByVal rightSettings As DeviceData)
        Using log.VerboseCall()

            ' Repeats the left-only and right-only split of LoadBlockDifferences. Unlike there, no
            ' block context filter applies, so every block in the settings gets info rows whatever
            ' the configuration type.
            Dim leftBlocks = leftSettings.Settings.Block.Select(Function(blk) leftSettings.Device.BlockList.GetBlock(CInt(blk.Number)))
            Dim rightBlocks = rightSettings.Settings.Block.Select(Function(blk) rightSettings.Device.BlockList.GetBlock(CInt(blk.Number)))
            ' Left-only entries take input and output counts from the device's block list and
            ' leave the right side empty. The right date is left as Nothing, which for a Date
            ' means Date.MinValue.
            Dim leftOnlyBlocks = leftBlocks.Except(rightBlocks, New BlockEqualityComparer)
            Dim rightOnlyBlocks = rightBlocks.Except(leftBlocks, New BlockEqualityComparer)

            'List the blocks in the left config that exist on the left but not the right.
            Dim leftInfoBlocks = From blk In leftSettings.Settings.Block
                                 Join leftOnlyBlock In leftOnlyBlocks
                                 On blk.Number Equals leftOnlyBlock.BlockNumber And blk.Name Equals leftOnlyBlock.BlockName
                                 Select New BlockInfoDiff() With {.BlockName = blk.Name,
                                                                  .BlockNumber = blk.Number,
                                                                  .LeftVersion = $"{blk.Version}.{blk.Revision}",
                                                                  .LeftInputCount = CStr(leftSettings.Device.BlockList.GetBlock(CInt(blk.Number)).BlockInputs.Count),
                                                                  .LeftOutputCount = CStr(leftSettings.Device.BlockList.GetBlock(CInt(blk.Number)).BlockOutputs.Count),
                                                                  .LeftDate = blk._Date,
                                                                  .RightInputCount = String.Empty,
                                                                  .RightOutputCount = String.Empty,
                                                                  .RightVersion = String.Empty,
                                                                  .RightDate = Nothing}
            'List the blocks in the right config that exist on the right but not the left.
            Dim rightInfoBlocks = From blk In rightSettings.Settings.Block
                                  Join rightOnlyBlock In rightOnlyBlocks
                                  On blk.Number Equals rightOnlyBlock.BlockNumber And blk.Name Equals rightOnlyBlock.BlockName
                                  Select New BlockInfoDiff() With {.BlockName = blk.Name,
                                                                   .BlockNumber = blk.Number,
                                                                   .LeftVersion = String.Empty,
                                                                   .LeftInputCount = String.Empty,
                                                                   .LeftOutputCount = String.Empty,
                                                                   .LeftDate = Nothing,
                                                                   .RightInputCount = CStr(rightSettings.Device.BlockList.GetBlock(CInt(blk.Number)).BlockInputs.Count),
                                                                   .RightOutputCount = CStr(rightSettings.Device.BlockList.GetBlock(CInt(blk.Number)).BlockOutputs.Count),
                                                                   .RightVersion = $"{blk.Version}.{blk.Revision}",
                                                                   .RightDate = blk._Date}

            'Copy the lists to the ReportDataset.
            Me.ConfigDifferences.BlockInfo.Clear()
            ' Blocks on both sides are matched on number and name, and each version reads as
            ' Version.Revision, so version 2 revision 1 gives "2.1". Union with the one-sided
            ' lists drops BlockInfoDiff values that are equal field by field. Input and output
            ' counts come from each side's own device block list.
            For Each blkDiff As BlockInfoDiff In (From leftBlock As Settings.BlockRow In leftSettings.Settings.Block
                                                  Join rightBlock In rightSettings.Settings.Block
                                                  On leftBlock.Number Equals rightBlock.Number And leftBlock.Name Equals rightBlock.Name
                                                  Select New BlockInfoDiff() With {.BlockName = leftBlock.Name,
                                                                                   .BlockNumber = leftBlock.Number,
                                                                                   .LeftVersion = $"{leftBlock.Version}.{leftBlock.Revision}",
                                                                                   .LeftDate = leftBlock._Date,
                                                                                   .LeftInputCount = CStr(leftSettings.Device.BlockList.GetBlock(CInt(leftBlock.Number)).BlockInputs.Count),
                                                                                   .LeftOutputCount = CStr(leftSettings.Device.BlockList.GetBlock(CInt(leftBlock.Number)).BlockOutputs.Count),
                                                                                   .RightInputCount = CStr(rightSettings.Device.BlockList.GetBlock(CInt(rightBlock.Number)).BlockInputs.Count),
                                                                                   .RightOutputCount = CStr(rightSettings.Device.BlockList.GetBlock(CInt(rightBlock.Number)).BlockOutputs.Count),
                                                                                   .RightVersion = $"{rightBlock.Version}.{rightBlock.Revision}",
                                                                                   .RightDate = rightBlock._Date}).Union(leftInfoBlocks).Union(rightInfoBlocks)
                ' Each block yields four rows that share its name and number, always in the order
                ' version, date, inputs, outputs. The left and right keys carry the same localized
                ' label.
                Dim diffRow = Me.ConfigDifferences.BlockInfo.NewBlockInfoRow()
                diffRow.BlockName = blkDiff.BlockName
                diffRow.BlockNumber = blkDiff.BlockNumber
                diffRow.LeftKey = MLString.ml_string(83, "Version")
                diffRow.LeftValue = blkDiff.LeftVersion
                diffRow.RightKey = MLString.ml_string(83, "Version")
                ' For a one-sided block, the missing side's version is an empty string, so that
                ' side shows the label with no value.
                diffRow.RightValue = blkDiff.RightVersion
                Me.ConfigDifferences.BlockInfo.Rows.Add(diffRow)

                diffRow = Me.ConfigDifferences.BlockInfo.NewBlockInfoRow()
                diffRow.BlockName = blkDiff.BlockName
                diffRow.BlockNumber = blkDiff.BlockNumber
                diffRow.LeftKey = MLString.ml_string(94, "Date")
                ' Any date equal to Date.MinValue, including the missing side of a one-sided
                ' entry, shows as an empty cell. Other dates are shown in the current culture's
                ' short date form.
                If blkDiff.LeftDate > Date.MinValue Then
                    diffRow.LeftValue = blkDiff.LeftDate.ToShortDateString
                Else
                    diffRow.LeftValue = String.Empty
                End If
                diffRow.RightKey = MLString.ml_string(94, "Date")
                If blkDiff.RightDate > Date.MinValue Then
                    diffRow.RightValue = blkDiff.RightDate.ToShortDateString
                Else
                    diffRow.RightValue = String.Empty
                End If
                Me.ConfigDifferences.BlockInfo.Rows.Add(diffRow)

                diffRow = Me.ConfigDifferences.BlockInfo.NewBlockInfoRow()
                diffRow.BlockName = blkDiff.BlockName
                diffRow.BlockNumber = blkDiff.BlockNumber
                diffRow.LeftKey = MLString.ml_string(107, "Number of Inputs")
                ' Counts were already converted to strings when the diff was built, so a missing
                ' side simply shows an empty value.
                diffRow.LeftValue = blkDiff.LeftInputCount
                diffRow.RightKey = MLString.ml_string(107, "Number of Inputs")
                diffRow.RightValue = blkDiff.RightInputCount
                Me.ConfigDifferences.BlockInfo.Rows.Add(diffRow)

                diffRow = Me.ConfigDifferences.BlockInfo.NewBlockInfoRow()
                diffRow.BlockName = blkDiff.BlockName
                diffRow.BlockNumber = blkDiff.BlockNumber
                diffRow.LeftKey = MLString.ml_string(108, "Number of Outputs")
                diffRow.LeftValue = blkDiff.LeftOutputCount
                diffRow.RightKey = MLString.ml_string(108, "Number of Outputs")
                diffRow.RightValue = blkDiff.RightOutputCount
                Me.ConfigDifferences.BlockInfo.Rows.Add(diffRow)

            Next
        End Using
    End Sub

    ''' <summary>
    ''' Fills PortDifferences with one row for each port found on the left only, the right only, or
    ''' both sides, and flags the owning block row when a port's structure differs. Ports are first
    ''' gathered for each side, then compared across sides, and finally joined back to each side's
    ''' port context for its configuration type to get the assignment and user description.
    ''' </summary>
    Private Sub LoadPortDifferences(ByVal leftSettings As DeviceData, ByVal rightSettings As DeviceData)
        ' The per-side port lists keep ports whose block has any assigned context row; that filter
        ' does not check configuration type. The one-sided lists are left anti-joins: a group join
        ' on block name, block number, port name and port type keeps only ports whose group is
        ' empty. Port number therefore plays no part in deciding whether a port exists on both
        ' sides. Assignment text is kept only when the device reports the block as assigned for
        ' that side's configuration type; otherwise it is empty.
        Using log.VerboseCall()

            'List the ports of the left config whose blocks are assigned.
            Dim leftPorts = (From port In leftSettings.Settings.BlockPorts
                             Join block In leftSettings.Settings.Block
                             On port.BlockNumber Equals block.Number
                             Join blkContext In leftSettings.Settings.BlockContext
                             On block.Number Equals blkContext.BlockNumber
                             Where blkContext.IsAssigned
                             Select New PortDiff With {.BlockName = block.Name,
                                                       .BlockNumber = port.BlockNumber,
                                                       .PortName = port.PortName,
                                                       .PortNumber = port.PortNumber,
                                                       .PortType = port.PortType}).ToList

            'List the ports of the right config whose blocks are assigned.
            Dim rightPorts = (From port In rightSettings.Settings.BlockPorts
                              Join block In rightSettings.Settings.Block
                              On port.BlockNumber Equals block.Number
                              Join blkContext In rightSettings.Settings.BlockContext
                              On block.Number Equals blkContext.BlockNumber
                              Where blkContext.IsAssigned
                              Select New PortDiff With {.BlockName = block.Name,
                                                        .BlockNumber = port.BlockNumber,
                                                        .PortName = port.PortName,
                                                        .PortNumber = port.PortNumber,
                                                        .PortType = port.PortType}).ToList


            'List the ports that exist on the left but not on the right.
            Dim leftOnlys = From left In leftPorts
                            Group Join right In rightPorts
                            On left.BlockName Equals right.BlockName And left.BlockNumber Equals right.BlockNumber And left.PortName Equals right.PortName And left.PortType Equals right.PortType
                            Into matched = Group
                            From match In matched.DefaultIfEmpty
                            Where match Is Nothing
                            Select New PortDiff With {.BlockName = left.BlockName,
                                                      .BlockNumber = left.BlockNumber,
                                                      .PortName = left.PortName,
                                                      .PortNumber = left.PortNumber,
                                                      .PortType = left.PortType}

            'List the ports that exist on the right but not on the left.
            Dim rightOnlys = From right In rightPorts
                             Group Join left In leftPorts
                             On right.BlockName Equals left.BlockName And right.BlockNumber Equals left.BlockNumber And right.PortName Equals left.PortName And right.PortType Equals left.PortType
                             Into matched = Group
                             From match In matched.DefaultIfEmpty
                             Where match Is Nothing
                             Select New PortDiff With {.BlockName = right.BlockName,
                                                       .BlockNumber = right.BlockNumber,
                                                       .PortName = right.PortName,
                                                       .PortNumber = right.PortNumber,
                                                       .PortType = right.PortType}

            'List the ports in the left config type that exist on the left but not the right.
            Dim leftOnlyContext = From port In leftSettings.Settings.BlockPorts
                                  Join leftOnlyPort In leftOnlys
                                  On leftSettings.Device.GetBlock(CInt(port.BlockNumber)).BlockName Equals leftOnlyPort.BlockName And port.BlockNumber Equals leftOnlyPort.BlockNumber And port.PortNumber Equals leftOnlyPort.PortNumber And port.PortType Equals leftOnlyPort.PortType
                                  Join portContext In leftSettings.Settings.PortContext
                                  On port.BlockNumber Equals portContext.BlockNumber And port.PortNumber Equals portContext.PortNumber And port.PortType Equals portContext.PortType
                                  Where portContext.Context = leftSettings.ConfigurationType
                                  Select New PortDiff With {.BlockNumber = port.BlockNumber,
                                                            .BlockName = leftOnlyPort.BlockName,
                                                            .PortName = port.PortName,
                                                            .PortNumber = port.PortNumber,
                                                            .PortType = port.PortType,
                                                            .LeftPortName = port.PortName,
                                                            .LeftPortNumber = port.PortNumber.ToString,
                                                            .LeftPortType = port.PortType,
                                                            .LeftAssignment = If(leftSettings.Device.GetBlock(CInt(port.BlockNumber)).IsAssigned(leftSettings.ConfigurationType), portContext.Assignment, String.Empty),
                                                            .LeftUserDescription = portContext.UserDescription,
                                                            .LeftAssigned = True,
                                                            .RightPortName = String.Empty,
                                                            .RightPortNumber = String.Empty,
                                                            .RightAssignment = String.Empty,
                                                            .RightUserDescription = String.Empty,
                                                            .RightAssigned = False}

            'List the ports in the right config type that exist on the right but not the left.
            Dim rightOnlyContext = From port In rightSettings.Settings.BlockPorts
                                   Join rightOnlyPort In rightOnlys
                                   On rightSettings.Device.GetBlock(CInt(port.BlockNumber)).BlockName Equals rightOnlyPort.BlockName And port.BlockNumber Equals rightOnlyPort.BlockNumber And port.PortNumber Equals rightOnlyPort.PortNumber And port.PortType Equals rightOnlyPort.PortType
                                   Join portContext In rightSettings.Settings.PortContext
                                   On port.BlockNumber Equals portContext.BlockNumber And port.PortNumber Equals portContext.PortNumber And port.PortType Equals portContext.PortType
                                   Where portContext.Context = rightSettings.ConfigurationType
                                   Select New PortDiff With {.BlockNumber = port.BlockNumber,
                                                             .BlockName = rightOnlyPort.BlockName,
                                                             .PortName = port.PortName,
                                                             .PortNumber = port.PortNumber,
                                                             .PortType = port.PortType,
                                                             .LeftPortName = String.Empty,
                                                             .LeftPortNumber = String.Empty,
                                                             .LeftAssignment = String.Empty,
                                                             .LeftUserDescription = String.Empty,
                                                             .LeftAssigned = False,
                                                             .RightPortName = port.PortName,
                                                             .RightPortNumber = port.PortNumber,
                                                             .RightPortType = port.PortType,
                                                             .RightAssignment = If(rightSettings.Device.GetBlock(CInt(port.BlockNumber)).IsAssigned(rightSettings.ConfigurationType), portContext.Assignment, String.Empty),
                                                             .RightUserDescription = portContext.UserDescription,
                                                             .RightAssigned = True}


            'List the ports that exist in both configs, with the left and right values side by side.
            Dim matchedPorts = From leftPort In leftPorts
                               Join leftContext In leftSettings.Settings.PortContext
                               On leftPort.BlockNumber Equals leftContext.BlockNumber And leftPort.PortNumber Equals leftContext.PortNumber And leftPort.PortType Equals leftContext.PortType
                               Where leftContext.Context = leftSettings.ConfigurationType
                               Join rightPort In rightPorts
                               On leftSettings.Device.GetBlock(leftPort.BlockNumber).BlockName Equals rightSettings.Device.GetBlock(rightPort.BlockNumber).BlockName And leftPort.BlockNumber Equals rightPort.BlockNumber And leftPort.PortName Equals rightPort.PortName And leftPort.PortType Equals rightPort.PortType
                               Join rightContext In rightSettings.Settings.PortContext
                               On rightPort.BlockNumber Equals rightContext.BlockNumber And rightPort.PortNumber Equals rightContext.PortNumber And rightPort.PortType Equals rightContext.PortType
                               Where rightContext.Context = rightSettings.ConfigurationType
                               Select New PortDiff() With {.BlockNumber = leftPort.BlockNumber,
                                                           .BlockName = leftSettings.Device.GetBlock(leftPort.BlockNumber).BlockName,
                                                           .PortName = leftPort.PortName,
                                                           .PortNumber = leftPort.PortNumber,
                                                           .PortType = leftPort.PortType,
                                                           .LeftPortName = leftPort.PortName,
                                                           .LeftPortNumber = leftPort.PortNumber.ToString,
                                                           .LeftPortType = leftPort.PortType,
                                                           .LeftAssignment = If(leftSettings.Device.GetBlock(leftPort.BlockNumber).IsAssigned(leftSettings.ConfigurationType), leftContext.Assignment, String.Empty),
                                                           .LeftUserDescription = leftContext.UserDescription,
                                                           .LeftAssigned = True,
                                                           .RightPortName = rightPort.PortName,
                                                           .RightPortNumber = rightPort.PortNumber,
                                                           .RightPortType = rightPort.PortType,
                                                           .RightAssignment = If(rightSettings.Device.GetBlock(rightPort.BlockNumber).IsAssigned(rightSettings.ConfigurationType), rightContext.Assignment, String.Empty),
                                                           .RightUserDescription = rightContext.UserDescription,
                                                           .RightAssigned = True}


            ' The table is cleared before refilling. Matched ports join the two sides on the
            ' devices' block names, block number, port name and port type, each with context rows
            ' of its own configuration type. The one-sided lists fill the missing side with empty
            ' strings and False.
            Me.ConfigDifferences.PortDifferences.Clear()
            'Combine the port-diffs lists and copy them to the ReportDataset.
            For Each portDiff As PortDiff In matchedPorts.Union(leftOnlyContext).Union(rightOnlyContext).Distinct()
                Dim portDiffRow = Me.ConfigDifferences.PortDifferences.NewPortDifferencesRow
                portDiffRow.BlockName = portDiff.BlockName
                portDiffRow.BlockNumber = portDiff.BlockNumber
                portDiffRow.PortNumber = portDiff.PortNumber
                portDiffRow.PortName = portDiff.PortName
                portDiffRow.PortType = portDiff.PortType
                ' PortType is stored as an integer and cast to the PortType enum for its display
                ' name. A value outside the enum gives its number as text.
                portDiffRow.PortTypeString = CType(portDiff.PortType, PortType).ToString
                'Set the SortOrder based on port-type: input, output, dp.
                Select Case CType(portDiff.PortType, PortType)
                    Case PortType.Input
                        portDiffRow.SortOrder = portDiff.PortNumber 'For sorting -- inputs first.
                    Case PortType.Output
                        ' The offsets of 256 and 512 put inputs, outputs and DP ports in separate
                        ' ranges. Input 3 sorts as 3, output 3 as 259 and DP 3 as 515, and the
                        ' ranges stay apart while port numbers are below 256. Any other port type
                        ' leaves SortOrder at the new row's default.
                        portDiffRow.SortOrder = 256 + portDiff.PortNumber
                    Case PortType.DP
                        portDiffRow.SortOrder = 512 + portDiff.PortNumber
                End Select

                'Copy the port info from this side of the config to the ReportDataset.
                If Not String.IsNullOrWhiteSpace(portDiff.LeftPortName) Then
                    ' Only a side with a non-blank port name is copied. For a one-sided port, the
                    ' other side's columns keep the new row's defaults.
                    portDiffRow.LeftPortName = portDiff.LeftPortName
                    portDiffRow.LeftPortNumber = portDiff.LeftPortNumber
                    portDiffRow.LeftPortType = portDiff.LeftPortType
                    portDiffRow.LeftPortTypeString = CType(portDiff.LeftPortType, PortType).ToString
                    portDiffRow.LeftAssignment = portDiff.LeftAssignment
                    portDiffRow.LeftUserDescription = portDiff.LeftUserDescription 'A port only has a user description when it is assigned.
                    portDiffRow.LeftAssigned = portDiff.LeftAssigned
                End If

                'Copy the port info from the other side of the config to the ReportDataset.
                If Not String.IsNullOrWhiteSpace(portDiff.RightPortName) Then
                    portDiffRow.RightPortName = portDiff.RightPortName
                    portDiffRow.RightPortNumber = portDiff.RightPortNumber
                    portDiffRow.RightPortType = portDiff.RightPortType
                    portDiffRow.RightPortTypeString = CType(portDiff.RightPortType, PortType).ToString
                    portDiffRow.RightAssignment = portDiff.RightAssignment
                    portDiffRow.RightUserDescription = portDiff.RightUserDescription 'A port only has a user description when it is assigned.
                    portDiffRow.RightAssigned = portDiff.RightAssigned
                End If

                ' A one-sided port always counts as a structural difference, because the missing
                ' side's name is an empty string. Ports on both sides already match on name and
                ' type, so only a different port number sets the flag, for example "4" on the left
                ' against "5" on the right.
                portDiffRow.StructureDifferenceExists = (Not portDiff.LeftPortName.Equals(portDiff.RightPortName)) _
                                                         OrElse (Not portDiff.LeftPortNumber.Equals(portDiff.RightPortNumber)) _
                                                         OrElse (Not portDiff.LeftPortType.Equals(portDiff.RightPortType))

                'Update the block table in the dataset to show this is a port difference.
                If portDiffRow.StructureDifferenceExists Then
                    ' Flags the block row with the same name and number that LoadBlockDifferences
                    ' added. This is why that load must run first.
                    Me.ConfigDifferences.BlockDifferences.FindByBlockNameBlockNumber(portDiffRow.BlockName, portDiffRow.BlockNumber).PortStructureDifferenceExists = True
                End If

                Me.ConfigDifferences.PortDifferences.Rows.Add(portDiffRow)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Writes exactly two ProductInfo rows, left first and then right. Each caption is the file
    ''' name without its folder. App and boot versions use the unabbreviated formatting flag
    ''' (False), and their dates use the current culture's short date form.
    ''' </summary>
    Private Sub LoadProductInfo(ByVal leftSettings As DeviceData, ByVal rightSettings As DeviceData)
        Using log.VerboseCall()
            ' Clearing first keeps the table at two rows across repeated loads.
            Me.ConfigDifferences.ProductInfo.Clear()

            Dim prodInfoRow = Me.ConfigDifferences.ProductInfo.NewProductInfoRow
            prodInfoRow.Caption = IO.Path.GetFileName(leftSettings.Filename)
            prodInfoRow.ControllerType = leftSettings.Device.ProductInfo.ControllerType
            prodInfoRow.DeviceType = leftSettings.Device.ProductInfo.DeviceType.ToString
            prodInfoRow.AppVersion = leftSettings.Device.ProductInfo.FormattedAppVersion(False)
            prodInfoRow.AppDate = leftSettings.Device.ProductInfo.GetAppVersionDate().ToShortDateString
            prodInfoRow.BootVersion = leftSettings.Device.ProductInfo.FormattedBootVersion(False)
            prodInfoRow.BootDate = leftSettings.Device.ProductInfo.GetBootVersionDate().ToShortDateString
            Me.ConfigDifferences.ProductInfo.Rows.Add(prodInfoRow)

            prodInfoRow = Me.ConfigDifferences.ProductInfo.NewProductInfoRow
            prodInfoRow.Caption = IO.Path.GetFileName(rightSettings.Filename)
            prodInfoRow.ControllerType = rightSettings.Device.ProductInfo.ControllerType
            prodInfoRow.DeviceType = rightSettings.Device.ProductInfo.DeviceType.ToString
            prodInfoRow.AppVersion = rightSettings.Device.ProductInfo.FormattedAppVersion(False)
            prodInfoRow.AppDate = rightSettings.Device.ProductInfo.GetAppVersionDate().ToShortDateString
            prodInfoRow.BootVersion = rightSettings.Device.ProductInfo.FormattedBootVersion(False)
            prodInfoRow.BootDate = rightSettings.Device.ProductInfo.GetBootVersionDate().ToShortDateString
            Me.ConfigDifferences.ProductInfo.Rows.Add(prodInfoRow)

        End Using
    End Sub

    ''' <summary>
    ''' Holds one side of the comparison: the device, its configuration type, where it came from,
    ''' and the Settings that FillSettings builds from it. Disposing a DeviceData also disposes both
    ''' its Settings and its Device, so the instance owns them.
    ''' </summary>
    Friend Class DeviceData
        Implements IDisposable

        Public Property ConfigurationType As ConfigType
        Public Property ConnectionSource As IConnectionParms
        Public Property ConnectionType As ConfigFileCompareController.CompareSources
        Public Property Device As IDevice
        Public Property Filename As String
        Public Property IsDirty As Boolean
        Public Property Settings As Settings

#Region "IDisposable Support"
        ''' <summary>
        ''' Set after the first Dispose, so later calls skip the cleanup.
        ''' </summary>
        Private disposedValue As Boolean ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                    ' References are cleared after disposal, so later code sees Nothing instead of
                    ' a disposed object.
                    If Me.Settings IsNot Nothing Then
                        Me.Settings.Dispose()
                        Me.Settings = Nothing
                    End If
                    If Me.Device IsNot Nothing Then
                        Me.Device.Dispose()
                        Me.Device = Nothing
                    End If
                End If
            End If
            ' Recorded even when disposing is False, so the managed cleanup above cannot run on a
            ' later call.
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
            Dispose(True)
            ' Tells the runtime not to finalize this object, since its cleanup has already run.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' A value type, so LINQ Union compares two BlockDiff entries field by field and drops exact
    ''' duplicates. The left and right number and order fields are text, so a missing side can be an
    ''' empty string.
    ''' </summary>
    Private Structure BlockDiff
        Public Property BlockNumber As Integer
        Public Property BlockName As String
        Public Property LeftBlockName As String
        Public Property LeftBlockNumber As String
        Public Property LeftBlockGroupId As Integer
        Public Property LeftBlockType As String
        Public Property LeftStrategy As String
        Public Property LeftOrder As String
        Public Property LeftUserDescription As String
        Public Property LeftAssigned As Boolean
        Public Property RightBlockName As String
        Public Property RightBlockNumber As String
        Public Property RightBlockGroupId As Integer
        Public Property RightBlockType As String
        Public Property RightStrategy As String
        Public Property RightOrder As String
        Public Property RightUserDescription As String
        Public Property RightAssigned As Boolean
    End Structure

    ''' <summary>
    ''' Also a value type, for field-wise Union equality. Dates are plain Date values, so an absent
    ''' side holds Date.MinValue rather than Nothing.
    ''' </summary>
    Private Structure BlockInfoDiff
        Public Property BlockNumber As Integer
        Public Property BlockName As String

        Public Property LeftVersion As String
        Public Property LeftDate As Date
        Public Property LeftInputCount As String
        Public Property LeftOutputCount As String

        Public Property RightVersion As String
        Public Property RightDate As Date
        Public Property RightInputCount As String
        Public Property RightOutputCount As String
    End Structure

    ''' <summary>
    ''' A class rather than a structure, so each query projection creates new objects. PortNumber
    ''' and PortType hold the raw integers used for sorting and enum names. The left and right
    ''' number fields are text, so a missing side can be empty.
    ''' </summary>
    Private Class PortDiff
        Public Property BlockNumber As Integer
        Public Property BlockName As String
        Public Property PortName As String
        Public Property PortNumber As Integer
        ''' <summary>
        ''' The integer form of the PortType enum, cast back when rows are written.
        ''' </summary>
        Public Property PortType As Integer
        Public Property PortTypeString As String
        Public Property LeftPortName As String
        Public Property LeftPortNumber As String
        Public Property LeftPortType As Integer
        Public Property LeftPortTypeString As String
        Public Property LeftAssignment As String
        Public Property LeftUserDescription As String
        Public Property LeftAssigned As Boolean
        Public Property RightPortName As String
        Public Property RightPortNumber As String
        Public Property RightPortType As Integer
        Public Property RightPortTypeString As String
        Public Property RightAssignment As String
        Public Property RightUserDescription As String
        Public Property RightAssigned As Boolean
    End Class

End Class
