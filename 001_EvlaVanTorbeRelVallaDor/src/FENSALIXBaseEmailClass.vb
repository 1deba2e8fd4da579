''' <summary>
''' Base for email senders: each concrete subclass sends a table of email rows, while the shared
''' helpers here queue single ad hoc messages. SendAdHocMail calls SendAdHocEmailCreateTable to
''' build one pending row, optionally adds a file row and an attachment link row, and saves them all
''' in one transaction on the message store database. CreateEmailClassObject reads a config value,
''' stores it in a feature flag and returns either the Azure AD or the SMTP sender. DeleteEmail and
''' ClearEmailBodyText act on one saved row through its table's adapter.
''' </summary>
Public MustInherit Class FENSALIXBaseEmailClass
  Public blnAtLeastOneEmailWasForATask As Boolean = False
  Public strExtraErrorMessage As String

  Public MustOverride Sub SendMailMessage(tblEmails As FENSALIX_EmailDataTable)
  ''' <summary>
  ''' Builds a filter on the row's own table that matches the row's primary key against itself, so
  ''' the adapter's Delete removes just that email's stored record.
  ''' </summary>
  Public Overridable Sub DeleteEmail(Row As FENSALIX_EmailRow)
    Dim Filters As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(Row.Table)
    FENSALIXDataSetLibrary.AddFilterForRelatedRows(Filters.Filters, {Row}, Row.Table.PrimaryKey, Row.Table.PrimaryKey)
    Row.Table.TableAdapter.Delete(Row.Table, Filters)
  End Sub
  Public Overridable Sub ClearEmailBodyText(Row As FENSALIX_EmailRow)
    Row.Body = ""
    ' The flag is set on the table, so it also applies to any later save of the same table.
    Row.Table.DisableDataValidation = True
    Row.Table.TableAdapter.Save(Row.Table)
  End Sub

  ''' <summary>
  ''' Forwards the row's fields with no attachment; a null BodyFormatID becomes the default
  ''' TextFormat value.
  ''' </summary>
  Public Shared Sub SendAdHocMail(EmailRow As FENSALIX_EmailRow)
    SendAdHocMail(EmailRow.RecipientAddress, EmailRow.FromAddress, EmailRow.CCRecipientAddress, EmailRow.BCCRecipientAddress, EmailRow.Subject, EmailRow.Body, EmailRow.ReportName, EmailRow.BodyFormatID.GetValueOrDefault())
  End Sub

  Public Shared Sub SendAdHocMail(ByVal ToAddress As String, ByVal FromAddress As String, ByVal CCAddress As String, ByVal BCCAddress As String, ByVal Subject As String, ByVal Message As String, ByVal MessageName As String, ByVal EmailBodyFormat As TextFormat,
      Optional ByVal strAttachmentToAdd As String = Nothing, Optional QueuedTaskID As Guid? = Nothing, Optional AttachmentIsSystemGenerated As Boolean = False)
    Dim tblEmails = SendAdHocEmailCreateTable(ToAddress, FromAddress, CCAddress, BCCAddress, Subject, Message, MessageName, EmailBodyFormat, strAttachmentToAdd, QueuedTaskID, AttachmentIsSystemGenerated)
    ' The table holds exactly the one row added by SendAdHocEmailCreateTable.
    Dim Row As FENSALIX_EmailRow = tblEmails.Select.FirstOrDefault()
    Dim tblFile As FENSALIX_FileDataTable = Nothing
    Dim tblEmailFile As FENSALIX_EmailAttachmentDataTable = Nothing
    ' Len returns 0 for both Nothing and "", so either value skips the attachment.
    If Len(strAttachmentToAdd) > 0 Then
      tblFile = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
      Dim NewFileRow = tblFile.NewRow(strAttachmentToAdd, False, FileStorageType.Database)
      NewFileRow.IsSystemFile = AttachmentIsSystemGenerated
      tblFile.Rows.Add(NewFileRow)
      tblEmailFile = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)()
      Dim NewRow = tblEmailFile.NewRow()
      ' Links the attachment to the email row built above, so both records are written in the same
      ' transaction below.
      NewRow.EmailID = Row.EmailID.Value
      NewRow.FileID = NewFileRow.FileID.Value
      NewRow.IsEmbeddedResource = False
      tblEmailFile.Rows.Add(NewRow)
    End If

    Using Transaction As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindMessageStoreDatabaseConnectInfo())
      tblEmails.TableAdapter.Save(tblEmails)

      ' Both tables are non-null only when the attachment branch ran.
      If tblFile IsNot Nothing AndAlso tblEmailFile IsNot Nothing AndAlso Len(strAttachmentToAdd) > 0 Then
        tblFile.TableAdapter.Save(tblFile)
        tblEmailFile.TableAdapter.Save(tblEmailFile)
      End If

      tblEmails.AcceptChanges()    'Needed since we are joining network transaction
      ' After AcceptChanges the row counts as unchanged, so clearing PendingID marks it modified
      ' again and the next Save writes that change as an update.
      Row.PendingID = Nothing
      tblEmails.TableAdapter.Save(tblEmails)
      Transaction.Complete()
    End Using

  End Sub

  ''' <summary>
  ''' Also writes the config result into the shared FENSALIXFeatures.SendMailWithAzureADOffice365
  ''' flag, which other code may read after this call.
  ''' </summary>
  Public Shared Function CreateEmailClassObject() As FENSALIXBaseEmailClass
    'See if we want to use Azure
    If FENSALIXBlankLibrary.IsBlank(FENSALIXConfigLibrary.GetValue("SendEmailsWithAzureOffice365")) = True Then
      'If blank, assume No
      FENSALIXFeatures.SendMailWithAzureADOffice365 = False
    Else
      'Is not blank, see if yes
      FENSALIXFeatures.SendMailWithAzureADOffice365 = FENSALIXDataTypeConverter.Convert(Of Boolean)(FENSALIXConfigLibrary.GetValue("SendEmailsWithAzureOffice365"))
    End If

    If FENSALIXFeatures.SendMailWithAzureADOffice365 = True Then
      Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEmailAzureAD)
    Else
      Return FENSALIXObjectFactory.CreateObject(Of FENSALIXEmailSMTP)
    End If
  End Function

  ''' <summary>
  ''' Returns a new table holding one Pending row due now; nothing is saved, and the attachment
  ''' arguments are accepted but not used here.
  ''' </summary>
  Public Shared Function SendAdHocEmailCreateTable(ByVal ToAddress As String, ByVal FromAddress As String, ByVal CCAddress As String, ByVal BCCAddress As String, ByVal Subject As String, ByVal Message As String, ByVal MessageName As String, ByVal EmailBodyFormat As TextFormat,
      Optional ByVal strAttachmentToAdd As String = Nothing, Optional QueuedTaskID As Guid? = Nothing, Optional AttachmentIsSystemGenerated As Boolean = False) As FENSALIX_EmailDataTable
    Dim tblEmails = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()

    Dim Row As FENSALIX_EmailRow = tblEmails.NewRow()
    Row.BodyFormatID = EmailBodyFormat
    ' Keeps at most the first 1000 characters of the message, for example a 2500-character body
    ' gives a 1000-character preview.
    Row.BodyPlainTextPreview = Left(Message, 1000)
    Row.Body = Message
    Row.CreatedDate = FENSALIXDateTimeLibrary.Now
    Row.CreatedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
    Row.EmailMessageStatusID = EmailMessageStatus.Pending
    Row.RecipientAddress = ToAddress
    Row.CCRecipientAddress = CCAddress
    Row.BCCRecipientAddress = BCCAddress
    ' A blank sender falls back to the current user's email address; any failure in that lookup is
    ' ignored unless it is an operation cancellation, leaving FromAddress blank.
    If FENSALIXBlankLibrary.IsBlank(FromAddress) = True Then
      Try
        Dim dr As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.GetCurrentUserRecord()
        If dr IsNot Nothing Then
          If FENSALIXBlankLibrary.IsBlank(dr.EmailAddress) = False Then
            FromAddress = dr.EmailAddress
          End If
        End If
      Catch ex As Exception
        FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        'Do nothing
      End Try
    End If
    Row.FromAddress = FromAddress
    Row.QueuedTaskID = QueuedTaskID
    Row.Subject = Subject
    Row.DueDate = FENSALIXDateTimeLibrary.Now
    Row.ReportID = Guid.Empty
    Row.DataSourceID = Guid.Empty
    ' An empty name becomes "Ad hoc message", which fills both ReportName and RowPrimaryKeyValue.
    If Len(MessageName) = 0 Then
      MessageName = "Ad hoc message"
    End If
    Row.ReportName = MessageName
    Row.RowPrimaryKeyValue = MessageName
    ' The new key marks the row as pending; SendAdHocMail clears it after saving.
    Row.PendingID = Guid.NewGuid()

    tblEmails.AddRow(Row)

    Return tblEmails

  End Function

  ''' <summary>
  ''' Passes "" as the attachment, so the returned table never carries one.
  ''' </summary>
  Public Shared Function SendAdHocEmailCreateTable(ByVal EmailRow As FENSALIX_EmailRow) As FENSALIX_EmailDataTable
    Return SendAdHocEmailCreateTable(EmailRow.RecipientAddress, EmailRow.FromAddress, EmailRow.CCRecipientAddress, EmailRow.BCCRecipientAddress, EmailRow.Subject, EmailRow.Body, EmailRow.ReportName, EmailRow.BodyFormatID.GetValueOrDefault(), "")
  End Function

End Class
