' Turns a device's block list into rows of a typed Settings dataset. The extension Fill walks
' app.BlockList and passes each non-Nothing block to the block overload. That overload adds one
' Block row and one BlockContext row, then hands every input and output to its own overload. Each
' of those adds one BlockPorts row and one PortContext row. Every context-dependent value is read
' for the single config passed in, and its integer value is stored as Context. An exception
' anywhere in the walk is logged and swallowed, so the rows added before it stay in the dataset.
Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities

Friend Module SettingsDataSetExtensions

   Private ReadOnly log As TracerX.Logger = TracerX.Logger.GetLogger("Basler.BESTCOMSPro.DeviceLibrary.SettingsDataSetExtensions")


   ''' <summary>
   '''  Fills a SettingsDataSet with a block, its context and its ports.
   ''' </summary>
   Friend Sub Fill(block As IBlock, ds As Settings, Optional ByVal config As ConfigType = Nothing)
      ' A row is built completely and only then added, so the table never holds a half-filled
      ' block row.
      Dim blockRow As Settings.BlockRow = ds.Block.NewBlockRow()
      blockRow.Name = block.BlockName
      blockRow.Number = block.BlockNumber
      blockRow.VersionString = String.Format("{0}.{1}", block.BlockVersion, block.BlockRevision)
      blockRow.Version = block.BlockVersion
      blockRow.Revision = block.BlockRevision
      blockRow._Date = block.BlockDate
      blockRow.ExecutionTime = block.ExecutionTime
      blockRow.MaxExecutions = block.MaxExecutions
      blockRow.SpecialFunction = block.SpecialFunction
      ' Visibility depends on config, while the other block-level fields above do not take it.
      blockRow.Visible = block.Visible(config)
      blockRow.TypeString = block.BlockTypeString
      blockRow.Group = block.BlockGroup
      ds.Block.Rows.Add(blockRow)

      Dim contextRow As Settings.BlockContextRow = ds.BlockContext.NewBlockContextRow()
      contextRow.BlockNumber = block.BlockNumber
      ' When config is omitted, it arrives as its type's default value, and the same value goes to
      ' every getter below.
      contextRow.Context = CInt(config)
      ' Formats the strategy as uppercase hexadecimal, padded to at least four digits; for
      ' example, 26 becomes "001A".
      contextRow.ExecutionStrategy = String.Format("{0:X4}", block.ExecutionStrategy(config))
      contextRow.ExecutionOrder = block.ExecutionOrder(config)
      contextRow.IsAssigned = block.IsAssigned(config)
      contextRow.UserDescription = block.UserDescription(config)
      ds.BlockContext.Rows.Add(contextRow)

      ' Inputs are added before outputs, so port rows follow that order within each block.
      For Each blockInput As IBlockInput In block.BlockInputs
         Fill(blockInput, ds, config)
      Next

      For Each blockOutput As IBlockOutput In block.BlockOutputs
         Fill(blockOutput, ds, config)
      Next
   End Sub


   ''' <summary>
   '''  Fills a SettingsDataSet with a block input and its context.
   ''' </summary>
   Friend Sub Fill(blockInput As IBlockInput, ds As Settings, Optional ByVal config As ConfigType = Nothing)
      Dim portRow As Settings.BlockPortsRow = ds.BlockPorts.NewBlockPortsRow()
      ' CShort narrows the block number, so a number outside the Short range fails the conversion.
      portRow.BlockNumber = CShort(blockInput.BlockNumber)
      portRow.PortNumber = blockInput.PortNumber
      portRow.PortType = CInt(blockInput.PortType)
      portRow.PortName = blockInput.PortName
      portRow.DataType = CInt(blockInput.DataType)
      portRow.DataTypeString = blockInput.DataTypeString
      portRow.DisplayBase = CInt(blockInput.DisplayBase(config))
      ' The number and the text of the display base are both stored, so a consumer can sort on one
      ' and show the other.
      portRow.DisplayBaseString = Types.GetNumberBaseString(blockInput.DisplayBase(config))
      portRow.DefaultNumberBase = CInt(blockInput.DefaultBase)
      portRow.DefaultNumberBaseString = Types.GetNumberBaseString(blockInput.DefaultBase)
      portRow.SymbolType = CInt(blockInput.SymbolType(config))
      portRow.SymbolTypeString = blockInput.SymbolType(config).ToString()
      ds.BlockPorts.Rows.Add(portRow)

      Dim contextRow As Settings.PortContextRow = ds.PortContext.NewPortContextRow()
      contextRow.BlockNumber = CShort(blockInput.BlockNumber)
      contextRow.PortNumber = blockInput.PortNumber
      contextRow.PortType = CInt(blockInput.PortType)
      contextRow.Context = CInt(config)
      ' All four assignment fields come from the assignment for the same config, which keeps them
      ' consistent with each other.
      contextRow.Assignment = blockInput.Assignment(config).StringValue
      contextRow.AssignedBlockNumber = blockInput.Assignment(config).BlockNumber
      ' The port number is converted to unsigned, so a negative value fails here.
      contextRow.AssignedPortNumber = CUInt(blockInput.Assignment(config).PortNumber)
      contextRow.AssignedValue = blockInput.Assignment(config).Value.FloatValue
      ' Inputs carry no RAM address, so it is always zero here; outputs do the reverse below.
      contextRow.RamAddress = 0UI
      contextRow.UserDescription = blockInput.UserDescription(config)
      ds.PortContext.Rows.Add(contextRow)
   End Sub


   ''' <summary>
   '''  Fills a SettingsDataSet with a block output and its context.
   ''' </summary>
   Friend Sub Fill(blockOutput As IBlockOutput, ds As Settings, Optional ByVal config As ConfigType = Nothing)
      Dim portRow As Settings.BlockPortsRow = ds.BlockPorts.NewBlockPortsRow()
      portRow.BlockNumber = CShort(blockOutput.BlockNumber)
      portRow.PortNumber = blockOutput.PortNumber
      portRow.PortType = CInt(blockOutput.PortType)
      portRow.PortName = blockOutput.PortName
      portRow.DataType = CInt(blockOutput.DataType)
      portRow.DataTypeString = blockOutput.DataTypeString
      portRow.DisplayBase = CInt(blockOutput.DisplayBase(config))
      portRow.DisplayBaseString = Types.GetNumberBaseString(blockOutput.DisplayBase(config))
      portRow.DefaultNumberBase = CInt(blockOutput.DefaultBase)
      portRow.DefaultNumberBaseString = Types.GetNumberBaseString(blockOutput.DefaultBase)
      portRow.SymbolType = CInt(blockOutput.SymbolType(config))
      portRow.SymbolTypeString = blockOutput.SymbolType(config).ToString()
      ds.BlockPorts.Rows.Add(portRow)

      ' Output context rows carry the same key fields as input rows (block, port, port type and
      ' context), so both kinds can be matched to their BlockPorts row.
      Dim contextRow As Settings.PortContextRow = ds.PortContext.NewPortContextRow()
      contextRow.BlockNumber = CShort(blockOutput.BlockNumber)
      contextRow.PortNumber = blockOutput.PortNumber
      contextRow.PortType = CInt(blockOutput.PortType)
      contextRow.Context = CInt(config)
      ' Outputs hold no assignment, so the assignment fields get fixed empty values rather than
      ' being left unset.
      contextRow.AssignedBlockNumber = 0
      contextRow.AssignedPortNumber = 0UI
      contextRow.AssignedValue = 0.0F
      contextRow.Assignment = String.Empty
      ' The RAM address is the only field that differs between output and input context rows
      ' besides the assignment fields.
      contextRow.RamAddress = blockOutput.RamValueAddress
      contextRow.UserDescription = blockOutput.UserDescription(config)
      ds.PortContext.Rows.Add(contextRow)
   End Sub


   ''' <summary>
   '''  Fills a SettingsDataSet for App and its context(s).
   ''' </summary>
   ''' <param name="settings">A reference to application settings dataset</param>
   ''' <param name="app">The application object</param>
   ''' <param name="config">Specifies which context(s) to fill</param>
   ''' <remarks>
   ''' A new dataset should be used prior to filling. Once filled the data can be used for various purposes.
   ''' For example: sorting, filtering, and reviewing.
   ''' </remarks>
   <System.Runtime.CompilerServices.Extension>
   Friend Sub Fill(settings As Settings, app As IDevice, Optional ByVal config As ConfigType = Nothing)
      Using log.VerboseCall()
         Try
            For Each block As IBlock In app.BlockList
               ' Nothing entries in BlockList are skipped rather than being passed to the block
               ' overload.
               If block IsNot Nothing Then
                  Fill(block, settings, config)
               End If
            Next
         Catch ex As Exception
            ' The error is only logged; the caller gets no signal, and the dataset may stop
            ' partway through the block list.
            log.Error(ex)
         End Try
      End Using
   End Sub

End Module
