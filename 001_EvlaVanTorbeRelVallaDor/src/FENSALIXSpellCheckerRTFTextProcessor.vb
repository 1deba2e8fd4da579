Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' Finds words in RTF by mapping the runs of plain text between markup back to positions in the raw
''' RTF text.
''' </summary>
Public Class FENSALIXSpellCheckerRTFTextProcessor
    Inherits FENSALIXBaseSpellCheckerTextProcessor

    Public Sub New()
        MyBase.New()
        Me.StringsThatSeparateWords.AddRange(New String() {",", ".", ";", ":", "(", ")", vbCrLf})
    End Sub

    Public Overrides Property Text As String
        Get
            Return MyBase.Text
        End Get
        Set(value As String)
            MyBase.Text = value
            ' This runs on every assignment, so Text read back can differ from the value set. Word
            ' indices refer to the processed text.
            Me.PreProcessText()
        End Set
    End Property

    Private Sub AddWordToList(ByVal lst As FENSALIXSpellCheckWordList, ByVal strWord As String, ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        ' Blank or whitespace-only fragments are dropped before the caps and digits filters.
        If Len(Trim(strWord)) > 0 Then
            If (Not Me.IgnoreAllCapsWords OrElse Not FENSALIXGeneralSpellCheckRegEx.IsWordAllCaps(strWord)) AndAlso
                (Not Me.IgnoreWordsWithDigits OrElse Not FENSALIXGeneralSpellCheckRegEx.DoesWordIncludeDigits(strWord)) Then
                lst.AddItem(strWord, intWordStartIndex, intWordEndIndex)
            End If
        End If
    End Sub

    Public Overrides Function GetAllWords() As FENSALIXSpellCheckWordList
        Dim t As New FENSALIXTextExtractor

        ' Each expression marks a span that is not readable text and is left out of the plain-text
        ' map.
        t.AddRegularExpressions(CCCRTFRegExLibrary.BlipTagRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.PictureTagRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.DrawingObjectRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.DocumentInfoRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.DocumentStyleSheetRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.StartingRTFTagSectionRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.OtherRTFCodeRegEx)
        t.AddRegularExpressions(CCCRTFRegExLibrary.OtherRTFCode2RegEx)
        ' Data tags are excluded from the map only when IgnoreDataTags is set.
        If Me.IgnoreDataTags Then
            t.AddRegularExpressions(FENSALIXGeneralDocumentRegExLibrary.DocumentTagRegEx)
        End If
        t.AddRegularExpressions(CCCRTFRegExLibrary.UnescapedBraceRegEx)

        ' Each entry is the start and length of one plain-text run in Me.Text. Markup inside a
        ' word splits the word across several runs.
        Dim arrTextMap() As FENSALIXPlainTextLocation = t.GetPlainTextMappingTable(Me.Text)

        Dim lst As New FENSALIXSpellCheckWordList
        Dim sb As New StringBuilder
        Dim intStartIndex As Integer = -1
        Dim intEndIndex As Integer = -1
        ' sb holds a word that may continue into the next run. intStartIndex and intEndIndex are
        ' -1 while no word is pending.
        For i As Integer = 0 To arrTextMap.Length - 1
            Dim intLocationStartIndex As Integer = arrTextMap(i).StartIndex
            Dim strText As String = Me.Text.Substring(arrTextMap(i).StartIndex, arrTextMap(i).Length)

            If Len(strText) > 0 Then
                ' The last run never leaves its final match pending, because blnIsLastCharALetter
                ' is forced False there.
                Dim mc As MatchCollection = FENSALIXGeneralRegExLibrary.WordRegEx.Matches(strText)

                'NOTE: If the last character in strText is a letter, then strText is a partial word.
                '      Flag this case for special handling below.
                Dim blnIsLastCharALetter As Boolean = (i < arrTextMap.Length - 1 AndAlso FENSALIXGeneralRegExLibrary.WordRegEx.Matches(strText(strText.Length - 1)).Count > 0)

                'Special code in case the first character in strText is not a letter, meaning that
                'a previously found partial word is complete.
                If sb.Length > 0 AndAlso _
                        FENSALIXGeneralRegExLibrary.WordRegEx.Matches(strText(0)).Count = 0 Then

                    'Add the word.
                    Me.AddWordToList(lst, sb.ToString(), intStartIndex, intEndIndex)

                    'Clear the stringbuilder for use in the main routine below.
                    sb.Length = 0
                    ' The pending word was closed because this run starts with a non-word
                    ' character.
                    intStartIndex = -1
                    intEndIndex = -1
                End If

                For j As Integer = 0 To mc.Count - 1
                    ' The start comes only from a word's first fragment, while the end moves with
                    ' each fragment. A split word's range therefore also covers the markup between
                    ' its fragments.
                    If intStartIndex < 0 Then
                        'This is the beginning of the word
                        intStartIndex = mc(j).Index + intLocationStartIndex
                    End If
                    'This is the end of the word (assume for now)
                    intEndIndex = intLocationStartIndex + (mc(j).Index + mc(j).Length) - 1

                    'Add this substring to the word
                    sb.Append(strText.Substring(mc(j).Index, mc(j).Length))

                    'NOTE: In order to avoid duplicate sightings of words, the last sighting of any
                    '      word (within a text location) is ignored. However, it is acceptable to consider
                    '      the last sighting of any word, if the text location contains the entire word.
                    If j < mc.Count - 1 OrElse
                       (j = mc.Count - 1 AndAlso Not blnIsLastCharALetter) Then

                        'Add the word.
                        Me.AddWordToList(lst, sb.ToString(), intStartIndex, intEndIndex)

                        'Clear the stringbuilder for use in the next word.
                        sb.Length = 0
                        intStartIndex = -1
                        intEndIndex = -1
                    End If
                Next
            End If
        Next

        'Special code in case the loop above ends in the middle of processing a word;
        'This happens if the last character in the last text location is a letter.
        'Keep in mind this may be a continuation of a partial word or a new partial word.
        If sb.Length > 0 Then
            'Add the word.
            Me.AddWordToList(lst, sb.ToString(), intStartIndex, intEndIndex)

            'Clear the stringbuilder for use in the next word.
            sb.Length = 0
            intStartIndex = -1
            intEndIndex = -1
        End If

        Return lst
    End Function

    Protected Overrides Sub ReplaceWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer, ByVal strNewWord As String)
        ' For a word split across runs, this range includes the RTF markup that lay between its
        ' fragments.
        Dim strOldWord As String = Me.Text.Substring(intWordStartIndex, intWordEndIndex - intWordStartIndex + 1)
        Dim sb As New StringBuilder
        ' Markup matched inside the old range is kept and placed before the new word, so
        ' formatting codes within a split word survive the edit.
        Dim mc As MatchCollection = FENSALIXSpellCheckerRegExLibrary.RTFRegExReplaceTags.Matches(strOldWord)
        For Each m As System.Text.RegularExpressions.Match In mc
            sb.Append(strOldWord.Substring(m.Index, m.Length))
        Next
        sb.Append(strNewWord)
        Me.Text = Me.Text.Remove(intWordStartIndex, intWordEndIndex - intWordStartIndex + 1)
        Me.Text = Me.Text.Insert(intWordStartIndex, sb.ToString())
    End Sub

    Protected Overrides Sub DeleteWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        ' Deleting is replacing with an empty string, so markup inside the word's range is still
        ' kept.
        Me.ReplaceWord(intWordStartIndex, intWordEndIndex, "")
    End Sub

    ''' <summary>
    ''' Backslash and braces are RTF control characters, so each one gets a leading backslash. For
    ''' example, "a{b}" becomes "a\{b\}".
    ''' </summary>
    Protected Overrides Function EscapeReplacedText(ByVal strText As String) As String
        Dim sb As New StringBuilder
        For i As Integer = 0 To Len(strText) - 1
            Dim chr As Char = strText.Chars(i)
            If chr = "\" OrElse chr = "{" OrElse chr = "}" Then
                sb.Append("\"c)
            End If
            sb.Append(chr)
        Next
        Return sb.ToString()
    End Function

    Private Sub PreProcessText()
        ' Each match becomes its first group followed by a space.
        MyBase.Text = FENSALIXSpellCheckerRegExLibrary.SpaceRTFRegEx.Replace(MyBase.Text, "$1 ")
    End Sub

End Class
