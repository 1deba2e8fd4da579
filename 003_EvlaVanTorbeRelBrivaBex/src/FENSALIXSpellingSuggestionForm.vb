' Runs an interactive spell-check pass over a word list held by a FENSALIXSpelling instance,
' stopping on each unknown or doubled word and letting the user ignore, replace, delete or add it
' to the user dictionary. StartSuggesting builds the form, which starts at index -1, and calls
' FindNextBadWord before showing it, so the form opens on the first bad word. Each button records
' an action on the current word item and then calls FindNextBadWord again. The form closes with OK
' when no bad words remain. On close, the change and ignore counters plus the cancelled flag
' decide whether the text is rebuilt from the word list and how the checker's completion event is
' raised. The user dictionary is saved on every close attempt.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXSpellCheckWordItem

Public Class FENSALIXSpellingSuggestionForm
    Inherits CCCbaseForm

#Region "Help"

    ''' <inheritdocs />
    Public Overrides Function GetHelpAdditionalContextDataSourceIDs() As IEnumerable(Of Guid)
        ' Empty when there is no calling form; otherwise the help data sources default to those of
        ' the form that started the spell check.
        Dim lstToReturn As New List(Of Guid)
        If CallingForm IsNot Nothing Then
            lstToReturn.AddRange(FENSALIXHelpContextPanel.GetContextDefaultDataSourceIDs(CallingForm))
        End If
        Return lstToReturn
    End Function

    ''' <inheritdocs />
    Public Overrides Function GetHelpAdditionalContexts() As IEnumerable(Of String)
        ' Same pattern as the data source IDs: help contexts are borrowed from the calling form
        ' when there is one.
        Dim lstToReturn As New List(Of String)
        If CallingForm IsNot Nothing Then
            lstToReturn.AddRange(FENSALIXHelpContextPanel.GetHelpDefaultContexts(CallingForm))
        End If
        Return lstToReturn
    End Function

#End Region

    ''' <summary>
    ''' Set by FindNextBadWord for the word it stopped on, and read by UpdateDisplay to choose
    ''' between the doubled-word and unknown-word layout.
    ''' </summary>
    Private m_blnCurrentWordIsDoubledWord As Boolean = False

    Private m_InvalidWords As List(Of String) = New List(Of String)    'only words checked as words
    ''' <summary>
    ''' Holds cleaned words from Ignore All. ArrayList.Contains compares strings by value and case,
    ''' so "Foo" and "foo" are separate entries.
    ''' </summary>
    Private m_IgnoreWords As New ArrayList
    Private m_SpellChecker As FENSALIXSpelling = Nothing
    ''' <summary>
    ''' Position in the word list. It starts at -1, which AtEndOfWords treats as past the end, and
    ''' FindNextBadWord moves it forward one step before testing.
    ''' </summary>
    Private m_intWordIndex As Integer = 0
    ''' <summary>
    ''' Counts every word marked Replace or Delete. Replace All adds one per matching word, not one
    ''' per click. FormClosing uses it to decide whether the text must be rebuilt.
    ''' </summary>
    Private m_intNumberOfChanges As Integer = 0
    Private m_intNumberOfIgnores As Integer = 0
    ''' <summary>
    ''' Starts True, so any close that does not come from reaching the end of the words is handled
    ''' as a cancel in FormClosing.
    ''' </summary>
    Private m_blnCancelled As Boolean = True
    ''' <summary>
    ''' When True, StartSuggesting shows the form modally and can report Cancelled; otherwise it
    ''' opens as a child of the calling form and returns at once.
    ''' </summary>
    Public Shared Property UseDialogForSpellChecker As Boolean = False
    ''' <summary>
    ''' Shared rather than per form, so it holds the result of whichever spell check most recently
    ''' set it.
    ''' </summary>
    Public Shared Property Status As FENSALIXSpelling.FENSALIXSpellCheckStatusEnum

