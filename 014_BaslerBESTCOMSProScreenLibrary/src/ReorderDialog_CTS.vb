' Reorders execution blocks automatically. When the auto-sort button is clicked, each non-null
' block of the controller's configuration type becomes a graph vertex keyed by its block name.
' Links from a block's outputs become edges to the blocks they reach. The graph's sorted vertices
' are then bound back into the inherited reorder list. ShowDialog must run first, because it
' stores the controller and application that the sort reads.
Imports Basler.BESTCOMSPro.ccTool.App
Imports Basler.BESTCOMSPro.MainLibrary
Imports Basler.BESTCOMSPro.Utilities

Friend Class ReorderDialog_CTS
    Inherits ReorderDialog

    Private _controller As ExecutionController
    Private _app As IApplication
    Public Shadows Function ShowDialog(ByVal controller As ExecutionController, ByVal blockList As List(Of String)) As DialogResult
        _controller = controller
        _app = controller.App

        ' The auto-sort button is visible only when the security level exceeds 4, so level 5 shows
        ' it and level 4 hides it.
        uiAutoSort.Visible = (_controller.App.SecurityLevel > 4)

        Return MyBase.ShowDialog(controller, blockList)
    End Function

    Private Sub uiAutoSort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles uiAutoSort.Click
        DoTopoSort()
    End Sub

    Private Sub DoTopoSort()
        Dim graph As New TopologicalSortUtils.Graph(Of String, IBlock)

        'Add all blocks
        For Each block As IBlock In _app.BlockList(_controller.ConfigurationType)
            If block IsNot Nothing Then
                graph.Add(block.BlockName, New TopologicalSortUtils.Vertex(Of IBlock)(block))
            End If
        Next

        'Add all dependencies
        Dim sourceList As New Dictionary(Of String, Boolean)
        For Each block As IBlock In _app.BlockList(_controller.ConfigurationType)
            If block IsNot Nothing Then
                ' A block with no inputs is flagged as a source vertex.
                If block.InputCount = 0 Then
                    graph(block.BlockName).isSource = True
                Else
                    sourceList.Clear()
                    ' The scan stops at the first input assigned to another block's output, so
                    ' sourceList holds at most one name here; it only decides whether the block
                    ' counts as a source.
                    For Each input As IBlockIO In DirectCast(block, Block).InputList
                        If input IsNot Nothing Then
                            Dim asn As Assignment = input.Assignment
                            If asn IsNot Nothing AndAlso asn.Type = AssignmentType.BlockOutput Then
                                sourceList(asn.BlockName) = True
                                Exit For
                            End If
                        End If
                    Next
                    ' A block is also a source when none of its inputs is fed by a block output,
                    ' for example when every input is unassigned.
                    If sourceList.Count = 0 Then graph(block.BlockName).isSource = True
                End If

                ' The dictionary is reused to collect downstream block names; keying by name drops
                ' duplicates when several links reach the same block.
                sourceList.Clear()

                For Each output As IBlockIO In DirectCast(block, Block).OutputList
                    For Each link As ILink In output.Links
                        sourceList(link.EndPoint.BlockName) = True
                    Next
                Next

                For Each NameIOpair As KeyValuePair(Of String, Boolean) In sourceList
                    ' Each collected name becomes an edge from this block to the downstream
                    ' vertex, which must already exist in the graph from the first pass.
                    graph(block.BlockName).Add(graph(NameIOpair.Key))
                Next

            End If
        Next

        'get sorted list of blocknames and load into the dialog
        Dim blockNameList As New List(Of String)
        For Each sortedBlock As TopologicalSortUtils.Vertex(Of IBlock) In graph.TSort
            blockNameList.Add(sortedBlock.item.BlockName)
        Next

        BindBlockList(blockNameList)
    End Sub
End Class
