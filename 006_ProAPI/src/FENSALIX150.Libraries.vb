Imports System.ComponentModel.Design
Imports System.Text.RegularExpressions

Public Class FENSALIXCheck

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <param name="ConditionDescription"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckCondition(ByVal Condition As Boolean, ByVal ConditionDescription As String)
        CheckCondition(Condition, Nothing, ConditionDescription)
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <param name="ConditionDescriptionWithFormat"></param>
    ''' <param name="ConditionFormatArgs">A value to pass to the ConditionDescriptionWithFormat parameter</param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckCondition(ByVal Condition As Boolean, ByVal ConditionDescriptionWithFormat As String, ByVal ParamArray ConditionFormatArgs() As Object)
        CheckCondition(Condition, Nothing, ConditionDescriptionWithFormat, ConditionFormatArgs)
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, the specified exception will be thrown.
    ''' </summary>
    ''' <param name="Condition"></param>
    ''' <param name="ExceptionToThrow"></param>
    ''' <param name="ConditionDescriptionWithFormat"></param>
    ''' <param name="ConditionFormatArgs">A value to pass to the ConditionDescriptionWithFormat parameter</param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckCondition(ByVal Condition As Boolean, ByVal ExceptionToThrow As Exception, ByVal ConditionDescriptionWithFormat As String, ByVal ParamArray ConditionFormatArgs() As Object)
        If Condition = False Then
            If ExceptionToThrow IsNot Nothing Then
                Throw ExceptionToThrow
            Else
                Throw New Exception(String.Format("The application's internal validation has failed the check condition: {0} - '{1}'", vbNewLine, String.Format(ConditionDescriptionWithFormat, ConditionFormatArgs)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="ExpectedValue"></param>
    ''' <param name="ActualValue"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckEquals(ByVal ExpectedValue As String, ByVal ActualValue As String, ByVal ValueName As String)
        If ExpectedValue Is Nothing Then ExpectedValue = String.Empty
        If ActualValue Is Nothing Then ActualValue = String.Empty
        ExpectedValue = FENSALIXStringLibrary.FixString(ExpectedValue)
        ActualValue = FENSALIXStringLibrary.FixString(ActualValue)
        If String.Equals(ExpectedValue, ActualValue, StringComparison.OrdinalIgnoreCase) = False Then
            If Len(ExpectedValue) > 30 Then
                If Len(ExpectedValue) = Len(ActualValue) Then
                    ' Show a concise area of difference.
                    Dim intDifferenceStart As Integer? = Nothing
                    For intIndex As Integer = 0 To ExpectedValue.Length - 1
                        If ActualValue.Length <= intIndex Then
                            If intDifferenceStart.HasValue Then
                                StringNotMatching(ExpectedValue, ActualValue, ValueName, intIndex, intDifferenceStart.Value)
                            End If
                        ElseIf String.Equals(ExpectedValue(intIndex), ActualValue(intIndex), StringComparison.OrdinalIgnoreCase) = False Then
                            If intDifferenceStart.HasValue = False Then
                                intDifferenceStart = intIndex
                            End If
                            If intDifferenceStart.HasValue Then
                                If intIndex >= intDifferenceStart.Value + 50 Then
                                    StringNotMatching(ExpectedValue, ActualValue, ValueName, intIndex, intDifferenceStart.Value)
                                End If
                            End If
                        Else
                            If intDifferenceStart.HasValue Then
                                StringNotMatching(ExpectedValue, ActualValue, ValueName, intIndex, intDifferenceStart.Value)
                            End If
                        End If
                    Next
                    If intDifferenceStart.HasValue Then
                        StringNotMatching(ExpectedValue, ActualValue, ValueName, ExpectedValue.Length, intDifferenceStart.Value)
                    End If
                Else
                    CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
                End If
            Else
                CheckCondition(False, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
            End If
        End If
    End Sub

    Private Shared Sub StringNotMatching(ExpectedValue As String, ActualValue As String, ValueName As String, intDifferenceEnd As Integer, intDifferenceStart As Integer)
        Dim strExpectedDifference As String = ExpectedValue.Substring(intDifferenceStart, intDifferenceEnd - intDifferenceStart)
        Dim strActualDifference As String = ActualValue.Substring(intDifferenceStart, intDifferenceEnd - intDifferenceStart)

        Dim intDifferenceExample_Start As Integer = intDifferenceStart - 10
        Dim intDifferenceExample_End As Integer = intDifferenceEnd + 10
        If intDifferenceExample_Start < 0 Then intDifferenceExample_Start = 0
        If intDifferenceExample_End > Len(ActualValue) Then intDifferenceExample_End = Len(ActualValue)
        Dim strDifferenceExampleValue As String = ActualValue.Substring(intDifferenceExample_Start, intDifferenceExample_End - intDifferenceExample_Start)

        CheckCondition(False, "Value of '{2}' is not valid starting at character position {3}: '{1}' (Expected to equal '{0}')   Area of difference: {4}", strExpectedDifference, strActualDifference, ValueName, intDifferenceStart, strDifferenceExampleValue)
    End Sub


    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="ExpectedValue"></param>
    ''' <param name="ActualValue"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckEquals(ByVal ExpectedValue As Int32, ByVal ActualValue As Int32, ByVal ValueName As String)
        CheckCondition(ExpectedValue = ActualValue, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="ExpectedValue"></param>
    ''' <param name="ActualValue"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckEquals(ByVal ExpectedValue As Guid, ByVal ActualValue As Guid, ByVal ValueName As String)
        CheckCondition(ExpectedValue.Equals(ActualValue), "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="ExpectedValue"></param>
    ''' <param name="ActualValue"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckEquals(ByVal ExpectedValue As Boolean, ByVal ActualValue As Boolean, ByVal ValueName As String)
        CheckCondition(ExpectedValue = ActualValue, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
    End Sub

    ''' <summary>
    ''' Checks that the provided boolean condition is true. Otherwise, an exception will be thrown.
    ''' </summary>
    ''' <param name="ExpectedValue"></param>
    ''' <param name="ActualValue"></param>
    ''' <param name="ValueName"></param>
    ''' <remarks></remarks>
    <DebuggerStepThrough()> _
    Public Shared Sub CheckEquals(ByVal ExpectedValue As Date, ByVal ActualValue As Date, ByVal ValueName As String)
        CheckCondition(ExpectedValue = ActualValue, "Value of '{2}' is not valid: '{1}' (Expected to equal '{0}')", ExpectedValue, ActualValue, ValueName)
    End Sub

End Class

Public Class FENSALIXStringLibrary

    ''' <summary>
    ''' Ensures the beginning and end of a sub-string must start and end with the same string (such as quote marks, brackets, etc).
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="EnclosingString">The string which encloses the Value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringIsEnclosed(Value As String, EnclosingString As String) As String
        Return EnsureStringIsEnclosed(Value, EnclosingString, EnclosingString)
    End Function

    ''' <summary>
    ''' Ensures the beginning and end of a sub-string must start and end with the supplied strings (such as brackets, quote marks, beginning and end tags, etc).
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="StartString">The string which starts the Value string</param>
    ''' <param name="EndString">The string which ends the Value string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringIsEnclosed(Value As String, StartString As String, EndString As String) As String
        If Value Is Nothing Then Value = ""
        If StartString Is Nothing Then StartString = ""
        If EndString Is Nothing Then EndString = ""
        If Value.StartsWith(StartString) = False OrElse Value.EndsWith(EndString) = False OrElse Len(Value) = 0 Then
            Value = StartString & Value & EndString
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Ensures the string does not begin or end with the same string (such as quote marks, brackets, etc).
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="EnclosingString">The string which encloses the Value</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringIsNotEnclosed(Value As String, EnclosingString As String) As String
        Return EnsureStringIsNotEnclosed(Value, EnclosingString, EnclosingString)
    End Function

    ''' <summary>
    ''' Ensures the string does not begin or end with the supplied strings (such as brackets, quote marks, beginning and end tags, etc).
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="StartString">The string which starts the Value string</param>
    ''' <param name="EndString">The string which ends the Value string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringIsNotEnclosed(Value As String, StartString As String, EndString As String) As String
        If Value Is Nothing Then Value = ""
        If StartString Is Nothing Then StartString = ""
        If EndString Is Nothing Then EndString = ""
        If Len(Value) >= Len(StartString) + Len(EndString) Then
            If Value.StartsWith(StartString, StringComparison.OrdinalIgnoreCase) AndAlso Value.EndsWith(EndString, StringComparison.OrdinalIgnoreCase) Then
                Value = Value.Substring(Len(StartString), Len(Value) - (Len(StartString) + Len(EndString)))
            End If
        End If
        Return Value
    End Function

    ''' <summary>
    ''' Allows you to find a phrase within a string, and replace that phrase (ignoring differneces in the number of spaces). Words must exist seperated by at least one space in the checked string, in the exact same order to be replaced. Returns the string with any deleting/replacing done.
    ''' </summary>
    ''' <param name="StringIn">The string to be checked (and have the phrase cropped from it)</param>
    ''' <param name="StringToReplace">A string containing the word/phrase to be cropped from the StringIn string (words ignoring white spaces)</param>
    ''' <param name="ReplaceWith">A string to be inserted into the string where the words of StringToReplace used to be.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function StringsReplace(ByVal StringIn As String, ByVal StringToReplace As String, ByVal ReplaceWith As String) As String
        'Performs a search and replace which ignores differences in blank spaces.
        'example: search for  "hello world" in "abc hello    world    def"  would return a hit at position 7 due to differences in numbers of spaces

        Dim arrStrings() As String = StringToReplace.Split(" "c)
        Dim arrCharacters() As Char = StringIn.ToCharArray
        Dim arrSubStrings As New List(Of String)
        Dim strCurrentSubString As String = ""
        Dim blnInWhiteSpace As Boolean = False
        For intIndex As Integer = 0 To arrCharacters.Length - 1
            Dim blnIsWhiteSpace As Boolean = False
            Select Case arrCharacters(intIndex)
                Case " "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab
                    blnIsWhiteSpace = True
                Case Else
            End Select
            If blnIsWhiteSpace Then
                strCurrentSubString &= arrCharacters(intIndex)
                blnInWhiteSpace = True
            Else
                If blnInWhiteSpace Then
                    blnInWhiteSpace = False
                    arrSubStrings.Add(strCurrentSubString)
                    strCurrentSubString = ""
                    strCurrentSubString &= arrCharacters(intIndex)
                Else
                    blnInWhiteSpace = False
                    strCurrentSubString &= arrCharacters(intIndex)
                End If
            End If
            If intIndex = arrCharacters.Length - 1 Then arrSubStrings.Add(strCurrentSubString)
        Next

        Dim intWordsFound As Integer = 0
        For intIndex As Integer = 0 To arrSubStrings.Count - 1
            Dim strWord As String = arrSubStrings(intIndex)

            Dim strWordWithoutPunctuation As String = strWord
            Dim arrCharactersBeforeWord As Char() = strWord.ToCharArray
            For intIndexBackwards As Integer = arrCharactersBeforeWord.Length - 1 To 0 Step -1
                Select Case arrCharactersBeforeWord(intIndexBackwards)
                    Case " "c, ControlChars.Cr, ControlChars.Lf, ControlChars.Tab
                        Continue For
                    Case Else
                        strWordWithoutPunctuation = strWord.Substring(0, intIndexBackwards + 1)
                End Select
                Exit For
            Next

            Dim strPhraseWord As String = arrStrings(intWordsFound)
            If strPhraseWord.Equals(strWordWithoutPunctuation, StringComparison.OrdinalIgnoreCase) = True Then
                intWordsFound += 1
            Else
                Dim intMatched As Integer = intWordsFound
                intWordsFound = 0
                For intLength As Integer = intMatched To 1 Step -1
                    Dim blnPrefixMatches As Boolean = arrStrings(intLength - 1).Equals(strWordWithoutPunctuation, StringComparison.OrdinalIgnoreCase)
                    For intOffset As Integer = 0 To intLength - 2
                        If arrStrings(intOffset).Equals(arrStrings(intMatched - intLength + 1 + intOffset), StringComparison.OrdinalIgnoreCase) = False Then blnPrefixMatches = False
                    Next
                    If blnPrefixMatches Then
                        intWordsFound = intLength
                        Exit For
                    End If
                Next
            End If

            If intWordsFound = arrStrings.Length Then   'Match!
                Dim strNewStringBeforeToReplace As String = ""
                For intIndexPhrase As Integer = 0 To intIndex - arrStrings.Length
                    strNewStringBeforeToReplace &= arrSubStrings(intIndexPhrase)
                Next
                strNewStringBeforeToReplace &= ReplaceWith
                strNewStringBeforeToReplace &= " "
                For intIndexPhrase As Integer = intIndex + 1 To arrSubStrings.Count - 1
                    strNewStringBeforeToReplace &= arrSubStrings(intIndexPhrase)
                Next
                Return strNewStringBeforeToReplace
            End If
        Next

        Return StringIn
    End Function

    ''' <summary>
    ''' Fixes a string to have a standieresed "Carraige Return Line Feed" line endings for use as text in XML requests or other key-functional descriptions
    ''' </summary>
    ''' <param name="str">The string to be checked</param>
    ''' <returns>A string which has had the line endings fixed</returns>
    ''' <remarks></remarks>
    Public Shared Function FixString(str As String) As String
        'Many items fail to pass tests due to a difference in line endings between Linux and Windows.  This function simply ensures they are standardized.
        If Len(str) > 0 Then
            str = str.Replace(vbCrLf, vbCr)
            str = str.Replace(vbLf, vbCr)
            str = str.Replace(vbCr, vbCrLf)
            str = Trim(str)
        End If
        Return str
    End Function

End Class
