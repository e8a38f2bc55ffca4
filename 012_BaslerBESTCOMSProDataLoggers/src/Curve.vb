Imports Basler.BESTCOMSPro.Utilities

''' <summary>
''' One line of a graph view: its points and color, and the state the view keeps for it
''' (cursors, selection, vertical offset and zoom). The screen library keeps the same record as
''' GphChannelUC.LineInfoListClass.LineInfo.
''' </summary>
Friend Class Curve

    Property Id As Integer
    Property Name As String
    Property LineColor As Color
    Property IsVisible As Boolean = True
    Property IsSelected As Boolean
    Property HasCursor1 As Boolean
    Property HasCursor2 As Boolean
    Property CurYOffset As Single = 1.0!
    Property LineGain As Double = 1.0!
    Property MinMax As Double = 0.0!
    Property ZoomFactor As String = "50"
    Property ZoomScale As Double = 1.0
    Property ZoomVal As String = "0"

    ReadOnly Property Points As New List(Of ZGphPoint)

    ''' <summary>
    ''' The 1-based number, a space and the name ("3 Vgen"); the cursor selection parses the
    ''' number back.
    ''' </summary>
    Function DisplayIDName() As String
        Return (Id + 1) & " " & Name
    End Function

End Class

''' <summary>
''' The lines of a graph view. Lines are added in id order from 0, and an id is a position in the
''' list. At most one line is selected and at most one carries each cursor.
''' </summary>
Friend Class CurveCollection
    Inherits List(Of Curve)
    Implements IGphLines

    Public Sub AddLine(id As Integer, name As String, clr As Color, visible As Boolean)
        Add(New Curve With {.Id = id, .Name = name, .LineColor = clr, .IsVisible = visible})
    End Sub

    Public Sub AddPoints(id As Integer, pts As List(Of ZGphPoint))
        GetItem(id).Points.AddRange(pts)
    End Sub

    ''' <summary>Removes the points of every line and resets its scale and offset.</summary>
    Public Sub ClearData()
        For Each crv In Me
            crv.Points.Clear()
            crv.LineGain = 1.0!
            crv.MinMax = 0
            crv.CurYOffset = 1.0!
        Next
    End Sub

    Public Function GetItem(id As Integer) As Curve
        Return Item(id)
    End Function

    Public Function GetZoomVal(id As Integer) As String Implements IGphLines.GetZoomVal
        Return GetItem(id).ZoomVal
    End Function

    Public Function GetIdNames() As List(Of String)
        Return ConvertAll(Function(crv) crv.DisplayIDName())
    End Function

    ''' <summary>The point count of the first line; 0 without lines.</summary>
    Public Function GetPointCount() As Integer
        Return If(Count = 0, 0, Item(0).Points.Count)
    End Function

    ''' <summary>
    ''' The largest offset, which is the top line since lines are stacked downward; -1 without
    ''' lines.
    ''' </summary>
    Public Function FindFirstLineYValue() As Single
        Dim yOff As Single = -1.0!
        For Each crv In Me
            If crv.CurYOffset > yOff Then yOff = crv.CurYOffset
        Next
        Return yOff
    End Function

    Public Function IsLastLineId(id As Integer) As Boolean
        Return Item(Count - 1).Id = id
    End Function

    ''' <summary>
    ''' One row per line (ID, Name, Visible, Color as ARGB, C1, C2), the ID shifted by idInc.
    ''' </summary>
    Public Function ExportTable(Optional idInc As Integer = 0) As DataTable Implements IGphLines.ExportTable
        Dim tblOut As New DataTable
        tblOut.Columns.Add("ID", GetType(String))
        tblOut.Columns.Add("Name", GetType(String))
        tblOut.Columns.Add("Visible", GetType(Boolean))
        tblOut.Columns.Add("Color", GetType(Integer))
        tblOut.Columns.Add("C1", GetType(Boolean))
        tblOut.Columns.Add("C2", GetType(Boolean))
        For Each crv In Me
            tblOut.Rows.Add(crv.Id + idInc, crv.Name, crv.IsVisible, crv.LineColor.ToArgb, crv.HasCursor1, crv.HasCursor2)
        Next
        Return tblOut
    End Function

    ''' <summary>
    ''' Reads back a table written by ExportTable; pass the negated idInc. A row marked for a
    ''' cursor takes it from the other lines.
    ''' </summary>
    Public Sub ImportTable(tbl As DataTable, Optional idInc As Integer = 0) Implements IGphLines.ImportTable
        For Each r As DataRow In tbl.Rows
            Dim crv As Curve = GetItem(CInt(r("ID")) + idInc)
            crv.Name = CStr(r("Name"))
            crv.IsVisible = CBool(r("Visible"))
            crv.LineColor = Color.FromArgb(CInt(r("Color")))
            If CBool(r("C1")) Then SetCursor1(crv.Id) Else crv.HasCursor1 = False
            If CBool(r("C2")) Then SetCursor2(crv.Id) Else crv.HasCursor2 = False
        Next
    End Sub