#Region "Properites"

    ''' <summary>
    ''' Nothing whenever the index is outside the word list, both before the first FindNextBadWord
    ''' and after the last one. Callers check for Nothing instead of checking the index.
    ''' </summary>
    Private ReadOnly Property CurrentWordItem As FENSALIXSpellCheckWordItem
        Get
            If AtEndOfWords Then
                Return Nothing
            Else
                Return m_SpellChecker.SpellCheckTextProcessor.WordList.Item(m_intWordIndex)
            End If
        End Get
    End Property

    Private ReadOnly Property CurrentWord As String
        Get
            If CurrentWordItem IsNot Nothing Then
                Return CurrentWordItem.OriginalWord
            Else
                Return String.Empty
            End If
        End Get
    End Property

    ''' <summary>
    ''' The cleaned form is what the title, status strip, suggestion lookup, Ignore All list and Add
    ''' button use. CurrentWord keeps the raw text, which is used for validation and doubled-word
    ''' comparison.
    ''' </summary>
    Private ReadOnly Property CurrentWordCleaned As String
        Get
            If CurrentWordItem IsNot Nothing Then
                Return FENSALIXSpelling.CleanWord(CurrentWordItem.OriginalWord)
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Private ReadOnly Property CurrentWordIsDoubledWord As Boolean
        Get
            Return m_blnCurrentWordIsDoubledWord
        End Get
    End Property

#End Region

    ''' <summary>
    ''' With no arguments it blanks the word label and shows "Word: 0 of 0". UpdateDisplay passes a
    ''' 1-based number, so index 2 of 12 words shows "Word: 3 of 12".
    ''' </summary>
    Private Sub SetStatusStrip(Optional ByVal strWord As String = "", Optional ByVal intWordNumber As Integer = 0, Optional ByVal intWordCount As Integer = 0)

        ' Set tooltips for the labels
        stsWord.Text = strWord
        stsWord.ToolTipText = stsWord.Text
        stsWordNumber.Text = String.Format("Word: {0} of {1}", intWordNumber, intWordCount.ToString(Globalization.CultureInfo.CurrentUICulture))
        stsWordNumber.ToolTipText = stsWordNumber.Text
    End Sub

    ''' <summary>
    ''' A suggestion that is still selected and matches the text box exactly is accepted without a
    ''' dictionary lookup. Any other text is tested, and an unknown word is used only if the user
    ''' confirms. A False result makes Replace and Replace All exit without changing anything.
    ''' </summary>
    Private Function CheckUserEnteredWord(ByVal CallingControl As Windows.Forms.Control) As Boolean

        Dim strText As String = txtReplaceWith.Text

        'check if the user has explicitly selected the word in the suggestions list
        If lstSuggestions.SelectedIndex >= 0 Then
            If CStr(lstSuggestions.SelectedItem) = strText Then
                'this is a valid word
                Return True
            End If
        End If

        'check if the word is in the dictionary
        If m_SpellChecker.TestWord(strText) = False Then
            Return FENSALIXMessagePresentation.ShowAskQuestion(String.Format("The word '{0}' is not in the dictionary, do you want to use it anyway?", strText), "Unknown Word", Me, CallingControl)

        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Walks backward from the word before intStartIndex. AndAlso binds tighter than OrElse, so an
    ''' index qualifies when its action is LeaveAsIs, or when it is Replace with a non-blank
    ''' replacement. Deleted words are skipped. Returns -1 when none qualifies, for example when
    ''' intStartIndex is 0.
    ''' </summary>
    Private Function FindPreviousWordIndexNotDeleted(ByVal intStartIndex As Integer) As Integer

        For intIndex As Integer = intStartIndex - 1 To 0 Step -1
            If m_SpellChecker.SpellCheckTextProcessor.WordList(intIndex).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.LeaveAsIs OrElse m_SpellChecker.SpellCheckTextProcessor.WordList(intIndex).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace AndAlso Len(Trim(m_SpellChecker.SpellCheckTextProcessor.WordList(intIndex).ReplacementWord)) > 0 Then
                Return intIndex
            End If
        Next intIndex

        Return -1

    End Function

    ''' <summary>
    ''' Valid lets FindNextBadWord move on; Misspelt and Doubled stop it and set different titles
    ''' and buttons.
    ''' </summary>
    Private Enum CurrentWordStatusEnum
        Valid
        Misspelt
        Doubled
    End Enum

    ''' <summary>
    ''' The whole word is tried first. If it fails, the word is split and its parts are tested, and
    ''' it counts as valid only when every part passes.
    ''' </summary>
    Private Function IsCurrentWordValid_TestWord(ByVal Word As String) As Boolean

        ' Test the word using the spell checker, but we also want to test it in split instances
        If m_SpellChecker.TestWord(Word) Then
            Return True
        End If

        ' Check if the word is valid even if we check its components
        ' First, check if it is an email address
        If Word.Contains(".") Then

            'test each part of any word seperated by the '.' as valid with or without the '.' itself.
            Dim strWords As String() = Word.Split("."c)
            ' Empty parts from leading, trailing or repeated dots are skipped. "example.com" tests
            ' "example" and "com". Each part goes back through this function, so a part containing
            ' "_" or mixed case is split further.
            Dim blnAllSubWordsValid As Boolean = True
            For Each strSubWord As String In strWords
                If Len(strSubWord) > 0 Then
                    blnAllSubWordsValid = blnAllSubWordsValid AndAlso IsCurrentWordValid_TestWord(strSubWord)
                End If
            Next
            Return blnAllSubWordsValid

        ElseIf Word.Contains("_") Then

            'test each part of any word seperated by the '_' as valid.
            Dim strWords As String() = Word.Split("_"c)
            ' Reached only when there is no dot, so a word with both separators is split on dots
            ' first.
            Dim blnAllSubWordsValid As Boolean = True
            For Each strSubWord As String In strWords
                If Len(strSubWord) > 0 Then
                    blnAllSubWordsValid = blnAllSubWordsValid AndAlso IsCurrentWordValid_TestWord(strSubWord)
                End If
            Next
            Return blnAllSubWordsValid

        Else

            ' Not an email address, so lets make an attempt to see if it a combination of valid words
            Dim listWords As New List(Of String)

            ' Splits camel case: a new part starts at a capital that follows a lower-case
            ' character. For "helloWorld", the "W" at index 5 closes "hello", and the final
            ' lower-case "d" adds "World". A run of capitals only moves the start forward without
            ' adding a part.
            Dim blnPreviousCharIsAnUpper As Boolean = False
            Dim intStartOfWord As Integer = 0
            For intIndex As Integer = 0 To Word.Length - 1
                Dim chrCurrent As Char = Word.Chars(intIndex)
                If Not blnPreviousCharIsAnUpper AndAlso Char.IsUpper(chrCurrent) AndAlso intStartOfWord <> intIndex Then
                    ' This is an upper so lets separate the previous text
                    listWords.Add(Word.Substring(intStartOfWord, intIndex - intStartOfWord))
                    intStartOfWord = intIndex
                ElseIf blnPreviousCharIsAnUpper AndAlso Char.IsUpper(chrCurrent) Then
                    intStartOfWord = intIndex
                End If
                blnPreviousCharIsAnUpper = Char.IsUpper(chrCurrent)
            Next
            ' The tail is added only when the word ends in a lower-case character, so the part
            ' after the last capital is skipped if the word ends in a capital.
            If Not Char.IsUpper(Word.Chars(Word.Length - 1)) Then
                ' This is the last word
                listWords.Add(Word.Substring(intStartOfWord))
            End If

            ' lets run each words individually through the Spell Checker and check that all parts of the mixed words are valid
            Dim blnAllSubWordsValid As Boolean = True
            ' A single part as long as the whole word means no split happened. The whole word
            ' already failed above, so it is reported invalid here instead of being tested again.
            If listWords.Count = 1 AndAlso listWords(0).Length = Len(Word) Then
                Return False
            Else
                For Each strSubWord As String In listWords
                    If Len(strSubWord) > 0 Then
                        ' Parts here go straight to TestWord without further splitting, unlike the
                        ' dot and underscore branches.
                        blnAllSubWordsValid = blnAllSubWordsValid AndAlso m_SpellChecker.TestWord(strSubWord)
                    End If
                Next
                Return blnAllSubWordsValid
            End If
        End If
    End Function

    ''' <summary>
    ''' Called only by FindNextBadWord with True. The ignore check looks for the word both with and
    ''' without a trailing dot, so a sentence-final "Foo." matches an Ignore All entry of "Foo".
    ''' </summary>
    Private Function IsCurrentWordValid(ByVal blnAllowIgnoredWords As Boolean) As CurrentWordStatusEnum
        Dim Word As String = CurrentWord
        Dim CleanedWord As String = CurrentWordCleaned
        Dim strWithoutDot As String = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(Word, StartString:=String.Empty, EndString:=".")
        Dim strWithDot As String = FENSALIXStringLibrary.EnsureStringIsEnclosed(Word, StartString:=String.Empty, EndString:=".")

        ' Check if the word is not an empty word
        If Len(CleanedWord) = 0 OrElse (blnAllowIgnoredWords AndAlso (m_IgnoreWords.Contains(strWithoutDot) OrElse m_IgnoreWords.Contains(strWithDot))) Then
            Return CurrentWordStatusEnum.Valid
        End If

        ' Now test if the word is valid.
        If Not IsCurrentWordValid_TestWord(Word) Then
            ' Word is not valid, may not be correct
            Return CurrentWordStatusEnum.Misspelt
        End If

        ' The word may be correct as a word, however we need to check the following things:
        ' Are there two same words next to each other? e.g. John John.  In this case we need to mark the second as an error

        ' Get the index of the previous word in the list that has not been deleted,
        Dim intPreviousWordIndex As Integer = FindPreviousWordIndexNotDeleted(m_intWordIndex)

        ' A word can be spelled correctly and still be flagged when it repeats the previous
        ' surviving word, as in "the the".
        If intPreviousWordIndex >= 0 Then

            ' Retrieve the previous word item from the collection and check whether the next word is the same as this previous word. 
            Dim PreviousWordItem As FENSALIXSpellCheckWordItem = m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intPreviousWordIndex)
            Dim strPreviousWord As String = PreviousWordItem.OriginalWord
            ' If the previous word was replaced, its replacement is compared, so a fix made
            ' earlier in the pass is taken into account. A deleted word is never chosen by
            ' FindPreviousWordIndexNotDeleted.
            If PreviousWordItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.LeaveAsIs Then
                strPreviousWord = PreviousWordItem.OriginalWord
            Else
                strPreviousWord = PreviousWordItem.ReplacementWord
            End If

            ' The comparison trims and ignores case, so "The" followed by "the" counts as a
            ' repeat. Whether it is flagged then depends on AreWordsSeparated.
            If (intPreviousWordIndex >= 0) AndAlso (Trim(LCase(strPreviousWord)) = Trim(LCase(Word))) Then

                'The current word is the same as the previous word.   
                'We need to check if there is a space between the two or only a (.).  
                'We need to check at least one character so that back to back instances of the same word are flagged as doubled words 

                Dim CurrentWordItem As FENSALIXSpellCheckWordItem = Me.CurrentWordItem
                ' When the processor reports the two items as separated, the repeat is accepted as
                ' valid and only unseparated repeats are flagged as Doubled.
                If m_SpellChecker.SpellCheckTextProcessor.AreWordsSeparated(CurrentWordItem, PreviousWordItem) Then
                    Return CurrentWordStatusEnum.Valid
                Else
                    Return CurrentWordStatusEnum.Doubled
                End If
            Else

                ' Word is a valid word, and is probably not doubled up.
                Return CurrentWordStatusEnum.Valid
            End If
        Else

            ' No previous word, so cannot be part of a doubled word
            Return CurrentWordStatusEnum.Valid
        End If
    End Function

    ''' <summary>
    ''' Always moves one word forward before testing, so the current word is never re-examined. This
    ''' is why StartSuggesting can call it on a fresh form whose index is -1.
    ''' </summary>
    Private Function FindNextBadWord() As Boolean

        m_intWordIndex += 1

        While Not AtEndOfWords
            ' Only words still marked LeaveAsIs are tested, so words already replaced or deleted,
            ' for example by Replace All, are passed over.
            If CurrentWordItem IsNot Nothing AndAlso CurrentWordItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.LeaveAsIs Then
                Select Case IsCurrentWordValid(True)
                    Case CurrentWordStatusEnum.Doubled
                        m_blnCurrentWordIsDoubledWord = True
                        Text = String.Format("Spell Check, Doubled Word '{0}'", CurrentWordCleaned)
                        btnDeleteWord.Visible = True
                        Return True
                    Case CurrentWordStatusEnum.Misspelt
                        m_blnCurrentWordIsDoubledWord = False
                        Text = String.Format("Spell Check, Unknown Word '{0}'", CurrentWordCleaned)
                        btnDeleteWord.Visible = False
                        Return True
                End Select
            End If

            m_intWordIndex += 1
        End While

        ' At this point the index equals the word count, so AtEndOfWords is True and
        ' CurrentWordItem returns Nothing.
        Return False

    End Function

    ''' <summary>
    ''' Only scans from the current word to the end, so matching words earlier in the list keep
    ''' their current state. A word matches if its original text equals strReplaceWord, or equals it
    ''' after one trailing dot is removed. Matches are overwritten whatever their current action is.
    ''' </summary>
    Private Sub ReplaceAll(ByVal strReplaceWord As String, ByVal strReplaceWith As String)

        For intIndex As Integer = m_intWordIndex To m_SpellChecker.SpellCheckTextProcessor.WordList.Count - 1
            Dim OriginalWord As String = m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intIndex).OriginalWord
            If strReplaceWord = OriginalWord OrElse strReplaceWord = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(OriginalWord, StartString:="", EndString:=".") Then
                If Len(strReplaceWith) > 0 Then
                    Dim strReplacement As String = strReplaceWith
                    ' Keeps sentence punctuation. Replacing "teh" with "the" turns an original
                    ' "teh." into "the.".
                    If OriginalWord.EndsWith(".") Then
                        strReplacement = FENSALIXStringLibrary.EnsureStringIsEnclosed(strReplacement, StartString:="", EndString:=".")
                    End If
                    m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intIndex).ReplacementWord = Trim(strReplacement)
                    m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intIndex).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace
                    m_intNumberOfChanges += 1
                Else
                    ' An empty replacement text marks each match for deletion instead of
                    ' replacement, as the single Replace button also does.
                    m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intIndex).ReplacementWord = ""
                    m_SpellChecker.SpellCheckTextProcessor.WordList.Item(intIndex).WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Delete
                    m_intNumberOfChanges += 1
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Private so that instances come only from StartSuggesting, which also runs the first
    ''' FindNextBadWord.
    ''' </summary>
    Private Sub New(ByVal Spell As FENSALIXSpelling)
        MyBase.New()

        FENSALIXCheck.CheckNotNothing(Spell, "Spell")
        m_blnCancelled = True
        m_SpellChecker = Spell

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_intWordIndex = -1
        m_intNumberOfChanges = 0
        m_intNumberOfIgnores = 0

        m_IgnoreWords.Clear()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The cleaned word is added, not the raw text with punctuation.
        AddWordToDictionary(CurrentWordCleaned)
    End Sub

    Private Sub UiCommandManager1_CommandClick(sender As Object, e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        ' Command keys are compared as literal strings. "AddToDictionary" adds the text typed in
        ' the replace box, not the word being checked.
        If e.Command.Key = "List" Then
            OpenDictionary()
        ElseIf e.Command.Key = "AddToDictionary" Then
            Dim WordToAdd As String = txtReplaceWith.Text
            If Len(WordToAdd) > 0 Then
                AddWordToDictionary(WordToAdd)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After adding, the pass moves to the next bad word without re-testing the current one.
    ''' Reaching the end closes the form with OK.
    ''' </summary>
    Private Sub AddWordToDictionary(Word As String)
        m_SpellChecker.UserDictionary.AddWord(Word)
        If FindNextBadWord() = False Then
            'we have reached the end of the words!
            DialogResult = DialogResult.OK
            m_blnCancelled = False
            Me.Close()
        Else
            UpdateDisplay()
        End If
    End Sub

    Private Sub OpenDictionary()
        Dim form As New FENSALIXDictionaryListForm()
        form.InitialiseWithPreLoadedList(m_SpellChecker.UserDictionary)
        If form IsNot Nothing Then
            FENSALIXFormOpener.OpenFormModal(form, Me)
        End If
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)

        ' Escape goes through the same cancelled path in FormClosing as the Close button,
        ' including the prompt shown when changes exist.
        If e.KeyCode = Keys.Escape Then
            DialogResult = DialogResult.Cancel
            m_blnCancelled = True
            Me.Close()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.Cancel
        m_blnCancelled = True
        Me.Close()
    End Sub

    Private Sub btnIgnoreAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnoreAll.Click

        ' The ignore count grows even when there is no current word. FormClosing uses it only to
        ' decide whether a cancelled pass with no changes still raises the completion event.
        m_intNumberOfIgnores += 1
        If CurrentWordItem IsNot Nothing Then
            ' Later words are matched against this cleaned word in IsCurrentWordValid. Because
            ' FindNextBadWord only looks forward, earlier occurrences are not affected.
            m_IgnoreWords.Add(CurrentWordCleaned)
            If FindNextBadWord() = False Then
                'we have reached the end of the words!
                DialogResult = DialogResult.OK
                m_blnCancelled = False
                Me.Close()
            Else
                UpdateDisplay()
            End If
        End If

    End Sub

    Private Sub btnIgnore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIgnore.Click

        m_intNumberOfIgnores += 1

        ' Plain Ignore records nothing about the word, so the same word later in the text is
        ' stopped on again.
        If FindNextBadWord() = False Then
            'we have reached the end of the words!
            DialogResult = DialogResult.OK
            m_blnCancelled = False
            Me.Close()
        Else
            UpdateDisplay()
        End If

    End Sub

    Private Sub btnReplaceAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplaceAll.Click

        'check if we have a valid replace word

        If Not CheckUserEnteredWord(btnReplaceAll) Then Exit Sub


        If CurrentWordItem IsNot Nothing Then
            ' The cleaned current word is the search key, and ReplaceAll starts from the current
            ' index, so the current word is changed along with later matches.
            ReplaceAll(CurrentWordCleaned, txtReplaceWith.Text)
            If FindNextBadWord() = False Then
                'we have reached the end of the words!
                DialogResult = DialogResult.OK
                m_blnCancelled = False
                Me.Close()
            Else
                UpdateDisplay()
            End If
        End If
    End Sub

    Private Sub btnReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReplace.Click

        'check if we have a valid replace word
        If Not CheckUserEnteredWord(btnReplace) Then Exit Sub

        If CurrentWordItem IsNot Nothing Then

            ' Reachable with an empty box through a double-click on the list, since SetButtons
            ' only disables the buttons. Empty text marks the word for deletion.
            If Len(txtReplaceWith.Text) = 0 Then
                'this is a word deletion
                CurrentWordItem.ReplacementWord = ""
                CurrentWordItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Delete
                m_intNumberOfChanges += 1
            Else
                ' The replacement is trimmed, and a trailing dot is added back when the original
                ' ended with one, as ReplaceAll does.
                Dim strReplacement As String = Trim(txtReplaceWith.Text)
                If CurrentWordItem.OriginalWord.EndsWith(".") Then
                    strReplacement = FENSALIXStringLibrary.EnsureStringIsEnclosed(strReplacement, StartString:="", EndString:=".")
                End If
                CurrentWordItem.ReplacementWord = strReplacement
                CurrentWordItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace
                m_intNumberOfChanges += 1
            End If

            If FindNextBadWord() = False Then
                'we have reached the end of the words!
                DialogResult = DialogResult.OK
                m_blnCancelled = False
                Me.Close()
            Else
                UpdateDisplay()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shown only for doubled words. The current word is marked Delete and the earlier copy stays.
    ''' </summary>
    Private Sub btnDeleteWord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteWord.Click
        If CurrentWordItem IsNot Nothing Then
            CurrentWordItem.ReplacementWord = ""
            CurrentWordItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Delete
            m_intNumberOfChanges += 1

            If FindNextBadWord() = False Then
                'we have reached the end of the words!
                DialogResult = DialogResult.OK
                m_blnCancelled = False
                Me.Close()
            Else
                UpdateDisplay()
            End If
        End If
    End Sub

    Private Sub FENSALIXSuggestionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The loading panel is shown right away and stays up until UpdateDisplay, which runs from
        ' Timer1 after the form is shown.
        ShowLoadingSuggestionsLabel()

        ClearDisplay()
        lstSuggestions.Items.Clear()

    End Sub

    Private Sub lstSuggestions_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSuggestions.DoubleClick
        ' Reuses the Replace handler, so a double-click goes through the same check and advance.
        btnReplace_Click(sender, e)
    End Sub

    Private Sub lstSuggestions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSuggestions.SelectedIndexChanged
        If lstSuggestions.SelectedIndex >= 0 Then
            ' Choosing a suggestion copies it into the replace box. CheckUserEnteredWord then
            ' accepts it without a dictionary lookup while it stays selected and unedited.
            txtReplaceWith.Text = lstSuggestions.SelectedItem.ToString()
        End If
    End Sub

    Private Sub FENSALIXSpellingSuggestionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Finished with no edits: the text is left as is and completion is raised with True.
        If m_blnCancelled = False AndAlso m_intNumberOfChanges = 0 Then
            Status = m_SpellChecker.Status
            m_SpellChecker.OnSpellCheckerComplete(True)  'no need to edit the text
        ElseIf m_blnCancelled = False AndAlso m_intNumberOfChanges > 0 Then
            'reconstruct the text
            m_SpellChecker.SpellCheckTextProcessor.UpdateText()
            m_SpellChecker.m_Text.Length = 0
            m_SpellChecker.m_Text.Append(m_SpellChecker.SpellCheckTextProcessor.Text)
            Status = m_SpellChecker.Status
            m_SpellChecker.OnSpellCheckerComplete(True)
        ElseIf m_blnCancelled AndAlso m_intNumberOfChanges = 0 Then
            ' Cancelled with no changes raises completion with False, and only if something was
            ' ignored. With nothing done at all, no event is raised.
            If m_intNumberOfIgnores > 0 Then
                Status = m_SpellChecker.Status
                m_SpellChecker.OnSpellCheckerComplete(False) 'call event to handle checking of text
            End If
        ElseIf m_blnCancelled AndAlso m_intNumberOfChanges > 0 Then
            Dim strMessage As New System.Text.StringBuilder
            strMessage.Append("You are about to close the spell checker and you have made ")
            strMessage.Append(m_intNumberOfChanges)
            strMessage.AppendLine(" change(s).")
            Dim button As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion(strMessage.ToString(), "Close Spell Checker", Me, btnClose,
                                                                       New FENSALIXButtonOption("Apply", "Apply the changes made so far"),
                                                                       New FENSALIXButtonOption("Undo", "Undo the changes made so far and leave the text unchanged"),
                                                                       New FENSALIXButtonOption("Continue", "Continue spell checking the remainder of the text"), Nothing, Nothing)
            ' Undo only sets the dialog result. The word actions are not applied to the text, so
            ' the text is left unchanged.
            If button.Caption = "Undo" Then
                DialogResult = Windows.Forms.DialogResult.Cancel
            ElseIf button.Caption = "Apply" Then
                m_SpellChecker.SpellCheckTextProcessor.UpdateText()
                m_SpellChecker.m_Text.Length = 0
                m_SpellChecker.m_Text.Append(m_SpellChecker.SpellCheckTextProcessor.Text)
                Status = m_SpellChecker.Status
                m_SpellChecker.OnSpellCheckerComplete(True)
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' Any choice other than Undo or Apply cancels the close, so the user keeps working
                ' on the current word.
                e.Cancel = True
            End If
        End If

        ' Runs after the branches above on every close attempt, including one cancelled by
        ' Continue. Words added during the session are saved even if the spell check itself is
        ' cancelled.
        Try

            'save changes to the Dictionary table
            With m_SpellChecker.UserDictionary
                .TableAdapter.Save(m_SpellChecker.UserDictionary)
                .AcceptChanges()
            End With
        Catch ex As Exception
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, Nothing, Nothing)
        End Try

    End Sub

    Private Sub txtReplaceWith_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtReplaceWith.TextChanged
        ' Replace and Replace All are enabled only while the box holds non-blank text.
        SetButtons()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' One-shot: disabled first so the suggestions load once, after OnShown has let the form
        ' appear with its loading panel.
        Timer1.Enabled = False
        UpdateDisplay()
    End Sub

    Private Sub ShowLoadingSuggestionsLabel()
        pnlLoadingSuggestions.Visible = True
        ' Update forces an immediate repaint, so the panel appears before the slow suggestion
        ' lookup blocks the UI thread.
        pnlLoadingSuggestions.Update()
    End Sub

    Private Sub HideLoadingSuggestionsLabel()
        pnlLoadingSuggestions.Visible = False
        pnlLoadingSuggestions.Update()
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        Timer1.Enabled = True
    End Sub

    Private Sub ClearDisplay()
        SetStatusStrip()
    End Sub

    ''' <summary>
    ''' Shows the preview, highlight, status and suggestions for the current word. It assumes
    ''' FindNextBadWord has already set the index and the doubled-word flag. The Finally block hides
    ''' the loading panel and resets the cursor even if the lookup throws.
    ''' </summary>
    Private Sub UpdateDisplay()
        Try

            ShowLoadingSuggestionsLabel()

            Me.Cursor = Cursors.WaitCursor

            lstSuggestions.Items.Clear()
            ' Doubled words hide Add, since the word is already spelled correctly; unknown words
            ' hide Delete.
            Me.Activate()

            If m_blnCurrentWordIsDoubledWord Then
                Text = String.Format("Spell Check, Doubled Word '{0}'", CurrentWordCleaned)
                btnDeleteWord.Visible = True
                btnAdd.Visible = False
            Else
                Text = String.Format("Spell Check, Unknown Word '{0}'", CurrentWordCleaned)
                btnDeleteWord.Visible = False
                btnAdd.Visible = True
            End If

            Dim strPreviewText As FENSALIXSpellCheckWordList.FENSALIXSpellingPreviewText = m_SpellChecker.SpellCheckTextProcessor.WordList.GetPreviewTextFromCurrentWord(m_intWordIndex)
            Dim intWordCount As Integer = m_SpellChecker.SpellCheckTextProcessor.WordList.Count


            If Len(CurrentWord) > 0 Then
                rtfTextBeingChecked.Text = ""
                rtfTextBeingChecked.SelectionColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                rtfTextBeingChecked.Text = strPreviewText.strPreviewText
                rtfTextBeingChecked.SelectionStart = strPreviewText.intCurrentWordStartIndex
                ' The end index is inclusive, so start 4 and end 8 colour 5 characters.
                rtfTextBeingChecked.SelectionLength = (strPreviewText.intCurrentWordEndIndex - strPreviewText.intCurrentWordStartIndex) + 1
                rtfTextBeingChecked.SelectionColor = Color.Red
                ' Collapses the selection after colouring, so the red stays on the word while the
                ' caret sits at its start for ScrollToCaret.
                rtfTextBeingChecked.Select(strPreviewText.intCurrentWordStartIndex, 0)
                rtfTextBeingChecked.Focus()
                rtfTextBeingChecked.ScrollToCaret()
            Else
                rtfTextBeingChecked.Text = ""
                rtfTextBeingChecked.SelectionColor = BrivaBexStandardAppearanceLibrary.ControlTextColour
                rtfTextBeingChecked.Text = strPreviewText.strPreviewText
            End If

            SetStatusStrip(CurrentWordCleaned, m_intWordIndex + 1, intWordCount)

            ' Lets first clear out any current selected index

            lstSuggestions.BeginUpdate()

            ' Clearing the selection before new items arrive stops a stale choice from feeding
            ' txtReplaceWith through SelectedIndexChanged.
            lstSuggestions.SelectedIndex = -1

            lstSuggestions.EndUpdate()

            ' Grab the suggestions
            Dim WordSuggestions As ArrayList = m_SpellChecker.GetWordSuggestions(CurrentWordCleaned)

            ' Add the suggestions
            lstSuggestions.Items.AddRange(CType(WordSuggestions.ToArray(GetType(String)), String()))

            If lstSuggestions.Items.Count > 0 Then
                ' The first suggestion is selected at once, which fills the replace box. With no
                ' suggestions the box is cleared and SetButtons disables Replace.
                lstSuggestions.SelectedIndex = 0
                txtReplaceWith.Text = CStr(lstSuggestions.SelectedItem)
            Else
                txtReplaceWith.Text = ""
            End If

            txtReplaceWith.Focus()
            SetButtons()
        Finally
            HideLoadingSuggestionsLabel()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub SetButtons()
        Dim blnEnableReplace As Boolean = (Len(Trim(txtReplaceWith.Text)) > 0)
        btnReplace.Enabled = blnEnableReplace
        btnReplaceAll.Enabled = blnEnableReplace
    End Sub

    Public ReadOnly Property AtEndOfWords() As Boolean
        Get
            ' True both before the pass starts (index -1) and after it ends (index equals Count),
            ' so CurrentWordItem is Nothing in both states.
            Return (m_intWordIndex < 0 OrElse m_intWordIndex >= m_SpellChecker.SpellCheckTextProcessor.WordList.Count)
        End Get
    End Property

    ''' <summary>
    ''' Sets and returns the shared Status. An empty word list or no bad words gives SpellingOK
    ''' without showing the form. In dialog mode, any result other than OK becomes Cancelled. In
    ''' child-form mode, SpellingErrors is returned while the form is still open.
    ''' </summary>
    Public Shared Function StartSuggesting(ByVal SpellChecker As FENSALIXSpelling, ByVal CallingForm As CCCbaseForm) As FENSALIXSpelling.FENSALIXSpellCheckStatusEnum

        FENSALIXCheck.CheckNotNothing(SpellChecker, "SpellChecker")

        If SpellChecker.SpellCheckTextProcessor.WordList.Count > 0 Then

            Dim SuggestForm As New FENSALIXSpellingSuggestionForm(SpellChecker)
            ' CallingForm is used without a Nothing check, while the help methods do check
            ' CallingForm.
            SuggestForm.ContextType = CallingForm.ContextType

            ' Finds the first bad word before the form is shown, so an error-free text never opens
            ' it and the form opens already placed on a word.
            If SuggestForm.FindNextBadWord() = False Then
                Status = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.SpellingOK
            Else
                Status = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.SpellingErrors
                If UseDialogForSpellChecker Then
                    If SuggestForm.ShowDialog(CallingForm) <> DialogResult.OK Then
                        Status = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.Cancelled
                    End If
                Else
                    CallingForm.OpenChildForm(SuggestForm)
                End If
            End If

        Else
            Status = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.SpellingOK
        End If

        Return Status

    End Function

    ''' <summary>
    ''' When a closed child form is itself a spelling suggestion form, completion is raised with
    ''' True on this form's checker.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs)

        MyBase.OnChildFormClosed(sender, e)

        If TypeOf sender Is FENSALIXSpellingSuggestionForm Then
            m_SpellChecker.OnSpellCheckerComplete(True)
        End If

    End Sub

End Class
