' Collects broken validation rules and decides whether they block an action. Every Add overload
' funnels into the single-rule Add, so AppendRules, AddRange and the rule constructor all drop
' Nothing entries, and plain strings are wrapped as rules. IsAllValid only tests for an empty
' list. IsAllValidAllowWarnings resolves the current user through the UserProps property, which
' falls back to FENSALIXUserPropsHolder.CurrentUserProps, and asks the permissions library whether
' strict or overridable rules may be ignored. SummariseBrokenRules builds a separate list that
' merges rules with equal descriptions.
Option Strict On
Option Explicit On

Imports System.Collections
Imports System.Collections.ObjectModel

''' <summary>
''' Add is overloaded so that Nothing rules are dropped and plain strings are wrapped in a
''' FENSALIXBrokenRule.
''' </summary>
Public Class FENSALIXBrokenRulesList
    Inherits Collection(Of FENSALIXBrokenRule)

    ''' <summary>
    ''' This is the list's explicit user context; while it is Nothing, the UserProps getter uses the
    ''' holder's current value instead.
    ''' </summary>
    Private m_UserProps As FENSALIXUserProps

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal UserProps As FENSALIXUserProps)
        ' Passing Nothing here leaves the list without its own context, so later reads still fall
        ' back to the holder.
        Me.UserProps = UserProps
    End Sub

    Public Sub New(rule As FENSALIXBrokenRule)
        ' This call resolves to the single-rule Add, so a Nothing rule yields an empty list.
        Me.Add(rule)
    End Sub

    Public ReadOnly Property IsAllValid As Boolean
        Get
            ' Enforcement levels are ignored here: any rule at all, even one the user could
            ' override, makes this False.
            Return (Count = 0)
        End Get
    End Property

    Public ReadOnly Property IsAllValidAllowWarnings As Boolean
        Get
            If Count > 0 Then

                Dim DoesUserHaveOverridePermissions As Boolean = False
                Dim DoesUserHaveOverrideStrictPermissions As Boolean = False

                ' With no current user name, both flags stay False and the permission lookups are
                ' skipped, so any strict or overridable rule fails the check.
                If Len(GetCurrentUserName()) > 0 Then
                    DoesUserHaveOverridePermissions = Me.DoesUserHaveOverridePermissions()
                    DoesUserHaveOverrideStrictPermissions = Me.DoesUserHaveOverrideStrictPermissions()
                End If

                ' For example, with override permission but no strict-override permission, a list
                ' holding one overridable rule and one strict rule returns False at the strict
                ' rule. Levels other than these two never cause False.
                For Each rule As FENSALIXBrokenRule In Me
                    If Not DoesUserHaveOverrideStrictPermissions AndAlso rule.RuleEnforcementLevel = EnforcementLevel.StrictEnforcement Then
                        Return False
                    ElseIf Not DoesUserHaveOverridePermissions AndAlso rule.RuleEnforcementLevel = EnforcementLevel.OverridableEnforcement Then
                        Return False
                    End If
                Next
                Return True
            Else
                Return True
            End If
        End Get
    End Property

    Public Shared Function GetRulesAreAllValid(ByVal rules As FENSALIXBrokenRulesList) As Boolean

        ' A missing list is treated the same as an empty one.
        If rules Is Nothing Then
            Return True
        Else
            Return rules.IsAllValid
        End If

    End Function

    Public Shared Function GetRulesAreAllValidAllowWarnings(ByVal rules As FENSALIXBrokenRulesList) As Boolean

        If rules Is Nothing Then
            Return True
        Else
            Return rules.IsAllValidAllowWarnings
        End If

    End Function

    Public Overloads Sub Add(ByVal Rule As FENSALIXBrokenRule)

        ' All other add paths end here, and Nothing is skipped rather than stored.
        If (Rule IsNot Nothing) Then
            MyBase.Add(Rule)
        End If

    End Sub


    Public Overloads Sub Add(ByVal RuleDescription As String)
        Me.Add(RuleDescription, EnforcementLevel.StrictEnforcement)
    End Sub

    Public Overloads Sub Add(ByVal RuleDescription As String, ByVal RuleEnforcementLevel As EnforcementLevel)

        Dim NewRule As New FENSALIXBrokenRule(RuleDescription, RuleEnforcementLevel)
        Me.Add(NewRule)

    End Sub

    ''' <summary>Adds a rule if the same rule hasn't already been added. This depends on the same description (ex any version).</summary>
    ''' <param name="Rule">The rule to add.</param>
    ''' <returns>True if the rule was added.</returns>
    Public Function AddRuleIfNotAlreadyBeenAdded(ByVal Rule As FENSALIXBrokenRule) As Boolean
        Dim RuleAdded As Boolean

        If Not HasRuleAlreadyBeenAdded(Rule) Then
            Me.Add(Rule)
            RuleAdded = True
        Else
            RuleAdded = False
        End If

        Return RuleAdded
    End Function

    Public Function HasRuleAlreadyBeenAdded(ByVal Rule As FENSALIXBrokenRule) As Boolean

        For Each Rle As FENSALIXBrokenRule In Me
            ' Matching uses the description alone, so a rule with the same text but a different
            ' enforcement level counts as already added.
            If Rle.Description = Rule.Description Then
                Return True
            End If
        Next

        Return False
    End Function

    Public Sub AppendRules(ByVal Rules As FENSALIXBrokenRulesList)

        If (Rules IsNot Nothing) Then
            Dim rule As FENSALIXBrokenRule
            For Each rule In Rules
                Me.Add(rule)
            Next
        End If

    End Sub

    Public Sub AddRange(ByVal rules As IEnumerable(Of FENSALIXBrokenRule))
        ' Each item goes through Add, so Nothing entries inside the sequence are dropped.
        If rules IsNot Nothing Then
            For Each rule As FENSALIXBrokenRule In rules
                Me.Add(rule)
            Next
        End If
    End Sub

    Public Function GetBrokenRulesText() As String
        Return GetBrokenRulesText(" - ", vbNewLine)
    End Function

    Public Function GetBrokenRulesTextForWeb() As String
        Return GetBrokenRulesText(" - ", "<br />" & vbNewLine)
    End Function

    Public Function GetBrokenRulesText(ByVal RuleStartText As String, ByVal RuleSeparatorText As String) As String
        Dim Rules As New System.Text.StringBuilder()
        Dim Rule As FENSALIXBrokenRule
        For Each Rule In Me
            ' The separator goes only between rules, while the start text precedes each one. For
            ' rules X and Y with the defaults, the result is " - X", a new line, then " - Y". An
            ' empty list gives an empty string.
            If Rules.Length > 0 Then
                Rules.Append(RuleSeparatorText)
            End If
            Rules.Append(RuleStartText)
            Rules.Append(Rule.Description)
        Next
        Return Rules.ToString()
    End Function

    Public Function SummariseBrokenRules() As FENSALIXBrokenRulesList
        Dim RuleCounts As Generic.Dictionary(Of String, RuleCounter) = New Generic.Dictionary(Of String, RuleCounter)
        For Each Rle As FENSALIXBrokenRule In Me
            If Not RuleCounts.ContainsKey(Rle.Description) Then
                Dim rulecount As New RuleCounter
                ' Each summary rule is a fresh copy at strict enforcement, so the original levels
                ' are lost and the source list is left unchanged.
                rulecount.rule = New FENSALIXBrokenRule(Rle.Description, EnforcementLevel.StrictEnforcement)
                rulecount.count = 1
                RuleCounts.Add(Rle.Description, rulecount)
            Else
                RuleCounts.Item(Rle.Description).count += 1
            End If
        Next

        ' Reads the property, so a value taken from FENSALIXUserPropsHolder is fixed into the
        ' new list.
        Dim NewBrokenRulesList As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList(UserProps:=UserProps)

        For Each rule As RuleCounter In RuleCounts.Values
            ' Only descriptions seen more than once get a count suffix: three rules reading
            ' "Missing date" become one rule, "Missing date (3 items)".
            If rule.count <> 1 Then
                rule.rule.Description += " (" & rule.count & " items)"
            End If
            NewBrokenRulesList.Add(rule.rule)
        Next
        Return NewBrokenRulesList
    End Function

    Protected Overridable Function DoesUserHaveOverridePermissions() As Boolean
        ' Any exception during the permission lookup denies the override instead of propagating.
        Try
            Return FENSALIXPermissionsLibrary.DoesUserHavePermission(GetCurrentUserName(), "Override Validation Restrictions", "Allow", "Action", True, Me.UserProps)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Protected Overridable Function DoesUserHaveOverrideStrictPermissions() As Boolean
        'This permission is only intended to be active during bulk updates. For this reason it will only return true if this is a bulk update
        If FENSALIXExecutionContext.Contains("BulkUpdates") Then
            Try
                ' As in DoesUserHaveOverridePermissions, an exception from the lookup becomes
                ' False.
                Return GetDoesUserHaveOverrideStrictPermissions(Me.UserProps)
            Catch ex As Exception
                Return False
            End Try
        Else
            Return False
        End If
    End Function

    Public Property UserProps As FENSALIXUserProps
        Get
            Dim ActualValue As FENSALIXUserProps = Nothing
            ' The value is resolved on every read. Without an explicit value, the result follows
            ' whatever the holder contains at that moment, and it may be Nothing.
            If Me.m_UserProps IsNot Nothing Then
                ActualValue = Me.m_UserProps
            End If
            If ActualValue Is Nothing Then
                If FENSALIXUserPropsHolder.CurrentUserProps IsNot Nothing Then
                    ActualValue = FENSALIXUserPropsHolder.CurrentUserProps
                End If
            End If

            Return ActualValue
        End Get

        Set(ByVal value As FENSALIXUserProps)
            Me.m_UserProps = value
        End Set
    End Property

    Public Function GetCurrentUserName() As String
        Return FENSALIXAuthenticationLibrary.GetCurrentUserName(Me.UserProps)
    End Function

    Public Shared Function GetDoesUserHaveOverrideStrictPermissions(ByVal UserProps As FENSALIXUserProps) As Boolean
        ' Unlike the instance method, this shared check does not require the BulkUpdates execution
        ' context and lets exceptions reach the caller.
        Return FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(UserProps), "Bulk Update Validation Override", "Allow", "Action", True, UserProps)
    End Function

    ''' <summary>
    ''' This pairs a merged rule with how many source rules shared its description, for
    ''' SummariseBrokenRules.
    ''' </summary>
    Public Class RuleCounter
        Public count As Integer
        Public rule As FENSALIXBrokenRule
    End Class

End Class
