Imports System.Text

''' <summary>
''' Words in document order. Previews treat neighbouring items as neighbouring words.
''' </summary>
Public Class FENSALIXSpellCheckWordList

    ''' <summary>
    ''' The preview string plus the inclusive position of the current word inside it.
    ''' </summary>
    Public Structure FENSALIXSpellingPreviewText
        Public strPreviewText As String
        Public intCurrentWordStartIndex As Integer
        Public intCurrentWordEndIndex As Integer
    End Structure

    Public Sub New()
        Me.Clear()
    End Sub

    ''' <summary>
    ''' Steps from intStartIndex, which is itself excluded, toward the left or right. Returns the
    ''' first word still shown: LeaveAsIs, or Replace with a non-blank replacement. Returns -1 when
    ''' none remains.
    ''' </summary>
    Private Function GetNextApplicableWordIndex(ByVal blnLeft As Boolean, ByVal intStartIndex As Integer) As Integer
        Dim intNextWord As Integer = intStartIndex
        If blnLeft Then
            intNextWord -= 1
        Else
            intNextWord += 1
        End If
        Do While (blnLeft AndAlso intNextWord >= 0) OrElse (Not blnLeft AndAlso intNextWord < m_lstWords.Count)
            If m_lstWords(intNextWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.LeaveAsIs Then
                'We found a word that is not deleted and not replaced.
                Return intNextWord

            ElseIf m_lstWords(intNextWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace AndAlso
                    Len(Trim(m_lstWords(intNextWord).ReplacementWord)) > 0 Then

                'We found a word that is replaced with a non-blank word.
                Return intNextWord
            End If
            If blnLeft Then
                intNextWord -= 1
            Else
                intNextWord += 1
            End If
        Loop

        Return -1
    End Function

    Public Function GetPreviewTextFromCurrentWord(ByVal intCurrentWord As Integer, ByVal intMaxNumberOfWordsInPreview As Integer) As FENSALIXSpellingPreviewText
        FENSALIXCheck.CheckWithinRange(1, Integer.MaxValue, intMaxNumberOfWordsInPreview, "intMaxNumberOfWordsInPreview")
        FENSALIXCheck.CheckWithinRange(0, m_lstWords.Count - 1, intCurrentWord, "intCurrentWord")
        ' The preview is centred on the current word, so that word must still be shown.
        FENSALIXCheck.CheckCondition(m_lstWords(intCurrentWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.LeaveAsIs OrElse
                                (m_lstWords(intCurrentWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace AndAlso
                                 Len(Trim(m_lstWords(intCurrentWord).ReplacementWord)) > 0),
                                "The current word must not be deleted or replaced with a blank word")

        'Start with the current word and add words to the left of the current word and
        'to the right of the current word until the number of words needed has been reached.
        Dim strTextWithWordInMIddle As FENSALIXSpellingPreviewText
        Dim strWord As String = ""

        ' A replaced word is shown by its replacement, not its original.
        If m_lstWords(intCurrentWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace Then
            'We found a word that is replaced with a non-blank word. Add the replacement word to the
            'strText
            strWord = m_lstWords(intCurrentWord).ReplacementWord
        Else
            strWord = m_lstWords(intCurrentWord).OriginalWord
        End If

        Dim sb As New StringBuilder(strWord)
        Dim intLeftWord As Integer = GetNextApplicableWordIndex(True, intCurrentWord)
        Dim intRightWord As Integer = GetNextApplicableWordIndex(False, intCurrentWord)
        Dim blnItemIsFoundLeft As Boolean = (intLeftWord >= 0)
        ' Positions are relative to sb, so they start as 0 and the word length minus 1.
        strTextWithWordInMIddle.intCurrentWordStartIndex = 0
        strTextWithWordInMIddle.intCurrentWordEndIndex = sb.Length - 1

        ' Adds up to max minus 1 more words, alternating left and right while both sides have
        ' words. When one side runs out, the other keeps supplying. With 11 this gives 5 on each
        ' side when available.
        If intLeftWord >= 0 OrElse intRightWord >= 0 Then
            For intNumberOfWordsInPreview As Integer = 1 To intMaxNumberOfWordsInPreview - 1
                If blnItemIsFoundLeft Then
                    'Add this word to the left of/before the current word and
                    'find the next word to the left of this word.
                    sb.Insert(0, " ")
                    strWord = ""

                    If m_lstWords(intLeftWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace Then
                        'We found a word that is replaced with a non-blank word. Add the replacement word to the
                        'strText
                        strWord = m_lstWords(intLeftWord).ReplacementWord
                    Else
                        strWord = m_lstWords(intLeftWord).OriginalWord
                    End If

                    sb.Insert(0, strWord)
                    ' Each word inserted on the left shifts the current word by its length plus
                    ' one space. Inserting "the" moves start from 0 to 4.
                    strTextWithWordInMIddle.intCurrentWordStartIndex += Len(strWord) + 1
                    strTextWithWordInMIddle.intCurrentWordEndIndex += Len(strWord) + 1
                    intLeftWord = GetNextApplicableWordIndex(True, intLeftWord)
                    ' Switch sides only if a right word exists; otherwise keep taking words from
                    ' the left.
                    If intRightWord >= 0 Then
                        'We have already found a word to the right of the current word, so add
                        'that word next.
                        blnItemIsFoundLeft = False
                    End If
                Else
                    'Add this word to the right of/after the current word and
                    'move to the next word to the right of the current word.
                    sb.Append(" ")
                    strWord = ""

                    If m_lstWords(intRightWord).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace Then
                        'We found a word that is replaced with a non-blank word. Add the replacement word to the
                        'strText
                        strWord = m_lstWords(intRightWord).ReplacementWord
                    Else
                        strWord = m_lstWords(intRightWord).OriginalWord
                    End If

                    sb.Append(strWord)
                    intRightWord = GetNextApplicableWordIndex(False, intRightWord)
                    If intLeftWord >= 0 Then
                        'We have already found a word to the left of the current word, so add
                        'that word next.
                        blnItemIsFoundLeft = True
                    End If
                End If

                'Have we added all words?
                If intLeftWord < 0 AndAlso intRightWord < 0 Then
                    'We have reached the end of the file. No more words to find.
                    Exit For
                End If
            Next
        End If

        strTextWithWordInMIddle.strPreviewText = sb.ToString()
        Return strTextWithWordInMIddle
    End Function

    Public Function GetPreviewTextFromCurrentWord(ByVal intCurrentWord As Integer) As FENSALIXSpellingPreviewText
        ' Eleven words: the current word plus up to ten around it.
        Return Me.GetPreviewTextFromCurrentWord(intCurrentWord, 11)
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            'Return the number of words in the list
            Return m_lstWords.Count
        End Get
    End Property

    Default Public Property Item(ByVal i As Integer) As FENSALIXSpellCheckWordItem
        Get
            FENSALIXCheck.CheckWithinRange(0, m_lstWords.Count - 1, i, "i")
            'Return a word item
            Return DirectCast(m_lstWords(i), FENSALIXSpellCheckWordItem)
        End Get
        Set(ByVal Value As FENSALIXSpellCheckWordItem)
            ' There is no range check here. List raises ArgumentOutOfRangeException for a bad
            ' index.
            m_lstWords(i) = Value
        End Set
    End Property

    Public Sub Clear()
        'Clear the list
        m_lstWords.Clear()
    End Sub

    Public Sub RemoveItem(ByVal i As Integer)
        FENSALIXCheck.CheckWithinRange(0, m_lstWords.Count - 1, i, "i")

        'Remove a word item
        m_lstWords.RemoveAt(i)
    End Sub

    Public Sub AddItem(ByVal item As FENSALIXSpellCheckWordItem)
        FENSALIXCheck.CheckNotNothing(item, "item")

        'Add a word item
        m_lstWords.Add(item)
    End Sub

    Public Sub AddItem(ByVal strOriginalWord As String, ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        'Add a word item
        Dim word As New FENSALIXSpellCheckWordItem(strOriginalWord, intWordStartIndex, intWordEndIndex)
        m_lstWords.Add(word)
    End Sub

    Public Sub InsertItem(ByVal Index As Integer, ByVal item As FENSALIXSpellCheckWordItem)
        ' Index must be an existing position, so this overload cannot append at Count and always
        ' fails on an empty list.
        FENSALIXCheck.CheckWithinRange(0, m_lstWords.Count - 1, Index, "Index")
        FENSALIXCheck.CheckNotNothing(item, "item")

        'Insert a word item
        m_lstWords.Insert(Index, item)
    End Sub

    Public Sub InsertItem(ByVal Index As Integer, ByVal strOriginalWord As String, ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
        Dim word As New FENSALIXSpellCheckWordItem(strOriginalWord, intWordStartIndex, intWordEndIndex)
        ' There is no range check here. List.Insert accepts 0 through Count.
        m_lstWords.Insert(Index, word)
    End Sub

    Private m_lstWords As New List(Of FENSALIXSpellCheckWordItem)

End Class
