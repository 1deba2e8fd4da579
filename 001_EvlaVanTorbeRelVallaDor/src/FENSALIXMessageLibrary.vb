' Gathers shared helpers that build messages from a report definition and keep stored messages
' tied to data rows. Flags on the definition's first Report row choose the text format, parser,
' writer and body template; email bodies get value substitution, signatures and, for HTML, tag
' clean-up. Generated text is scanned for error markers and unknown command tags to build a
' broken-rules list. Other helpers read special columns of the current row, decide which data
' source and keys messages are logged against, build SQL for row keys and descriptions, and
' re-point stored messages in the message store database.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports EvlaVan.TorbeRel.VallaDor.FileConversion
Imports System.Xml.Serialization

''' <summary>
''' Passes itself as the type argument of the generic base data library. Both constructors only
''' forward the local-instance flag, and the parameterless one forwards False. Apart from the
''' constructors, every member is Shared, so callers use the class without an instance.
''' </summary>
Public Class FENSALIXMessageLibrary
  Inherits DataAccess.CCCbaseDataLibrary(Of FENSALIXMessageLibrary)

  ''' <summary>
  ''' Names of optional columns that the row helpers below look for in the current data row: a
  ''' description, a person key, a row key and a sent-from key. They are public, shared and
  ''' writable, so a change affects every later lookup in the process.
  ''' </summary>
  Public Shared RowDescriptionColumnName As String = "_RowDescription"
  Public Shared PersonKeyValueColumnName As String = "_PersonKeyValue"
  Public Shared DataKeyValueColumnName As String = "_RowKeyValue"
  Public Shared SentFromColumnName As String = "_SentFromKeyValue"

  Public Sub New()
    MyBase.New(False)
  End Sub

  Public Sub New(ByVal UseAsLocalInstance As Boolean)
    MyBase.New(UseAsLocalInstance)
  End Sub

#Region " Message Default Settings "

  ''' <summary>
  ''' Backing field for the default font name. It stays Nothing until the getter fills in the
  ''' fallback or the setter stores a checked name.
  ''' </summary>
  Private Shared m_strDefaultEmailFont As String

  ''' <summary>
  ''' The getter treats Nothing and an empty string alike and replaces them with "Tahoma", storing
  ''' it so later reads skip the check. The setter builds a System.Drawing.FontFamily from the value
  ''' only as a test. If that constructor throws, the error is wrapped in a business exception that
  ''' carries the original as its inner exception, and the stored name is left as it was.
  ''' </summary>
  Public Shared Property DefaultEmailMessageFontName() As String
    Get
      If (m_strDefaultEmailFont Is Nothing OrElse Len(m_strDefaultEmailFont) = 0) Then
        m_strDefaultEmailFont = "Tahoma"
      End If

      Return m_strDefaultEmailFont
    End Get
    Set(ByVal value As String)
      Try
        Dim objFont As System.Drawing.FontFamily = New System.Drawing.FontFamily(value)
      Catch ex As Exception
        Throw New FENSALIXBusinessException("An error occurred whilst setting the 'DefaultEmailMessageFontName': " & ex.Message, ex)
      End Try

      m_strDefaultEmailFont = value
    End Set
  End Property

