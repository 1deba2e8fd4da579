Imports System.Net.Mail
Imports System.IO
Imports System.Data.SqlClient
Imports System.Text
Imports System.Net.Mime

''' <summary>
''' Holds the SMTP Connection and methods that send Mail Messages via SMTP.
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXEmailSMTP
    Inherits FENSALIXBaseEmailClass

#Region " Public Methods - Core - Sending Email "

    Public Overridable Function GetSMTPConnection() As SmtpClient
        'First Set the SMTP Server
        Dim smtp As New System.Net.Mail.SmtpClient(FENSALIXConfigLibrary.GetValue(Of String)("SMTPServer", True), FENSALIXConfigLibrary.GetValue(Of Integer)("SMTPServerPort", True)) With
            {
            .EnableSsl = FENSALIXConfigLibrary.GetValue(Of Boolean)("UseSSLForSMTP", True)
        }

        'Next set the SMTP UserName and Password if they are supplied otherwise 
        If Len(FENSALIXConfigLibrary.GetValue(Of String)("SMTPServerUsername")) > 0 AndAlso
            Len(FENSALIXConfigLibrary.GetValue(Of String)("SMTPServerPassword")) > 0 Then
            smtp.Credentials = New System.Net.NetworkCredential(
                FENSALIXConfigLibrary.GetValue(Of String)("SMTPServerUsername"),
                FENSALIXConfigLibrary.GetValue(Of String)("SMTPServerPassword"))
        Else
            ' With no username and password pair, the account the process runs under is used. Both
            ' values must be non-empty.
            smtp.UseDefaultCredentials = True
        End If

        'Return the SMTP Connection.
        Return smtp
    End Function

    ''' <summary>
    ''' All rows share one SmtpClient. Any exception closes its connections and is rethrown, so the
    ''' remaining rows in the table are not processed in this call. An empty table returns before
    ''' any connection is created.
    ''' </summary>
    Public Overrides Sub SendMailMessage(tblEmails As FENSALIX_EmailDataTable)
        If tblEmails.Count <= 0 Then
            Return
        End If

        'Get a new smtp connection
        Using smtp As SmtpClient = GetSMTPConnection()

            'Loop through all the mail messages in the table
            For Each RowMessage As FENSALIX_EmailRow In tblEmails.Rows
                ' Expired rows are saved with the Expired status and skipped without the pause
                ' between emails.
                If RowMessage.Expires.HasValue AndAlso RowMessage.Expires.Value < FENSALIXDateTimeLibrary.Now Then
                    SetEmailStatusAndFromAddress(RowMessage, EmailMessageStatus.Expired, "The email message has expired before it was sent. It was not sent", "")
                Else
                    If RowMessage.QueuedTaskID.HasValue Then
                        blnAtLeastOneEmailWasForATask = True
                    End If
                    ' This is reset for each row so that an earlier row's suggestion text is not
                    ' reused.
                    strExtraErrorMessage = ""
                    Try
                        ' The fallback sender is written back into the row, so it is saved along
                        ' with the Sent status.
                        If FENSALIXBlankLibrary.IsBlank(RowMessage.FromAddress) Then
                            RowMessage.FromAddress = FENSALIXConfigLibrary.GetValue(Of String)("EmailSenderAddress")
                            If FENSALIXBlankLibrary.IsBlank(RowMessage.FromAddress) Then
                                Throw New FENSALIXMessageSendingFailedException("The from address for the email is blank but the default 'Email Sender Address' configuration setting that should be used in this scenario has also not been set. (Emails must always have a from address)")
                            End If
                        End If
                        ' Nullable.Value throws InvalidOperationException when BodyFormatID is
                        ' null, and that lands in the InvalidOperationException catch below.
                        SendMailMessageCore(
                            RowMessage.RecipientAddress,
                            RowMessage.CCRecipientAddress,
                            RowMessage.BCCRecipientAddress,
                            RowMessage.Subject,
                            RowMessage.BodyFormatID.Value,
                            RowMessage.Body,
                            RowMessage.FromAddress,
                            RowMessage.EmailID,
                            RowMessage.SendErrorToEmailOnError,
                            smtp)
                        ' The Sent status is saved only after Send returns.
                        ' ActionEmailRecordingOption must run after that save because it may
                        ' delete the row or clear its body.
                        SetEmailStatusAndFromAddress(RowMessage, EmailMessageStatus.SentSuccessfully, "", RowMessage.FromAddress)
                        ActionEmailRecordingOption(RowMessage)
                    Catch ex As FENSALIXMessageInvalidException
                        ' Validation and sending-failed exceptions are rethrown unchanged without
                        ' RowHasError, so the row's saved status is not changed here. This also
                        ' covers the blank From address thrown above.
                        CloseSmtpClientConnection(smtp)
                        Throw
                    Catch ex As FENSALIXMessageSendingFailedException
                        CloseSmtpClientConnection(smtp)
                        Throw
                    Catch ex As InvalidOperationException
                        CloseSmtpClientConnection(smtp)
                        strExtraErrorMessage = "The Email Service could not connect to the database."
                        RowHasError(RowMessage, ex, strExtraErrorMessage)
                        Throw New FENSALIXMessageSendingFailedException(strExtraErrorMessage & vbCrLf & ex.Message, ex)
                    Catch ex As SmtpException
                        CloseSmtpClientConnection(smtp)
                        ' When the inner exception is exactly a WebException, the row is not
                        ' marked Failed and no failure notice is sent. Every other SmtpException
                        ' marks the row Failed, with the suggestion text saved in its error
                        ' message.
                        If ex.InnerException IsNot Nothing AndAlso ex.InnerException.GetType Is GetType(System.Net.WebException) Then
                            Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
                        Else
                            strExtraErrorMessage = "Suggestions: Check that the windows network login used to send emails (The login for the Worker Service or the user specified by the SMTP UserName setting) has permission to send email to the email address. There may be problems with the Email Service config file or possibly the Email may have been blocked by the Mail Server Intelligent Message Filter. The Spam Confidence Level (SCL) rating may not satisfy the Mail Server setting, please check the email subject and its content before resending."
                            RowHasError(RowMessage, ex, strExtraErrorMessage)
                            Throw New FENSALIXMessageSendingFailedException(strExtraErrorMessage & vbCrLf & ex.Message, ex)
                        End If
                    Catch ex As SqlException
                        CloseSmtpClientConnection(smtp)
                        strExtraErrorMessage = "Suggestions: The Email Service had problems connecting to the database, please check configuration settings (Email Service config file) and also that the database is available."
                        RowHasError(RowMessage, ex, strExtraErrorMessage)
                        Throw New FENSALIXMessageSendingFailedException(strExtraErrorMessage & vbCrLf & ex.Message, ex)
                    Catch ex As Exception
                        CloseSmtpClientConnection(smtp)
                        strExtraErrorMessage = "Suggestions: Please check that the SMTP Server setting and the user account this service is running under are correct (Email Service config file)."
                        RowHasError(RowMessage, ex, strExtraErrorMessage)
                        Throw New FENSALIXMessageSendingFailedException(strExtraErrorMessage & vbCrLf & ex.Message, ex)
                    End Try
                    ' The config value is in seconds. For example, 3 gives a 3000 ms pause. Only
                    ' rows that were sent reach this line, because expired rows skip it and
                    ' failures throw. Values above 2147483 overflow the Integer multiplication.
                    Threading.Thread.Sleep(FENSALIXConfigLibrary.GetValue(Of Integer)("SleepBetweenSendingEmails") * 1000)
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Exceptions raised while saving the Failed status are swallowed, so the caller always
    ''' rethrows the original send error rather than the save error.
    ''' </summary>
    Private Sub RowHasError(Row As FENSALIX_EmailRow, ex As Exception, ExtraErrorMessage As String)
        Try
            Dim strOurExceptionMessage As String = FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ExtraErrorMessage, ex)
            SetEmailStatusAndFromAddress(Row, EmailMessageStatus.Failed, strOurExceptionMessage, "")
        Catch exLowLevel As Exception
        End Try
    End Sub

#Region " Send Mail Message Core "

    ''' <summary>
    ''' Sends a Mail Message using SMTP, but also wraps it up in nice code.
    ''' </summary>
    ''' <param name="RecipientAddress">The Recipeitn Address.</param>
    ''' <param name="CCRecipientAddress">The Recipeitn AddressCC</param>
    ''' <param name="BCCRecipientAddress">The Recipeitn AddressBCC</param>
    ''' <param name="Subject">The subject of the message.</param>
    ''' <param name="BodyFormatID">The formatting id of the text.</param>
    ''' <param name="BodyText">The test of the message.</param>
    ''' <param name="MessageID">The Guid of the message.</param>
    ''' <param name="FromAddress"></param>
    ''' <param name="SendErrorToEmailOnError">String, the User to send an email message to if an email error occurs</param>
    Public Sub SendMailMessageCore(RecipientAddress As String, CCRecipientAddress As String, BCCRecipientAddress As String, Subject As String, BodyFormatID As TextFormat, BodyText As String, FromAddress As String, MessageID As Nullable(Of Guid), SendErrorToEmailOnError As String, Optional smtpClientConnection As SmtpClient = Nothing)
        'if smtp client has no value then we should dispose of it at the end of this method, if it has been supplied from elsewhere then that method should have the responsibility for closing it down
        Dim blnCloseSmtpClientConnection As Boolean = (smtpClientConnection Is Nothing)
        'If we didn't pass in a connection then create one
        If smtpClientConnection Is Nothing Then
            smtpClientConnection = GetSMTPConnection()
        End If
        Try
            Dim MessageEncoding As Text.Encoding = GetEncodingFromConfig()
            Dim SenderMailAddress As MailAddress = Nothing
            Dim SenderEmailAddress As String = FENSALIXConfigLibrary.GetValue(Of String)("EmailSenderAddress")
            Dim SenderDisplayName As String = FENSALIXConfigLibrary.GetValue(Of String)("EmailSenderFriendlyName")
            If Not FENSALIXBlankLibrary.IsBlank(SenderEmailAddress) Then
                If FENSALIXBlankLibrary.IsBlank(SenderDisplayName) Then SenderDisplayName = SenderEmailAddress
                SenderMailAddress = New MailAddress(SenderEmailAddress, SenderDisplayName, MessageEncoding)
            End If

            ' The disclaimer is added before the plain-text conversion, so it appears in both the
            ' HTML view and the plain body.
            BodyText = AddDisclaimerToEmailBodyIfNecessary(BodyText)
            Dim Message As New Net.Mail.MailMessage

            ' The configured friendly name is used only when the From address matches
            ' EmailSenderAddress, trimmed and case-insensitively. Any other From address is used
            ' as its own display name. MailAddress throws FormatException for an invalid address.
            If String.Equals(Trim(FromAddress), Trim(SenderEmailAddress), StringComparison.OrdinalIgnoreCase) AndAlso Len(SenderDisplayName) > 0 Then
                Message.From = New MailAddress(SenderEmailAddress, SenderDisplayName, MessageEncoding)
            Else
                Message.From = New MailAddress(FromAddress, FromAddress, MessageEncoding)
            End If

            'Make sure that the From address gets set as the reply to address.
            Message.ReplyToList.Add(Message.From)

            ' Set the Sender Address
            Dim strUseFromAddressAsSender As Boolean? = FENSALIXConfigLibrary.GetValue(Of Boolean?)("SystemMailUseFromAddressAsSender")
            ' A non-blank error address always sets a failure DSN request and a Return-Path
            ' header. SystemMailUseFromAddressAsSender then chooses whether Sender is the error
            ' address or the configured sender. When the setting is unset it counts as False.
            If Not FENSALIXBlankLibrary.IsBlank(SendErrorToEmailOnError) Then
                If strUseFromAddressAsSender.HasValue AndAlso strUseFromAddressAsSender.Value Then
                    Message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                    Message.Headers.Add("Return-Path", SendErrorToEmailOnError)
                    Message.Sender = New MailAddress(SendErrorToEmailOnError, SendErrorToEmailOnError, MessageEncoding)
                Else
                    'In case the recipient marks this as spam, also set the Return-Path mail header (which most email servers generate as spam feedback mail).
                    Message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure
                    Message.Headers.Add("Return-Path", SendErrorToEmailOnError)
                    Message.Sender = SenderMailAddress
                End If
            ElseIf strUseFromAddressAsSender.HasValue AndAlso strUseFromAddressAsSender.Value AndAlso Not FENSALIXBlankLibrary.IsBlank(FromAddress) Then
                'http://stackoverflow.com/questions/10358356/set-sender-from-address-in-mail-message-instead-of-config-file
                'Doing this tells the email server that it is ok for the email to come from this account even though it is not the usual/identifiable sender of the email
                Message.Sender = Message.From
            Else
                ' When no EmailSenderAddress is configured, no Sender is set.
                If SenderMailAddress IsNot Nothing Then
                    Message.Sender = SenderMailAddress
                End If
            End If

            Message.To.Add(RecipientAddress.Replace(";", ",").Trim)
            ' Len returns 0 for Nothing, so a null or empty CC or BCC is skipped.
            If Len(CCRecipientAddress) > 0 Then Message.CC.Add(CCRecipientAddress.Replace(";", ",").Trim)
            If Len(BCCRecipientAddress) > 0 Then Message.Bcc.Add(BCCRecipientAddress.Replace(";", ",").Trim)

            Message.Subject = Subject
            Message.SubjectEncoding = MessageEncoding
            ' HTML bodies get an HTML alternate view plus a plain-text body. Every other format
            ' sends only the plain-text body.
            If BodyFormatID = TextFormat.HTML Then
                'Create an alternate Html view of the email. The plain text version is set as the message body below with 'ConvertBodyToPlainText(BodyFormatID, BodyText)'
                Dim Html As New System.Net.Mime.ContentType("text/html")
                Dim htmlView As AlternateView = AlternateView.CreateAlternateViewFromString(BodyText, Html)

                Dim linkedResources As List(Of LinkedResource) = GetLinkedResources(MessageID)
                If linkedResources.Count > 0 Then
                    For Each Resource As LinkedResource In linkedResources
                        htmlView.LinkedResources.Add(Resource)
                    Next
                End If
                htmlView.TransferEncoding = TransferEncoding.QuotedPrintable
                Message.AlternateViews.Add(htmlView)
            End If
            'Create the Body Plain text version of the Message (And add this text as being the acctual message body as well)
            Message.IsBodyHtml = False
            Message.Body = ConvertBodyToPlainText(BodyFormatID, BodyText)
            Message.BodyEncoding = GetEncodingFromConfig()

            ' Attachments are added only when the email has an ID.
            If MessageID.HasValue Then AddAttachments(MessageID.Value, Message)
            smtpClientConnection.Send(Message)
            Message.Dispose()
        Catch ex As Exception
            'Don't close down the smtp client connection here otherwise we will break other code that relies on this connection still being open when this method finishes.
            Throw
        Finally
            'Only close the connection if we created it in this method
            If blnCloseSmtpClientConnection Then CloseSmtpClientConnection(smtpClientConnection)
        End Try
    End Sub

    ''' <summary>
    ''' The value is trimmed and upper-cased before matching. Selecting BigEndianUnicode needs the
    ''' text BIGENDIANUNICODE or BIGEDIANUNICODE. Empty or unrecognised values fall back to Encoding.Default,
    ''' which on .NET Framework is the system ANSI code page.
    ''' </summary>
    Protected Overridable Function GetEncodingFromConfig() As Text.Encoding
        Dim Encoding As String = Trim(UCase(FENSALIXConfigLibrary.GetValue(Of String)("EmailEncoding")))
        If Len(Encoding) > 0 Then
            Select Case Encoding
                Case "ASCII" : Return System.Text.Encoding.ASCII
                Case "BIGEDIANUNICODE", "BIGENDIANUNICODE" : Return System.Text.Encoding.BigEndianUnicode
                Case "UNICODE" : Return System.Text.Encoding.Unicode
                Case "UTF32" : Return System.Text.Encoding.UTF32
                Case "UTF7" : Return System.Text.Encoding.UTF7
                Case "UTF8" : Return System.Text.Encoding.UTF8
                Case "DEFAULT" : Return System.Text.Encoding.Default
                Case Else : Return System.Text.Encoding.Default
            End Select
        Else
            Return System.Text.Encoding.Default
        End If
    End Function

    Private Sub SetEmailStatusAndFromAddress(Row As FENSALIX_EmailRow, MessageStatus As EmailMessageStatus, ErrorMessage As String, strFromAddress As String)
        Row.EmailMessageStatusID = MessageStatus
        If MessageStatus = EmailMessageStatus.Failed OrElse MessageStatus = EmailMessageStatus.Expired Then
            If Len(ErrorMessage) > 0 Then
                Row.ErrorMessage = ErrorMessage
            Else
                ErrorMessage = "Unknown Error"
            End If

        Else
            Row.SentDate = FENSALIXDateTimeLibrary.Now
        End If
        If MessageStatus = EmailMessageStatus.SentSuccessfully AndAlso Row.FromAddress.Trim.Length = 0 Then
            Row.FromAddress = strFromAddress
        End If
        ' This method never restores these table settings, so later saves of the same table keep
        ' AuditTrailLevel.NoData and disabled validation.
        Row.Table.TableAdapter.AuditTrailLevel = AuditTrailLevel.NoData
        'Need this line here to make sure that the ffromadress field updates correctly (we need to temporarily disable the data validation)
        Row.Table.DisableDataValidation = True
        Row.Table.TableAdapter.Save(Row.Table)

        ' The notice is sent only for Failed, and only after the save, so it reports the error
        ' message as stored on the row.
        If MessageStatus = EmailMessageStatus.Failed AndAlso Not Row.GetIsNull(Row.Table.SendErrorToEmailOnErrorColumn) AndAlso Len(Row(Row.Table.SendErrorToEmailOnErrorColumn)) > 0 Then
            Dim sbMessageBody As New StringBuilder

            sbMessageBody.AppendLine("The following email failed to be sent.")
            sbMessageBody.AppendLine()
            If Row.CreatedDate.HasValue Then
                sbMessageBody.AppendLine(String.Format("Created Date: {0} {1}", Row.CreatedDate.Value.ToLongDateString, Row.CreatedDate.Value.ToLongTimeString))
            Else
                sbMessageBody.AppendLine("Created Date: Unknown")
            End If
            sbMessageBody.AppendLine(String.Format("Subject: {0}", Row.Subject))
            If Not Row.GetIsNull(Row.Table.RecipientAddressColumn) AndAlso Len(Row.RecipientAddress) > 0 Then
                sbMessageBody.AppendLine(String.Format("Recipient: {0}", Row.RecipientAddress))
            Else
                sbMessageBody.AppendLine("Recipient: Unknown")
            End If
            If Not Row.GetIsNull(Row.Table.RowDescriptionColumn) AndAlso Len(Row.RowDescription) > 0 Then
                sbMessageBody.AppendLine(String.Format("Row Description: {0}", Row.RowDescription))
            Else
                sbMessageBody.AppendLine("Row Description: None")
            End If
            If Not Row.GetIsNull(Row.Table.ErrorMessageColumn) AndAlso Len(Row.ErrorMessage) > 0 Then
                sbMessageBody.AppendLine(String.Format("Error Message: {0}", Row.ErrorMessage))
            Else
                sbMessageBody.AppendLine("Error Message: None")
            End If
            FENSALIXEmailMessageWriter.SendAdHocEmail(Row.SendErrorToEmailOnError, String.Format("Failed Email [{0}]", Row.Subject), sbMessageBody.ToString)
        End If

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Only a row with a recording option of delete or clear-body is changed. A null or any other
    ''' value keeps the record as saved.
    ''' </summary>
    Private Sub ActionEmailRecordingOption(row As FENSALIX_EmailRow)

        If row.RecordingOptionID.HasValue Then
            Select Case row.RecordingOptionID.Value
            Case FENSALIXConnectionDataObjects.EmailRecordingOption.CompletelyDeleteTheEmailRecord
                DeleteEmail(row)
            Case FENSALIXConnectionDataObjects.EmailRecordingOption.KeepTheEmailRecordButRemoveTheMessageBody
                ClearEmailBodyText(row)
            End Select
        End If
    End Sub

