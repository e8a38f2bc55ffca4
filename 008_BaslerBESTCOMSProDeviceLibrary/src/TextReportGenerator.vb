' Produces a plain-text comparison report for two device configurations held in a
' DifferenceReportModel. GenerateReport writes notices for any excluded difference categories,
' then BuildReport appends the source, product information and block sections in that order. Each
' section collects RowEntry items tagged with a RowLevel and hands them to AddSection, which lays
' them out either as fixed-width aligned columns (compact) or as tab-indented Left:/Right: pairs
' (verbose). The Include flags decide which categories are compared, and ShowDifferencesOnly,
' through the IsDifferent overloads, decides whether equal values are still listed. All flags are
' read while the report is built, so set them before calling GenerateReport.
Imports System.IO
Imports System.Linq
Imports System.Text

Imports Basler.BESTCOMSPro.Device
Imports Basler.BESTCOMSPro.Utilities


''' <summary>
''' Class that generates the report in text format
''' </summary>
Friend Class TextReportGenerator

    ''' <summary>
    ''' Model supplying both devices, their sources and the precomputed block and port difference
    ''' tables; every section reads from it and none of the methods here changes it.
    ''' </summary>
    Private ReadOnly _model As DifferenceReportModel

#Region "Constructors"

    Public Sub New(model As DifferenceReportModel)
        _model = model
    End Sub

#End Region

    ''' <summary>
    ''' Gets or sets the flag that indicates if assignment differences will be displayed.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if to include assignment differences; otherwise, <c>false</c>.
    ''' </value>
    Public Property IncludeAssignmentDifferences As Boolean

    ''' <summary>
    ''' Gets or sets the flag that indicates if execution strategy differences will be displayed.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if to include execution strategy differences; otherwise, <c>false</c>.
    ''' </value>
    Public Property IncludeExecutionStrategyDifferences As Boolean

    ''' <summary>
    ''' When true, a block that exists on only one side is shown with "Does not exist" instead of
    ''' "Not Assigned" on the missing side; it has no effect on ports, which always use "Does not
    ''' exist".
    ''' </summary>
    Public Property IncludeNotAssignedBlocks As Boolean

    ''' <summary>
    ''' Gets or sets the flag that indicates if user description differences will be displayed.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if to include user description differences; otherwise, <c>false</c>.
    ''' </value>
    Public Property IncludeUserDescriptionDifferences As Boolean

    ''' <summary>
    ''' Gets or sets a value indicating whether the report should be more compact.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if the report should be more compact; otherwise, <c>false</c>.
    ''' </value>
    Public Property IsCompactFormat As Boolean
        Get
            Return _IsCompactFormat
        End Get
        Set
            _IsCompactFormat = value
        End Set
    End Property

    Private ReadOnly Property LeftDevice As DifferenceReportModel.DeviceData
        Get
            Return _model.LeftDevice
        End Get
    End Property

    ''' <summary>
    ''' Defaults to True, so the report uses the aligned column layout unless a caller switches it
    ''' off.
    ''' </summary>
    Private _IsCompactFormat As Boolean = True
    ''' <summary>
    ''' Read by every IsDifferent overload; while it is False, matching values are still reported.
    ''' </summary>
    Private _ShowDifferencesOnly As Boolean

    ''' <summary>
    ''' Class that contains the definition of the report to display in text format
    ''' </summary>
    Private Class RowEntry

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Level 0 rows are top-level items such as blocks, Level 1 are block properties or ports,
        ''' and Level 2 are details under a port.
        ''' </summary>
        Public Property Level As RowLevel = RowLevel.Level0
        ''' <summary>
        ''' The empty-string defaults mean a row created with only a caption has no values, which
        ''' verbose output treats as a heading with no Left:/Right: lines; a row created with no
        ''' properties at all serves as a blank separator.
        ''' </summary>
        Public Property Caption As String = String.Empty
        Public Property LeftValue As String = String.Empty
        Public Property RightValue As String = String.Empty

    End Class

    Private ReadOnly Property RightDevice As DifferenceReportModel.DeviceData
        Get
            Return _model.RightDevice
        End Get
    End Property

    ''' <summary>
    ''' Flag that indicates if only differences are included in the report.
    ''' </summary>
    ''' <value>
    ''' <c>true</c> if to include only different value; otherwise, <c> false </c>.
    ''' </value>
    Public Property ShowDifferencesOnly As Boolean
        Get
            Return _ShowDifferencesOnly
        End Get
        Set
            _ShowDifferencesOnly = value
        End Set
    End Property

    ''' <summary>
    ''' Generates the report.
    ''' </summary>
    ''' <returns>Formatted report</returns>
    Public Function GenerateReport() As String
        ' The notices below go ahead of all sections, so a reader sees which categories were left
        ' out before any differences.
        Dim builder As New StringBuilder()

        If Not IncludeAssignmentDifferences Then
            builder.AppendLine(MLString.ml_string(162, "Assignment differences are not displayed."))
        End If

        If Not IncludeExecutionStrategyDifferences Then
            builder.AppendLine(MLString.ml_string(163, "Execution Strategy differences are not displayed."))
        End If

        If Not IncludeUserDescriptionDifferences Then
            builder.AppendLine(MLString.ml_string(164, "User Description differences are not displayed."))
        End If

        ' Adds a blank line only when at least one notice was written, so a report with every
        ' category included starts directly with the sources.
        If builder.Length > 0 Then
            builder.AppendLine()
        End If

        BuildReport(builder)

        Return builder.ToString()
    End Function


    ''' <summary>
    ''' Controls indentation: compact output indents Level1 by 4 spaces and Level2 by 8 and narrows
    ''' the caption wrap width, while verbose output adds one tab per level.
    ''' </summary>
    Private Enum RowLevel
        Level0
        Level1
        Level2
    End Enum


#Region "Add sections to the report"

    ''' <summary>
    ''' Adds the block differences
    ''' </summary>
    ''' <param name="output">Output stream</param>
    Private Sub AddBlockDifferences(output As StringBuilder)
        ' Append differences between blocks
        Dim rows As New List(Of RowEntry)()
        ' Shown on the side where the block is present, so only the missing side carries a marker.
        Dim blankValue As String = String.Empty
        Dim placeholder As String = MLString.ml_string(92, "Not Assigned")

        If IncludeNotAssignedBlocks Then
            placeholder = MLString.ml_string(165, "Does not exist")
        End If

        ' Blocks are reported in block-number order regardless of the order of the difference
        ' table.
        For Each row In From item In _model.ConfigDifferences.BlockDifferences
            Order By item.BlockNumber
            Select item

            ' A block named only on the left produces a single row with the placeholder on the
            ' right, and vice versa in the next branch; no properties or ports are compared for
            ' such blocks.
            If Not String.IsNullOrEmpty(row.LeftBlockName) AndAlso String.IsNullOrEmpty(row.RightBlockName) Then
                rows.Add(New RowEntry() With {
                    .Level = RowLevel.Level0,
                    .Caption = row.LeftBlockName,
                    .LeftValue = blankValue,
                    .RightValue = placeholder
                })

            ElseIf String.IsNullOrEmpty(row.LeftBlockName) AndAlso Not String.IsNullOrEmpty(row.RightBlockName) Then
                rows.Add(New RowEntry() With {
                    .Level = RowLevel.Level0,
                    .Caption = row.RightBlockName,
                    .LeftValue = placeholder,
                    .RightValue = blankValue
                })
            Else
                ' Add the children
                Dim entries = AddBlockDifferences(row)
                ' The block heading is added only when the block has at least one child row, so
                ' blocks without reported differences are left out entirely.
                If entries.Count() > 0 Then
                    rows.Add(New RowEntry() With {
                        .Level = RowLevel.Level0,
                        .Caption = row.BlockName
                    })

                    rows.AddRange(entries)
                End If
            End If
        Next

        ' All blocks go out as one section, so the whole list shares a single layout pass.
        AddSection(output, rows)
    End Sub

    ''' <summary>
    ''' Adds the block differences based on a block differences row.
    ''' </summary>
    ''' <param name="blockRow">Block row for which differences are computed.</param>
    ''' <returns>List of row entries indicating differences.</returns>
    Private Function AddBlockDifferences(blockRow As ConfigDifferences.BlockDifferencesRow) As IEnumerable(Of RowEntry)
        ' Collects the property and port rows for one block that exists on both sides; the caller
        ' adds the block heading in front of them.
        Dim entries As New List(Of RowEntry)()
        Dim leftBlock As IBlock = Nothing
        Dim rightBlock As IBlock = Nothing

        ' A name that is not found leaves the block as Nothing, and then the whole comparison is
        ' skipped and an empty list is returned.
        If Not String.IsNullOrEmpty(blockRow.LeftBlockName) Then
            leftBlock = _model.LeftDevice.Device.GetBlock(blockRow.LeftBlockName)
        End If

        If Not String.IsNullOrEmpty(blockRow.RightBlockName) Then
            rightBlock = _model.RightDevice.Device.GetBlock(blockRow.RightBlockName)
        End If

        If leftBlock IsNot Nothing AndAlso rightBlock IsNot Nothing Then

            ' Version and date are compared separately but reported in one row, e.g. "2.1 - "
            ' followed by the short date on each side; either one differing (or
            ' ShowDifferencesOnly being False) adds the row.
            If IsDifferent(leftBlock.FormattedBlockVersion(), rightBlock.FormattedBlockVersion()) _
                OrElse IsDifferent(leftBlock.BlockDate, rightBlock.BlockDate) Then
                entries.Add(New RowEntry() With {
                    .Level = RowLevel.Level1,
                    .Caption = MLString.ml_string(166, "Block Version"),
                    .LeftValue = $"{leftBlock.FormattedBlockVersion} - {leftBlock.BlockDate.ToShortDateString}",
                    .RightValue = $"{rightBlock.FormattedBlockVersion} - {rightBlock.BlockDate.ToShortDateString}"
                })
            End If


            If IsDifferent(leftBlock.BlockType, rightBlock.BlockType) Then
                entries.Add(New RowEntry() With {
                    .Level = RowLevel.Level1,
                    .Caption = MLString.ml_string(27, "Block Type"),
                    .LeftValue = leftBlock.BlockTypeString(),
                    .RightValue = rightBlock.BlockTypeString()
                })
            End If

            ' Execution strategy and user description are compared only when both blocks have the
            ' same assigned state for their own configuration type; a block assigned on one side
            ' only shows neither of these rows.
            Dim blockAssigned As Boolean = leftBlock.IsAssigned(LeftDevice.ConfigurationType)
            If blockAssigned.Equals(rightBlock.IsAssigned(RightDevice.ConfigurationType)) Then
                ' Execution Strategy
                If IncludeExecutionStrategyDifferences AndAlso Not leftBlock.IsMainline() AndAlso Not rightBlock.IsMainline() Then
                    ' Strategy is printed as four hexadecimal digits and order in decimal, so a
                    ' strategy of 26 with order 3 reads "Strategy = 001A, Order = 3".
                    If IsDifferent(leftBlock.ExecutionStrategy, rightBlock.ExecutionStrategy) OrElse
                        IsDifferent(leftBlock.ExecutionOrder, rightBlock.ExecutionOrder) Then
                        entries.Add(New RowEntry() With {
                            .Level = RowLevel.Level1,
                            .Caption = MLString.ml_string(167, "Execution Strategy"),
                            .LeftValue = String.Format(MLString.ml_string(168, "Strategy = {0:X4}, Order = {1}"), leftBlock.ExecutionStrategy, leftBlock.ExecutionOrder),
                            .RightValue = String.Format(MLString.ml_string(168, "Strategy = {0:X4}, Order = {1}"), rightBlock.ExecutionStrategy, rightBlock.ExecutionOrder)
                        })
                    End If
                End If

                ' Block User Description
                If IncludeUserDescriptionDifferences AndAlso IsDifferent(leftBlock.UserDescription(LeftDevice.ConfigurationType), rightBlock.UserDescription(RightDevice.ConfigurationType)) Then
                    entries.Add(New RowEntry() With {
                        .Level = RowLevel.Level1,
                        .Caption = MLString.ml_string(19, "User Description"),
                        .LeftValue = leftBlock.UserDescription(LeftDevice.ConfigurationType),
                        .RightValue = rightBlock.UserDescription(RightDevice.ConfigurationType)
                    })
                End If

            End If

            ' Ports/User Description
            Dim portEntries As New List(Of RowEntry)

            ' Takes only the port rows belonging to this block, in the table's sort order, so
            ' ports print in a stable order under their block.
            For Each row In From item In _model.ConfigDifferences.PortDifferences
                Where item.BlockName = blockRow.BlockName
                Order By item.SortOrder
                Select item

                ' Check for removed/added ports
                If Not String.IsNullOrEmpty(row.LeftPortName) AndAlso String.IsNullOrEmpty(row.RightPortName) Then
                    portEntries.Add(New RowEntry() With {
                            .Level = RowLevel.Level1,
                            .Caption = row.LeftPortName,
                            .LeftValue = String.Empty,
                            .RightValue = MLString.ml_string(165, "Does not exist")
                    })
                    Continue For
                ElseIf String.IsNullOrEmpty(row.LeftPortName) AndAlso Not String.IsNullOrEmpty(row.RightPortName) Then
                    portEntries.Add(New RowEntry() With {
                            .Level = RowLevel.Level1,
                            .Caption = row.RightPortName,
                            .LeftValue = MLString.ml_string(165, "Does not exist"),
                            .RightValue = String.Empty
                    })
                    Continue For
                End If

                leftBlock.GetPort(row.LeftPortName, CType(row.LeftPortType, PortType))
                rightBlock.GetPort(row.RightPortName, CType(row.RightPortType, PortType))
                Dim assignmentIncluded As Boolean = False

                ' Report assignment differences for non-logic ports
                If row.PortType = PortType.Input OrElse row.PortType = PortType.Output Then
                    If IncludeAssignmentDifferences AndAlso IsDifferent(row.LeftAssignment, row.RightAssignment) Then
                        portEntries.Add(New RowEntry() With {
                            .Level = RowLevel.Level1,
                            .Caption = row.PortName,
                            .LeftValue = row.LeftAssignment,
                            .RightValue = row.RightAssignment
                        })
                        ' Remembers that a port row with this caption was already written, so the
                        ' description detail below can sit under it without a second heading.
                        assignmentIncluded = True
                    End If
                End If

                If IncludeUserDescriptionDifferences Then
                    If IsDifferent(row.LeftUserDescription, row.RightUserDescription) Then
                        ' Without an assignment row, a value-less port heading is added first so
                        ' the Level2 description row still appears beneath its port name.
                        If Not assignmentIncluded Then
                            portEntries.Add(New RowEntry() With {
                                .Level = RowLevel.Level1,
                                .Caption = row.PortName
                            })
                        End If
                        portEntries.Add(New RowEntry() With {
                            .Level = RowLevel.Level2,
                            .Caption = MLString.ml_string(19, "User Description"),
                            .LeftValue = row.LeftUserDescription,
                            .RightValue = row.RightUserDescription
                        })
                    End If
                End If
            Next

            If portEntries.Count > 0 Then
                entries.AddRange(portEntries)
            End If

            ' The blank separator is added only to blocks that report something, so skipped blocks
            ' leave no empty lines.
            If entries.Count > 0 Then
                ' Add an empty row to give a separation between blocks.
                entries.Add(New RowEntry())
            End If
        End If

        Return entries
    End Function


    ''' <summary>
    ''' Adds the product information differences.
    ''' </summary>
    ''' <param name="leftDevice">Left device</param>
    ''' <param name="rightDevice">Right device</param>
    ''' <param name="output">Output stream</param>
    Private Sub AddProductInfoDifferences(leftDevice As Device.IDevice, rightDevice As Device.IDevice, output As StringBuilder)
        ' In compact mode the product info is written straight to the output with the same column
        ' widths AddSection uses, because the firmware caption needs the App/Boot label inside the
        ' caption column.
        If IsCompactFormat Then
            If leftDevice.ProductInfo.ControllerType <> rightDevice.ProductInfo.ControllerType Then
                output.AppendFormat("{0,-35}{1,-40}{2}", MLString.ml_string(169, "Controller Type"), leftDevice.ProductInfo.ControllerType, rightDevice.ProductInfo.ControllerType)
                output.AppendLine()
            End If

            ' Plain Equals is used here rather than IsDifferent, so firmware lines appear only on
            ' a real difference even when ShowDifferencesOnly is False.
            If Not leftDevice.ProductInfo.FormattedAppVersion(False).Equals(rightDevice.ProductInfo.FormattedAppVersion(False)) OrElse
               Not leftDevice.ProductInfo.GetAppVersionDate().Equals(rightDevice.ProductInfo.GetAppVersionDate()) OrElse
               Not leftDevice.ProductInfo.FormattedBootVersion(False).Equals(rightDevice.ProductInfo.FormattedBootVersion(False)) OrElse
               Not leftDevice.ProductInfo.GetBootVersionDate().Equals(rightDevice.ProductInfo.GetBootVersionDate()) Then

                ' The caption is wrapped to 20 characters so its first piece fits the 25-wide
                ' field on the App line and a second piece, if any, goes on the Boot line.
                Dim FirmwareVerWords = MLString.ml_string(170, "Firmware Version").WordWrap(20)
                ' The caption is padded to 25 and the label right-aligned in 8, plus 2 spaces,
                ' giving 35 characters so the values start in the same column as Level0 rows.
                output.AppendFormat("{0,-25}{1,8}{2}{3,-40}{4}", FirmwareVerWords(0),
                                    MLString.ml_string(171, "App"), Space(2),
                                    String.Format("{0} - {1}", leftDevice.ProductInfo.FormattedAppVersion(False), leftDevice.ProductInfo.GetAppVersionDate().ToShortDateString()),
                                    String.Format("{0} - {1}", rightDevice.ProductInfo.FormattedAppVersion(False), rightDevice.ProductInfo.GetAppVersionDate().ToShortDateString()))
                output.AppendLine()
                Dim secondCaptionLine = String.Empty
                If FirmwareVerWords.Count > 1 Then
                    secondCaptionLine = FirmwareVerWords(1)
                End If
                output.AppendFormat("{0,-25}{1,8}{2}{3,-40}{4}", secondCaptionLine, MLString.ml_string(172, "Boot"), Space(2),
                                       String.Format("{0} - {1}", leftDevice.ProductInfo.FormattedBootVersion(False), leftDevice.ProductInfo.GetBootVersionDate().ToShortDateString()),
                                       String.Format("{0} - {1}", rightDevice.ProductInfo.FormattedBootVersion(False), rightDevice.ProductInfo.GetBootVersionDate().ToShortDateString()))
                output.AppendLine()

                ' Extra blank line separates product info from the block section.
                output.AppendLine()
            End If
        Else
            ' Verbose mode builds rows instead and lets AddSection_VerboseFormat lay them out.
            Dim rows As New List(Of RowEntry)()

            If leftDevice.ProductInfo.ControllerType <> rightDevice.ProductInfo.ControllerType Then
                rows.Add(New RowEntry() With {
                    .Level = RowLevel.Level0,
                    .Caption = MLString.ml_string(169, "Controller Type"),
                    .LeftValue = leftDevice.ProductInfo.ControllerType,
                    .RightValue = rightDevice.ProductInfo.ControllerType
                })
            End If

            ' When all four firmware values match, only the controller row (if any) is written and
            ' the method returns before the trailing blank lines.
            If leftDevice.ProductInfo.FormattedAppVersion(False).Equals(rightDevice.ProductInfo.FormattedAppVersion(False)) AndAlso
               leftDevice.ProductInfo.GetAppVersionDate().Equals(rightDevice.ProductInfo.GetAppVersionDate()) AndAlso
               leftDevice.ProductInfo.FormattedBootVersion(False).Equals(rightDevice.ProductInfo.FormattedBootVersion(False)) AndAlso
               leftDevice.ProductInfo.GetBootVersionDate().Equals(rightDevice.ProductInfo.GetBootVersionDate()) Then

                AddSection(output, rows)
                Return
            End If

            ' A heading row with App and Boot as Level1 rows beneath it replaces the two-line
            ' caption of compact mode.
            rows.Add(New RowEntry() With {
                .Level = RowLevel.Level0,
                .Caption = MLString.ml_string(170, "Firmware Version")
            })

            rows.Add(New RowEntry() With {
                .Level = RowLevel.Level1,
                .Caption = MLString.ml_string(171, "App"),
                .LeftValue = String.Format("{0} - {1}", leftDevice.ProductInfo.FormattedAppVersion(False), leftDevice.ProductInfo.GetAppVersionDate().ToShortDateString()),
                .RightValue = String.Format("{0} - {1}", rightDevice.ProductInfo.FormattedAppVersion(False), rightDevice.ProductInfo.GetAppVersionDate().ToShortDateString())
            })

            rows.Add(New RowEntry() With {
                .Level = RowLevel.Level1,
                .Caption = MLString.ml_string(172, "Boot"),
                .LeftValue = String.Format("{0} - {1}", leftDevice.ProductInfo.FormattedBootVersion(False), leftDevice.ProductInfo.GetBootVersionDate().ToShortDateString()),
                .RightValue = String.Format("{0} - {1}", rightDevice.ProductInfo.FormattedBootVersion(False), rightDevice.ProductInfo.GetBootVersionDate().ToShortDateString())
            })

            AddSection(output, rows)
            output.AppendLine()
            output.AppendLine()
        End If
    End Sub

    ''' <summary>
    ''' Adds a section based on a row collection
    ''' </summary>
    ''' <param name="output">Output stream</param>
    ''' <param name="rows">Row entries.</param>
    Private Sub AddSection(output As StringBuilder, rows As IEnumerable(Of RowEntry))

        ' Column layout: each row is split into wrapped caption, left and right pieces, printed
        ' side by side line by line.
        If IsCompactFormat Then
            For Each row In rows
                ' The caption wrap width shrinks with indentation: 30 for Level0, 25 for Level1,
                ' 20 for Level2, each leaving a gap before the 35-wide caption column ends.
                Dim ColumnWidth As Integer = 30

                If row.Level = RowLevel.Level1 Then
                    ColumnWidth = 25
                ElseIf row.Level = RowLevel.Level2 Then
                    ColumnWidth = 20
                End If

                Dim LHSValue As IEnumerable(Of String)
                Dim RHSValue As IEnumerable(Of String)

                Dim captionString = row.Caption.WordWrap(ColumnWidth)
                ' Values are wrapped to 35 characters inside a 40-wide column, so at least five
                ' spaces separate left and right values.
                LHSValue = row.LeftValue.WordWrap(35, 2)
                RHSValue = row.RightValue.WordWrap(35, 2)


                ' Prints as many lines as the longest of the three wrapped pieces; e.g. a caption
                ' of 2 pieces, a left value of 1 and a right value of 3 gives 3 lines, with empty
                ' strings filling the shorter columns.
                For count = 0 To Math.Max(captionString.Count, Math.Max(LHSValue.Count, RHSValue.Count)) - 1
                    Dim LHS As String = String.Empty
                    Dim RHS As String = String.Empty
                    Dim Caption As String = String.Empty
                    If captionString.Count > count Then
                        Caption = captionString(count)
                    End If

                    If LHSValue.Count > count Then
                        LHS = LHSValue(count)
                    End If

                    If RHSValue.Count > count Then
                        RHS = RHSValue(count)
                    End If

                    Select Case row.Level
                        Case RowLevel.Level0
                            output.AppendFormat("{0,-35}{1,-40}{2}", Caption, LHS, RHS)
                        Case RowLevel.Level1
                            ' The 4-space indent plus a caption width of 31 keeps the left value
                            ' starting at column 35, the same as Level0; Level2 uses 8 plus 27 for
                            ' the same reason.
                            output.AppendFormat("{0}{1,-31}{2,-40}{3}", Space(4), Caption, LHS, RHS)
                        Case RowLevel.Level2
                            output.AppendFormat("{0}{1,-27}{2,-40}{3}", Space(8), Caption, LHS, RHS)
                    End Select

                    output.AppendLine()
                Next
            Next
        Else
            AddSection_VerboseFormat(output, rows)
        End If
    End Sub

    ''' <summary>
    ''' Add a section. In the original style
    ''' </summary>
    ''' <param name="output">Output stream</param>
    ''' <param name="rows">Row entries.</param>
    Private Sub AddSection_VerboseFormat(output As StringBuilder, rows As IEnumerable(Of RowEntry))
        ' Writes each row as its caption on its own line, indented by one tab per level, and then
        ' Left: and Right: lines indented one tab deeper.
        For Each row In rows
            Dim tabCount = 0

            If row.Level = RowLevel.Level1 Then
                tabCount = 1
            ElseIf row.Level = RowLevel.Level2 Then
                tabCount = 2
            End If

            ' Add tabs
            For count = 1 To tabCount
                output.Append(vbTab)
            Next

            output.AppendLine(row.Caption)

            ' Output the change of values if available
            If Not String.IsNullOrEmpty(row.LeftValue) OrElse Not String.IsNullOrEmpty(row.RightValue) Then
                ' Add tabs
                For count = 1 To tabCount + 1
                    output.Append(vbTab)
                Next

                output.AppendFormat("{0}{1}{2}", MLString.ml_string(177, "Left:"), vbTab, row.LeftValue)
                output.AppendLine()

                ' Add tabs
                For count = 1 To tabCount + 1
                    output.Append(vbTab)
                Next

                output.AppendFormat("{0}{1}{2}", MLString.ml_string(178, "Right:"), vbTab, row.RightValue)
                output.AppendLine()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds the sources.
    ''' </summary>
    ''' <param name="output">Output stream</param>
    Private Sub AddSources(output As StringBuilder)
        ' Builds a single-row section naming where each side's settings came from.
        Dim rows As New List(Of RowEntry)()

        Dim leftDeviceSource = String.Empty
        Dim rightDeviceSource = String.Empty

        ' Device-read settings are identified by their connection source; file settings show only
        ' the file name, with any directory part removed by Path.GetFileName.
        If _model.LeftDevice.ConnectionType = ConfigFileCompareController.CompareSources.SettingsFromDevice Then
            leftDeviceSource = _model.LeftDevice.ConnectionSource.ToString()
        Else
            leftDeviceSource = System.IO.Path.GetFileName(_model.LeftDevice.Filename)
        End If

        If _model.RightDevice.ConnectionType = ConfigFileCompareController.CompareSources.SettingsFromDevice Then
            rightDeviceSource = _model.RightDevice.ConnectionSource.ToString()
        Else
            rightDeviceSource = System.IO.Path.GetFileName(_model.RightDevice.Filename)
        End If

        rows.Add(New RowEntry() With {
                 .Level = RowLevel.Level0,
                 .Caption = MLString.ml_string(173, "Source"),
                 .LeftValue = leftDeviceSource,
                 .RightValue = rightDeviceSource
        })

        AddSection(output, rows)
    End Sub

    ''' <summary>
    ''' Builds the report.
    ''' </summary>
    ''' <param name="output">Output stream</param>
    Private Sub BuildReport(output As StringBuilder)
        ' The order here fixes the report order: sources, then product info, then blocks.
        AddSources(output)
        AddProductInfoDifferences(_model.LeftDevice.Device, _model.RightDevice.Device, output)
        AddBlockDifferences(output)
    End Sub

