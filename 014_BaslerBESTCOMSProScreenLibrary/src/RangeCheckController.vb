' Builds a report of the block parameters in one block group whose numeric values for a
' configuration fall outside, or inside, a min/max range. InitializeController runs the base setup
' and then binds an empty block-groups table to the view. GenerateReport collects and sorts the
' names of the group's blocks and looks each block up again by name. For each block assigned in
' that configuration, it compares every integer or float parameter value as a Single. Each match
' becomes a row of a three-column table.
#Region "Imports"

Imports Basler.BESTCOMSPro.Utilities

#End Region

Public Class RangeCheckController
    Inherits MainLibrary.BaseDataController


#Region "Public Functions"
    Protected Overrides Sub InitializeController(ByVal app As MainLibrary.IApplication, ByVal viewName As String, _
                                              ByVal viewNameSuffix As String, ByVal viewText As String)
        ' InitializeScreen runs after the base setup because it casts View.
        MyBase.InitializeController(app, viewName, viewNameSuffix, viewText)
        InitializeScreen()
    End Sub

    ''' <summary>
    ''' OutsideRange reports values below minValue or above maxValue, and InsideRange reports values
    ''' in the inclusive range. With min 0 and max 10, a value of 10 is skipped by OutsideRange and
    ''' reported by InsideRange. An empty group returns a table with columns but no rows.
    ''' </summary>
    Friend Function GenerateReport(ByVal groupID As Integer, ByVal minValue As Single, ByVal maxValue As Single,
                                   ByVal cfgType As ConfigType, ByVal validationMode As RangeCheckView.ValidationMode) As DataTable
        Dim portsDataTable As DataTable = CreatePortsDataTable()
        Dim sortedBlocks As New List(Of String)()
        ' Nothing entries and blocks of other groups are skipped, and only names are kept, so the
        ' order is set by the name sort below.
        For Each blockItem As ccTool.App.IBlock In Me.App.BlockList(cfgType)
            If blockItem IsNot Nothing AndAlso blockItem.GroupNumber = groupID Then
                sortedBlocks.Add(blockItem.BlockName)

            End If
        Next
        ' sort the list by block name
        sortedBlocks.Sort()
        Dim uiInputData As ccTool.App.Block

        For Each sortedBlock As String In sortedBlocks
            Dim block As ccTool.App.IBlock = Me.App.BlockList.GetBlock(sortedBlock)
            ' Blocks not assigned in this configuration are left out of the report.
            If block IsNot Nothing AndAlso block.get_IsAssigned(cfgType) Then
                ' DirectCast needs the concrete Block type to reach ParameterList, and any other
                ' IBlock implementation throws here.
                uiInputData = DirectCast(block, ccTool.App.Block)
                ' we need to look at the inputs that have values
                For Each input As ccTool.App.IBlockIO In uiInputData.ParameterList

                    If input IsNot Nothing Then
                        Dim stringData As Boolean = False
                        Dim inputValue As Single = 0
                        ' is this a data type where we need to check for range
                        Select Case input.DataType

                            ' These integer types are read through IntegerValue and widened to
                            ' Single so that one comparison serves every numeric type.
                            Case BESTCOMSPro.Utilities.IODataType.UnsignedByte, BESTCOMSPro.Utilities.IODataType.signedShort,
                                BESTCOMSPro.Utilities.IODataType.unsignedShort, BESTCOMSPro.Utilities.IODataType.signedLong
                                inputValue = input.get_Assignment(cfgType).Value.IntegerValue
                            Case BESTCOMSPro.Utilities.IODataType.floatType
                                inputValue = input.get_Assignment(cfgType).Value.FloatValue
                            Case Else
                                ' Any other data type is treated as text and is never
                                ' range-checked or reported.
                                stringData = True
                        End Select
                        If stringData = False Then
                            Dim outOfRange As Boolean = False
                            Select Case validationMode
                                Case RangeCheckView.ValidationMode.OutsideRange
                                    If inputValue < minValue OrElse inputValue > maxValue Then
                                        outOfRange = True

                                    End If

                                Case RangeCheckView.ValidationMode.InsideRange
                                    ' Both bounds are inclusive here, which is the exact
                                    ' complement of the OutsideRange test.
                                    If inputValue >= minValue AndAlso inputValue <= maxValue Then
                                        outOfRange = True

                                    End If
                            End Select
                            If outOfRange Then
                                ' need to set up the row with the value
                                Dim newRow As DataRow = portsDataTable.NewRow()

                                ' Block Name
                                newRow(0) = input.ParentBlock.BlockName
                                ' Input Short Name
                                newRow(1) = input.ShortName
                                ' Value
                                newRow(2) = input.get_Assignment(cfgType).Value.StringValue

                                portsDataTable.Rows.Add(newRow)

                            End If
                        End If


                    End If
                Next

            End If
        Next

        Return portsDataTable
    End Function
#End Region

#Region "Private Functions"
    Private Sub InitializeScreen()

        ' The view is given a fresh, empty block-groups table as its binding source.
        Dim tmpBindTable As New MainLibrary.BlockGroupsDataSet.BlockGroupsDataTable
        DirectCast(View, RangeCheckView).BindData(tmpBindTable)

    End Sub

    Private Function CreatePortsDataTable() As DataTable

        ' The column order must match the indexes 0, 1 and 2 that GenerateReport writes.
        Dim tmpDataTable As New DataTable()

        tmpDataTable.Columns.Add(MLString.ml_string(199, "Block"))
        tmpDataTable.Columns.Add(MLString.ml_string(200, "Parameter"))
        tmpDataTable.Columns.Add(MLString.ml_string(201, "Value"))

        Return tmpDataTable

    End Function

#End Region

End Class