#Region " Adding Disclaimer to Mail Message "

    ''' <summary>
    ''' Only the exact lowercase sequence "&lt;/body&gt;&lt;/html&gt;", with nothing between the two
    ''' tags, counts as HTML. For example, "&lt;html&gt;&lt;body&gt;Hi&lt;/body&gt;&lt;/html&gt;"
    ''' becomes "&lt;html&gt;&lt;body&gt;Hi&lt;br /&gt;&lt;br /&gt;TEXT&lt;/body&gt;&lt;/html&gt;".
    ''' A body with "&lt;/body&gt;" and "&lt;/html&gt;" separated by a newline gets the plain-text
    ''' form appended at the very end.
    ''' </summary>
    Protected Overridable Function AddDisclaimerToEmailBodyIfNecessary( _
           strBody As String) As String
        If FENSALIXConfigLibrary.GetValue(Of Boolean)("UseDisclaimerText") Then
            If Len(FENSALIXConfigLibrary.GetValue(Of String)("DisclaimerText")) > 0 Then
                ' Locating the HTML tags
                Dim bodyEndIndex As Integer = strBody.ToLower().LastIndexOf("</body></html>")

                If bodyEndIndex >= 0 Then
                    Dim sDisclaimer As String = strBody.Substring(bodyEndIndex)
                    strBody = strBody.Remove(bodyEndIndex)

                    'Extract HTML tag string and add text into it
                    Return strBody & "<br /><br />" & AddLineBreaksToDisclaimer(FENSALIXConfigLibrary.GetValue(Of String)("DisclaimerText")) & sDisclaimer
                Else
                    ' In the plain-text form the disclaimer is appended raw, with no <br />
                    ' conversion.
                    Return strBody & vbCrLf & vbCrLf & FENSALIXConfigLibrary.GetValue(Of String)("DisclaimerText")
                End If
            Else
                Return strBody
            End If
        Else
            Return strBody
        End If
    End Function

#End Region

#Region " Virtual Methods "

    ''' <summary>
    ''' Only attachment rows flagged as embedded are loaded. Each image's Content-ID is its FileID
    ''' string, so the HTML must reference "cid:&lt;FileID&gt;". An image that fails to load is
    ''' silently left out. No EmailID gives an empty list.
    ''' </summary>
    Protected Overridable Function GetLinkedResources(EmailID As Guid?) As List(Of LinkedResource)
        Dim lstLinkedResources As New List(Of LinkedResource)
        If EmailID.HasValue Then
            ' Collecting the list of embedded images
            Dim dblAttachment As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)(Me)
            Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dblAttachment)
            dv.Columns.AddPKColumns()
            dv.Columns.EnsureColumnsAreSelected(True, False, dblAttachment.FileIDColumn, dblAttachment.IsEmbeddedResourceColumn)
            dv.Filters.SetColumnFilter(dblAttachment.EmailIDColumn, EmailID.Value, FilterOperator.OperatorEquals)
            dv.Filters.SetColumnFilter(dblAttachment.IsEmbeddedResourceColumn, True, FilterOperator.OperatorEquals)
            dblAttachment.TableAdapter.Load(dblAttachment, dv)

            If dblAttachment.Count > 0 Then
                For Each clsEmailAttachment As FENSALIX_EmailAttachmentRow In dblAttachment
                    Try
                        ' When the file is not found, GetImageStream returns a structure whose
                        ' ContentStream is Nothing. LinkedResource then throws, and the catch
                        ' below skips that image.
                        Dim img As Image = GetImageStream(clsEmailAttachment.FileID.Value)
                        'Add the linked resource Stream and MediaType in the LinkedResource property
                        Dim lr As New LinkedResource(img.ContentStream, img.MediaType)

                        ' Embedding the image can be referred in the HTML using Content ID
                        Dim strContentID As String = img.ContentName
                        Dim strContentIDReference As String = "cid:" & strContentID
                        lr.ContentType.Name = strContentID
                        lr.ContentId = strContentID
                        ' Referring Media Link
                        lr.ContentLink = New Uri(strContentIDReference)
                        'Add the linked resource to the linked resources list
                        lstLinkedResources.Add(lr)
                    Catch ex As Exception
                    End Try

                Next
            End If
        End If
        Return lstLinkedResources
    End Function

    Public Sub SendAdHocMail(row As FENSALIX_EmailRow)
        FENSALIXEmailMessageWriter.SendAdHocEmail(row.RecipientAddress, FENSALIXConfigLibrary.GetValue(Of String)("EmailSenderAddress"), String.Empty, String.Empty, row.Subject, row.Body, "Verification code", row.BodyFormatID.GetValueOrDefault(), "")
    End Sub

    ''' <summary>
    ''' Only HTML and rich text are converted. Every other format passes through unchanged.
    ''' </summary>
    Protected Overridable Function ConvertBodyToPlainText(FormatID As TextFormat, strBody As String) As String
        Select Case FormatID
            Case TextFormat.HTML
                Return FENSALIXDocumentLibrary.ConvertHTMLToPlainText(strBody)
            Case TextFormat.RichTextFile
                Return FENSALIXDocumentLibrary.ConvertRichtextToPlainText(strBody)
            Case TextFormat.PlainTextFile
                Return strBody
            Case Else
                Return strBody
        End Select
    End Function

    ''' <summary>
    ''' CRLF must be replaced first. Otherwise "a" &amp; vbCrLf &amp; "b" would become "a&lt;br
    ''' /&gt;&lt;br /&gt;b" instead of "a&lt;br /&gt;b".
    ''' </summary>
    Protected Overridable Function AddLineBreaksToDisclaimer(strDisclaimer As String) As String
        strDisclaimer = strDisclaimer.Replace(vbCrLf, "<br />")
        strDisclaimer = strDisclaimer.Replace(vbCr, "<br />")
        strDisclaimer = strDisclaimer.Replace(vbLf, "<br />")
        Return strDisclaimer
    End Function

    ''' <summary>
    ''' Attachment rows without a FileID are skipped, and so is a file GetAttachment returns as
    ''' Nothing.
    ''' </summary>
    Public Overridable Sub AddAttachments(EmailID As Guid, Message As MailMessage)
        Dim tblAttachment As FENSALIX_EmailAttachmentDataTable = FENSALIX_EmailAttachmentDataTable.GetAttachmentByEmailId(EmailID)
        For Each aRow As FENSALIX_EmailAttachmentRow In tblAttachment
            If aRow.FileID.HasValue Then
                Dim objAttachment As Attachment = GetAttachment(aRow.FileID.Value, aRow.OriginalFileName)
                If objAttachment IsNot Nothing Then Message.Attachments.Add(objAttachment)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds the Attachment to the SMTP Mail Message.
    ''' </summary>
    ''' <param name="FileID">The ID for the File Upload you are attaching.</param>
    ''' <returns>A Mail Attachment.</returns>
    ''' <remarks>Return nothing if the file is not found.</remarks>
    Public Overridable Function GetAttachment(FileID As Guid, OriginalFileName As String) As Attachment
        ' This returns Nothing unless exactly one file row matches. Stored bytes are used only
        ' when the file is present and URL is empty. Otherwise the file is read from the URL path.
        Dim objReturn As Attachment = Nothing
        Dim dtFile As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtFile)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(dtFile.FileIDColumn, FileID, FilterOperator.OperatorEquals)
        dtFile.TableAdapter.Load(dtFile, dv)
        If dtFile.Rows.Count = 1 Then
            Dim ms As New MemoryStream()
            ms.Position = 0
            Dim bw As New BinaryWriter(ms)
            bw.BaseStream.Seek(0, SeekOrigin.End)
            ' Any directory part of the stored original name is dropped.
            Dim strFileOnlyName As String = Path.GetFileName(OriginalFileName)

            ' If the FENSALIX_FileRow contains the actual file binary, 
            ' use it as the attachment file. Otherwise, read the file from the specified path and add it to the attachment
            If dtFile(0).File IsNot Nothing AndAlso Len(dtFile(0).URL) = 0 Then
                bw.Write(dtFile(0).File, 0, dtFile(0).File.Length)
            Else
                Try
                    Dim bytFile() As Byte = System.IO.File.ReadAllBytes(dtFile(0).URL)
                    bw.Write(bytFile, 0, bytFile.Length)
                Catch ex As Exception
                    ' A read failure does not stop the email. Instead, the attachment becomes an
                    ' explanatory text named "<name>_Error.txt", so "report.pdf" becomes
                    ' "report.pdf_Error.txt".
                    Dim ErrorMessage As String = "File referenced by the Email Attachment was not found. Could not read from the specified filename and path '" & dtFile(0).URL & "'."
                    Dim sbExceptionMessage As New StringBuilder
                    Using tw As New StringWriter(sbExceptionMessage)
                        tw.WriteLine("An error occurred in the 'Email Sending Service' that sent this email to you.")
                        tw.WriteLine("Please contact the sender of the email that this file is attached to, with the following information.")
                        tw.WriteLine("-----------------------------")
                        tw.WriteLine("An error occurred in the 'Email Sending Service' whilst attaching the following file.")
                        tw.WriteLine(String.Format("FileName and Path: {0}", dtFile(0).URL))
                        tw.WriteLine("Error: ")
                        tw.WriteLine(ex.Message)
                        tw.WriteLine("-----------------------------")
                        tw.Flush()
                        ' The text is written as raw UTF-8 bytes, so the error file has no
                        ' length prefix.
                        Dim bytError() As Byte = System.Text.Encoding.UTF8.GetBytes(tw.ToString)
                        bw.Write(bytError, 0, bytError.Length)
                    End Using
                    strFileOnlyName = String.Format("{0}_Error.txt", strFileOnlyName)
                End Try
            End If

            bw.Flush()
            ms.Flush()
            ' The stream must be rewound, or the Attachment would read from the end and send zero
            ' bytes.
            ms.Position = 0
            ' Every attachment is sent as application/octet-stream, whatever its real type.
            objReturn = New Attachment(ms, strFileOnlyName, Net.Mime.MediaTypeNames.Application.Octet)
        End If
        Return objReturn

    End Function

    ''' <summary>
    ''' Closes the Client Connection as soon as possible and notifies the Garbage Collector about it on a low level.
    ''' </summary>
    ''' <param name="client">The SmtpClient connection.</param>
    ''' <remarks>I am not sure if the Low Level Garbage Collector handles the SMTP very well so sometimes the users connection gets locked up due to the server not closing it properly. Link to website: http://stackoverflow.com/questions/3078029/smtp-connection-reset-by-peer-exception </remarks>
    Public Overridable Sub CloseSmtpClientConnection(client As System.Net.Mail.SmtpClient)
        ' This closes the pooled connections in this client's ServicePoint connection group. It
        ' does not dispose the client, so the Using block in SendMailMessage still disposes the
        ' shared client after a failure.
        Try
            client.ServicePoint.CloseConnectionGroup(client.ServicePoint.ConnectionName)
        Catch ex As NotImplementedException
            ' Mono's SmtpClient has no ServicePoint: its connection closes when the client is disposed.
        End Try
        ' Assigning Nothing here changes only the local ByVal parameter, so the caller's
        ' SmtpClient reference is unaffected.
        client = Nothing
    End Sub