#Region "Selection"

    ''' <summary>A negative id clears the selection.</summary>
    Public Sub SetSelected(id As Integer)
        For Each crv In Me
            crv.IsSelected = (crv.Id = id)
        Next
    End Sub

    Public Function GetSelectedLine() As Curve
        Return Find(Function(crv) crv.IsSelected)
    End Function

    Public Function GetSelectedLineId() As Integer Implements IGphLines.GetSelectedLineId
        Dim crv As Curve = GetSelectedLine()
        Return If(crv Is Nothing, -1, crv.Id)
    End Function

    Public Function GetSelectedLineIdStr() As String
        Return GetSelectedLineId.ToString
    End Function

    Public Function HasSelectedItem() As Boolean Implements IGphLines.HasSelectedItem
        Return GetSelectedLineId() >= 0
    End Function

#End Region

#Region "Cursors"

    Public Sub SetCursor1(id As Integer)
        ClearCursor1()
        GetItem(id).HasCursor1 = True
    End Sub

    Public Sub SetCursor2(id As Integer)
        ClearCursor2()
        GetItem(id).HasCursor2 = True
    End Sub

    Public Sub ClearCursor1()
        For Each crv In Me
            crv.HasCursor1 = False
        Next
    End Sub

    Public Sub ClearCursor2()
        For Each crv In Me
            crv.HasCursor2 = False
        Next
    End Sub

    ''' <summary>
    ''' Gives the id of the line carrying cursor 1; when none does, id is left unchanged and the
    ''' result is False.
    ''' </summary>
    Public Function HasCursor1(ByRef id As Integer) As Boolean
        Dim crv As Curve = Find(Function(c) c.HasCursor1)
        If crv IsNot Nothing Then id = crv.Id
        Return crv IsNot Nothing
    End Function

    Public Function HasCursor2(ByRef id As Integer) As Boolean
        Dim crv As Curve = Find(Function(c) c.HasCursor2)
        If crv IsNot Nothing Then id = crv.Id
        Return crv IsNot Nothing
    End Function

    Public Function GetCursor1Id() As Integer
        Dim id As Integer = -1
        HasCursor1(id)
        Return id
    End Function

    Public Function GetCursor2Id() As Integer
        Dim id As Integer = -1
        HasCursor2(id)
        Return id
    End Function

    ''' <summary>The color of the line carrying cursor 1 or 2; an empty color when none does.</summary>
    Public Function GetCursorColor(cursorID As Integer) As Color
        Dim crv As Curve = Find(Function(c) If(cursorID = 1, c.HasCursor1, cursorID = 2 AndAlso c.HasCursor2))
        Return If(crv Is Nothing, Color.Empty, crv.LineColor)
    End Function

#End Region

End Class
