''' <summary>
''' Renumbers block execution order for the file configuration by building a dependency graph from
''' block output links and topologically sorting it. ShowDialog must be called first so that _app
''' and _config are set before the auto-sort button runs DoTopoSort. The dialog closes after
''' sorting, or on Close without changing anything.
''' </summary>
Public Class TopoSortDialog
    Dim _app As IApplication
    Dim _config As Utilities.ConfigType

    Public Overloads Function ShowDialog(ByVal owner As IWin32Window, ByVal app As IApplication) As DialogResult
        _app = app
        _config = Utilities.ConfigType.File
        Return MyBase.ShowDialog(owner)
    End Function

    ''' <summary>
    ''' Block names key the graph vertices, so the first loop must register every block before the
    ''' second loop looks up link targets by name.
    ''' </summary>
    Private Sub DoTopoSort()
        Dim g As New Utilities.TopologicalSortUtils.Graph(Of String, ccTool.App.IBlock)
        For Each blk In _app.BlockList(_config)
            If blk IsNot Nothing Then
                g.Add(blk.BlockName, New Utilities.TopologicalSortUtils.Vertex(Of ccTool.App.IBlock)(blk))
            End If
        Next

        Dim dependencyBlocks As New Dictionary(Of String, Boolean)
        For Each blk In _app.BlockList(_config)
            If blk IsNot Nothing Then
                ' A block is marked as a source if it has no inputs, or if none of its inputs is
                ' assigned from a Setting.
                If blk.InputCount = 0 Then
                    g(blk.BlockName).isSource = True
                Else
                    dependencyBlocks.Clear()
                    For Each blockInput In DirectCast(blk, ccTool.App.Block).InputList
                        If blockInput IsNot Nothing AndAlso blockInput.Assignment IsNot Nothing AndAlso blockInput.Assignment.Type = ccTool.App.AssignmentType.Setting Then
                            dependencyBlocks(blockInput.Assignment.BlockName) = True
                            ' Stops at the first Setting input, because the dictionary is only
                            ' checked for being non-empty.
                            Exit For
                        End If
                    Next

                    If dependencyBlocks.Count = 0 Then
                        g(blk.BlockName).isSource = True
                    End If
                End If
                ' Reuses the dictionary to collect output targets without duplicates; for example,
                ' two outputs both linked to block B give one edge.
                dependencyBlocks.Clear()

                For Each output In DirectCast(blk, ccTool.App.Block).OutputList
                    For Each link In output.Links
                        dependencyBlocks(link.EndPoint.BlockName) = True
                    Next
                Next

                ' Adds an edge from this block to each block its outputs feed.
                For Each depBlk In dependencyBlocks
                    g(blk.BlockName).Add(g(depBlk.Key))
                Next
            End If
        Next

        Dim myBlockList As New List(Of String)
        For Each v In g.TSort()
            myBlockList.Add(v.Item.BlockName)
        Next

        ' The position in sorted order becomes the execution order, so the first sorted block gets
        ' 0.
        For i As Integer = 0 To myBlockList.Count - 1
            Dim target = _app.BlockList.Where(Function(blk) blk IsNot Nothing AndAlso blk.BlockName = myBlockList(i)).Select(Function(blk) blk).FirstOrDefault()
            If target IsNot Nothing Then
                DirectCast(target, ccTool.App.Block).SetExecutionOrder(_config, i)
            End If
        Next
    End Sub

    Private Sub uiClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiClose.Click
        Me.Close()
    End Sub

    Private Sub uiAutoSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uiAutoSort.Click
        DoTopoSort()
        Me.Close()
    End Sub

End Class