#End Region

  ''' <summary>
  ''' Returns the text between the first "&lt;body&gt;" and the first "&lt;/body&gt;", matched
  ''' ignoring case; the 6 added to the start index is the length of "&lt;body&gt;". Only a bare tag
  ''' matches, so "&lt;body class='x'&gt;" is not found and the whole input comes back. The whole
  ''' input also comes back when the closing tag is missing or precedes the opening one. Example:
  ''' "&lt;html&gt;&lt;body&gt;Hi&lt;/body&gt;&lt;/html&gt;" has "&lt;body&gt;" at 6, so the start
  ''' is 12; "&lt;/body&gt;" is at 14, and the result is "Hi".
  ''' </summary>
  Public Shared Function ExtractHTMLBodyText(ByVal strMainText As String) As String
    Dim strBodyText As String
    Dim intStartBodyIndex As Integer = strMainText.IndexOf("<body>", 0, StringComparison.CurrentCultureIgnoreCase)
    If (intStartBodyIndex >= 0) Then
      intStartBodyIndex = intStartBodyIndex + 6
    End If
    Dim intEndBodyIndex As Integer = strMainText.IndexOf("</body>", 0, StringComparison.CurrentCultureIgnoreCase)

    If (intStartBodyIndex < 0 OrElse intEndBodyIndex < 0 OrElse intStartBodyIndex > intEndBodyIndex OrElse intEndBodyIndex > Len(strMainText)) Then
      strBodyText = strMainText
    Else
      strBodyText = strMainText.Substring(intStartBodyIndex, intEndBodyIndex - intStartBodyIndex)
    End If

    Return strBodyText
  End Function

  ''' <summary>
  ''' Unlike ExtractHTMLBodyText, accepts an opening body tag with attributes by taking the first
  ''' "&gt;" after "&lt;body". Nothing or empty input gives "". When no opening tag is found the
  ''' helper returns -1, so the start becomes 0 and all text before "&lt;/body&gt;" is returned.
  ''' Leading CR and LF characters are trimmed. Example: "&lt;body style='x'&gt;" then CRLF then
  ''' "Hi&lt;/body&gt;" has "&gt;" at 15, so the start is 16 and "&lt;/body&gt;" is at 20. The 4
  ''' characters CRLF and "Hi" are cut and trimmed to "Hi".
  ''' </summary>
  Public Shared Function GetInnerHTMLFromBodyTag(ByVal HTML As String) As String
    If (Len(HTML) = 0) Then Return ""

    Dim intStartBodyIndex As Integer = GetIndexOfEndOfOpeningBodyTag(HTML) + 1
    Dim intEndBodyIndex As Integer = HTML.IndexOf("</body>", 0, StringComparison.CurrentCultureIgnoreCase)

    If (intStartBodyIndex < 0 OrElse intEndBodyIndex < 0 OrElse intStartBodyIndex > intEndBodyIndex OrElse intEndBodyIndex > Len(HTML)) Then
      Return HTML
    Else
      Return HTML.Substring(intStartBodyIndex, intEndBodyIndex - intStartBodyIndex).TrimStart(vbCrLf.ToCharArray)
    End If

  End Function

  ''' <summary>
  ''' Returns the index of the "&gt;" that closes the first "&lt;body" (ignoring case), or -1 when
  ''' there is no "&lt;body" or no later "&gt;". The search for "&gt;" starts 5 characters on, just
  ''' past "&lt;body". Callers add 1 to reach the first character of the body content.
  ''' </summary>
  Public Shared Function GetIndexOfEndOfOpeningBodyTag(ByVal HTML As String) As Integer
    Dim intStartBodyIndex As Integer = HTML.IndexOf("<body", 0, StringComparison.CurrentCultureIgnoreCase)
    If (intStartBodyIndex < 0) Then Return -1
    Return HTML.IndexOf(">", intStartBodyIndex + 5, StringComparison.CurrentCultureIgnoreCase)
  End Function


  ''' <summary>
  ''' The recognised message command tags, in bracketed lower-case form. ValidateTextForInvalidTags
  ''' reports any "cmd" tag not in this list, comparing without regard to case. A new array is built
  ''' on each call, so callers may change it freely.
  ''' </summary>
  Public Shared Function GetListOfMessageCommands() As String()
    Dim lst As New List(Of String)

    lst.Add("<cmd.nextrecord>")
    lst.Add("<cmd.removelineifnodata>")

    Return lst.ToArray()
  End Function


  ''' <summary>
  ''' Maps a text format to a file extension without the dot. XML and any other value fall back to
  ''' "txt".
  ''' </summary>
  Public Shared Function GetFileExtension(ByVal Format As TextFormat) As String
    Select Case Format
      Case TextFormat.PlainTextFile : Return "txt"
      Case TextFormat.RichTextFile : Return "rtf"
      Case TextFormat.HTML : Return "htm"
      Case Else : Return "txt"
    End Select
  End Function

  ''' <summary>
  ''' Gets the message format of the given Document Definition rowe row depending on the message type and the wizard step used to create it.
  ''' </summary>
  ''' <param name="MessageDefinition">The definition to base the result on</param>
  ''' <param name="ReturnPlainTextByDefault">Indicates whether we should return plain text by default</param>
  ''' <returns>A TextFormat if one is found, or null if ReturnPlainTextByDefault is false and one cannot be determined. If ReturnPlainTextByDefault is true, the default value is Plain text</returns>
  Public Shared Function GetMessageFormat(ByVal MessageDefinition As FENSALIXReportDataSet, ByVal ReturnPlainTextByDefault As Boolean) As TextFormat?
    ' Reads the first Report row, so the definition must have at least one. Flags are tested in a
    ' fixed order: envelope, document, email or Teams, SMS, notification. For an envelope the
    ' wizard step decides, and a missing or unlisted step gives plain text or Nothing depending on
    ' ReturnPlainTextByDefault. Format IDs are read with GetValueOrDefault, so an unset ID yields
    ' its type's default rather than Nothing. Nothing is returned only when
    ' ReturnPlainTextByDefault is False, either from the envelope paths or when no flag is set.
    With MessageDefinition.Report(0)
      If (.IsEnvelope = True) Then
        If (.MessageBuilderWizardArrivedStep IsNot Nothing) Then
          Select Case .MessageBuilderWizardArrivedStep
            Case MessageWizardArrivedStep.DocumentLayout : Return MessageDefinition.ReportRow.DocumentTypeID.GetValueOrDefault    '2
            Case MessageWizardArrivedStep.EmailLayout : Return MessageDefinition.ReportRow.EmailFormatID.GetValueOrDefault    '1
            Case MessageWizardArrivedStep.PreviewEnvelope : Return MessageDefinition.ReportRow.DocumentTypeID.GetValueOrDefault    '6
            Case Else
              If (ReturnPlainTextByDefault = True) Then
                Return TextFormat.PlainTextFile
              Else
                Return Nothing
              End If
          End Select
        Else
          If (ReturnPlainTextByDefault = True) Then
            Return TextFormat.PlainTextFile
          Else
            Return Nothing
          End If
        End If

      ElseIf (.IsDocument = True) Then
        Return MessageDefinition.ReportRow.DocumentTypeID.GetValueOrDefault

      ElseIf (.IsEmail = True OrElse .IsTeams = True) Then
        Return MessageDefinition.ReportRow.EmailFormatID.GetValueOrDefault

      ElseIf (.IsSMS = True) Then    '' NOTE: Plain text until anything else with a choice of formatting is introduced
        Return TextFormat.PlainTextFile

      ElseIf (.IsNotification = True) Then
        Return TextFormat.PlainTextFile

      ElseIf (ReturnPlainTextByDefault = True) Then
        Return TextFormat.PlainTextFile
      End If
    End With

    ' Reached only when no type flag is set and ReturnPlainTextByDefault is False.
    Return Nothing
  End Function

  Public Shared Function CreateParser(ByVal MessageDefinition As FENSALIXReportDataSet) As FENSALIXDocumentParser
    ' Because True is passed, every path of GetMessageFormat returns a value, so .Value here never
    ' meets a null.
    Return CreateParser(GetMessageFormat(MessageDefinition, True).Value)
  End Function

  ''' <summary>
  ''' Returns a new parser for each of the four supported formats. Any other value throws a
  ''' technical exception.
  ''' </summary>
  Public Shared Function CreateParser(ByVal MessageTextFormat As TextFormat) As FENSALIXDocumentParser
    Select Case MessageTextFormat
      Case TextFormat.RichTextFile : Return New FENSALIXDocumentRichTextParser
      Case TextFormat.PlainTextFile : Return New FENSALIXDocumentPlainTextParser
      Case TextFormat.XML : Return New FENSALIXDocumentXMLDocTextParser
      Case TextFormat.HTML : Return New FENSALIXDocumentHTMLTextParser
      Case Else : Throw New FENSALIXTechnicalException("Document type not supported")
    End Select
  End Function

  ''' <summary>
  ''' Uses the same flag order as GetMainMessageBodyText, but picks a writer only for rows marked as
  ''' messages. A row that is a document without the message flag still gets a document writer, and
  ''' anything else throws. Writers come from the object factory rather than direct construction. An
  ''' envelope uses the document or email writer when the wizard reached those layout steps, and the
  ''' envelope writer for any other step or for none.
  ''' </summary>
  Public Shared Function CreateMessageWriter(ByVal MessageDefinition As FENSALIXReportDataSet) As CCCbaseMessageWriter
    With MessageDefinition.Report(0)
      If (.IsMessage) Then
        If (.IsEnvelope) Then
          If (.MessageBuilderWizardArrivedStep IsNot Nothing) Then
            Select Case .MessageBuilderWizardArrivedStep

              Case MessageWizardArrivedStep.DocumentLayout
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentMessageWriter)()

              Case MessageWizardArrivedStep.EmailLayout
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEmailMessageWriter)()

              Case Else '' MessageWizardArrivedStep.ReviewAndPreviewEnvelope as well
                '' MessageWizard doesnt support SMS messages from the source data (only for reminders)
                '' so envelope is assumed
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEnvelopeMessageWriter)()
            End Select
          Else
            '' MessageWizard doesnt support SMS messages from the source data (only for reminders)
            '' so envelope is assumed
            Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEnvelopeMessageWriter)()
          End If

        ElseIf (.IsDocument) Then
          Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentMessageWriter)()

        ElseIf (.IsEmail) Then
          Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEmailMessageWriter)()

        ElseIf (.IsSMS) Then
          Return FENSALIXObjectFactory.CreateObject(Of CCCSMSMessageWriter)()

        ElseIf (.IsTeams) Then
          Return FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsMessageWriter)()

        ElseIf (.IsNotification) Then
          Return FENSALIXObjectFactory.CreateObject(Of FENSALIXNotificationMessageWriter)()

        Else
          Throw New FENSALIXTechnicalException("Unable to create message writer, No valid message type is specified")
        End If

      ElseIf (.IsDocument) Then
        Return FENSALIXObjectFactory.CreateObject(Of FENSALIXDocumentMessageWriter)()

      Else
        Throw New FENSALIXTechnicalException("Unable to create message writer, Not a valid message definition")
      End If
    End With
  End Function

  ''' <summary>
  '''  Gets the main body of text the given report definition should produce
  ''' </summary>
  Public Shared Function GetMainMessageBodyText(ByVal MessageDefinition As FENSALIXReportDataSet, ByVal Parser As FENSALIXDocumentParser, ByVal ViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UseUserSignature As Boolean, ByVal UseGlobalSignature As Boolean) As String
    ' Returns the template text of the main body, following the same branches as
    ' CreateMessageWriter. Document layouts return DocumentText after EnsureDocumentTextIsLoaded
    ' has been given the first row. Email layouts build the template with signatures through
    ' GetEmailBodyTextTemplate. SMS, Teams, notification, and the envelope's notification or SMS
    ' steps return SMSText. Preview, recipients, other steps and a missing step return an empty
    ' string. The view data sets and signature flags are passed on only in the email branches.
    With MessageDefinition.Report(0)
      If (.IsMessage) Then
        If (.IsEnvelope) Then
          If (.MessageBuilderWizardArrivedStep IsNot Nothing) Then
            Select Case .MessageBuilderWizardArrivedStep

              Case MessageWizardArrivedStep.DocumentLayout ' MessageWizardArrivedStep.DocumentMessage
                '' NOTE: The document text of the report is the definition of the main message body 
                MessageDefinition.Report.EnsureDocumentTextIsLoaded(MessageDefinition.Report(0))
                Return MessageDefinition.ReportRow.DocumentText

              Case MessageWizardArrivedStep.EmailLayout
                Dim strText As String = GetEmailBodyTextTemplate(.EmailBodyText, Parser, MessageDefinition, UseUserSignature, UseGlobalSignature, ViewForReport, UserViewForReport, UserViewForReportDataSource)

                ' EmailFormatID is nullable. When it is unset the comparison is not True, so the
                ' text is returned without the HTML clean-up.
                If (.EmailFormatID = TextFormat.HTML) Then
                  strText = FixHTMLEmailTemplate(strText)
                End If

                Return strText

              Case MessageWizardArrivedStep.PreviewEnvelope, MessageWizardArrivedStep.Recipients

                Return String.Empty

              Case MessageWizardArrivedStep.NotificationLayout, MessageWizardArrivedStep.SMSTextLayout
                Return .SMSText
              Case Else
                Return ""
            End Select
          Else
            '' MessageWizard doesnt support SMS messages from the source data (only for reminders)
            '' so envelope is assumed
            Return ""
          End If

        ElseIf (.IsDocument) Then
          '' NOTE: The document text of the report is the definition of the main message body 
          MessageDefinition.Report.EnsureDocumentTextIsLoaded(MessageDefinition.Report(0))
          Return MessageDefinition.ReportRow.DocumentText

        ElseIf (.IsEmail) Then
          Dim strText As String = GetEmailBodyTextTemplate(.EmailBodyText, Parser, MessageDefinition, UseUserSignature, UseGlobalSignature, ViewForReport, UserViewForReport, UserViewForReportDataSource)

          If (.EmailFormatID = TextFormat.HTML) Then
            strText = FixHTMLEmailTemplate(strText)
          End If

          Return strText

        ElseIf (.IsSMS) Then
          Return .SMSText

        ElseIf (.IsTeams) Then
          Return .SMSText

        ElseIf (.IsNotification) Then
          Return .SMSText

        Else
          Throw New FENSALIXTechnicalException("Unable to determine main message body text, No valid message type is specified")
        End If


      ElseIf (.IsDocument) Then
        '' NOTE: The document text of the report is the definition of the main message body 
        MessageDefinition.Report.EnsureDocumentTextIsLoaded(MessageDefinition.Report(0))
        Return MessageDefinition.ReportRow.DocumentText

      Else
        Throw New FENSALIXTechnicalException("Unable to create message writer, Not a valid message definition")
      End If
    End With

  End Function


  ''' <summary>
  ''' Strips META tags and XML encoding declarations found by the shared regexes, then escapes angle
  ''' brackets inside href matches. It runs on HTML email templates after signatures have been
  ''' added, so signature HTML is cleaned as well.
  ''' </summary>
  Friend Shared Function FixHTMLEmailTemplate(ByVal TemplateHtmlText As String) As String
    TemplateHtmlText = CCCHTMLRegExLibrary.METATagRegEx.Replace(TemplateHtmlText, "")
    TemplateHtmlText = CCCHTMLRegExLibrary.XMLEncodingTagRegEx.Replace(TemplateHtmlText, "")
    TemplateHtmlText = ModifyEMailTemplateForHREFTags(TemplateHtmlText)
    Return TemplateHtmlText
  End Function



  ''' <summary>
  ''' Builds the email body template. Document printed values are substituted first; then the user
  ''' and global signatures are gathered and attached in the row's email format. HTML and plain-text
  ''' signature pieces go into one StringBuilder. RTF pieces are kept as separate texts in a list
  ''' and merged by the RTF document combiner rather than joined as strings. Failures while fetching
  ''' a signature are caught and ignored, so the template comes back unsigned rather than failing.
  ''' </summary>
  Friend Shared Function GetEmailBodyTextTemplate(ByVal BodyTextTemplate As String, ByVal MessageParser As FENSALIXDocumentParser, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal UseUserSignature As Boolean, ByVal UseGlobalSignature As Boolean, ByVal ViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet) As String
    ''NOTE: Substite any parameters specified in the template for content within the 'document generation properties'
    BodyTextTemplate = FENSALIXDocumentLibrary.ReplaceDocumentPrintedValues(BodyTextTemplate, MessageParser, Nothing, Nothing)

    ''NOTE: Handle adding signatures
    Dim EmailSignatureBuilder As New StringBuilder
    Dim RTFGlobalSignatureList As New List(Of String)

    ' EmailFormatID.Value throws when the format is unset. That happens inside the Try, so an
    ' unset format silently skips this block, just as a missing logged-in user does.
    If (UseUserSignature = True) Then
      '' Check that a user is logged into the system before attempting to get user signatures
      Try
        Select Case ReportDefinition.ReportRow.EmailFormatID.Value
          Case TextFormat.HTML
            EmailSignatureBuilder.Append(ExtractHTMLBodyText(FENSALIX_SystemUserDataTable.GetSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.Value, ReportDefinition.UserProps)))
          Case TextFormat.RichTextFile
            RTFGlobalSignatureList.Add(FENSALIX_SystemUserDataTable.GetSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.Value, ReportDefinition.UserProps))
          Case Else
            EmailSignatureBuilder.Append(FENSALIX_SystemUserDataTable.GetSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.Value, ReportDefinition.UserProps))
        End Select

        ' Three blank lines are written after the user signature so that a global signature added
        ' next is set apart. The spacer matches the format; formats other than HTML, plain text
        ' and RTF get none.
        Select Case ReportDefinition.ReportRow.EmailFormatID.Value
          Case TextFormat.HTML
            EmailSignatureBuilder.AppendLine("<br />")
            EmailSignatureBuilder.AppendLine("<br />")
            EmailSignatureBuilder.AppendLine("<br />")
          Case TextFormat.PlainTextFile
            EmailSignatureBuilder.AppendLine()
            EmailSignatureBuilder.AppendLine()
            EmailSignatureBuilder.AppendLine()
          Case TextFormat.RichTextFile
            RTFGlobalSignatureList.Add("{\par \par \par}")
        End Select
      Catch ex As Exception
        '' NOTE: if no user is logged in then we just ignore and continue
      End Try
    End If

    ' The argument uses GetValueOrDefault, but the Select still reads .Value, so an unset format
    ' again lands in the Catch and no global signature is added.
    If (UseGlobalSignature = True) Then
      Try
        Select Case ReportDefinition.ReportRow.EmailFormatID.Value
          Case TextFormat.HTML
            EmailSignatureBuilder.Append(ExtractHTMLBodyText(FENSALIX_SystemSignatureDataTable.TryGetGlobalSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.GetValueOrDefault, ReportDefinition.UserProps)))
          Case TextFormat.RichTextFile
            RTFGlobalSignatureList.Add(FENSALIX_SystemSignatureDataTable.TryGetGlobalSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.GetValueOrDefault, ReportDefinition.UserProps))
          Case Else
            EmailSignatureBuilder.Append(FENSALIX_SystemSignatureDataTable.TryGetGlobalSignatureOfType(ReportDefinition.ReportRow.EmailFormatID.GetValueOrDefault, ReportDefinition.UserProps))
        End Select
      Catch ex As Exception
        '' NOTE: if no user is logged in then we just ignore and continue
      End Try
    End If

    ' For HTML, plain text and RTF, the user block's spacer alone makes this test true, so once
    ' the user block succeeds a signature block is attached even if the user signature text was
    ' empty. Reaching here means .Value already succeeded in one of the blocks, so it cannot throw
    ' below. For any other format the collected signatures are not attached.
    If (RTFGlobalSignatureList.Count > 0 OrElse EmailSignatureBuilder.Length > 0) Then
      Select Case ReportDefinition.ReportRow.EmailFormatID.Value
        Case TextFormat.HTML
          BodyTextTemplate = InsertSignatureInToHTMLText(BodyTextTemplate, EmailSignatureBuilder.ToString)

        Case TextFormat.PlainTextFile
          BodyTextTemplate = InsertSignatureInToPlainText(BodyTextTemplate, EmailSignatureBuilder.ToString)

        Case TextFormat.RichTextFile
          ' Both inserts go to index 0, so the body ends up first and the spacer second. Example:
          ' with a user and a global signature the list becomes body, spacer, user signature,
          ' spacer, global signature, and the combiner joins them in that order.
          RTFGlobalSignatureList.Insert(0, "{\par \par \par}")
          RTFGlobalSignatureList.Insert(0, BodyTextTemplate)

          Dim objCombiner As FENSALIXBaseDocumentCombiner = FENSALIXDocumentLibrary.CreateDocumentCombiner(TextFormat.RichTextFile)

          Using objMemoryStream As New MemoryStream
            objCombiner.CombineDocumentsFromDocumentText(RTFGlobalSignatureList.ToArray, objMemoryStream, False)
            ' Rewinding to 0 makes ReadToEnd read from the start of what the combiner wrote,
            ' wherever the combiner left the position.
            objMemoryStream.Position = 0
            BodyTextTemplate = New StreamReader(objMemoryStream).ReadToEnd
          End Using
      End Select
    End If

    Return BodyTextTemplate
  End Function

  ''' <summary>
  ''' Places three HTML line breaks and the signature just before the first "&lt;/body&gt;" found
  ''' ignoring case, or appends them when there is no closing tag. Nothing as body text counts as
  ''' having no tag and adds nothing, so the result is the breaks and the signature alone. Example:
  ''' body "&lt;body&gt;Hi&lt;/body&gt;" and signature "S" give "&lt;body&gt;Hi", then three "&lt;br
  ''' /&gt;" lines, then "S&lt;/body&gt;". Each break line ends with Environment.NewLine through
  ''' AppendLine.
  ''' </summary>
  Public Shared Function InsertSignatureInToHTMLText(ByVal strBodyText As String, ByVal strSig As String) As String
    Dim builder As New System.Text.StringBuilder
    Dim bodyEndTagPos As Integer

    If (strBodyText Is Nothing) Then
      bodyEndTagPos = -1
    Else
      bodyEndTagPos = strBodyText.IndexOf("</body>", 0, StringComparison.CurrentCultureIgnoreCase)
    End If

    If (bodyEndTagPos >= 0) Then
      builder.Append(strBodyText.Substring(0, bodyEndTagPos))
      builder.AppendLine("<br />")
      builder.AppendLine("<br />")
      builder.AppendLine("<br />")
      builder.Append(strSig)
      builder.Append(strBodyText.Substring(bodyEndTagPos))
    Else
      builder.Append(strBodyText)
      builder.AppendLine("<br />")
      builder.AppendLine("<br />")
      builder.AppendLine("<br />")
      builder.Append(strSig)
    End If

    Return builder.ToString
  End Function

  ''' <summary>
  ''' Appends three line ends (Environment.NewLine) and then the signature. For example, "Hi" and
  ''' "S" give "Hi", three line ends, then "S". Nothing text adds nothing, leaving only the line
  ''' ends and the signature.
  ''' </summary>
  Private Shared Function InsertSignatureInToPlainText(ByVal strText As String, ByVal strSig As String) As String
    Dim builder As New System.Text.StringBuilder
    builder.Append(strText)
    builder.AppendLine()
    builder.AppendLine()
    builder.AppendLine()
    builder.Append(strSig)
    Return builder.ToString
  End Function

  ''' <summary>
  ''' Returns every match of the shared href regex over the template. The pattern itself belongs to
  ''' CCCHTMLRegExLibrary.
  ''' </summary>
  Private Shared Function LocateHREFTags(ByVal strTemplate As String) As MatchCollection
    Return CCCHTMLRegExLibrary.LocateHREFTagsRegEx.Matches(strTemplate)
  End Function

  ''' <summary>
  ''' Rewrites each href match so its angle brackets become &amp;lt; and &amp;gt;, leaving the rest
  ''' of the template untouched. Indexes and lengths come from matches on the original string, and
  ''' each match is swapped by a Remove and then an Insert at the same index. Example: a match
  ''' "x&lt;y&gt;" at index 10 is removed and "x&amp;lt;y&amp;gt;" is inserted at 10. Ampersands
  ''' already in the match are left as they are.
  ''' </summary>
  Private Shared Function ModifyEMailTemplateForHREFTags(ByVal strTemplate As String) As String
    Dim matchAddresses As MatchCollection = LocateHREFTags(strTemplate)
    Dim strTextNew As New StringBuilder(strTemplate)
    Dim iAddress As Integer
    Dim strValue As String

    ' The matches are walked from last to first. Each replacement makes the text longer ("<"
    ' becomes "&lt;"), and this order keeps the indexes of the earlier matches valid.
    For iAddress = matchAddresses.Count - 1 To 0 Step -1
      '' Make the 'href' bodytext into something that wont be interpretted
      strValue = matchAddresses(iAddress).Value
      strValue = strValue.Replace("<", "&lt;")
      strValue = strValue.Replace(">", "&gt;")

      strTextNew.Remove(matchAddresses(iAddress).Index, matchAddresses(iAddress).Length)
      strTextNew.Insert(matchAddresses(iAddress).Index, strValue)
    Next

    Return strTextNew.ToString
  End Function

  ''' <summary>
  ''' Returns a list of broken rules, meanings any inactive fields or missing sub-reports
  ''' </summary>
  Public Shared Function ValidateTextForInvalidTags(ByVal DocumentText As String, ByVal EnforcementLevel As EnforcementLevel, ByVal ReportMessageString As String) As FENSALIXBrokenRulesList
    Return ValidateTextForInvalidTags(DocumentText, EnforcementLevel, ReportMessageString, TextFormat.PlainTextFile)
  End Function

  ''' <summary>
  ''' Scans text produced from a template for four kinds of marker and adds one broken rule per
  ''' occurrence at the given enforcement level. The markers are missing fields, missing sub reports
  ''' (whose marker includes ReportMessageString), "#Invalid tag:" markers, and command tags not in
  ''' GetListOfMessageCommands. The parser is created before the null check, so an unsupported
  ''' format throws even for Nothing text. Otherwise, Nothing text gives an empty list.
  ''' </summary>
  Public Shared Function ValidateTextForInvalidTags(ByVal DocumentText As String, ByVal EnforcementLevel As EnforcementLevel, ByVal ReportMessageString As String, ByVal TextFormat As TextFormat) As FENSALIXBrokenRulesList
    Dim objBrokenRules As New FENSALIXBrokenRulesList
    Dim objParser As FENSALIXDocumentParser = CreateParser(TextFormat)

    ''' NOTE: EXPECTED VALUES
    ''' DS Level
    ''' (Field '[SORecName]' not found)
    ''' Sub Report

    ''' Process invalid REF Fields
    If (DocumentText IsNot Nothing) Then
      ' Each search restarts after the previous closing marker, so each occurrence is reported
      ' once. The cut starts one past the "(" and runs through the closing quote. Example: "(Field
      ' '[A]' not found)" at 0 has its closing quote at 11, so the end index is 12. The 11
      ' characters from index 1 give "Field '[A]'", which is reported followed by " cannot be
      ' found in the " and ReportMessageString.
      Dim intPosInvalidFieldTagStartTag As Integer = DocumentText.IndexOf("(Field '", StringComparison.OrdinalIgnoreCase)
      Dim intPosInvalidFieldTagEndTag As Integer
      Dim strFieldName As String
      Do While intPosInvalidFieldTagStartTag >= 0
        '' Get Field Name
        intPosInvalidFieldTagEndTag = DocumentText.ToString.IndexOf("' not found)", intPosInvalidFieldTagStartTag) + 1
        strFieldName = DocumentText.ToString.Substring(intPosInvalidFieldTagStartTag + 1, ((intPosInvalidFieldTagEndTag - intPosInvalidFieldTagStartTag) - 1))
        objBrokenRules.Add(strFieldName & " cannot be found in the " & ReportMessageString & ".", EnforcementLevel)

        intPosInvalidFieldTagStartTag = DocumentText.ToString.IndexOf("(Field '", intPosInvalidFieldTagEndTag, StringComparison.OrdinalIgnoreCase)
      Loop

      '' Process invalid Sub Report Fields
      intPosInvalidFieldTagStartTag = DocumentText.IndexOf("(Sub " & ReportMessageString & " '", StringComparison.OrdinalIgnoreCase)
      Dim intSubReportEndTagPosition As Integer
      Dim strSubReportName As String
      ' Sub report markers are cut the same way. Example: with ReportMessageString "report", "(Sub
      ' report 'X' not found)" at 0 has its closing quote at 14. The end index is therefore 15,
      ' and the name cut is "Sub report 'X'".
      Do While intPosInvalidFieldTagStartTag >= 0
        '' Get Field Name
        intSubReportEndTagPosition = DocumentText.ToString.IndexOf("' not found)", intPosInvalidFieldTagStartTag) + 1
        strSubReportName = DocumentText.ToString.Substring(intPosInvalidFieldTagStartTag + 1, ((intSubReportEndTagPosition - intPosInvalidFieldTagStartTag) - 1))
        objBrokenRules.Add(strSubReportName & " cannot be found in the " & ReportMessageString & ".", EnforcementLevel)

        intPosInvalidFieldTagStartTag = DocumentText.ToString.IndexOf("(Sub " & ReportMessageString & " '", intSubReportEndTagPosition, StringComparison.OrdinalIgnoreCase)
      Loop

      ''' Process invalid 'message tags'.
      intPosInvalidFieldTagStartTag = DocumentText.IndexOf("#Invalid tag:", StringComparison.OrdinalIgnoreCase)
      ' Keeps the text from just after the opening "#" up to the next "#" and appends a pointer to
      ' Log.txt. Example: "#Invalid tag: abc#" at 0 has its closing "#" at 17, so "Invalid tag:
      ' abc" is reported. The next search starts at that closing "#".
      Do While intPosInvalidFieldTagStartTag >= 0
        '' Get Field Name
        Dim intEndTagPos As Integer = DocumentText.ToString.IndexOf("#", intPosInvalidFieldTagStartTag + 1)
        Dim strReportBuilderErrorTag As String = DocumentText.ToString.Substring(intPosInvalidFieldTagStartTag + 1, ((intEndTagPos - intPosInvalidFieldTagStartTag) - 1))
        strReportBuilderErrorTag = strReportBuilderErrorTag & " (See Log.txt file for details of errors generated during validating the " & ReportMessageString & " text)"
        objBrokenRules.Add(strReportBuilderErrorTag, EnforcementLevel)

        intPosInvalidFieldTagStartTag = DocumentText.ToString.IndexOf("#Invalid tag:", intEndTagPos)
      Loop


      ''' Process invalid 'Message Commands' 
      Dim cmdLocation As FENSALIXTagLocation = objParser.GetLocationOfTagByStartText(DocumentText.ToString, "cmd", True)
      ' Every tag starting with "cmd" that the parser returns and that is not in the list of
      ' message commands is reported with the given enforcement level.
      Dim strValidCommands As String() = GetListOfMessageCommands()
      ' The location's EndPosition is where the next search starts. The cleaned tag text is
      ' wrapped in angle brackets to match the list's form. For example, cleaned text
      ' "cmd.NextRecord" gives "<cmd.NextRecord>", which passes because the comparison ignores
      ' case.
      Do Until cmdLocation Is Nothing
        Dim strCmdTag As String = "<" & cmdLocation.GetTextAtLocationCleaned & ">"
        If (Not Array.Exists(strValidCommands, Function(c As String) String.Equals(c, strCmdTag, StringComparison.OrdinalIgnoreCase))) Then
          objBrokenRules.Add("Command '" & strCmdTag & "' is not recognised as a valid command.", EnforcementLevel)
        End If
        cmdLocation = objParser.GetLocationOfTagByStartText(DocumentText.ToString, "cmd", cmdLocation.EndPosition, True)
      Loop
    End If

    Return objBrokenRules
  End Function

  ''' <summary>
  ''' Reads the column named by RowDescriptionColumnName from the navigator's current row and
  ''' converts it to a string. When the row's table has no such column, the result is an empty
  ''' string.
  ''' </summary>
  Public Shared Function GetDataRowDescription(ByVal Data As FENSALIXDataTableNavigator) As String
    With Data
      Dim CurrentRow As System.Data.DataRow = .CurrentRow(True)
      Dim objColumn As System.Data.DataColumn = FENSALIXDataSetLibrary.FindColumn(CurrentRow.Table, RowDescriptionColumnName)

      If (objColumn IsNot Nothing) Then
        Return FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow(objColumn))
      Else
        Return ""
      End If
    End With
  End Function

  ''' <summary>
  '''   Get the person (or primary message keyvalue) 
  ''' </summary>
  Public Shared Function GetPersonKeyValue(ByVal Data As FENSALIXDataTableNavigator) As String
    With Data
      Dim CurrentRow As System.Data.DataRow = .CurrentRow(True)
      Dim objColumn As System.Data.DataColumn = FENSALIXDataSetLibrary.FindColumn(CurrentRow.Table, PersonKeyValueColumnName)

      If (objColumn IsNot Nothing) Then
        Return FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow(objColumn))
      Else
        Return .GetSingleKeyValue
      End If
    End With
  End Function


    ''' <summary>
    ''' Follows the same pattern for the row key column, with the same fallback to
    ''' GetSingleKeyValue.
    ''' </summary>
    Public Shared Function GetDataKeyValue(ByVal Data As FENSALIXDataTableNavigator) As String
    With Data
      Dim CurrentRow As System.Data.DataRow = .CurrentRow(True)
      Dim objColumn As System.Data.DataColumn = FENSALIXDataSetLibrary.FindColumn(CurrentRow.Table, DataKeyValueColumnName)

      If (objColumn IsNot Nothing) Then
        Return FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow(objColumn))
      Else
        Return .GetSingleKeyValue
      End If
    End With
  End Function
  ''' <summary>
  ''' Gets the keyvalue to be used for the sent from matching in case the datasourceID and person dataSourceID aren't the same
  ''' </summary>
  Public Shared Function GetSentFromKeyValue(ByVal Data As FENSALIXDataTableNavigator) As String
    With Data
      Dim CurrentRow As System.Data.DataRow = .CurrentRow(True)
      Dim objColumn As System.Data.DataColumn = FENSALIXDataSetLibrary.FindColumn(CurrentRow.Table, SentFromColumnName)

      If (objColumn IsNot Nothing) Then
        Return FENSALIXDataTypeConverter.Convert(Of String)(CurrentRow(objColumn))
      Else
        Return Nothing
      End If
    End With
  End Function

  ''' <summary>
  ''' Works out where messages for this report are logged and which key columns pair the message
  ''' data with that target. In the first case, the person link's parent is the report's own data
  ''' source: that data source is the target, and the link's parent key fields name the keys on both
  ''' sides. In the second, the parent is another data source: it is loaded as the target and keyed
  ''' by the parent key fields, while the child key fields name the matching message-data columns.
  ''' In the third, no link is found, and the report's primary key columns serve both sides.
  ''' </summary>
  Public Shared Function GetPersonMessageLinkInfo(ByVal MessageDefinition As FENSALIXReportDataSet) As FENSALIXMessageLinkInfo
    Dim objLinkInfo As New FENSALIXMessageLinkInfo

    Dim _ReportDataSource As FENSALIXDataSourceDataSet = MessageDefinition.GetDataSourceDefinition

    Dim PersonDataSourceLinkID As Guid

    ' An unset link ID becomes Guid.Empty, which finds a link only if one has an empty ID, so it
    ' normally takes the no-link branch.
    PersonDataSourceLinkID = MessageDefinition.ReportRow.PersonDataSourceLinkID.GetValueOrDefault

    objLinkInfo.DataSourceOfMessageData = _ReportDataSource

    Dim objPersonDataSourceLink As FENSALIX_DataSource_LinkRow = _ReportDataSource.Links.FindByDataSourceLinkID(PersonDataSourceLinkID)

    If (objPersonDataSourceLink IsNot Nothing) Then
      If (objPersonDataSourceLink.ParentDataSourceID = _ReportDataSource.DataSourceRow.DataSourceID) Then
        ''''
        ''' LINK FROM CHILD DATASOURCE TO REPORT DATASOURCE
        ''''
        objLinkInfo.DataSourceToLogMessagesAgainst = _ReportDataSource

        For Each KeyName As String In objPersonDataSourceLink.GetParentKeyFields
          objLinkInfo.KeyColumnNamesOfMessageData.Add(KeyName)
        Next

        '' Add in the matching Formual Key Names to the Parent/Primary of the Link
        objLinkInfo.KeyColumnNamesToLogMessagesAgainst.AddRange(objLinkInfo.KeyColumnNamesOfMessageData)
      Else
        ''''
        ''' LINKING BACKWARDS, FROM REPORT DATASOURCE TO PARENT DATASOURCE
        ''''
        objLinkInfo.DataSourceToLogMessagesAgainst = FENSALIXMetaData.GetDataSource(objPersonDataSourceLink.ParentDataSourceID.GetValueOrDefault, MessageDefinition.UserProps, Nothing)

        For Each KeyName As String In objPersonDataSourceLink.GetParentKeyFields
          objLinkInfo.KeyColumnNamesToLogMessagesAgainst.Add(KeyName)
        Next

        For Each KeyName As String In objPersonDataSourceLink.GetChildKeyFields
          objLinkInfo.KeyColumnNamesOfMessageData.Add(KeyName)
        Next
      End If
    Else
      ''''
      ''' NO LINK AT ALL, USES THE PK OF THE MESSAGE AS THE ROWKEY TO INSERT MESSAGE
      ''''
      objLinkInfo.DataSourceToLogMessagesAgainst = _ReportDataSource

      For Each objColumnRow As FENSALIX_DataSource_ColumnRow In _ReportDataSource.Columns.GetPrimaryKeyColumns()
        objLinkInfo.KeyColumnNamesToLogMessagesAgainst.Add(objColumnRow.DataSourceColumnName)
      Next

      '' Add in the matching Formula Key Names to the Parent/Primary of the Link
      objLinkInfo.KeyColumnNamesOfMessageData.AddRange(objLinkInfo.KeyColumnNamesToLogMessagesAgainst)
    End If

    Return objLinkInfo
  End Function

  ''' <summary>
  ''' Covers the same three cases as GetPersonMessageLinkInfo, but the data source and link ID are
  ''' passed in. The parent data source is loaded with the passed data source's own UserProps.
  ''' </summary>
  Public Shared Function GetSentFromMessageLinkInfo(ByVal DataSourceOfMessageData As FENSALIXDataSourceDataSet, ByVal MainDataSourceLinkID As Guid) As FENSALIXMessageLinkInfo
    Dim objLinkInfo As New FENSALIXMessageLinkInfo

    objLinkInfo.DataSourceOfMessageData = DataSourceOfMessageData

    Dim objPersonDataSourceLink As FENSALIX_DataSource_LinkRow = DataSourceOfMessageData.Links.FindByDataSourceLinkID(MainDataSourceLinkID)

    If (objPersonDataSourceLink IsNot Nothing) Then
      If (objPersonDataSourceLink.ParentDataSourceID = DataSourceOfMessageData.DataSourceRow.DataSourceID) Then
        ''''
        ''' LINK FROM CHILD DATASOURCE TO REPORT DATASOURCE
        ''''
        objLinkInfo.DataSourceToLogMessagesAgainst = DataSourceOfMessageData

        For Each KeyName As String In objPersonDataSourceLink.GetParentKeyFields
          objLinkInfo.KeyColumnNamesOfMessageData.Add(KeyName)
        Next

        '' Add in the matching Formual Key Names to the Parent/Primary of the Link
        objLinkInfo.KeyColumnNamesToLogMessagesAgainst.AddRange(objLinkInfo.KeyColumnNamesOfMessageData)
      Else
        ''''
        ''' LINKING BACKWARDS, FROM REPORT DATASOURCE TO PARENT DATASOURCE
        ''''
        objLinkInfo.DataSourceToLogMessagesAgainst = FENSALIXMetaData.GetDataSource(objPersonDataSourceLink.ParentDataSourceID.GetValueOrDefault, DataSourceOfMessageData.UserProps, Nothing)

        For Each KeyName As String In objPersonDataSourceLink.GetParentKeyFields
          objLinkInfo.KeyColumnNamesToLogMessagesAgainst.Add(KeyName)
        Next

        For Each KeyName As String In objPersonDataSourceLink.GetChildKeyFields
          objLinkInfo.KeyColumnNamesOfMessageData.Add(KeyName)
        Next
      End If
    Else
      ''''
      ''' NO LINK AT ALL, USES THE PK OF THE MESSAGE AS THE ROWKEY TO INSERT MESSAGE
      ''''

      objLinkInfo.DataSourceToLogMessagesAgainst = DataSourceOfMessageData

      For Each objColumnRow As FENSALIX_DataSource_ColumnRow In DataSourceOfMessageData.Columns.GetPrimaryKeyColumns()
        objLinkInfo.KeyColumnNamesToLogMessagesAgainst.Add(objColumnRow.DataSourceColumnName)
      Next

      '' Add in the matching Formula Key Names to the Parent/Primary of the Link
      objLinkInfo.KeyColumnNamesOfMessageData.AddRange(objLinkInfo.KeyColumnNamesToLogMessagesAgainst)
    End If

    Return objLinkInfo
  End Function


  ''' <summary>
  ''' Builds a column reference qualified by the alias the shared SQL writer gives the data source.
  ''' For an alias T and column "_RowKeyValue", the result is T.[_RowKeyValue].
  ''' </summary>
  Public Shared Function BuildKeyValueSQL(ByVal ReportDataSource As FENSALIXDataSourceDataSet, ByVal ReportKeyValueColumnName As String) As String
    Dim objSqlLanguageWriter As CCCSQLLanguageWriter = CCCbaseSharedReplaceableLibrary(Of FENSALIXMessageLibrary).GetInstance.SQLLanguageWriter
    Return objSqlLanguageWriter.GetDBObjectAlias(ReportDataSource) & ".[" & ReportKeyValueColumnName & "]"
  End Function

  ''' <summary>
  ''' Builds an SQL expression that describes one data row. It joins the description columns with ',
  ''' ', or the primary key columns when there are none. When messages are logged against another
  ''' data source, the expression becomes a scalar subquery over the report's data source, filtered
  ''' so its key column equals MessageKeyValueExpression.
  ''' </summary>
  Public Shared Function BuildDataRowDescriptionSQL(ByVal ReportDataSource As FENSALIXDataSourceDataSet, ByVal DataSourceToLogMessagesAgainst As FENSALIXDataSourceDataSet, ByVal MessageKeyValueExpression As String, ByVal ReportKeyValueColumnName As String) As String
    Dim builder As New StringBuilder
    Dim objSqlLanguageWriter As CCCSQLLanguageWriter = CCCbaseSharedReplaceableLibrary(Of FENSALIXMessageLibrary).GetInstance.SQLLanguageWriter

    ' Each description column is wrapped in IsNull(...,'') because in SQL Server "+" with a NULL
    ' operand normally yields NULL, so one empty column would blank the whole description. Date
    ' columns are first turned into text using the column's DateTimeOptions, or Unspecified when
    ' unset. Example: columns a and b give IsNull(a,'') + ', ' + IsNull(b,''), with each column
    ' written by the formatter.
    For Each objColumnRow As FENSALIX_DataSource_ColumnRow In ReportDataSource.Columns.GetDescriptionColumns()
      If (builder.Length > 0) Then
        builder.Append(" + ', ' + ")
      End If

      If (FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(objColumnRow.CodeDataType) Is GetType(Date)) Then
        Dim objExpressionTypeOptions As DateTimeOptions = DateTimeOptions.Unspecified

        If (objColumnRow.DateTimeOptions IsNot Nothing) Then
          objExpressionTypeOptions = objColumnRow.DateTimeOptions.Value
        End If

        Dim strColumnExpression As String = objSqlLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(objColumnRow.DataSourceColumnName)
        builder.AppendFormat("IsNull({0},'')", objSqlLanguageWriter.SQLLanguageFormatter.ConvertDateExpressionToTextExpression(strColumnExpression, objExpressionTypeOptions))
      Else
        builder.AppendFormat("IsNull({0},'')", objSqlLanguageWriter.SQLLanguageFormatter.GetColumnExpression(objColumnRow.DataSourceColumnName, GetType(String), Nothing))
      End If
    Next

    ' Unlike the description branch, key columns are joined without IsNull.
    If (builder.Length = 0) Then
      '' If no description columns were found, build an SQL that concatenates each PK col
      For Each objColumnRow As FENSALIX_DataSource_ColumnRow In ReportDataSource.Columns.GetPrimaryKeyColumns()
        If (builder.Length > 0) Then
          builder.Append(" + ', ' + ")
        End If

        If (FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(objColumnRow.CodeDataType) Is GetType(Date)) Then
          Dim objExpressionTypeOptions As DateTimeOptions = DateTimeOptions.Unspecified

          If (objColumnRow.DateTimeOptions IsNot Nothing) Then
            objExpressionTypeOptions = objColumnRow.DateTimeOptions.Value
          End If

          Dim strColumnExpression As String = objSqlLanguageWriter.SQLLanguageFormatter.FormatDBObjectName(objColumnRow.DataSourceColumnName)
          builder.Append(objSqlLanguageWriter.SQLLanguageFormatter.ConvertDateExpressionToTextExpression(strColumnExpression, objExpressionTypeOptions))
        Else
          builder.Append(objSqlLanguageWriter.SQLLanguageFormatter.GetColumnExpression(objColumnRow.DataSourceColumnName, GetType(String), Nothing))
        End If
      Next

    End If
    ' When both are the same data source, the bare expression is the result; it is assigned to the
    ' function name and returned when the function ends.
    If (ReportDataSource.DataSourceRow.DataSourceID = DataSourceToLogMessagesAgainst.DataSourceRow.DataSourceID) Then
      BuildDataRowDescriptionSQL = builder.ToString
    Else
      ' Otherwise the view selects the description and key columns of the report's data source. It
      ' is filtered on ReportKeyValueColumnName equal to MessageKeyValueExpression, with the
      ' second operand typed as an SQL-only expression column.
      Dim objDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ReportDataSource, Nothing)

      '' Build a view of the description columns
      objDataView.Columns.AddDescriptionColumns(False)

      '' then make sure the key of the data is passed into the sql and aggregated
      objDataView.Columns.AddPKColumns()
      '' to make sure it only returns a single record
      With objDataView.Filters.AddRow(LogicAndOr.And, ReportKeyValueColumnName, FilterOperator.OperatorEquals, MessageKeyValueExpression, False)
        .Expression2Type = ColumnType.SQLOnlyExpressionColumn
      End With

      '' Wrap the expression in an aggregate function to make sure *only* one value
      Dim strSQL As String = objSqlLanguageWriter.BuildSelectQuerySQL(Nothing, ReportDataSource, objDataView, False, 0)

      ' Inserting at 0 and appending around the expression already built yields, for example,
      ' (SELECT MIN(IsNull(a,'')) FROM (select) AS [object name]).
      builder.Insert(0, "(SELECT MIN(")
      builder.Append(") FROM (")
      builder.Append(strSQL)
      builder.Append(") AS ").Append("[" & ReportDataSource.GetDBObjectName & "])")

      Return builder.ToString
    End If
  End Function

  ''' <summary>
  ''' Encodes symbol characters as HTML entities, except those that are part of the HTML structure
  ''' </summary>
  Public Shared Function SanitiseHTML(ByVal strHTML As String) As String
    ' The builder starts at the input length; encoded characters make the output longer, and the
    ' builder grows to hold them.
    Dim sb As New StringBuilder(strHTML.Length)
    Dim chs As Char() = strHTML.ToCharArray()
    Dim ch As Char

    For Each ch In chs
      ' Char.IsSymbol covers the Unicode symbol categories. Of the kept characters, "<" and ">"
      ' preserve tags. For example, "©" becomes "&#169;". Nothing input fails on .Length.
      If (Char.IsSymbol(ch) = True) Then
        Select Case ch
          Case "!"c, """"c, "#"c, "&"c, "-"c, "."c, "/"c, ":"c, ";"c, "<"c, ">"c, "{"c, "}"c
            sb.Append(ch)
          Case Else
            sb.Append(WebUtility.HtmlEncode(CStr(ch)))
        End Select
      Else
        sb.Append(ch)
      End If
    Next

    Return sb.ToString
  End Function

  ''' <summary>
  ''' Only email, document and SMS rows map to a message table, tested in that order. Any other
  ''' message type throws, which also stops the migration routines before they build SQL.
  ''' </summary>
  Private Shared Function GetMessageTableName(ByVal Msg As FENSALIXReportDataSet) As String
    If (Msg.ReportRow.IsEmail) Then
      Return "_FENSALIX_Email"
    ElseIf (Msg.ReportRow.IsDocument) Then
      Return "_FENSALIX_Document"
    ElseIf (Msg.ReportRow.IsSMS) Then
      Return "_FENSALIX_SMS"
    Else
      Throw New FENSALIXTechnicalException("Not a valid message type")
    End If
  End Function

  Private Shared Function GetMessagePKFieldName(ByVal Msg As FENSALIXReportDataSet) As String
    ' For example, "_FENSALIX_Email" gives "EmailID".
    Return GetMessageTableName(Msg).Replace("_FENSALIX_", "") & "ID"
  End Function

  ''' <summary>
  ''' Copies this report's stored messages from their per-type table in the message store into
  ''' _FENSALIX_MessageData with one INSERT ... SELECT. The message table is read from the message
  ''' store database, while the link table is read from the main database by its physical name, so
  ''' one connection must reach both. The report ID is written into the text as a GUID string. The
  ''' command runs through the shared instance's DataCommandLibrary with the report's UserProps.
  ''' </summary>
  Public Shared Sub MigrateMessageData(ByVal Msg As FENSALIXReportDataSet)
    Dim strMsgTable As String = GetMessageTableName(Msg)
    Dim strMsgPKFieldName As String = GetMessagePKFieldName(Msg)
    Dim objMessageStoreDB As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo
    Dim strMainDatabaseName As String = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.PhysicalDatabaseName

    ' Copies every message of this report into _FENSALIX_MessageData unless it was copied already,
    ' either by message ID or by the same report, data source and row key. When the message was
    ' logged through a link, the link's parent data source is recorded instead of the message's
    ' own.
    Dim strSQL As String = "INSERT INTO dbo._FENSALIX_MessageData (MessageDataID,ReportID,ReportName,DataSourceID,RowPrimaryKeyValue,CreatedDate,MessageID) " & vbCrLf &
        "SELECT Msg.[" & strMsgPKFieldName & "] AS MessageDataID, Msg.ReportID, Msg.ReportName, ISNULL(L.ParentDataSourceID,Msg.DataSourceID) As DataSourceID, Msg.RowPrimaryKeyValue, Msg.CreatedDate, Msg.[" & strMsgPKFieldName & "] AS MessageID " & vbCrLf &
        "FROM " & vbCrLf &
        "dbo.[" & strMsgTable & "] Msg " & vbCrLf &
        "LEFT JOIN [" & strMainDatabaseName & "].._FENSALIX_DataSource_Link L ON L.DataSourceLinkID = Msg.DataSourceLinkID " & vbCrLf &
        "WHERE (" & vbCrLf &
        "NOT EXISTS(SELECT * FROM dbo._FENSALIX_MessageData MsgData WHERE MsgData.MessageDataID = Msg.[" & strMsgPKFieldName & "]) " & vbCrLf &
        "AND NOT EXISTS(SELECT * FROM dbo._FENSALIX_MessageData MsgData WHERE MsgData.ReportID = '" & Msg.ReportRow.ReportID.ToString & "' AND MsgData.DataSourceID = Msg.DataSourceID AND MsgData.RowPrimaryKeyValue = Msg.RowPrimaryKeyValue ) " & vbCrLf &
        "AND Msg.ReportID = '" & Msg.ReportRow.ReportID.ToString & "' )"

    Using objTransaction As New FENSALIXTransactionScope(objMessageStoreDB, DataAccess.TransactionScopeOption.Suppress)
      Dim objCmdParameters As New FENSALIXDataCommandParameters(strSQL, System.Data.CommandType.Text, Nothing, Msg.UserProps)
      CCCbaseSharedReplaceableLibrary(Of FENSALIXMessageLibrary).GetInstance.DataCommandLibrary.CommandExecute(objCmdParameters)
    End Using
  End Sub

  ''' <summary>
  ''' Re-points stored messages so they are logged against the person data source. The report's main
  ''' person link is handled first when it has child key fields, and its ID is kept so the loops
  ''' below skip it. Every other link whose parent is the person data source is then processed
  ''' twice. The first pass applies only links whose child key column is required in the database,
  ''' and the second applies all of them, so required-key links run in both passes. With no main
  ''' link, the skip ID stays Guid.Empty.
  ''' </summary>
  Public Shared Sub MigrateMessagePersonData(ByVal Msg As FENSALIXReportDataSet)
    Dim objMainReportDataSource As FENSALIXDataSourceDataSet = Msg.GetDataSourceDefinition
    Dim objPersonDataSource As FENSALIXDataSourceDataSet = Msg.FindPersonDataSourceDefinition
    Dim objMainPersonDataSourceLink As FENSALIX_DataSource_LinkRow = objMainReportDataSource.Links.FindByDataSourceLinkID(Msg.ReportRow.PersonDataSourceLinkID.GetValueOrDefault)
    Dim guidMainPersonLink As Guid = System.Guid.Empty

    If (objMainPersonDataSourceLink IsNot Nothing AndAlso Len(objMainPersonDataSourceLink.ChildKeyFields) > 0) Then
      MigrateMessagePersonDataForLink(Msg, objMainPersonDataSourceLink, False)
      guidMainPersonLink = objMainPersonDataSourceLink.DataSourceLinkID.GetValueOrDefault
    End If

    If (objPersonDataSource IsNot Nothing) Then
      Dim guidPersonDataSourceID As Guid = objPersonDataSource.DataSourceRow.DataSourceID.GetValueOrDefault

      For Each objPersonDataSourceLink As FENSALIX_DataSource_LinkRow In objPersonDataSource.Links
        If (objPersonDataSourceLink.ParentDataSourceID = guidPersonDataSourceID AndAlso guidMainPersonLink <> objPersonDataSourceLink.DataSourceLinkID) Then
          MigrateMessagePersonDataForLink(Msg, objPersonDataSourceLink, True)
        End If
      Next


      For Each objPersonDataSourceLink As FENSALIX_DataSource_LinkRow In objPersonDataSource.Links
        If (objPersonDataSourceLink.ParentDataSourceID = guidPersonDataSourceID AndAlso guidMainPersonLink <> objPersonDataSourceLink.DataSourceLinkID) Then
          MigrateMessagePersonDataForLink(Msg, objPersonDataSourceLink, False)
        End If
      Next
    End If
  End Sub

  ''' <summary>
  ''' Updates this report's messages that were logged against the link's child data source so they
  ''' point at the person data source. DataSourceID becomes the person data source, DataSourceLinkID
  ''' the empty GUID, and RowPrimaryKeyValue the child row's key column value cast to VARCHAR(100).
  ''' Rows are paired when the child's primary key text equals RowPrimaryKeyValue. Example: a
  ''' message stored with key "42", for a child row whose key column holds 7, ends with key "7".
  ''' Only fixed data sources with a non-empty single primary key name are handled.
  ''' </summary>
  Private Shared Sub MigrateMessagePersonDataForLink(ByVal Msg As FENSALIXReportDataSet, ByVal Link As FENSALIX_DataSource_LinkRow, ByVal OnlyMigrateMainLinks As Boolean)
    Dim strMsgTable As String = GetMessageTableName(Msg)
    Dim objMessageStoreDB As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo
    Dim strMsgDBName As String = objMessageStoreDB.PhysicalDatabaseName
    Dim strMainDatabaseName As String = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo.PhysicalDatabaseName
    Dim objDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Link.ChildDataSourceID.GetValueOrDefault, Msg.UserProps, Nothing)

    If (objDataSource IsNot Nothing) Then
      If (objDataSource.DataSourceRow.IsFixed = True) Then
        Dim strAllEquivDataSources As String = objDataSource.GetAllEquivalentDataSourcesIDsCSV
        Dim strPKFieldName As String = objDataSource.Columns.FindSinglePrimaryKeyColumnName
        Dim guidPersonDataSource As Guid = Msg.ReportRow.PersonDataSourceID.GetValueOrDefault
        Dim objPersonDataTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(objDataSource)

        objPersonDataTable.UserProps = Msg.UserProps

        Dim objColumnToGetKeyFrom As FENSALIXDataColumn = Nothing

        ' The whole trimmed ChildKeyFields text must name a column of the table. If it does not,
        ' or if the column has no DataSourceColumnInfo, nothing is updated.
        If (objPersonDataTable.Columns.Contains(Link.ChildKeyFields.Trim())) Then
          objColumnToGetKeyFrom = TryCast(objPersonDataTable.Columns(Link.ChildKeyFields.Trim()), FENSALIXDataColumn)
        End If

        If (objColumnToGetKeyFrom IsNot Nothing AndAlso Len(strPKFieldName) > 0 AndAlso objColumnToGetKeyFrom.DataSourceColumnInfo IsNot Nothing) Then
          ' With OnlyMigrateMainLinks True, only a key column marked DBIsRequired qualifies; with
          ' False, any key column does.
          If (objColumnToGetKeyFrom.DataSourceColumnInfo.DBIsRequired = True OrElse OnlyMigrateMainLinks = False) Then
            Dim objDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objPersonDataTable)
            objDataView.Columns.AddPKColumns()
            objDataView.Columns.EnsureColumnsAreSelected(False, False, objColumnToGetKeyFrom)
            objDataView.EnsureAllReferencedColumnsAreAdded(objPersonDataTable.TableAdapter.SQLLanguageWriter)
            Dim strDataSQL As String = CCCbaseSharedReplaceableLibrary(Of FENSALIXMessageLibrary).GetInstance.SQLLanguageWriter.BuildSelectQuerySQL(objPersonDataTable, objPersonDataTable.DataSourceDefinition, objDataView, False, 0)

            ' The WHERE clause keeps rows of this report whose link parent, or whose own data
            ' source when unlinked, is among the child's equivalent data sources. The last
            ' condition keeps rows that have no link, or whose link's parent key fields equal the
            ' child's primary key name, ignoring spaces and case.
            Dim strUpdateSQL As String = "UPDATE [" & strMsgDBName & "].dbo.[" & strMsgTable & "] SET DataSourceID = '" & guidPersonDataSource.ToString() & "', DataSourceLinkID = '00000000-0000-0000-0000-000000000000', RowPrimaryKeyValue =  CAST(Data.[" & objColumnToGetKeyFrom.ColumnName & "] AS VARCHAR(100)) " & vbCrLf &
              "FROM [" & strMsgDBName & "].dbo.[" & strMsgTable & "] Msg " & vbCrLf &
              "INNER JOIN " & vbCrLf &
              "(" & strDataSQL & ") AS Data " & vbCrLf &
              "  ON CAST(Data.[" & strPKFieldName & "] AS VARCHAR(100)) = Msg.RowPrimaryKeyValue " & vbCrLf &
              "LEFT JOIN [" & strMainDatabaseName & "]..[_FENSALIX_DataSource_Link] DSL ON Msg.DataSourceLinkID = DSL.DataSourceLinkID " & vbCrLf &
              "WHERE ReportID = '" & Msg.ReportRow.ReportID.ToString & "' AND ISNULL(DSL.ParentDataSourceID,Msg.DataSourceID) IN (" & strAllEquivDataSources & ")" & vbCrLf &
              "AND (DSL.ParentKeyFields IS NULL OR LOWER(REPLACE(DSL.ParentKeyFields,' ','')) = '" & strPKFieldName.Replace(" ", "").Trim().ToLower() & "' )"

            Using objTransaction As New FENSALIXTransactionScope(objMessageStoreDB, DataAccess.TransactionScopeOption.Suppress)
              Dim objCmdParameters As New FENSALIXDataCommandParameters(strUpdateSQL, System.Data.CommandType.Text, Nothing, Msg.UserProps)
              CCCbaseSharedReplaceableLibrary(Of FENSALIXMessageLibrary).GetInstance.DataCommandLibrary.CommandExecute(objCmdParameters)
            End Using
          End If
        End If
      End If
    End If
  End Sub

End Class
