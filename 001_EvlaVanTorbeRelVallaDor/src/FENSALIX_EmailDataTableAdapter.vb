' Saves and deletes email rows with extra work around the base adapter. Save fills a plain-text
' preview of up to 1000 characters for each row that is not deleted, and sanitises HTML bodies,
' before the base save. Delete works in order: it collects the attachment file IDs, deletes the
' attachment rows and then the linked message data. Next it removes unused files in batches and
' last it deletes the email rows themselves. Every child table reaches the caller's email filter
' through a named data source link and shares the caller's UserProps. SetEmailStatusPending
' releases pending emails with one parameterised UPDATE inside a transaction scope.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.Text

Public Class FENSALIX_EmailDataTableAdapter
  Inherits DataAccess.FENSALIXDataTableAdapter

  ''' <summary>
  ''' Deletes every email row whose PendingID equals the given value.
  ''' </summary>
  Public Sub DeletePendingEmails(PendingID As Guid)
    Dim VIW As FENSALIXDataViewDataSet
    Dim DT As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)

    VIW = FENSALIXDataViewDataSet.CreateDataView(DT)

    VIW.Filters.AddRow(LogicAndOr.And, DT.PendingIDColumn, FilterOperator.OperatorEquals, PendingID, False)

    Delete(DT, VIW)

  End Sub

  Public Overrides Sub Save(ByVal data As CCCDataTable, ByVal rows() As DataRow)
    For Each row As FENSALIX_EmailRow In rows
      ' A deleted DataRow's current values can't be read, so such rows are skipped.
      If row.RowState = DataRowState.Deleted Then Continue For
      Select Case row.BodyFormatID.Value
        Case TextFormat.HTML
          ' The preview is taken from the HTML before it is sanitised. Body formats other than
          ' these three leave the preview unchanged.
          row.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertHTMLToPlainText(row.Body), 1000)
          row.Body = FENSALIXMessageLibrary.SanitiseHTML(row.Body)

        Case TextFormat.PlainTextFile
          row.BodyPlainTextPreview = Left(row.Body, 1000)

        Case TextFormat.RichTextFile
          row.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(row.Body), 1000)
      End Select
    Next

    MyBase.Save(data, rows)
  End Sub

  Public Overrides Sub Delete(ByVal data As CCCDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean)
    Dim DT As FENSALIX_EmailAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailAttachmentDataTable)(Me)
    DT.UserProps = data.UserProps
    Dim VIW As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)

    Dim Link As FENSALIX_DataSource_LinkRow = DT.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_Email")
    ' Joins the attachment view to the caller's email filter through the "_FENSALIX_Email" link,
    ' so only attachments of the emails being deleted are selected.
    VIW.Filters.AddRow(Link.DataSourceLinkID.GetValueOrDefault, filter.GetMainDataViewRow.DataViewID.Value, filter)
    VIW.Columns.AddPKColumns()

    Dim IDsToDelete As List(Of Guid) = New List(Of Guid)

    Try
      ' FileID must be selected so the IDs can be collected before the attachment rows are
      ' deleted.
      VIW.Columns.EnsureColumnIsSelected(False, False, DT.FileIDColumn)
      DT.TableAdapter.Load(DT, VIW)

      'Load info about the files (attachments) associated with the  message we are deleting

      For Each AttachmentRow As FENSALIX_EmailAttachmentRow In DT
        IDsToDelete.Add(AttachmentRow.FileID.Value)
      Next

    Catch ex As Exception
      'Can happen if we do not have write permissions to the FENSALIX_Email table and are using
      '"Magic permissions" to access messages. But we still want to delete the attachments....
      IDsToDelete.Clear()
    End Try

    'Delete the attachments for this message
    DT.TableAdapter.Delete(DT, VIW)

    'Delete the related message
    Dim MessageDT As FENSALIX_MessageDataDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)
    MessageDT.UserProps = data.UserProps
    Dim MessageVIW As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MessageDT)

    Dim MessageLink As FENSALIX_DataSource_LinkRow = MessageDT.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_Email_MessageID")
    ' Message data rows are deleted through their own link to the same email filter, before the
    ' email rows are deleted.
    MessageVIW.Filters.AddRow(MessageLink.DataSourceLinkID.GetValueOrDefault, filter.GetMainDataViewRow.DataViewID.Value, filter)

    MessageDT.TableAdapter.Delete(MessageDT, MessageVIW)

    ' Any failure during file cleanup is swallowed, so the email rows are still deleted at the
    ' end.
    Try
      'Now delete the actual attachments
      Const MaxSpFileNameListSize As Integer = 250

      ' File IDs are sent in batches of at most 250. For example, 600 IDs give batches of 250 and
      ' 250 inside the loop, and the last 100 are flushed after it.
      Dim ChunkSize As Integer = MaxSpFileNameListSize

      Dim DT2 As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)()
      DT2.UserProps = data.UserProps
      Dim vwFiles As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT2)

      vwFiles.Columns.AddPKColumns()
      vwFiles.Columns.EnsureColumnsAreSelected(False, False, DT2.FileStorageTypeColumn)
      ' Only files that are not library files and not referenced are loaded, so the others survive
      ' even when their IDs are in the batch.
      vwFiles.Filters.SetColumnFilter(DT2.IsLibraryFileColumn, False)
      vwFiles.Filters.SetColumnFilter(DT2.IsReferencedColumn, False)   'This method can be used for emails sent from  by scheduled report task to external recpients (but this client design scenario is deprecated)

      Dim n As Integer = 0
      Dim sb As New StringBuilder
      For I As Integer = 0 To IDsToDelete.Count - 1
        If sb.Length > 0 Then
          sb.Append(",")
        End If
        ' Builds the comma-separated Guid list that the OperatorInList filter expects.
        sb.Append(IDsToDelete.Item(I).ToString)
        n += 1

        If n = ChunkSize Then
          DeleteFilesNotUsedByReportMessages(DT2, vwFiles, sb.ToString)
          n = 0
          sb.Clear()

        End If
      Next

      ' Sends the last, partial batch left over when the count isn't a multiple of 250.
      If n > 0 Then
        DeleteFilesNotUsedByReportMessages(DT2, vwFiles, sb.ToString)
        n = 0
        sb.Clear()

      End If
    Catch ex As Exception

    End Try

    ' The email rows themselves are deleted last, after their children.
    MyBase.Delete(data, filter, IncludeChildData)

  End Sub

  ''' <summary>
  ''' Loads the files of one batch (FileIDs, a comma-separated list) through vwFiles, then deletes
  ''' and saves those that no report message attachment uses.
  ''' </summary>
  Private Shared Sub DeleteFilesNotUsedByReportMessages(ByVal DT2 As FENSALIX_FileDataTable, ByVal vwFiles As FENSALIXDataViewDataSet, ByVal FileIDs As String)
    ' vwFiles is reused for every batch, so the FileID filter is replaced each time.
    vwFiles.Filters.SetColumnFilter(DT2.FileIDColumn, FileIDs, FilterOperator.OperatorInList)

    ' The table is reset so rows from the previous batch don't stay in it.
    DT2.HasLoadedData = False
    DT2.Clear()
    DT2.TableAdapter.Load(DT2, vwFiles)

    ' now check each file would not be used by this data source - for example by an email recipient
    If DT2.Rows.Count > 0 Then
      ' Loads the report message attachments that point at any file in this batch.
      Dim R2 As FENSALIX_Report_MessageAttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_MessageAttachmentDataTable)()
      Dim VIW2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(R2)

      VIW2.Filters.SetColumnFilter(R2.FileIDColumn, FileIDs, FilterOperator.OperatorInList)
      VIW2.Columns.AddPKColumns()
      VIW2.Columns.AddDescriptionColumns()
      VIW2.Columns.EnsureColumnIsSelected(False, False, R2.FileIDColumn)

      R2.Load(VIW2)

      For Each r As FENSALIX_FileRow In DT2
        ' A file is deleted only when no report attachment row has its FileID. GetValueOrDefault
        ' on both sides makes null IDs compare as Guid.Empty.
        If R2.Select().Where(Function(row As FENSALIX_Report_MessageAttachmentRow) row.FileID.GetValueOrDefault = r.FileID.GetValueOrDefault).FirstOrDefault Is Nothing Then
          r.Delete()
        End If
      Next

      DT2.TableAdapter.Save(DT2)
      ' AcceptChanges clears the saved deletions from DT2 before the next batch reuses it.
      DT2.AcceptChanges()

    End If
  End Sub

  ''' <summary>
  ''' Releases the emails held under PendingID: status 0, the new due date, and PendingID cleared,
  ''' so the same call matches them only once.
  ''' </summary>
  Public Sub SetEmailStatusPending(ByVal PendingID As Guid, ByVal DueDate As Date)

    Dim cc As DataAccess.FENSALIXDataCommandParameters

    If FENSALIXFeatures.MessageExpiryDays IsNot Nothing Then
      ' Expiry counts from the due date. With MessageExpiryDays set to 30, an email expires 30
      ' days after DueDate. Without the setting, Expires isn't touched.
      Dim Expires As Date = DueDate.AddDays(FENSALIXFeatures.MessageExpiryDays.Value)

      cc = New DataAccess.FENSALIXDataCommandParameters("UPDATE _FENSALIX_Email SET EmailMessageStatusID = 0, DueDate=@DueDate, PendingID=Null, Expires=@Expires WHERE PendingID = @PendingID",
                                                   CommandType.Text,
                                                   "_FENSALIX_Email",
                                                   UserProps)

      cc.AddParameter("@DueDate", DueDate)
      cc.AddParameter("@PendingID", PendingID)
      cc.AddParameter("@Expires", Expires)
    Else

      cc = New DataAccess.FENSALIXDataCommandParameters("UPDATE _FENSALIX_Email SET EmailMessageStatusID = 0, DueDate=@DueDate, PendingID=Null WHERE PendingID = @PendingID",
                                                   CommandType.Text,
                                                   "_FENSALIX_Email",
                                                   UserProps)

      cc.AddParameter("@DueDate", DueDate)
      cc.AddParameter("@PendingID", PendingID)
    End If

    Dim dt As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
    dt.UserProps = UserProps

    ' The connection comes from the email table's data source definition. Tx.Complete is reached
    ' only if the command didn't throw.
    Using Tx As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(dt.DataSourceDefinitionRow, True))
      DataCommandLibrary.CommandExecute(cc)
      Tx.Complete()
    End Using

  End Sub

End Class
