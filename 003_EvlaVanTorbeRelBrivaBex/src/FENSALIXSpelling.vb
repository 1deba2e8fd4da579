Imports EvlaVan.TorbeRel.VallaDor

Namespace Global.EvlaVan.TorbeRel

    ''' <summary>
    ''' The spell checker behind FENSALIXSpellCheckCore: splits Text into words through the text
    ''' processor for its format, tests words against the word list (DictionaryFile, else the
    ''' custom dictionary feature, else the built-in list) and the user dictionary, suggests close
    ''' words, and hands the words to FENSALIXSpellingSuggestionForm.
    ''' </summary>
    Public Class FENSALIXSpelling

        Public Enum FENSALIXSpellCheckStatusEnum
            SpellingOK
            SpellingErrors
            Cancelled
        End Enum

        Public Enum FENSALIXSpellCheckerTextFormatEnum
            PlainText
            RTFText
            HTMLText
        End Enum

        ''' <summary>
        ''' The word list: one word per line. Proper nouns are held capitalised, other words in
        ''' lower case.
        ''' </summary>
        Public Class FENSALIXSpellingDictionary
            Private m_strDictionaryFile As String
            Private m_Words As HashSet(Of String)

            Public Property DictionaryFile As String
                Get
                    Return m_strDictionaryFile
                End Get
                Set(value As String)
                    If value <> m_strDictionaryFile Then m_Words = Nothing
                    m_strDictionaryFile = value
                End Set
            End Property

            Public ReadOnly Property Words As HashSet(Of String)
                Get
                    If m_Words Is Nothing Then
                        Dim strFile As String = m_strDictionaryFile
                        If Len(strFile) = 0 Then strFile = FENSALIXFeatures.CustomSpellingDictionary
                        Dim strText As String
                        If Len(strFile) > 0 Then
                            strText = System.IO.File.ReadAllText(strFile)
                        Else
                            strText = BrivaBex.My.Resources.DefaultSpellingDictionary
                        End If
                        m_Words = New HashSet(Of String)(strText.Split(New Char() {ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(w) w.Trim()), StringComparer.Ordinal)
                    End If
                    Return m_Words
                End Get
            End Property

            ''' <summary>
            ''' A word held in lower case may be written in any case; a capitalised one (a name)
            ''' must keep its capital, and may be written all in capitals.
            ''' </summary>
            Public Function Contains(ByVal Word As String) As Boolean
                If Words.Contains(Word) OrElse Words.Contains(Word.ToLowerInvariant()) Then Return True
                If Word.Length > 1 AndAlso Word = Word.ToUpperInvariant() Then
                    Return Words.Contains(Word.Substring(0, 1) & Word.Substring(1).ToLowerInvariant())
                End If
                Return False
            End Function
        End Class

        Public Event SpellCheckingComplete(sender As Object, e As BrivaBex.FENSALIXSpellingCompleteEventArgs)

        Friend m_Text As New System.Text.StringBuilder
        Private m_Status As FENSALIXSpellCheckStatusEnum = FENSALIXSpellCheckStatusEnum.SpellingOK
        Private m_TextFormat As FENSALIXSpellCheckerTextFormatEnum = FENSALIXSpellCheckerTextFormatEnum.PlainText
        Private m_Processor As FENSALIXBaseSpellCheckerTextProcessor = New FENSALIXSpellCheckerPlainTextProcessor
        Private ReadOnly m_Dictionary As New FENSALIXSpellingDictionary
        Private m_UserDictionary As FENSALIX_DictionaryDataTable

        Public Property MaxSuggestions As Integer = 25

        Public ReadOnly Property Dictionary As FENSALIXSpellingDictionary
            Get
                Return m_Dictionary
            End Get
        End Property

        ''' <summary>
        ''' Words users added ("Add to Dictionary"), saved to the database by the suggestion form.
        ''' </summary>
        Public ReadOnly Property UserDictionary As FENSALIX_DictionaryDataTable
            Get
                If m_UserDictionary Is Nothing Then m_UserDictionary = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DictionaryDataTable)()
                Return m_UserDictionary
            End Get
        End Property

        Public Property Text As String
            Get
                Return m_Text.ToString()
            End Get
            Set(value As String)
                m_Text.Length = 0
                m_Text.Append(value)
            End Set
        End Property

        Public ReadOnly Property Status As FENSALIXSpellCheckStatusEnum
            Get
                Return m_Status
            End Get
        End Property

        Public ReadOnly Property SpellCheckTextProcessor As FENSALIXBaseSpellCheckerTextProcessor
            Get
                Return m_Processor
            End Get
        End Property

        ''' <summary>
        ''' Choosing a format swaps the text processor; the word options carry over.
        ''' </summary>
        Public Property SpellCheckTextFormat As FENSALIXSpellCheckerTextFormatEnum
            Get
                Return m_TextFormat
            End Get
            Set(value As FENSALIXSpellCheckerTextFormatEnum)
                Dim Previous As FENSALIXBaseSpellCheckerTextProcessor = m_Processor
                Select Case value
                    Case FENSALIXSpellCheckerTextFormatEnum.RTFText
                        m_Processor = New FENSALIXSpellCheckerRTFTextProcessor
                    Case FENSALIXSpellCheckerTextFormatEnum.HTMLText
                        m_Processor = New FENSALIXSpellCheckerHTMLTextProcessor
                    Case Else
                        m_Processor = New FENSALIXSpellCheckerPlainTextProcessor
                End Select
                m_Processor.IgnoreWordsWithDigits = Previous.IgnoreWordsWithDigits
                m_Processor.IgnoreAllCapsWords = Previous.IgnoreAllCapsWords
                m_Processor.IgnoreDataTags = Previous.IgnoreDataTags
                m_TextFormat = value
            End Set
        End Property

        Public Property IgnoreDataTags As Boolean
            Get
                Return m_Processor.IgnoreDataTags
            End Get
            Set(value As Boolean)
                m_Processor.IgnoreDataTags = value
            End Set
        End Property

        Public Property IgnoreWordsWithDigits As Boolean
            Get
                Return m_Processor.IgnoreWordsWithDigits
            End Get
            Set(value As Boolean)
                m_Processor.IgnoreWordsWithDigits = value
            End Set
        End Property

        Public Property IgnoreAllCapsWords As Boolean
            Get
                Return m_Processor.IgnoreAllCapsWords
            End Get
            Set(value As Boolean)
                m_Processor.IgnoreAllCapsWords = value
            End Set
        End Property

        ''' <summary>
        ''' The word without the punctuation around it: "(teh," gives "teh".
        ''' </summary>
        Public Shared Function CleanWord(ByVal Word As String) As String
            If Word Is Nothing Then Return String.Empty
            Dim intStart As Integer = 0
            Dim intEnd As Integer = Word.Length - 1
            While intStart <= intEnd AndAlso Not Char.IsLetterOrDigit(Word(intStart))
                intStart += 1
            End While
            While intEnd >= intStart AndAlso Not Char.IsLetterOrDigit(Word(intEnd))
                intEnd -= 1
            End While
            Return Word.Substring(intStart, intEnd - intStart + 1)
        End Function

        Public Function TestWord(ByVal Word As String) As Boolean
            Dim strWord As String = CleanWord(Word)
            If strWord.Length = 0 Then Return True
            If IgnoreWordsWithDigits AndAlso FENSALIXGeneralSpellCheckRegEx.DoesWordIncludeDigits(strWord) Then Return True
            If IgnoreAllCapsWords AndAlso FENSALIXGeneralSpellCheckRegEx.IsWordAllCaps(strWord) Then Return True
            If m_Dictionary.Contains(strWord) Then Return True
            ' A possessive or plural with an apostrophe: "John's" is right when "John" is.
            If strWord.EndsWith("'s", StringComparison.OrdinalIgnoreCase) AndAlso m_Dictionary.Contains(strWord.Substring(0, strWord.Length - 2)) Then Return True
            If FENSALIXFeatures.AllowUserDictionary AndAlso UserDictionary.DoesWordExist(strWord) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Dictionary words one edit away (a letter dropped, added, changed or two swapped), then
        ''' two edits away, up to MaxSuggestions; a capitalised word gets capitalised suggestions.
        ''' </summary>
        Public Function GetWordSuggestions(ByVal Word As String) As ArrayList
            Dim lstResult As New ArrayList
            Dim strWord As String = CleanWord(Word)
            If strWord.Length = 0 OrElse MaxSuggestions <= 0 Then Return lstResult
            Dim strLower As String = strWord.ToLowerInvariant()
            Dim blnCapital As Boolean = Char.IsUpper(strWord(0))

            Dim lstFound As New List(Of String)
            Dim Add = Sub(Candidate As String)
                          For Each strForm As String In {Candidate, Char.ToUpperInvariant(Candidate(0)) & Candidate.Substring(1)}
                              If m_Dictionary.Words.Contains(strForm) AndAlso Not lstFound.Contains(strForm) AndAlso strForm <> strWord Then
                                  lstFound.Add(strForm)
                                  Exit For
                              End If
                          Next
                      End Sub
            Dim Edits1 As HashSet(Of String) = GetEdits(strLower)
            For Each strCandidate As String In Edits1
                If strCandidate.Length > 0 Then Add(strCandidate)
            Next
            If lstFound.Count < MaxSuggestions Then
                For Each strEdit As String In Edits1
                    For Each strCandidate As String In GetEdits(strEdit)
                        If strCandidate.Length > 0 Then Add(strCandidate)
                    Next
                    If lstFound.Count >= MaxSuggestions * 4 Then Exit For
                Next
            End If

            ' Closest first: fewer edits, then nearer in length, then alphabetical.
            For Each strFound As String In lstFound.OrderBy(Function(s) If(Edits1.Contains(s.ToLowerInvariant()), 0, 1)).ThenBy(Function(s) Math.Abs(s.Length - strWord.Length)).ThenBy(Function(s) s, StringComparer.OrdinalIgnoreCase).Take(MaxSuggestions)
                If blnCapital Then strFound = Char.ToUpperInvariant(strFound(0)) & strFound.Substring(1)
                If Not lstResult.Contains(strFound) Then lstResult.Add(strFound)
            Next
            Return lstResult
        End Function

        Private Shared Function GetEdits(ByVal Word As String) As HashSet(Of String)
            Const Letters As String = "abcdefghijklmnopqrstuvwxyz'-"
            Dim setEdits As New HashSet(Of String)
            For i As Integer = 0 To Word.Length
                Dim strLeft As String = Word.Substring(0, i)
                Dim strRight As String = Word.Substring(i)
                If strRight.Length > 0 Then setEdits.Add(strLeft & strRight.Substring(1))
                If strRight.Length > 1 Then setEdits.Add(strLeft & strRight(1) & strRight(0) & strRight.Substring(2))
                For Each c As Char In Letters
                    If strRight.Length > 0 Then setEdits.Add(strLeft & c & strRight.Substring(1))
                    setEdits.Add(strLeft & c & strRight)
                Next
            Next
            Return setEdits
        End Function

        ''' <summary>
        ''' Splits Text into words and shows the first unknown word; SpellingOK when every word is
        ''' known. The result reaches the caller through SpellCheckingComplete when the form closes.
        ''' </summary>
        Public Function SpellCheck(ByVal CallingForm As BrivaBex.CCCbaseForm) As FENSALIXSpellCheckStatusEnum
            m_Processor.Text = Me.Text
            m_Processor.Initialise()
            m_Status = FENSALIXSpellCheckStatusEnum.SpellingErrors
            Dim Result As FENSALIXSpellCheckStatusEnum = BrivaBex.FENSALIXSpellingSuggestionForm.StartSuggesting(Me, CallingForm)
            If Result <> FENSALIXSpellCheckStatusEnum.SpellingErrors Then m_Status = Result
            Return Result
        End Function

        ''' <summary>
        ''' Called by the suggestion form when it finishes: complete means the text (possibly
        ''' rebuilt) is to be used.
        ''' </summary>
        Public Sub OnSpellCheckerComplete(ByVal IsComplete As Boolean)
            m_Status = If(IsComplete, FENSALIXSpellCheckStatusEnum.SpellingOK, FENSALIXSpellCheckStatusEnum.SpellingErrors)
            RaiseEvent SpellCheckingComplete(Me, New BrivaBex.FENSALIXSpellingCompleteEventArgs(IsComplete))
        End Sub

    End Class

End Namespace