#End Region

#Region "MixBlockTextDifferences Helper functions"

    ''' <summary>
    ''' Two values that are both null, empty or whitespace never count as different, even when all
    ''' values are listed; e.g. Nothing and "  " give False.
    ''' </summary>
    Private Function IsDifferent(lhs As String, rhs As String) As Boolean
        If String.IsNullOrWhiteSpace(lhs) AndAlso String.IsNullOrWhiteSpace(rhs) Then
            Return False
        End If

        ' Comparison uses the current culture; when ShowDifferencesOnly is False this returns True
        ' for any pair not caught by the blank check above, so equal values are still listed.
        Return Not String.Equals(lhs, rhs, StringComparison.CurrentCulture) OrElse Not ShowDifferencesOnly
    End Function

    ''' <summary>
    ''' The Date, Integer and UInt16 overloads follow the same rule without the blank check:
    ''' different values, or listing of all values, yield True.
    ''' </summary>
    Private Function IsDifferent(lhs As Date, rhs As Date) As Boolean
        Return Not lhs.Equals(rhs) OrElse Not ShowDifferencesOnly
    End Function

    Private Function IsDifferent(lhs As Integer, rhs As Integer) As Boolean
        Return Not lhs.Equals(rhs) OrElse Not ShowDifferencesOnly
    End Function

    Private Function IsDifferent(lhs As UInt16, rhs As UInt16) As Boolean
        Return Not lhs.Equals(rhs) OrElse Not ShowDifferencesOnly
    End Function

#End Region

End Class
