' Reports, for each requested block number, whether the block is assigned in the file, RAM and
' flash configurations. It can also collapse such a list into three all-or-nothing flags.
' GetStatus builds the list in the order of the numbers given, and ConsolidateResults reads it.
Imports Basler.BESTCOMSPro.ccTool.App

Public Class BlockFileRamFlashStatus
    Public Property BlockNum() As Integer
    Public Property File() As Boolean
    Public Property Ram() As Boolean
    Public Property Flash() As Boolean
End Class

Public NotInheritable Class FileRamFlashStatus
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The block is looked up only in the File block list; a number not found there yields an entry
    ''' with all three flags False. Duplicate numbers give duplicate entries.
    ''' </summary>
    Public Shared Function GetStatus(ByVal app As IApplication, ByVal ParamArray blknums As Integer()) As List(Of BlockFileRamFlashStatus)
        Dim results As New List(Of BlockFileRamFlashStatus)()

        For Each i As Integer In blknums
            Dim status As New BlockFileRamFlashStatus()
            Dim blk As IBlock = app.BlockList(Utilities.ConfigType.File).GetBlock(i)
            If (blk IsNot Nothing) Then
                status.File = blk.get_IsAssigned(Utilities.ConfigType.File)
                status.Ram = blk.get_IsAssigned(Utilities.ConfigType.Ram)
                status.Flash = blk.get_IsAssigned(Utilities.ConfigType.Flash)
            End If

            results.Add(status)
        Next

        Return results
    End Function

    ''' <summary>
    ''' Each output flag is True only when every entry has it set; an empty list makes all three
    ''' True, since 0 equals 0.
    ''' </summary>
    Public Shared Sub ConsolidateResults(ByVal lst As List(Of BlockFileRamFlashStatus), _
                                         ByRef bfile As Boolean, ByRef bRam As Boolean, _
                                         ByRef bFlash As Boolean)
        Dim fileCnt As Integer
        Dim ramCnt As Integer
        Dim flashCnt As Integer

        For Each result As BlockFileRamFlashStatus In lst
            If result.File Then
                fileCnt += 1
            End If
            If result.Ram Then
                ramCnt += 1
            End If
            If result.Flash Then
                flashCnt += 1
            End If
        Next

        bfile = fileCnt = lst.Count
        bRam = ramCnt = lst.Count
        bFlash = flashCnt = lst.Count
    End Sub
End Class
