Imports System.Text.RegularExpressions

''' <summary>
''' Creates the entries in the SMS table from a Report Definition and ViewDataSet
''' Applies any data tags that need to be inserted
''' </summary>
''' <remarks>
''' 
''' Note that no text block tags (e.g. [Block Name]) can be used in an SMS
''' 
''' </remarks>
Public Class CCCSMSMessageWriter
  Inherits CCCbaseMessageWriter

#Region " Private Variable Declarations "
  Private m_strRecipientNumberTemplate As String
  Private m_blnDeliveryReportRequired As Boolean

#End Region

#Region " Constructor "

  Public Sub New()
  End Sub

#End Region

#Region " Private Methods "

#End Region

#Region " Public Methods "

  ''' <summary>
  ''' Initialises the writer for processing and sets whether a delivery report is required
  ''' </summary>
  ''' <param name="MessageDefinition"></param>
  ''' <param name="UserViewReport"></param>
  ''' <param name="UserViewDataSource"></param>
  ''' <param name="DeliveryReportRequired"></param>
  ''' <remarks></remarks>
  Public Overloads Sub InitialiseForProcessing(ByVal MessageDefinition As FENSALIXReportDataSet, _
                   ByVal UserViewReport As FENSALIXDataViewDataSet, _
                   ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal DeliveryReportRequired As Boolean)
    ' The full initialisation runs first. The three-argument overload leaves
    ' DeliveryReportRequired unchanged, so a value from an earlier call stays.
    Me.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
    Me.DeliveryReportRequired = DeliveryReportRequired
  End Sub


  ''' <summary>
  ''' The recipient number is a template like the message text, so each data row can supply its
  ''' own number.
  ''' </summary>
  Public Overrides Sub InitialiseForProcessing(ByVal MessageDefinition As FENSALIXReportDataSet, _
                   ByVal UserViewReport As FENSALIXDataViewDataSet, _
                   ByVal UserViewDataSource As FENSALIXDataViewDataSet)
    MyBase.InitialiseForProcessing(MessageDefinition, UserViewReport, UserViewDataSource)
    ' Set the recipient's contact number template
    Me.RecipientNumberTemplate = Me.PrepareTextTemplate(MessageDefinition.ReportRow.SMSRecipientText)
  End Sub


  Protected Overrides Function CreateMessageRow(ByVal data As FENSALIXDataTableNavigator, _
    ByVal MessageTable As DataTable, _
    ByVal KeyValue As String, _
    ByVal RowDescription As String, _
    ByVal PendingID As System.Guid, _
    ByVal PendingOrderID As Integer, _
    ByVal UserName As String, ByVal SubAttachmentsToAttach As FENSALIXSubAttachmentsToAttach) As FENSALIXDataRow
    ' MessageTable must be the table from CreateMessageTable, because this assignment converts
    ' it to FENSALIX_SMSDataTable and throws for any other table.
    Dim SMSTable As FENSALIX_SMSDataTable = MessageTable

    ' Get correct messagecontent template with the data ready to be added
    Dim MessageText As String = GetPlainTextForMessageData(data, MessageDefinition, MainMessageTextTemplate, ViewForReport, UserViewForReport, UserViewForReportDataSource)
    ' Get current recipient address
    Dim RecipientPhoneNo As String = GetPlainTextForMessageData(data, MessageDefinition, RecipientNumberTemplate, ViewForReport, UserViewForReport, UserViewForReportDataSource)
    ' Check if the user cancelled and it threw an error
    MessageDefinition?.CheckCancelCurrentReportOrMessage()

    ' Create row
    Dim NewRow As FENSALIX_SMSRow = SMSTable.NewFENSALIX_SMSRow(MessageDefinition, RecipientPhoneNo, MessageText, data.CurrentRow(True), PendingID, KeyValue, RowDescription, Me.UserViewForReportDataSource)
    ' Check if the user cancelled and it threw an error
    MessageDefinition?.CheckCancelCurrentReportOrMessage()
    NewRow.CreatedBy = UserName
    NewRow.CreatedDate = FENSALIXDateTimeLibrary.Now
    ' Set the email address to send the error to, if any
    If Me.SendMeAnEmailOnError Then
      Dim strEmailAddress As String = Nothing
      ' Len of Nothing is 0, so an unset owner address falls through to the current user's
      ' address.
      If Len(Me.EmailAddressForTaskOwner) > 0 Then
        strEmailAddress = Me.EmailAddressForTaskOwner
      Else
        ' Any lookup failure leaves no error address and the row is still created. Only a
        ' cancellation is rethrown.
        Try
          Dim UserRow As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord()
          If UserRow IsNot Nothing AndAlso Len(UserRow.EmailAddress) > 0 Then
            strEmailAddress = UserRow.EmailAddress
          Else
            strEmailAddress = Nothing
          End If
        Catch ex As System.Exception
          strEmailAddress = Nothing
          ' Will get an error if we are starting up the full framework
          FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        End Try
      End If
      NewRow.SendErrorToEmailOnError = strEmailAddress
    Else
      NewRow.SendErrorToEmailOnError = Nothing
    End If

    NewRow.QueuedTaskID = Me.QueuedTaskID

    ' Check if the user cancelled and it threw an error
    MessageDefinition?.CheckCancelCurrentReportOrMessage()

    ' Return row
    Return NewRow

  End Function

  Protected Overrides Function CreateMessageTable() As FENSALIXDataTable
    Return FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()
  End Function

  Protected Overrides Sub UpdatePendingMessageStatusAndDueDatesCore(ByVal DueDate As Date)
    ' Sets every row under this PendingID to pending with the due date, passing the delivery
    ' report flag as it stands at this point.
    FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)().TableAdapter.SetSMSStatusPending(Me.PendingID, DueDate, Me.DeliveryReportRequired)
  End Sub

  Protected Overrides Sub ClearAllPendingMessagesCore(ByVal PendingID As System.Guid)
    ' Removes all rows still held under the given PendingID.
    FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)().TableAdapter.DeletePendingSMSMessages(PendingID)
  End Sub

  Protected Overrides Sub SetErrorMessageToRow(ByVal dRow As FENSALIXDataRow, ByVal ErrMessage As String)
    ' dRow must be an SMS row, otherwise the CType throws.
    CType(dRow, FENSALIX_SMSRow).ErrorMessage = ErrMessage
    dRow.BrokenRules = Nothing
  End Sub


#End Region

#Region " Properties "

  Public Property RecipientNumberTemplate As String
    Get
      Return m_strRecipientNumberTemplate
    End Get
    Set(value As String)
      m_strRecipientNumberTemplate = value
    End Set
  End Property

  Public Property DeliveryReportRequired As Boolean
    Get
      Return m_blnDeliveryReportRequired
    End Get
    Set(value As Boolean)
      m_blnDeliveryReportRequired = value
    End Set
  End Property
#End Region

#Region " Shared part "
  Private Shared m_SMSTextLengthParser As FENSALIXDocumentParser = Nothing

  ''' <summary>
  ''' Created on first use and then shared by every call in the process.
  ''' </summary>
  Private Shared ReadOnly Property SMSTextLengthParser As FENSALIXDocumentParser
    Get
      If m_SMSTextLengthParser Is Nothing Then

        m_SMSTextLengthParser = FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentPlainTextParser)()

      End If


      Return m_SMSTextLengthParser
    End Get
  End Property
  ''' <summary>
  ''' This code returns the length of SMS text the recipient will see when the text is delivered to them.
  ''' The method excludes all parts of the text which may be contained within a tag.
  ''' e.g. {{VALUE:The Name}} as this is the tag itself and is purely a local identifier for the SMS software.
  ''' </summary>
  ''' <param name="strMessage"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function GetMinimumTextMessageLength(ByVal strMessage As String) As Integer
    ' Text outside tags counts in full, and each tag counts only the formatting the parser kept
    ' from it. Values substituted later are not counted, so the result is a lower bound.
    Dim intCurrentPosition As Integer = 0
    Dim intLen As Integer = 0
    Dim SMSTagLocation As FENSALIXTagLocation = SMSTextLengthParser.GetLocationOfTagByStartText(strMessage, "", intCurrentPosition, True)
    While SMSTagLocation IsNot Nothing
      ' A message of 18 characters with one tag from 3 to 16 and no formatting gives 3 before it
      ' plus 1 after it, 4 in all.
      intLen += SMSTagLocation.StartPosition - intCurrentPosition
      intLen += Len(SMSTagLocation.FormattingThatWasPartOfTag)
      ' Resuming one past EndPosition treats EndPosition as inclusive. The loop ends when no
      ' further tag is found.
      intCurrentPosition = SMSTagLocation.EndPosition + 1
      SMSTagLocation = SMSTextLengthParser.GetLocationOfTagByStartText(strMessage, "", intCurrentPosition, True)
    End While
    ' Adds the characters after the last tag, or the whole message when there are no tags.
    intLen += Len(strMessage) - intCurrentPosition
    Return intLen

  End Function

  Public Shared Sub SendAdHocSMS(ByVal MobileNumber As String, ByVal Message As String, ByVal MessageName As String)
    ' MessageName also fills RowPrimaryKeyValue and RowDescription, and no data source is
    ' linked.
    SendAdHocSMS(MobileNumber, Message, MessageName, Nothing, MessageName, MessageName)
  End Sub

  Public Shared Sub SendAdHocSMS(ByVal MobileNumber As String, ByVal Message As String, ByVal MessageName As String, ByVal DataSource As FENSALIXDataSourceDataSet, ByVal RowPrimaryKeyValue As Object, ByVal RowDescription As String)

    ' The row is saved inside the transaction scope. Complete is reached only after Save
    ' returns, so an exception leaves the scope without it.
    Using c As New FENSALIXTransactionScope
      Dim SMSTable As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)()

      Dim MessageRow As FENSALIX_SMSRow = SMSTable.NewRow()
      MessageRow.MobileNo = MobileNumber
      ' Queued as pending and due immediately, with no report behind it.
      MessageRow.SMSStatusID = SMSMessageStatus.Pending
      MessageRow.Message = Message

      MessageRow.CreatedDate = FENSALIXDateTimeLibrary.Now
      MessageRow.DueDate = FENSALIXDateTimeLibrary.Now

      ' Empty GUIDs mark that there is no report or data source link. TableName is set only when
      ' a data source is given.
      MessageRow.ReportID = System.Guid.Empty
      If DataSource IsNot Nothing Then
        MessageRow.DataSourceID = DataSource.DataSourceRow.DataSourceID
        MessageRow.TableName = DataSource.DataSourceRow.DataSourceName
      Else
        MessageRow.DataSourceID = System.Guid.Empty
      End If
      MessageRow.DataSourceLinkID = System.Guid.Empty  'There is no data source to link - this was an ad-hoc message
      ' Len treats Nothing as empty, so a missing name also becomes the default.
      If Len(MessageName) = 0 Then MessageName = "Ad hoc message"
      MessageRow.ReportName = MessageName
      MessageRow.RowPrimaryKeyValue = FENSALIXDataTypeConverter.Convert(Of String)(RowPrimaryKeyValue)
      MessageRow.RowDescription = RowDescription

      SMSTable.AddRow(MessageRow)
      SMSTable.TableAdapter.Save(SMSTable)

      c.Complete()

    End Using

  End Sub

