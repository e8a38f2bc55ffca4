Imports System.Collections.Generic
Imports System.Diagnostics.CodeAnalysis
Imports Basler.TracerX
''' <summary>
''' Rule Manager class.
''' </summary>
''' <remarks>
''' Rules are used for enabling/disabling/showing/hiding controls.
''' </remarks>
<ExcludeFromCodeCoverage()> _
Public Class RuleManager(Of T)
    Implements IDisposable

    ''' <summary>
    ''' Rule class contains the processing rules.
    ''' </summary>
    ''' <remarks>
    ''' CheckRuleFunction delegate runs the specified test for the specified Ruleid.
    ''' ProcessRuleFunction delegate enables/disables/shows/hides the related controls.
    ''' </remarks>
    Private Class Rule
        ''' <summary>
        ''' Ruleid is also the key this rule is stored under in the manager's dictionary.
        ''' </summary>
        Public Ruleid As T
        Public ProcessRuleFunction As DelegateProcessRule
        Public CheckRuleFunction As DelegateCheckRule
        Public Tag As Object
        ''' <summary>
        ''' Set by the last CheckRule when this rule stopped checking. ProcessRule reads it to
        ''' stop processing at the same rule.
        ''' </summary>
        Public CheckBreakFlag As Boolean
        Public CheckBreakIfTrue As Boolean
        Public CheckBreakIfFalse As Boolean
        ''' <summary>
        ''' Starts True so a new rule counts as changed until it is checked or reset.
        ''' </summary>
        Public Changed As Boolean = True
        Public ScreenMessage As String = String.Empty

        Public Property State() As Boolean
            Get
                Return _State
            End Get
            Set(ByVal value As Boolean)
                ' Changed reflects only the latest assignment. Setting the same value twice
                ' leaves Changed False, even if an earlier assignment had changed it.
                Me.Changed = (value <> _State)
                _State = value
            End Set
        End Property
        Private _State As Boolean

        Public Sub New(ByVal id As T, ByVal fncheckrule As DelegateCheckRule, ByVal fnprocessrule As DelegateProcessRule, _
                       Optional ByVal chkbreakifTrue As Boolean = False, Optional chkbreakiffalse As Boolean = False, Optional ByVal objtag As Object = Nothing)
            Me.Ruleid = id
            Me.ProcessRuleFunction = fnprocessrule
            Me.CheckRuleFunction = fncheckrule
            Me.Tag = objtag
            Me.CheckBreakIfTrue = chkbreakifTrue
            Me.CheckBreakIfFalse = chkbreakiffalse
        End Sub

    End Class

    ' A list of rules.
    Private rules As New Dictionary(Of T, Rule)

    ''' <summary>
    ''' A single generic class is used for every T, so all managers share one logger name.
    ''' </summary>
    Private ReadOnly log As Logger = Logger.GetLogger("BESTCOMSPro.RuleManager")

#Region " Delegates "
    Public Delegate Function DelegateCheckRule(ByVal ruleid As T) As Boolean
    Public Delegate Sub DelegateProcessRule(ByVal ruleid As T, ByVal RuleState As Boolean)
