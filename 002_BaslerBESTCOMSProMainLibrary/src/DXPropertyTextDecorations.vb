' Builds a display caption from a base caption with an optional prefix, suffix and units, parsed
' from "caption|units|prefix|suffix" text in which groups are separated by semicolons. Parse turns
' each group into a child instance in Groups and copies the first group's values into this
' instance. Setting any Use flag here also sets the same flag on every child.
Imports Basler.BESTCOMSPro.Utilities
Public Class DXPropertyTextDecorations
    ''' <summary>
    ''' Caption decorated with Prefix, Suffix and Units as necessary
    ''' </summary>
    Public Property Caption() As String
        Get
            ' The parts are joined with spaces in the order prefix, caption, suffix, units:
            ' caption "Voltage", prefix "Gen", suffix "Avg" and units "V" with all flags on give
            ' "Gen Voltage Avg V".
            Dim str As String = _caption
            If UsePrefix Then
                str = Prefix & " " & _caption
            End If
            If UseSuffix Then
                str &= " " & Suffix
            End If
            If UseUnits Then
                str &= " " & Units
            End If
            Return str
        End Get
        Set(value As String)
            _caption = value
        End Set
    End Property
    Private _caption As String = String.Empty
    Public Property Units() As String = String.Empty
    Public Property Prefix() As String
    Public Property Suffix() As String
    Public Property UsePrefix As Boolean
        Get
            Return _usePrefix
        End Get
        Set(value As Boolean)
            ' The children get the flag before this instance stores it, so captions read from
            ' Groups follow the same setting.
            For Each g In Groups
                g.UsePrefix = value
            Next
            _usePrefix = value
        End Set
    End Property
    Private _usePrefix As Boolean

    Public Property UseSuffix As Boolean
        Get
            Return _useSuffix
        End Get
        Set(value As Boolean)
            For Each g In Groups
                g.UseSuffix = value
            Next
            _useSuffix = value
        End Set
    End Property
    Private _useSuffix As Boolean
    Public Property UseUnits As Boolean
        Get
            Return _useUnits
        End Get
        Set(value As Boolean)
            For Each g In Groups
                g.UseUnits = value
            Next
            _useUnits = value
        End Set
    End Property
    Private _useUnits As Boolean = False
    Public Property Initialized As Boolean
    Public Property Groups As New List(Of DXPropertyTextDecorations)

    Sub New(ByVal val As String)
        Parse(val)
    End Sub
    ''' <summary>
    ''' Called only from Parse to create child groups, each seeded from this instance's current
    ''' values.
    ''' </summary>
    Private Sub New(ByVal objcaption As String, ByVal objunits As String, ByVal objsuffix As String, ByVal objprefix As String)
        Init(objcaption, objunits, objsuffix, objprefix) 'All objs have the same caption, prefix, units and suffix
    End Sub

    Private Sub Init(ByVal objcaption As String, ByVal objunits As String, ByVal objsuffix As String, ByVal objprefix As String)
        Caption = objcaption
        Suffix = objsuffix
        Prefix = objprefix
        Units = objunits
        Initialized = True
    End Sub

    Public Sub Parse(ByVal val As String)
        Dim objs() As String = val.Split(";"c)
        Dim count As Integer = 0
        For Each o In objs
            Dim arr() As String = o.Split("|"c)
            ' A child starts from this instance's current values, so a group inherits the fields
            ' it leaves out: after a first group "Speed|rpm", a second group "Load" keeps the
            ' units "rpm".
            Dim objtp As DXPropertyTextDecorations = New DXPropertyTextDecorations(Me.Caption, Me.Units, Me.Suffix, Me.Prefix)
            If arr.Count >= 4 Then
                objtp.Suffix = arr(3)
            End If
            If arr.Count >= 3 Then
                objtp.Prefix = arr(2)
            End If
            If arr.Count >= 2 Then
                objtp.Units = arr(1)
            End If
            If arr.Count >= 1 Then
                objtp.Caption = arr(0)
            End If
            ' Only the first group's values become this instance's own caption, units, prefix and
            ' suffix.
            If count = 0 Then
                Copy(objtp)
            End If
            ' Every group, including the first, is added to Groups, and calling Parse again
            ' appends to the list that is already there.
            Groups.Add(objtp)
            count += 1
        Next
    End Sub

    Private Sub Copy(td As DXPropertyTextDecorations)
        Init(td.Caption, td.Units, td.Suffix, td.Prefix)
    End Sub

End Class
