Imports EvlaVan.TorbeRel.VallaDor.DataAccess

'You are free to add your own code to this class in order to extend the datatableadapter beyond what is auto-generated.
'Any changes made to the auto-generated part of this datatableadapter will be overwritten if this file is ever re-generated.
Public Class FENSALIX_DocumentDataTableAdapter
	Inherits FENSALIXDataTableAdapter

   ''' <summary>
   ''' Sets the base timeout factor to 4 before every load. Save sets the same value.
   ''' </summary>
   Public Overrides Sub Load(ByVal data As FENSALIXDataTable, ByVal dataView As FENSALIXDataViewDataSet, ByVal cmd As FENSALIXDataCommandParameters, ByVal StartRowIndex As Integer?, ByVal MaximumNumberOfRows As Integer?)
     MyBase.CommandTimeoutFactor = 4
     MyBase.Load(data,dataView,cmd,StartRowIndex,MaximumNumberOfRows)
   End Sub

   Public Overrides Sub Save(ByVal data As FENSALIXDataTable, ByVal rows() As DataRow)
     MyBase.CommandTimeoutFactor = 4
     Dim Table As FENSALIX_DocumentDataTable = CType(data,FENSALIX_DocumentDataTable)
     Using Tran As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Table.DataSourceDefinitionRow, True))
       'this code solves a problem where if new rows are saved to this table after the report was generated (when a row is novalid and pending) then the old rows become valid.
       'so this code will find rows with the same ReportID, Pkey and link value as rows being saved here as new rows. These pending or canceled old rows are deleted so they are not viewable anymore.
       Dim Cmdtext As String = "DELETE FROM _FENSALIX_Document WHERE DocumentStatusID IN (" & DocumentStatus.Pending & "," & DocumentStatus.Failed & ") AND ReportID = @ReportID AND RowPrimaryKeyValue = @RowPrimaryKeyValue AND DataSourceLinkID = @DataSourceLinkID"
       ' One command object serves every Added row. Only the three parameters change per row, and
       ' the status filter is fixed in the text.
       Dim CMD As FENSALIXDataCommandParameters = New FENSALIXDataCommandParameters(Cmdtext, CommandType.Text, "_FENSALIX_Document", UserProps)
       For Each dr As FENSALIX_DocumentRow In rows
         If dr.RowState = DataRowState.Added Then
           CMD.AddParameter("@ReportID", dr.ReportID.Value, ParameterDirection.Input, True, Table.ReportIDColumn.DataType, 0)
           CMD.AddParameter("@RowPrimaryKeyValue", dr.RowPrimaryKeyValue, ParameterDirection.Input, True, Table.RowPrimaryKeyValueColumn.DataType, Table.RowPrimaryKeyValueColumn.MaxLength)
           CMD.AddParameter("@DataSourceLinkID", dr.DataSourceLinkID.Value, ParameterDirection.Input, True, Table.DataSourceLinkIDColumn.DataType, 0)
           ' The delete runs before MyBase.Save, so the new row is not yet in the database and
           ' cannot remove itself. Only Added rows trigger it, and modified rows leave existing
           ' copies alone.
           DataCommandLibrary.CommandExecute(CMD)
         End If
       Next
       ' Previews are built before MyBase.Save so they are stored with the row in the same call.
       For Each dr As FENSALIX_DocumentRow In rows
         Select Case dr.RowState
           Case DataRowState.Added, DataRowState.Modified
             Select Case dr.BodyFormatID.Value
               Case TextFormat.RichTextFile
                 ' For example, a 2500-character body gives a 1000-character preview, and a
                 ' Nothing body gives an empty string.
                 dr.BodyPlainTextPreview = Left(FENSALIXDocumentLibrary.ConvertRichtextToPlainText(dr.Body), 1000)
               Case Else
                 dr.BodyPlainTextPreview = Left(dr.Body, 1000)
             End Select
         End Select
       Next
       MyBase.Save(data, CType(rows, DataRow()))
       ' Reached only if the deletes and the save did not throw, so a failure leaves the scope
       ' uncompleted.
       Tran.Complete
     End Using
   End Sub

   Public Overloads Sub UpdateDocumentStatus(ByVal DocumentID As Guid, ByVal PrintedDate As Date?, ByVal Status As DocumentStatus, ByVal SetPendingIDNull As Boolean)
     Dim Cmd As FENSALIXDataCommandParameters
     If SetPendingIDNull Then
       Cmd = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_Document SET DocumentStatusID = @Status, PrintedDate=@PrintedDate, PendingID=Null, PendingOrderID=Null WHERE DocumentID = @DocumentID", System.Data.CommandType.Text, "_FENSALIX_Document", UserProps)
     Else
       Cmd = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_Document SET DocumentStatusID = @Status, PrintedDate=@PrintedDate WHERE DocumentID = @DocumentID", System.Data.CommandType.Text, "_FENSALIX_Document", UserProps)
     End If
     Cmd.AddParameter("@Status", CInt(Status))
     Cmd.AddParameter("@DocumentID", DocumentID)
     ' Leaving Printed or Reprinted clears PrintedDate, because any other status writes DBNull.
     Select Case Status
       Case DocumentStatus.Printed, DocumentStatus.Reprinted
         Cmd.AddParameter("@PrintedDate", PrintedDate)
       Case Else
         Cmd.AddParameter("@PrintedDate", System.DBNull.Value)
     End Select
     ' The table is created only to find the connection for the transaction.
     Dim Table As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
     Using Tran As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Table.DataSourceDefinitionRow, True))
       DataCommandLibrary.CommandExecute(Cmd)
       Tran.Complete
     End Using
   End Sub

   Public Sub SetDocumentStatusPending(PendingID As Guid, DueDate As Date)
     ' The match is on PendingID and the same statement clears it, so a second call with the same
     ' ID updates no rows.
     Dim Cmd As FENSALIXDataCommandParameters = New FENSALIXDataCommandParameters("UPDATE _FENSALIX_Document SET DocumentStatusID = " & DocumentStatus.Pending & ", DueDate=@DueDate, PendingID=Null, PendingOrderID=Null WHERE PendingID = @PendingID", System.Data.CommandType.Text, "_FENSALIX_Document", UserProps)
     Cmd.AddParameter("@DueDate", DueDate)
     Cmd.AddParameter("@PendingID", PendingID)
     Dim Table As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
     Using Tran As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Table.DataSourceDefinitionRow, True))
       DataCommandLibrary.CommandExecute(Cmd)
       Tran.Complete()
     End Using
   End Sub

   Public Sub DeleteOlderData_BodyOnly(LengthOfTimeInMonth As Integer)
     Dim Cmdtext As String = ("UPDATE [_FENSALIX_Document] SET Body = NULL WHERE PrintedDate < DATEADD(MONTH, @LengthOfTimeInMonth, @Now) ")
     Dim Cmd As New FENSALIXDataCommandParameters(Cmdtext, CommandType.Text, "_FENSALIX_Document", UserProps)
     ' Negated so DATEADD moves back. For example, 6 gives a cutoff six months before now, and 0
     ' gives now itself.
     Cmd.AddParameter("@LengthOfTimeInMonth", -LengthOfTimeInMonth)
     Cmd.AddParameter("@Now", FENSALIXDateTimeLibrary.Now())
     DataCommandLibrary.CommandExecute(Cmd)
   End Sub

   Public Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)
     Dim DetailTable As FENSALIX_MessageDataDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_MessageDataDataTable)(Me)
     Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DetailTable)
     Dim link As FENSALIX_DataSource_LinkRow = DetailTable.DataSourceDefinition.Links.FindByLinkName("_FENSALIX_Document_MessageID")
     ' Linked message data is deleted first through the "_FENSALIX_Document_MessageID" link,
     ' using the same filter, and only then the documents.
     dv.Filters.AddRow(link.DataSourceLinkID.GetValueOrDefault,filter.GetMainDataViewRow.DataViewID.Value,filter)
     DetailTable.TableAdapter.Delete(DetailTable,dv)
     MyBase.Delete(data, filter, IncludeChildData)
   End Sub
End Class
