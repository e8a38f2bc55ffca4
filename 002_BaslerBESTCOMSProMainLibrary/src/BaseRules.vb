' Base for screen rule sets: it owns a RuleManager keyed by rule name and defines the run cycle
' that subclasses hook into. Initialize stores the controller and calls the overridable AddRules,
' so subclasses register their rules there and must set their own fields before calling the base
' Initialize. RunRules wraps the manager's check-then-process pass between BeginRunRules and
' EndRunRules; the other public methods forward to the manager.
Imports System.Diagnostics.CodeAnalysis

<ExcludeFromCodeCoverage()> _
Public Class BaseRules
    Implements IDisposable

#Region " Variables "

    Protected _bc As BaseController
    Protected _screenRules As New RuleManager(Of String)

#End Region

#Region " Constructor "

    Public Sub New()

    End Sub

    Public Overridable Sub Initialize(ByVal bc As BaseController)

        _bc = bc
        AddRules()

    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property ScreenRules() As RuleManager(Of String)
        Get
            Return _screenRules
        End Get
    End Property

#End Region

#Region " Public methods "

    Protected Overridable Sub BeginRunRules()

    End Sub

    Public Function CheckRule(ByVal id As String) As Boolean

        Return _screenRules.CheckRule(id)

    End Function


    Protected Overridable Sub EndRunRules()

    End Sub

    ''' <summary>
    ''' Adds the other manager's Rule objects themselves using Dictionary.Add, so an id already
    ''' present throws an ArgumentException.
    ''' </summary>
    Public Sub MergeRules(ByVal rm As RuleManager(Of String))

        _screenRules.MergeRules(rm)

    End Sub

    ''' <summary>
    ''' Returns the count from RunAllRules, which is the number of rules checked before a break flag
    ''' stopped checking; a break at the first rule gives 0.
    ''' </summary>
    Public Overridable Function RunRules() As Integer

        BeginRunRules()
        Dim cnt As Integer = ScreenRules.RunAllRules()
        EndRunRules()
        Return cnt

    End Function

    Public Overridable Sub SetRuleMessage(ByVal ruleID As String, ByVal msg As String)

        ScreenRules.SetRuleMessage(ruleID, msg)

    End Sub

    Public Sub UpdateRule(ByVal ruleid As String, ByVal fncheckrule As RuleManager(Of String).DelegateCheckRule, ByVal fnprocessrule As RuleManager(Of String).DelegateProcessRule)

        _screenRules.UpdateRule(ruleid, fncheckrule, fnprocessrule)

    End Sub

#End Region

#Region " Protected methods "

    Protected Overridable Sub AddRules()

    End Sub

#End Region

#Region " IDisposable Pattern "

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

                ' ScreenRules returns Nothing after this.
                If _screenRules IsNot Nothing Then
                    _screenRules.Dispose()
                    _screenRules = Nothing
                End If

            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

#End Region

End Class
