''' <summary>
''' Holds a property type code with its string value, and converts a width given as an integer or a
''' CSS size keyword into a numeric string on a scale where xx-small is 200 and xx-large is 1500.
''' </summary>
Public Class DXContainerProperty
    Public Property PropertyType As Integer
    Public Property Value As String
    Public Sub New(ByVal proptype As Integer, ByVal val As String)
        Me.PropertyType = proptype
        Me.Value = val
    End Sub

    ''' <summary>
    ''' Convert the width in CSS relative values to width in 100 increments
    ''' </summary>
    Public Shared Function GetWidth(ByVal val As String) As String
        Dim sz As Integer
        ' Numeric input passes through as is, so "650" returns "650" before the keyword lookup,
        ' and an unknown keyword returns an empty string.
        If Int32.TryParse(val, sz) Then
            Return (sz.ToString)
        End If
        Select Case val.ToLower
            Case "xx-small" : Return "200"
            Case "x-small" : Return "400"
            Case "small" : Return "500"
            Case "medium" : Return "700"
            Case "large" : Return "900"
            Case "x-large" : Return "1200"
            Case "xx-large" : Return "1500"
            Case Else : Return String.Empty
        End Select
    End Function
End Class
