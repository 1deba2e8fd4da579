' Finds the words to spell check in plain text and edits them in place. GetAllWords runs a word
' regex over Text, optionally skips words that begin inside a data-tag match, extends a word by a
' directly following period, filters all-caps words and words with digits according to the
' settings, and records inclusive indexes. ReplaceWord and DeleteWord change Text by those
' indexes, and escaping returns the text unchanged.
Imports System.Text.RegularExpressions

Public Class FENSALIXSpellCheckerPlainTextProcessor
    Inherits FENSALIXBaseSpellCheckerTextProcessor

    Public Sub New()
        MyBase.New()
        ' Adds these separators, including CR LF, to the list kept by the base class.
        Me.StringsThatSeparateWords.AddRange(New String() {",", ".", ";", ":", "(", ")", vbCrLf})
    End Sub

    Public Overrides Function GetAllWords() As FENSALIXSpellCheckWordList
        Dim lst As New FENSALIXSpellCheckWordList

        Dim mcDataTagList As MatchCollection = Nothing

        If Me.IgnoreDataTags Then
            mcDataTagList = FENSALIXGeneralDocumentRegExLibrary.DocumentTagRegEx.Matches(Me.Text)
        End If

        Dim mcWordList As MatchCollection = FENSALIXGeneralRegExLibrary.WordRegEx.Matches(Me.Text)
        For Each mWord As System.Text.RegularExpressions.Match In mcWordList
            Dim blnWithinDataTag As Boolean = False
            If mcDataTagList IsNot Nothing Then
                For Each mDataTag As System.Text.RegularExpressions.Match In mcDataTagList
                    ' Regex matches come in left-to-right order, so the scan can stop at the first
                    ' tag that starts after the word's last character. Only the word's first
                    ' character is tested against a tag's span.
                    If mDataTag.Index > (mWord.Index + mWord.Length - 1) Then

                        'We have passed the word location
                        Exit For
                    ElseIf mWord.Index >= mDataTag.Index AndAlso _
                            mWord.Index <= (mDataTag.Index + mDataTag.Length - 1) Then

                        blnWithinDataTag = True
                        Exit For
                    End If
                Next
            End If

            If blnWithinDataTag = False Then
                Dim intLen As Integer = mWord.Length
                Dim strWord As String = Me.Text.Substring(mWord.Index, intLen)
                ' If the match does not already end in a period and the next character of Text is
                ' one, that period is appended. For example, "etc" followed by "." becomes "etc."
                ' with length 4.
                If Not strWord.EndsWith(".") AndAlso Me.Text.Length > (mWord.Index + intLen) AndAlso Me.Text.Substring(mWord.Index + intLen, 1) = "." Then
                    strWord &= "."
                    intLen += 1
                End If
                If (Not Me.IgnoreAllCapsWords OrElse Not FENSALIXGeneralSpellCheckRegEx.IsWordAllCaps(strWord)) AndAlso
                        (Not Me.IgnoreWordsWithDigits OrElse Not FENSALIXGeneralSpellCheckRegEx.DoesWordIncludeDigits(strWord)) AndAlso _
                        strWord <> "." Then
                    ' The end index is inclusive: start plus length minus one.
                    lst.AddItem(strWord, mWord.Index, mWord.Index + (intLen - 1))
                End If
            End If
        Next

        Return lst
    End Function

    Protected Overrides Sub ReplaceWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer, ByVal strNewWord As String)
        ' The old word is removed first and the new word inserted at the same start, so all text
        ' after it shifts by the difference in length.
        Me.DeleteWord(intWordStartIndex, intWordEndIndex)
        Me.Text = Me.Text.Insert(intWordStartIndex, strNewWord)
    End Sub

    Protected Overrides Sub DeleteWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        ' The end index is inclusive, so the count is end minus start plus one. For example, 4 to
        ' 8 removes 5 characters.
        Me.Text = Me.Text.Remove(intWordStartIndex, intWordEndIndex - intWordStartIndex + 1)
    End Sub

    Protected Overrides Function EscapeReplacedText(ByVal strText As String) As String
        'Do nothing
        Return strText
    End Function

End Class
