''' <summary>
''' Compiles a textual phonetic rule pattern into flags and a per-character bitmask table on the
''' rule. Each condition position in the pattern gets its own bit, so Condition at a character's
''' code holds one bit for every position that character may fill. Parenthesised characters share a
''' single position as alternatives.
''' </summary>
Public NotInheritable Class FENSALIXPhoneticUtility

    Public Shared Sub EncodeRule(ByVal RuleText As String, ByRef Rule As FENSALIXPhoneticRule)
        Dim Grouping, AddToGroup As Boolean
        Dim Group() As Char
        Dim I, GChar, J As Integer

        ' Bits are only ORed in below, so the table is cleared first. The flags, ConsumeCount and
        ' ConditionCount are not reset and keep whatever the caller passed in.
        For I = 0 To Rule.Condition.Length - 1
            Rule.Condition(I) = 0
        Next I

        Grouping = False
        AddToGroup = False
        ReDim Group(199)
        GChar = 0
        ' For example, "A(BC)" with a starting ConditionCount of 0 sets Condition('A') to 1, sets
        ' both Condition('B') and Condition('C') to 2, and leaves ConditionCount at 2.
        For Each K As Char In RuleText
            Select Case K
                Case "("c
                    Grouping = True
                Case ")"c
                    AddToGroup = True
                Case "^"c
                    Rule.BeginningOnly = True
                Case "$"c
                    Rule.EndOnly = True
                Case "-"c
                    Rule.ConsumeCount += 1
                Case "<"c
                    Rule.ReplaceMode = True
                Case "0"c To "9"c
                    ' Each digit overwrites Priority, so only the last digit counts: "12" gives 2.
                    Rule.Priority = Integer.Parse(K.ToString(System.Globalization.CultureInfo.CurrentUICulture))
                Case Else
                    If Grouping Then
                        Group(GChar) = K
                        GChar = GChar + 1
                    Else
                        AddToGroup = True
                    End If
            End Select
            ' A plain character or a closing parenthesis completes one condition position.
            If AddToGroup Then
                If Grouping Then
                    For J = 0 To GChar - 1
                        Rule.Condition(AscW(Group(J))) = Rule.Condition(AscW(Group(J))) Or (1 << Rule.ConditionCount)
                    Next J
                    Grouping = False
                    GChar = 0
                Else
                    Rule.Condition(AscW(K)) = Rule.Condition(AscW(K)) Or (1 << Rule.ConditionCount)
                End If
                AddToGroup = False
                ' The next position gets the next bit.
                Rule.ConditionCount = Rule.ConditionCount + 1
            End If
        Next K
    End Sub

End Class
