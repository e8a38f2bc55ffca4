' Gives each of two groups of three table layout panels the width of its widest member, so their
' columns line up. SyncColumns measures with GetMaxTableWidth, then applies with SetTableWidths.
Partial Class PssLimiterControl
#Region " TableLayoutPanel Column Synchronization "

    Private Function GetMaxTableWidth(ByVal ParamArray tlpAry() As TableLayoutPanel) As Integer
        Dim nWidth As Integer = 0
        For Each tlp As TableLayoutPanel In tlpAry
            ' Starting from zero, an empty list yields 0.
            If tlp.Width > nWidth Then nWidth = tlp.Width
        Next
        Return nWidth
    End Function

    Private Sub SetTableWidths(ByVal width As Integer, ByVal ParamArray tlpAry() As TableLayoutPanel)
        For Each tlp As TableLayoutPanel In tlpAry
            Dim h As Integer = tlp.Height
            ' AutoSize is cleared so the set width holds; the height saved above is restored.
            tlp.AutoSize = False
            tlp.Width = width
            tlp.Height = h
            tlp.Refresh()
            tlp.Parent.Refresh()
        Next
    End Sub

    Private Sub SyncColumns()
        Dim maxW As Integer = GetMaxTableWidth(uiTbl1, uiTbl3, uiTbl5)
        SetTableWidths(maxW, uiTbl1, uiTbl3, uiTbl5)

        maxW = GetMaxTableWidth(uiTbl7, uiTbl9, uiTbl11)
        SetTableWidths(maxW, uiTbl7, uiTbl9, uiTbl11)

    End Sub

#End Region

    Private Sub PssLimiterControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
