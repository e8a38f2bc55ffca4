''' <summary>
''' Holds a value of type T that reads as its default until first assigned, records every assignment
''' in a history list, and keeps a separately assigned last value for change detection. Reset
''' forgets the current value and history but leaves the last values and their flags, so
''' ValueChanged still compares against whatever LastValue callers stored.
''' </summary>
Friend Class RuleValue(Of T)

    Private _HasValue As Boolean = False
    Private _HasLastValue As Boolean = False
    Private _HasLastHistoryValue As Boolean = False

    Private _Value As T
    Private _DefaultValue As T
    Private _LastValue As T
    Private _LastHistoryValue As T
    Private _ValueHistory As New List(Of T)
    Private _extraData As String
    Sub New(defval As T)
        _DefaultValue = defval
    End Sub

    Public Property DefaultValue As T
        Get
            Return _DefaultValue
        End Get
        Set(ByVal Value As T)
            _DefaultValue = Value
        End Set
    End Property

    Public Property ExtraData As String
        Get
            Return _extraData
        End Get
        Set(ByVal Value As String)
            _extraData = Value
        End Set
    End Property

    Public ReadOnly Property HasValue As Boolean
        Get
            Return _HasValue
        End Get
    End Property

    ''' <summary>
    ''' Default indexer: rv(x) is True when x was assigned to Value since the last Reset, using the
    ''' list's default equality for T.
    ''' </summary>
    Default Public ReadOnly Property HasValueHistoryOf(val As T) As Boolean
        Get
            Return _ValueHistory.Contains(val)
        End Get
    End Property
    Public Property LastValue As T
        Get
            Return _LastValue
        End Get
        Set(ByVal Value As T)
            _HasLastValue = True
            _LastValue = Value
        End Set
    End Property
    Public Property LastHistoryValue As T
        Get
            Return _LastHistoryValue
        End Get
        Set(ByVal Value As T)
            _HasLastHistoryValue = True
            _LastHistoryValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads return the default until the first set; each set, even of an equal value, adds another
    ''' history entry.
    ''' </summary>
    Public Property Value As T
        Get
            If _HasValue Then
                Return _Value
            Else
                Return _DefaultValue
            End If
        End Get
        Set(ByVal Value As T)
            _Value = Value
            _HasValue = True
            _ValueHistory.Add(Value)
        End Set
    End Property

    '2012.01.03:  added handling in case _LastValue and _Value have not been set
    Public ReadOnly Property ValueChanged As Boolean
        Get
            ' Compares against the stored value, not the default. Example: after Reset with
            ' LastValue set, the result is True even if the default equals LastValue; with both
            ' set to 5 it is False.
            If _HasLastValue = False And _HasValue = False Then
                Return False
            ElseIf _HasLastValue = False And _HasValue = True Then
                Return True
            ElseIf _HasLastValue = True And _HasValue = False Then
                Return True
            End If
            Return Not Object.Equals(_LastValue, _Value)
        End Get
    End Property
    Public Sub Reset()
        _HasValue = False
        _ValueHistory.Clear()
    End Sub
End Class