#End Region

#Region " Embedded Images "

    ' Custom structure to represent the Stream,MediaType,and Name
    Public Structure Image
        Public ContentStream As Stream
        Public MediaType As String
        Public ContentName As String
    End Structure

    ' Converting Images into MemoryStream for handling the Painting of the AlternateView
    Protected Overridable Function GetImageStream(FileID As Guid) As Image
        ' Any exception, or a row count other than exactly one, returns the structure with every
        ' field Nothing.
        Dim objReturn As Image
        Try
            Dim dtFile As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
            Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtFile)
            dv.Columns.AddPKColumns()
            dv.Columns.EnsureColumnsAreSelected(True, False, dtFile.OriginalFileNameColumn, dtFile.FileColumn)
            dv.Filters.SetColumnFilter(dtFile.FileIDColumn, FileID, FilterOperator.OperatorEquals)
            dtFile.TableAdapter.Load(dtFile, dv)
            If dtFile.Count = 1 Then
                Dim ms As New MemoryStream(dtFile(0).File, 0, dtFile(0).File.Length)
                Dim strExtension As String = Path.GetExtension(dtFile(0).OriginalFileName)
                Dim mediatype As String = ""
                ' Matching uses Contains on the lower-cased extension, so "logo.JPG" gives
                ' image/jpeg. ".png", ".tif" and every other extension give an empty media type.
                If strExtension.ToLower.Contains(".jpeg") Then
                    mediatype = MediaTypeNames.Image.Jpeg
                ElseIf strExtension.ToLower.Contains(".jpg") Then
                    mediatype = MediaTypeNames.Image.Jpeg
                ElseIf strExtension.ToLower.Contains(".gif") Then
                    mediatype = MediaTypeNames.Image.Gif
                ElseIf strExtension.ToLower.Contains(".tiff") Then
                    mediatype = MediaTypeNames.Image.Tiff
                Else
                    mediatype = ""
                End If
                objReturn.ContentStream = ms
                objReturn.MediaType = mediatype
                objReturn.ContentName = FileID.ToString
            End If
        Catch ex As Exception
        End Try
        Return objReturn
    End Function

#End Region

End Class