#End Region

    Public Sub New()
        ' Keeps the verbose rule traces below out of the TracerX binary log file.
        log.BinaryFileTraceLevel = TracerX.TraceLevel.Off
    End Sub

    ''' <summary>
    ''' Returns the number of rules in the collection.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return rules.Count
        End Get
    End Property

    ''' <summary>
    ''' Adds a rule to the collection.
    ''' Use the checkbreak flags to specify the test rule states for which you want the remaining rule testing to stop.
    ''' A typical example: Once you know the screen is disabled, there is no sense in running any other rules.
    ''' </summary>
    ''' <param name="ruleid">String with the name of the rule.</param>
    ''' <param name="fncheckrule">Delegate that runs the linked function to declare the rule true/false.</param>
    ''' <param name="fnprocessrule">Delegate that runs the linked function to disable/enable controls based on the rule.</param>
    ''' <param name="chkbreakifTrue">Set to True if you want all other rules to stop processing of the rules (after current rule) if this rule is True.</param>
    ''' <param name="chkbreakifFalse">Set to True if you want all other rules to stop processing of the rules (after current rule) if this rule is False.</param>
    Public Sub AddRule(ByVal ruleid As T, ByVal fncheckrule As DelegateCheckRule, ByVal fnprocessrule As DelegateProcessRule, _
                       Optional chkbreakifTrue As Boolean = False, Optional chkbreakifFalse As Boolean = False, Optional ByVal objtag As Object = Nothing)
        ' Re-adding an existing id replaces the whole rule, so its State, message and break
        ' flags start over.
        Dim r = New Rule(ruleid, fncheckrule, fnprocessrule, chkbreakifTrue, chkbreakifFalse, objtag)
        If rules.ContainsKey(ruleid) Then
            rules.Remove(ruleid)
        End If
        rules.Add(ruleid, r)
    End Sub

    ''' <summary>
    ''' Returns True if all of the passed rules are True, if not returns False.
    ''' </summary>
    ''' <param name="ruleids">Rules to check if all are true.</param>
    ''' <returns>Boolean</returns>
    Public Function AreAllRulesTrue(ByVal ParamArray ruleids As T()) As Boolean

        ' An empty list returns True. An unknown id counts as False.
        For Each id In ruleids
            Dim r As Rule = GetRule(id)
            If r Is Nothing Then Return False
            If Not r.State Then Return False
        Next
        Return True

    End Function

    ''' <summary>
    ''' Checks the state of all of the rules and returns the number of Rules checked.
    ''' </summary>
    Public Function CheckAllRules() As Integer

        ' The rule that breaks is not counted. If the first rule breaks, the result is 0, not
        ' 1.
        Dim cntRulesChecked As Integer = 0
        ' Rules after a break are not checked and keep the State from their last check.
        For Each r As Rule In rules.Values
            If CheckRule(r) Then
            Else
                ' Checking stops here, and CheckBreakFlag is left set on this rule.
                ' ProcessAllRules uses it to stop at the same place.
                Exit For
            End If
            cntRulesChecked += 1
        Next

        Return cntRulesChecked

    End Function

    ''' <summary>
    ''' Checks the state of a Rule by ruleid.
    ''' </summary>
    ''' <param name="ruleid">Name of the rule to check.</param>
    ''' <returns>Boolean</returns>
    Public Function CheckRule(ByVal ruleid As T) As Boolean

        Dim r As Rule = GetRule(ruleid)
        Return CheckRule(r)

    End Function

    ''' <summary>
    ''' Checks a rule by its object.
    ''' </summary>
    ''' <param name="r">The rule to be checked.</param>
    ''' <returns>Boolean</returns>
    Private Function CheckRule(ByVal r As Rule) As Boolean

        ' A missing rule returns False, so callers looping over rules stop there.
        If r Is Nothing Then Exit Function
        ' Assigning State also sets Changed by comparing with the previous State.
        r.State = (r.CheckRuleFunction(r.Ruleid))
        log.VerboseFormat("[CheckRule: {0}  State: {1}]", r.Ruleid.ToString, r.State)

        ' With both flags set, the rule breaks on either result.
        If (r.CheckBreakIfTrue) And (r.State = True) Then
            r.CheckBreakFlag = True
            log.VerboseFormat("[CheckRule stopping rule processing: Break If True]")
            Return False
        End If
        If (r.CheckBreakIfFalse) And (r.State = False) Then
            r.CheckBreakFlag = True
            log.VerboseFormat("[CheckRule stopping rule processing: Break If False]")
            Return False
        End If
        ' Cleared on every check that does not break, so a flag left over from an earlier run
        ' never stops processing before this run's break point.
        r.CheckBreakFlag = False
        Return True

    End Function

    ''' <summary>
    ''' Returns the Rule object matching ruleid.
    ''' </summary>
    ''' <param name="ruleid"></param>
    ''' <returns>Rule object</returns>
    ''' <remarks></remarks>
    Private Function GetRule(ByVal ruleid As T) As Rule
        If Me.rules.ContainsKey(ruleid) Then
            Return Me.rules.Item(ruleid)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Checks a group of rules for their status (True/False).
    ''' </summary>
    ''' <param name="ruleids">Strings of rule names to check for status.</param>
    ''' <returns>Number of rules checked.</returns>
    Public Function CheckRules(ByVal ParamArray ruleids As T()) As Integer

        ' An Integer local starts at 0 in VB. The count stops at the first missing or breaking
        ' id.
        Dim cntRulesChecked As Integer
        For Each id In ruleids
            Dim r As Rule = GetRule(id)
            If CheckRule(r) Then
            Else
                ' An id that is not registered also ends the loop here, because CheckRule
                ' returns False for Nothing.
                Exit For
            End If
            cntRulesChecked += 1
        Next
        Return cntRulesChecked

    End Function

    ''' <summary>
    ''' Gets the message for the specified rule.
    ''' </summary>
    ''' <param name="ruleID">The unique name of the rule whose message will be displayed.</param>
    ''' <returns>String of the message.</returns>
    Public Function GetRuleMessage(ByVal ruleID As T) As String
        ' An unknown id gives an empty string rather than an error.
        Dim ruleText As String = String.Empty
        Dim r As Rule = GetRule(ruleID)
        If r IsNot Nothing Then
            ruleText = r.ScreenMessage
        End If
        Return ruleText
    End Function

    ''' <summary>
    ''' Gets the tag for the specified rule.
    ''' </summary>
    ''' <param name="ruleid">The unique name of the rule whose tag will be returned.</param>
    ''' <returns>The object data in the tag.</returns>
    Public Function GetTag(ByVal ruleid As T) As Object
        ' The rule must exist. An unknown id raises NullReferenceException, unlike
        ' GetRuleMessage.
        Return GetRule(ruleid).Tag
    End Function

    ''' <summary>
    ''' Returns True if the state of the rule has changed.
    ''' </summary>
    ''' <param name="ruleId">String with the name of the rule.</param>
    ''' <remarks>Rule must have been set using SetRule.</remarks>
    Public Function HasStateChanged(ByVal ruleId As T) As Boolean
        Dim r As Rule = GetRule(ruleId)
        ' The rule must exist. An unknown id raises NullReferenceException.
        Return r.Changed
    End Function

    ''' <summary>
    ''' Returns True if any of the specified rules is True, false if none are True.
    ''' </summary>
    ''' <param name="ruleids">String parameters, rules separated by commas.</param>
    ''' <returns>Boolean</returns>
    Public Function IsAnyRuleTrue(ByVal ParamArray ruleids As T()) As Boolean

        ' An empty list or only unknown ids returns False.
        For Each id In ruleids
            Dim r As Rule = GetRule(id)
            If r IsNot Nothing AndAlso r.State Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Merges 2 rule managers.
    ''' </summary>
    ''' <param name="rm">RuleManager object to be merged into the calling object.</param>
    Public Sub MergeRules(ByVal rm As RuleManager(Of T))
        ' The same Rule instances end up in both managers, so a check or state change through
        ' either one is seen by both.
        For Each kvp As KeyValuePair(Of T, Rule) In rm.rules
            ' Add throws ArgumentException if an id already exists here, and the rules before
            ' it stay merged.
            rules.Add(kvp.Key, kvp.Value)
        Next
    End Sub

    ''' <summary>
    ''' Processes the state of all of the rules (disables/enables controls).
    ''' </summary>
    Public Sub ProcessAllRules()

        ' Every processed rule runs its process function before the break flag is tested, so
        ' the breaking rule is still applied.
        For Each r As Rule In rules.Values
            If ProcessRule(r) Then
            Else
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Processes a specified group of rules (disables/enables controls).
    ''' </summary>
    ''' <param name="ruleids">Strings of rule names to check for status.</param>
    Public Sub ProcessRules(ByVal ParamArray ruleids As T())

        ' use ByVal ParamArray to allow for any number of strings to be in the params.
        For Each id In ruleids
            Dim r As Rule = GetRule(id)
            If ProcessRule(r) Then
            Else
                ' Returning Nothing from ProcessRule becomes False, so an unknown id ends
                ' processing here.
                Exit For
            End If
        Next
    End Sub


    ''' <summary>
    ''' Removes a rule from the rules collection.
    ''' </summary>
    ''' <param name="ruleid">String.</param>
    ''' <remarks></remarks>
    Public Sub RemoveRule(ByVal ruleid As T)
        If rules.ContainsKey(ruleid) Then
            rules.Remove(ruleid)
        End If
    End Sub

    ''' <summary>
    ''' Resets the Changed and State variables for all of the rules.
    ''' Done in preparation before running all of the rules (in case rules were already processed).
    ''' </summary>
    Public Sub ResetAllRuleStates()
        For Each r As Rule In rules.Values
            ' State is assigned first because its setter writes Changed. Changed is then
            ' forced to False.
            r.State = False
            r.Changed = False
        Next
    End Sub


    ''' <summary>
    ''' Checks all of the rules for their status (True/False), then processes all of the rules (enables/disables controls).
    ''' </summary>
    ''' <returns>Integer, number of rules checked.</returns>
    Public Function RunAllRules() As Integer

        ' Check must run before process. Processing reads the State and CheckBreakFlag left by
        ' the check.
        Dim cnt As Integer = CheckAllRules()
        ProcessAllRules()

        Return cnt

    End Function

    ''' <summary>
    ''' Sets the state of the rule.
    ''' </summary>
    ''' <param name="ruleid">The unique name of the rule.</param>
    ''' <param name="status">The setting of the rule</param>
    Public Sub SetRule(ByVal ruleid As T, ByVal status As Boolean)

        Dim r As Rule = GetRule(ruleid)

        If r IsNot Nothing Then
            r.State = status
        End If

    End Sub

    ''' <summary>
    ''' Sets the rule message for the specified rule.
    ''' </summary>
    ''' <param name="ruleID">The unique name of the rule.</param>
    ''' <param name="msg">The text to be displayed.</param>
    Public Sub SetRuleMessage(ByVal ruleID As T, ByVal msg As String)
        Dim r As Rule = GetRule(ruleID)
        If r IsNot Nothing Then
            r.ScreenMessage = msg
        End If
    End Sub

    ''' <summary>
    ''' Marks the state of the rule as unchanged.
    ''' </summary>
    ''' <param name="ruleId">The unique name of the rule.</param>
    Public Sub SetRuleStateToUnchanged(ByVal ruleId As T)
        SetRuleChangedState(ruleId, False)
    End Sub

    ''' <summary>
    ''' Marks the state of the rule as changed.
    ''' </summary>
    ''' <param name="ruleId">The unique name of the rule.</param>
    Public Sub SetRuleStateToChanged(ByVal ruleId As T)
        SetRuleChangedState(ruleId, True)
    End Sub


    ''' <summary>
    ''' Updates the fncheckrule and fnprocessrule for the specified ruleid.
    ''' </summary>
    ''' <param name="ruleid">Ruleid to update.</param>
    ''' <param name="fncheckrule">New checkrule function. Ignored if Nothing.</param>
    ''' <param name="fnprocessrule">New processrule function. Ignored if Nothing.</param>
    ''' <remarks></remarks>
    Public Sub UpdateRule(ByVal ruleid As T, ByVal fncheckrule As DelegateCheckRule, ByVal fnprocessrule As DelegateProcessRule)
        ' Changing fields of a stored Rule does not modify the dictionary, so this enumeration
        ' is not invalidated. An unknown id changes nothing.
        For Each poss As KeyValuePair(Of T, Rule) In rules
            If poss.Key.Equals(ruleid) Then
                If Not fncheckrule Is Nothing Then
                    poss.Value.CheckRuleFunction = fncheckrule
                End If
                If Not fnprocessrule Is Nothing Then
                    poss.Value.ProcessRuleFunction = fnprocessrule
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Disables or enables controls based on the state of the rule.
    ''' </summary>
    ''' <param name="r">The rule to be processsed.</param>
    ''' <returns>Boolean</returns>
    Private Function ProcessRule(ByVal r As Rule) As Boolean

        ' Nothing converts to False for a Boolean return, which stops the processing loop.
        If r Is Nothing Then Return Nothing
        r.ProcessRuleFunction(r.Ruleid, r.State)
        log.VerboseFormat("[ProcessRule: {0}  State: {1}]", r.Ruleid.ToString, r.State)

        'If this rule indicates that the rule processing should stop, then return
        If (r.CheckBreakFlag) Then
            log.VerboseFormat("[ProcessRule: {0} stopping rule processing: CheckBreakFlag]", r.Ruleid.ToString)
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' Sets the state of a rule.
    ''' </summary>
    ''' <param name="ruleId">String of rule name.</param>
    ''' <param name="status">Boolean status to set the rule.</param>
    Private Sub SetRuleChangedState(ByVal ruleId As T, ByVal status As Boolean)
        Dim r As Rule = GetRule(ruleId)
        If r IsNot Nothing Then
            r.Changed = status
        End If
    End Sub


    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                If rules IsNot Nothing Then
                    rules.Clear()
                    ' After disposal, any member that reads rules raises
                    ' NullReferenceException.
                    rules = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
