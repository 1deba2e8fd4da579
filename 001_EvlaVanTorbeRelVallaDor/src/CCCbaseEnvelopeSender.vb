' Defines a base class for envelope senders whose send, update and download hooks are left to
' subclasses, and gives them shared helpers for persisting an envelope's outcome. Status helpers
' write the sending or signing status onto the envelope row and save its whole table. For a
' completed envelope, DownloadAndAttachCompletedDocument gets a file name from a sender's download
' hook. CompletedEnvelopeAttachment then stores that file, links it to the envelope's record and
' marks the envelope downloaded, all in one transaction scope. The mapped-column helpers copy each
' signer's date and a True flag back into the record the envelope refers to.
Imports System.Net

Public MustInherit Class CCCbaseEnvelopeSender

    ''' <summary>
    ''' Does nothing here; subclasses that send envelopes must override it.
    ''' </summary>
    Public Overridable Sub SendEnvelopeMessage(ByVal Document() As String, ByVal RowEnvelope As FENSALIX_EnvelopeRow, ByVal tblRecipient As FENSALIX_EnvelopeRecipientDataTable)

    End Sub
    Public Overridable Sub UpdateEnvelopeMessage(ByVal RowEnvelope As FENSALIX_EnvelopeRow)

    End Sub
    ''' <summary>
    ''' Returns Nothing unless overridden, which DownloadAndAttachCompletedDocument treats as "no
    ''' file", so nothing is attached.
    ''' </summary>
    Public Overridable Function DownloadCompletedEnvelopeMessage(ByVal RowEnvelope As FENSALIX_EnvelopeRow) As String

    End Function

    Public Overridable Sub InitialiseSender()

    End Sub

    ''' <summary>
    ''' Builds a proxy only when the InternetAccessAllowUseProxy setting is exactly "1", with
    ''' explicit credentials instead of the default ones; otherwise it returns Nothing.
    ''' </summary>
    Protected Overridable Function GetProxyDetails() As WebProxy
        Dim objProxy As WebProxy
        Try
            '23/03/2022 #7973
            Dim AllowUse As String = FENSALIXConfigLibrary.GetValue(Of String)("InternetAccessAllowUseProxy")
            Dim ProxyServer As String = FENSALIXConfigLibrary.GetValue(Of String)("InternetAccessProxyURL")
            Dim ProxyPassword As String = FENSALIXConfigLibrary.GetValue(Of String)("InternetAccessPassword")
            Dim ProxyUserName As String = FENSALIXConfigLibrary.GetValue(Of String)("InternetAccessUserName")
            Dim ProxyPort As Integer = FENSALIXConfigLibrary.GetValue(Of Integer)("InternetAccessProxyPort")

            objProxy = Nothing

            If AllowUse = "1" Then
                objProxy = New WebProxy(ProxyServer, ProxyPort)
                objProxy.UseDefaultCredentials = False
                objProxy.Credentials = New NetworkCredential(ProxyUserName, ProxyPassword)
            End If

            Return objProxy
        Catch ex As Exception
            ' On any exception, such as a config read failing, the method ends without a Return
            ' and yields Nothing, so the caller connects without a proxy.
            objProxy = Nothing
        End Try
    End Function

    Public Overridable Function GetDocument(rowEnvelope As FENSALIX_EnvelopeRow) As String()
        ' Wraps the single row in a list for the library call, which returns the paths of the
        ' files it saved.
        Return FENSALIXDocumentLibrary.SaveDocumentsToFiles(New List(Of FENSALIX_EnvelopeRow) From {rowEnvelope})
    End Function

    ''' <summary>
    ''' Expired and Failed always leave an error message; Pending resets the row for resending; any
    ''' other status stamps SentDate and keeps the old message unless a new one is given.
    ''' </summary>
    Public Sub SetEnvelopeRowStatus(ByVal Row As FENSALIX_EnvelopeRow, ByVal MessageStatus As EnvelopeMessageSendingStatus, ByVal ErrorMessage As String)
        Try
            Row.EnvelopeSendingStatusID = MessageStatus
            If (MessageStatus = EnvelopeMessageSendingStatus.Expired OrElse MessageStatus = EnvelopeMessageSendingStatus.Failed) Then
                ' Len of Nothing is 0, so both Nothing and "" give "Unknown Error", e.g. Failed
                ' with "" stores "Unknown Error".
                If (Len(ErrorMessage) > 0) Then
                    Row.ErrorMessage = ErrorMessage
                Else
                    Row.ErrorMessage = "Unknown Error"
                End If
            ElseIf (MessageStatus = EnvelopeMessageSendingStatus.Pending) Then
                Row.SentDate = Nothing
                Row.ErrorMessage = Nothing
            Else
                If (Len(ErrorMessage) > 0) Then
                    Row.ErrorMessage = ErrorMessage
                End If
                Row.SentDate = FENSALIXDateTimeLibrary.Now
            End If
            ' These settings are set on the row's shared table and adapter, and they stay in place
            ' after this call.
            Row.Table.TableAdapter.AuditTrailLevel = AuditTrailLevel.NoData
            Row.Table.DisableDataValidation = True
            ' Saves the whole table the row belongs to, so any other pending changes in it are
            ' written too.
            Row.Table.TableAdapter.Save(Row.Table)
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error saving the envelope sending status." + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Update Signing Status
    ''' </summary>
    ''' <param name="RowEnvelope"></param>
    Protected Sub SetEnvelopeRowStatus(ByVal RowEnvelope As FENSALIX_EnvelopeRow, ByVal Status As String, ByVal ProviderID As Integer)
        Try
            ' The status text is mapped to an ID per provider, so the same text can resolve
            ' differently for each ProviderID.
            RowEnvelope.EnvelopeSigningStatusID = FENSALIX_Envelope_SigningStatusDataTable.GetSigningStatusIDByStatus(Status, ProviderID)
            RowEnvelope.EnvelopeSigningStatusUpdateDate = FENSALIXDateTimeLibrary.Now
            RowEnvelope.Table.TableAdapter.Save(RowEnvelope.Table)
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error saving the envelope signing status." + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the sender passed in, not Me, for the download, so its override of
    ''' DownloadCompletedEnvelopeMessage decides the file.
    ''' </summary>
    Public Sub DownloadAndAttachCompletedDocument(ByVal RowEnvelope As FENSALIX_EnvelopeRow, ByVal EnvelopeSender As CCCbaseEnvelopeSender)
        Try
            Dim DownloadAndAttach As Boolean = FENSALIXConfigLibrary.GetValue(Of Boolean)("DownloadAndAttachFile")
            ' If IsCompleted is Nothing this test passes but the inner one fails, so the download
            ' runs only when IsCompleted is True and DownloadAndAttachFile is on.
            If RowEnvelope.IsCompleted = True OrElse RowEnvelope.IsCompleted Is Nothing Then
                'Download And Attach Completed Document
                If DownloadAndAttach AndAlso Not RowEnvelope.IsCompleted Is Nothing Then
                    Dim FileName As String = EnvelopeSender.DownloadCompletedEnvelopeMessage(RowEnvelope)

                    ' An empty or Nothing file name means no file was produced, and nothing is
                    ' saved or flagged.
                    If (FileName IsNot Nothing AndAlso FileName.Length > 0) Then
                        CompletedEnvelopeAttachment(FileName, RowEnvelope)
                    End If
                End If
            End If

        Catch ex As FENSALIXMessageInvalidException
            ' Exceptions already of the two message types pass through unchanged. Anything
            ' else is wrapped once as FENSALIXMessageInvalidException.
            Throw
        Catch ex As FENSALIXMessageSendingFailedException
            Throw
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error while downloading and attaching completed envelope document." + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Save File and Record Attachment
    ''' </summary>
    ''' <param name="RowEnvelope">FENSALIX_EnvelopeRow</param>
    Protected Sub CompletedEnvelopeAttachment(ByVal FileName As String, ByVal RowEnvelope As FENSALIX_EnvelopeRow)
        Try

            ' SaveFile, SaveRecordAttachment and the HasBeenDownloaded save share this scope; an
            ' exception skips Complete, so the scope is never marked complete.
            Using tranScope As New FENSALIXTransactionScope()
                'Write File to Database
                Dim FileID As Guid? = SaveFile(FileName, RowEnvelope)
                ' When no file ID comes back, the envelope is not flagged as downloaded, yet the
                ' scope is still completed.
                If FileID.HasValue Then
                    'Create Record Attachment
                    SaveRecordAttachment(FileID.Value, RowEnvelope)

                    'Update Has been downloaded flag in Envelope table
                    RowEnvelope.HasBeenDownloaded = True
                    RowEnvelope.Table.TableAdapter.Save(RowEnvelope.Table)
                End If

                Call tranScope.Complete()

            End Using
        Catch ex As FENSALIXMessageInvalidException
            Throw
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error while downloading and attaching completed envelope document." + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Save file to the database
    ''' </summary>
    ''' <param name="FileNameAndPath">Path And Name of the file to be saved</param>
    ''' <param name="RowEnvelope">FENSALIX_EnvelopeRow: Envelope information</param>
    ''' <returns>Guid?: Saved file ID</returns>
    Protected Function SaveFile(ByVal FileNameAndPath As String, ByVal RowEnvelope As FENSALIX_EnvelopeRow) As Guid?
        Dim UserProps As FENSALIXUserProps = RowEnvelope.Table.UserProps

        Try
            Dim TableFile As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
            TableFile.UserProps = UserProps

            ' The row is created from the path with database storage; its File bytes are read
            ' below for the thumbnail, so NewRow must already have loaded them.
            Dim RowFile As FENSALIX_FileRow = TableFile.NewRow(FileNameAndPath, False, FileStorageType.Database)

            Dim finfo As New System.IO.FileInfo(FileNameAndPath)

            With RowFile
                .CreatedDate = FENSALIXDateTimeLibrary.Now
                .CreatedBy = RowEnvelope.Table.GetCurrentUserName
                ' OriginalFileName keeps only the name part, e.g. a path ending in signed.pdf
                ' gives "signed.pdf".
                .OriginalFileName = System.IO.Path.GetFileName(finfo.FullName)
                .IsCompressed = False

                If FENSALIXAttachmentThumbnailGenerator.FilenameIndicatesFileIsCompatibleImage(FileNameAndPath) Then
                    ' A failed 96-pixel thumbnail leaves ImageThumb empty, and the file is still
                    ' saved.
                    Try
                        'generate the thumbnail and store it in the file thumbnail field
                        .ImageThumb = FENSALIXAttachmentThumbnailGenerator.CreateThumbnailAsByteArray(.File, 96)
                    Catch ex As Exception
                        .ImageThumb = Nothing
                    End Try
                End If
            End With

            TableFile.AddRow(RowFile)
            TableFile.TableAdapter.Save(TableFile)
            ' The ID is read after the save so the caller gets the key of the stored row.
            Return RowFile.FileID
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error saving the File. " + vbNewLine + ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Save Record Attachment
    ''' </summary>
    ''' <param name="FileID">File ID</param>
    ''' <param name="rowEnvelope">Envelope ROW</param>
    Protected Sub SaveRecordAttachment(ByVal FileID As Guid, ByVal rowEnvelope As FENSALIX_EnvelopeRow)
        Try
            Dim tabRecordAttachment As FENSALIX_RecordAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_RecordAttachmentDataTable)()
            ' The attachment points at the same record as the envelope through its key,
            ' description and data source, under a "Signed Documents" category; the caption is the
            ' report name, "_" and the local Date.Now text, e.g. "Contract_" followed by the time
            ' string.
            Dim RecordAttachmentRow As FENSALIX_RecordAttachmentRow = tabRecordAttachment.NewRow
            'File ID
            RecordAttachmentRow.FileID = FileID
            'Record Details
            RecordAttachmentRow.RowPrimaryKeyValue = rowEnvelope.RowPrimaryKeyValue
            RecordAttachmentRow.RowDescription = rowEnvelope.RowDescription
            RecordAttachmentRow.DataSourceID = rowEnvelope.DataSourceID
            'Caption - File name
            RecordAttachmentRow.Caption = rowEnvelope.ReportName + "_" + Date.Now.ToString()
            RecordAttachmentRow.Categories = "Signed Documents"
            RecordAttachmentRow.Notes = ""
            RecordAttachmentRow.IsConfidential = False

            tabRecordAttachment.AddRow(RecordAttachmentRow)
            tabRecordAttachment.TableAdapter.Save(tabRecordAttachment)
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error saving the Record Attachment. " + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    Protected Sub UpdateEnvelopeMappedColumns(tblRecipient As FENSALIX_EnvelopeRecipientDataTable, rowEnvelope As FENSALIX_EnvelopeRow)
        Try
            ' Only recipients with a signed date whose mapped columns are not yet done are
            ' handled, so a repeat run skips those already written.
            For Each recipient In tblRecipient
                If recipient.RecipientSignedDate IsNot Nothing Then
                    If recipient.MappedColumnsCompleted Is Nothing OrElse Not recipient.MappedColumnsCompleted Then
                        UpdateEnvelopeMappedColumns(recipient, rowEnvelope)
                    End If
                End If
            Next
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error updating the mapped columns. " + vbNewLine + ex.Message, ex)
        End Try
    End Sub

    Protected Sub UpdateEnvelopeMappedColumns(recipient As FENSALIX_EnvelopeRecipientRow, rowEnvelope As FENSALIX_EnvelopeRow)
        Try
            ' DataSourceID.Value throws when the envelope has no data source, and the catch below
            ' reports that as a mapped-column error.
            Dim tblDataSource As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.GetDataSource(rowEnvelope.DataSourceID.Value), True)

            Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblDataSource)
            dataView.Columns.AddDBColumns()
            ' Filters on the first primary key column only, so the load returns at most the record
            ' the envelope refers to when that key is unique.
            dataView.Filters.SetColumnFilter(tblDataSource.PrimaryKey(0), rowEnvelope.RowPrimaryKeyValue)

            tblDataSource.TableAdapter.Load(tblDataSource, dataView)

            ' If the record is not found, nothing is saved and MappedColumnsCompleted stays unset,
            ' so a later run tries again.
            If tblDataSource.Rows.Count > 0 Then
                If recipient.DateDataSourceColumnName IsNot Nothing Then
                    ' A column is written only when the recipient names one; the boolean column is
                    ' set to True, not to a value read from the recipient.
                    tblDataSource.Rows(0).Item(recipient.DateDataSourceColumnName) = recipient.RecipientSignedDate
                End If
                If recipient.BooleanDataSourceColumnName IsNot Nothing Then
                    tblDataSource.Rows(0).Item(recipient.BooleanDataSourceColumnName) = True
                End If

                ' The record save and the recipient flag are completed together; if the flag save
                ' throws, Complete is not reached.
                Using TranScope As New FENSALIXTransactionScope()
                    Call tblDataSource.Save()
                    'update envelope table flag
                    recipient.MappedColumnsCompleted = True
                    recipient.Table.TableAdapter.Save(recipient.Table)
                    Call TranScope.Complete()
                End Using
            End If
        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error updating the mapped columns. " + vbNewLine + ex.Message, ex)
        End Try
    End Sub

End Class