#End Region

End Class

''' <summary>
''' Spell-check processor for HTML text. Words are taken outside markup and, when a body element
''' is present, only inside it.
''' </summary>
Public Class FENSALIXSpellCheckerHTMLTextProcessor
  Inherits FENSALIXBaseSpellCheckerTextProcessor

  Public Sub New()
    MyBase.New()
    ' The heading entries omit the opening bracket, so both <h1> and </h1> separate words.
    ' Matching in the base class ignores case.
    Me.StringsThatSeparateWords.AddRange(New String() {",", ".", ":", "(", ")", "<p>", "</p>", "<br>", "<td>", "<li>", "h1>", "h2>", "h3>", "h4>"})
  End Sub

  ''' <summary>
  ''' True when the word lies wholly between the body start and end, or when no usable body range
  ''' was found.
  ''' </summary>
  Private Shared Function TextWithinBodySection(ByVal intBodyStartIndex As Integer, ByVal intBodyEndIndex As Integer, ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer) As Boolean

    If intBodyEndIndex < 0 OrElse intBodyStartIndex < 0 Then
      ' If we did not find a body start and end then return True (we assume that the existent of a whole HTML file in the editor field is an error)
      Return True
    ElseIf intWordEndIndex < intWordStartIndex Then
      ' If this is not a word at all then there is no need to check for HTML tags
      Return True
    Else
      If intWordStartIndex >= intBodyStartIndex AndAlso intWordStartIndex <= intBodyEndIndex AndAlso intWordEndIndex >= intBodyStartIndex AndAlso intWordEndIndex <= intBodyEndIndex Then
        ' The word is not within a HTML tag
        Return True
      Else
        ' The word is within a HTML tag or spans a tag
        Return False
      End If
    End If

  End Function


  Private Function GetHTMLTagsInToDataTable() As DataTable

    Dim TagTable As New DataTable("HTMLTags")
    TagTable.Columns.Add(New DataColumn("TagStart", GetType(Integer)))
    TagTable.Columns.Add(New DataColumn("TagEnd", GetType(Integer)))


    Dim matches As MatchCollection = FENSALIXSpellCheckerRegExLibrary.HTMLTagsRegEx.Matches(Me.Text)
    For Each m As Match In matches
      TagTable.Rows.Add(m.Index, m.Index + m.Length - 1)
    Next

    Return TagTable

  End Function

  ''' <summary>
  ''' Splits each match at non-breaking space matches, keeping positions relative to the full
  ''' text.
  ''' </summary>
  Public Shared Function SplitWords(ByVal WordList As MatchCollection) As FENSALIXSpellCheckWordList
    FENSALIXCheck.CheckNotNothing(WordList, "WordList")
    Dim SplitList As New FENSALIXSpellCheckWordList
    For Each m As Match In WordList

      ' First see if there are any non-breaking spaces in this words
      Dim NBSPs As MatchCollection = FENSALIXSpellCheckerRegExLibrary.NBSPRegEx.Matches(m.Value)
      If NBSPs.Count > 0 Then
        ' Then there are non-breaking spaces so we have to create the best word list if we can
        ' Attempt to create the best word possible around the non-breaking spaces, so if two are together then
        ' don't break the word up (so as to check the whole word) What will probably happen is that the joined
        ' word will not be recognised.

        ' First find words which can be entered before the first NBSP result and at the start of the sentence (if possible)
        For intNBSPIndex As Integer = 0 To NBSPs.Count - 1
          Dim intCurrentWordStart As Integer = 0
          Dim intCurrentWordEnd As Integer = 0
          If intNBSPIndex = 0 Then
            intCurrentWordStart = 0
          Else
            intCurrentWordStart = NBSPs(intNBSPIndex - 1).Index + NBSPs(intNBSPIndex - 1).Length
          End If
          ' A 9-character match at index 10 with one NBSP match at 3 of length 3 gives words at
          ' 10..12 and 16..18.
          intCurrentWordEnd = NBSPs(intNBSPIndex).Index - 1
          ' Adjacent NBSPs, or one at the very start, give an end below the start, so no empty
          ' word is added.
          If intCurrentWordStart >= 0 AndAlso intCurrentWordEnd >= 0 AndAlso intCurrentWordEnd >= intCurrentWordStart Then
            SplitList.AddItem(m.Value.Substring(intCurrentWordStart, intCurrentWordEnd - intCurrentWordStart + 1), m.Index + intCurrentWordStart, m.Index + intCurrentWordEnd)
          End If
        Next
        ' After the last NBSP can find a word which makes up the last chars of the current text
        Dim intLastWordStart As Integer = NBSPs(NBSPs.Count - 1).Index + NBSPs(NBSPs.Count - 1).Length
        ' An NBSP at the very end leaves no last word.
        If intLastWordStart < Len(m.Value) Then
          Dim LastWord As String = m.Value.Substring(intLastWordStart)
          Dim intLastWordEnd As Integer = intLastWordStart + Len(LastWord) - 1
          SplitList.AddItem(LastWord, m.Index + intLastWordStart, m.Index + intLastWordEnd)
        End If

      Else
        SplitList.AddItem(m.Value, m.Index, m.Index + m.Length - 1)
      End If
    Next
    Return SplitList

  End Function

  ''' <summary>
  ''' Where the base check finds no separator, any ';' in the gap that does not end '&amp;nbsp'
  ''' (ignoring case) separates the words. A ';' in the first five characters always does.
  ''' </summary>
  Public Overrides Function AreWordsSeparated(ByVal CurrentWord As FENSALIXSpellCheckWordItem, ByVal PreviousWord As FENSALIXSpellCheckWordItem) As Boolean
    Dim blnWordsAreSeparated As Boolean = MyBase.AreWordsSeparated(CurrentWord, PreviousWord)
    If Not blnWordsAreSeparated Then
      Dim strText As String = Me.Text.Substring(PreviousWord.WordEndIndex + 1, CurrentWord.WordStartIndex - (PreviousWord.WordEndIndex + 1))
      Dim intCheckAfter As Integer = 0
      Do While intCheckAfter >= 0

        intCheckAfter = strText.IndexOf(";", intCheckAfter)

        If intCheckAfter < 0 Then
          Exit Do
        ElseIf intCheckAfter < 5 OrElse strText.Substring(intCheckAfter - 5, 5).ToLower <> "&nbsp" Then
          blnWordsAreSeparated = True
          Exit Do
        End If

        intCheckAfter += 1
      Loop
    End If

    Return blnWordsAreSeparated
  End Function

  Public Overrides Function GetAllWords() As FENSALIXSpellCheckWordList
    Return FENSALIXSpellCheckerHTMLTextProcessor.GetAllWordsCore(Me.Text, Me.IgnoreDataTags, Me.IgnoreAllCapsWords, Me.IgnoreWordsWithDigits)
  End Function

  ''' <summary>
  ''' Word positions refer to the original text even though tags and entities are stripped from
  ''' the stored word.
  ''' </summary>
  Public Shared Function GetAllWordsCore(ByVal Text As String, ByVal IgnoreDataTags As Boolean, ByVal IgnoreAllCapsWords As Boolean, ByVal IgnoreWordsWithDigits As Boolean) As FENSALIXSpellCheckWordList

    Dim NewWordList As New FENSALIXSpellCheckWordList

    ' Trim and Len treat Nothing as empty, so a missing or blank text gives an empty list.
    If Len(Trim(Text)) = 0 Then
      Return NewWordList
    End If

    ' Find all text within the current tags
    Dim DataTagMatches As MatchCollection = Nothing
    ' Data tags are matched only when they are to be ignored. Otherwise DataTagMatches stays
    ' Nothing and the check below is skipped.
    If IgnoreDataTags Then
      DataTagMatches = FENSALIXSpellCheckerRegExLibrary.DataTagRegEx.Matches(Text)
    End If

    Dim HTMLTagMatches As MatchCollection = FENSALIXSpellCheckerRegExLibrary.WordSplitRegEx.Matches(Text)

    Dim intBodyStartIndex As Integer = Text.IndexOf("<body", StringComparison.CurrentCultureIgnoreCase)
    Dim intBodyEndIndex As Integer = Text.IndexOf("</body", StringComparison.CurrentCultureIgnoreCase)
    ' An end marker before the start marker is treated as no body, so every word passes the body
    ' test.
    If intBodyEndIndex >= 0 AndAlso intBodyStartIndex >= 0 AndAlso intBodyEndIndex < intBodyStartIndex Then
      intBodyStartIndex = -1
      intBodyEndIndex = -1
    End If

    Dim SplitHTMLTagMatches As FENSALIXSpellCheckWordList = FENSALIXSpellCheckerHTMLTextProcessor.SplitWords(HTMLTagMatches)

    Dim strText As String
    For intIndex As Integer = 0 To SplitHTMLTagMatches.Count - 1
      ' Check to see if the word is within markup
      Dim intWordStartIndex As Integer = SplitHTMLTagMatches(intIndex).WordStartIndex
      Dim intWordEndIndex As Integer = SplitHTMLTagMatches(intIndex).WordEndIndex
      If FENSALIXSpellCheckerHTMLTextProcessor.TextWithinBodySection(intBodyStartIndex, intBodyEndIndex, intWordStartIndex, intWordEndIndex) Then

        strText = Text.Substring(SplitHTMLTagMatches(intIndex).WordStartIndex, SplitHTMLTagMatches(intIndex).WordLength)

        ' Remove any HTML tags from this list entry (i.e. if the tag is split up by spaces)
        strText = FENSALIXSpellCheckerRegExLibrary.HTMLTagsRegEx.Replace(strText, "")
        ' Remove any HTML entity characters from this list entry (i.e. words that are shortened)
        strText = FENSALIXSpellCheckerRegExLibrary.HTMLEntityCharactersRegEx.Replace(strText, "")

        ' A word made only of tags or entities is empty after stripping and is skipped.
        If Len(strText) > 0 Then

          ' Check if the word is within a data tag (if that is being done)
          Dim blnWithinDataTag As Boolean = False

          If DataTagMatches IsNot Nothing Then
            For Each m As Match In DataTagMatches
              ' Regex matches come in text order, so the search stops at the first tag starting
              ' after the word. A word counts as inside when its start falls within a tag.
              If m.Index > SplitHTMLTagMatches(intIndex).WordStartIndex + SplitHTMLTagMatches(intIndex).WordLength - 1 Then
                Exit For
              ElseIf SplitHTMLTagMatches(intIndex).WordStartIndex >= m.Index AndAlso SplitHTMLTagMatches(intIndex).WordStartIndex <= m.Index + m.Length - 1 Then
                blnWithinDataTag = True
                Exit For
              End If
            Next
          End If

          If Not blnWithinDataTag Then
            ' Check the IgnoreAllCapsWords flag
            If Not IgnoreAllCapsWords OrElse Not FENSALIXGeneralSpellCheckRegEx.IsWordAllCaps(strText) Then
              ' Check the IgnoreWordsWithDigits flag
              If Not IgnoreWordsWithDigits OrElse Not FENSALIXGeneralSpellCheckRegEx.DoesWordIncludeDigits(strText) Then
                ' Stops complete sentence stops from being marked as a spelling mistake if they are joined by new lines, etc
                If strText <> "." Then
                  ' The stored positions cover the unstripped span, so a replacement covers it
                  ' all and ReplaceWord keeps the tags found in it.
                  NewWordList.AddItem(strText, intWordStartIndex, intWordEndIndex)
                End If
              End If
            End If
          End If
        End If

      End If

    Next

    Return NewWordList

  End Function

  ''' <summary>
  ''' Tags inside the old span are kept, in their order, ahead of the new word. A span holding one
  ''' tag becomes that tag followed by the new word.
  ''' </summary>
  Protected Overrides Sub ReplaceWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer, ByVal strNewWord As String)

    ' Get the current word
    Dim strWord As String = Text.Substring(intWordStartIndex, intWordEndIndex - intWordStartIndex + 1)

    Dim s As New System.Text.StringBuilder

    ' Check if there are any tags which span the word
    Dim HTMLTagMatches As MatchCollection = FENSALIXSpellCheckerRegExLibrary.HTMLTagsRegEx.Matches(strWord)

    ' Add any existing html tags that are within the word (and apply to the orginal text)
    For Each m As Match In HTMLTagMatches
      s.Append(strWord.Substring(m.Index, m.Length))
    Next

    ' Add the replacement text
    s.Append(strNewWord)

    ' Text is set while UpdateText holds the updating flag, so these assignments do not clear
    ' the word list.
    Text = Text.Remove(intWordStartIndex, intWordEndIndex - intWordStartIndex + 1)
    Text = Text.Insert(intWordStartIndex, s.ToString)

  End Sub

  Protected Overrides Sub DeleteWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)
    ' Deleting keeps any tags in the span and removes only the word text.
    Me.ReplaceWord(intWordStartIndex, intWordEndIndex, "")
  End Sub

  ''' <summary>
  ''' Only unformatted replacements are escaped, so a plain '&lt;' or '&gt;' cannot open markup.
  ''' </summary>
  Protected Overrides Function EscapeReplacedText(ByVal strText As String) As String
    strText = strText.Replace("<", "&lt;")
    Return strText.Replace(">", "&gt;")
  End Function

End Class


Public Class FENSALIXGeneralSpellCheckRegEx
  Public Shared Function IsWordAllCaps(ByVal strWord As String) As Boolean
    Return FENSALIXGeneralRegExLibrary.WordAllCapsRegEx.IsMatch(strWord)
  End Function
  Public Shared Function DoesWordIncludeDigits(ByVal strWord As String) As Boolean
    Return FENSALIXGeneralRegExLibrary.DigitRegEx.IsMatch(strWord)
  End Function
End Class


''' <summary>
''' Base for spell-check text processors. GetAllWords builds the word list, and UpdateText applies
''' each word's Delete or Replace action to Text.
''' </summary>
Public MustInherit Class FENSALIXBaseSpellCheckerTextProcessor

#Region " Variable Declarations "
  Private m_blnCurrentlyUpdatingText As Boolean = False
  ''' <summary>
  ''' Words with digits are ignored unless this is turned off. All-caps words and data tags are
  ''' checked by default.
  ''' </summary>
  Private m_IgnoreWordsWithDigits As Boolean = True
  Private m_IgnoreAllCapsWords As Boolean = False
  Private m_IgnoreDataTags As Boolean = False
  Private m_Text As String = ""

  Private m_WordList As FENSALIXSpellCheckWordList = Nothing
  Private m_blnIsInitialised As Boolean = False

#End Region

#Region " Constructor "
  Public Sub New()
    Me.Reset()
    m_Text = ""
    m_blnCurrentlyUpdatingText = False
    m_IgnoreDataTags = False
  End Sub
#End Region

#Region " Properties "

  Public Overridable Property IgnoreWordsWithDigits As Boolean
    Get
      Return m_IgnoreWordsWithDigits
    End Get
    Set(ByVal value As Boolean)
      m_IgnoreWordsWithDigits = value
    End Set
  End Property

  Public Overridable Property IgnoreAllCapsWords As Boolean
    Get
      Return m_IgnoreAllCapsWords
    End Get
    Set(ByVal value As Boolean)
      m_IgnoreAllCapsWords = value
    End Set
  End Property

  Public Overridable Property IgnoreDataTags As Boolean
    Get
      Return m_IgnoreDataTags
    End Get
    Set(ByVal value As Boolean)
      m_IgnoreDataTags = value
    End Set
  End Property

  Public Overridable Property Text As String
    Get
      Return m_Text
    End Get
    Set(ByVal value As String)
      ' Setting Text from outside drops the word list and requires Initialise again. During
      ' UpdateText the flag keeps the list alive while words are rewritten.
      If Not m_blnCurrentlyUpdatingText Then
        m_blnIsInitialised = False
        m_WordList = Nothing
      End If
      m_Text = value
    End Set
  End Property

  Public ReadOnly Property WordList As FENSALIXSpellCheckWordList
    Get
      Return m_WordList
    End Get
  End Property

  Public ReadOnly Property IsInitialised As Boolean
    Get
      Return m_blnIsInitialised
    End Get
  End Property

  Public Property StringsThatSeparateWords As New List(Of String)

#End Region

#Region " Methods: Overridable "
  Public Overridable Function AreWordsSeparated(ByVal CurrentWord As FENSALIXSpellCheckWordItem, ByVal PreviousWord As FENSALIXSpellCheckWordItem) As Boolean

    ' PreviousWord must end before CurrentWord starts, or the negative length makes Substring
    ' throw. Adjacent words give an empty gap, which no non-empty separator matches.
    Dim strText As String = Me.Text.Substring(PreviousWord.WordEndIndex + 1, CurrentWord.WordStartIndex - (PreviousWord.WordEndIndex + 1))

    ' Default routine to check first
    Dim blnWordsAreSeparated As Boolean = False
    If Me.StringsThatSeparateWords IsNot Nothing Then
      For Each strItem As String In Me.StringsThatSeparateWords
        ' An empty string in StringsThatSeparateWords would mark every pair as separated, since
        ' IndexOf returns 0 for it.
        If strText.IndexOf(strItem, StringComparison.OrdinalIgnoreCase) >= 0 Then
          blnWordsAreSeparated = True
          Exit For
        End If
      Next
    End If

    Return blnWordsAreSeparated

  End Function
#End Region

#Region " Methods: Must Implement "

  Public MustOverride Function GetAllWords() As FENSALIXSpellCheckWordList

  Protected MustOverride Sub ReplaceWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer, ByVal strNewWord As String)
  Protected MustOverride Sub DeleteWord(ByVal intWordStartIndex As Integer, ByVal intWordEndIndex As Integer)

  Protected MustOverride Function EscapeReplacedText(ByVal strText As String) As String

#End Region

#Region " Methods "

  Public Sub Reset()
    m_blnIsInitialised = False
    m_WordList = Nothing
  End Sub

  Public Sub Initialise()
    m_blnIsInitialised = False
    m_WordList = Nothing
    m_WordList = Me.GetAllWords()
    FENSALIXCheck.CheckCondition(m_WordList IsNot Nothing, "Word list was not initialised correctly")
    m_blnIsInitialised = True
  End Sub

  Public Sub UpdateText()

    FENSALIXCheck.CheckCondition(Me.IsInitialised, "Text Processor must first be initialised using Initialise()")
    m_blnCurrentlyUpdatingText = True
    ' IsInitialised stays False from here on. After success or failure, Initialise must run
    ' again before the next update.
    m_blnIsInitialised = False

    ' Loop through index items backwards (so the index does not change through deleting and adding text)
    Try
      ' Each edit only shifts text after it, so earlier positions stay valid. This relies on the
      ' list being in position order without overlaps.
      For intIndex As Integer = m_WordList.Count - 1 To 0 Step -1
        Dim SpellCheckItem As FENSALIXSpellCheckWordItem = m_WordList(intIndex)
        If SpellCheckItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Delete Then
          Me.DeleteWord(SpellCheckItem.WordStartIndex, SpellCheckItem.WordEndIndex)
        ElseIf SpellCheckItem.WordAction = FENSALIXSpellCheckWordItem.FENSALIXWordAction.Replace Then
          Dim strReplacementText As String
          If SpellCheckItem.ReplacementWordIsFormatted Then
            strReplacementText = SpellCheckItem.ReplacementWord
          Else
            strReplacementText = Me.EscapeReplacedText(SpellCheckItem.ReplacementWord)
          End If

          Me.ReplaceWord(SpellCheckItem.WordStartIndex, SpellCheckItem.WordEndIndex, strReplacementText)
        End If
      Next
    Catch ex As Exception
      ' Make sure that this is not partially initialised during the next attempt
      ' It needs to be reset and have all words fetched
      m_blnCurrentlyUpdatingText = False
      ' Text may already hold some of the edits at this point.
      m_WordList = Nothing
      Throw
    End Try

    ' Reset the text processor so that all words are fetched and new indexes set
    m_WordList = Nothing
    m_blnCurrentlyUpdatingText = False

  End Sub

#End Region

End Class
