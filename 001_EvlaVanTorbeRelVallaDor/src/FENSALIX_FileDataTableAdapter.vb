' Stores file rows either in the database, where they may be compressed, or in an S3 bucket, and
' keeps the two in step during load, save and delete. Loading forces the IsCompressed flag into
' the query whenever the File blob is selected, then decompresses the blobs and accepts the
' changes so the table looks unmodified. Saving runs in two stages: SaveData may compress eligible
' blobs, then Save uploads added bucket-backed rows or removes deleted ones from the bucket before
' the base class writes to the database. Delete and DeleteUnreferencedFiles also send
' bucket-backed rows through the bucket delete before the database rows go.
Imports System.IO
Imports System.Net
Imports Amazon
Imports Amazon.Runtime
Imports Amazon.S3
Imports Amazon.S3.Model
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_FileDataTableAdapter
   Inherits FENSALIXDataTableAdapter

   ''' <summary>
   ''' Purges file rows that are not library files, are not referenced and were created at least
   ''' LengthOfTimeInMonth months ago; for example, 6 keeps anything newer than six months before
   ''' now. Rows are marked deleted and then saved, so bucket-backed rows also pass through the save
   ''' path's bucket delete. UserProps may be Nothing and is handed straight to the table.
   ''' </summary>
   Public Shared Sub DeleteUnreferencedFiles(LengthOfTimeInMonth As Integer, Optional UserProps As FENSALIXUserProps = Nothing)
      Dim DT As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)
      DT.UserProps = UserProps

      Dim DVDS = FENSALIXDataViewDataSet.CreateDataView(DT)
      DVDS.Columns.AddPKColumns()
      DVDS.Columns.AddDescriptionColumns()

      DVDS.Filters.SetColumnFilter(DT.IsLibraryFileColumn, False)
      DVDS.Filters.SetColumnFilter(DT.IsReferencedColumn, False)
      ' The cutoff uses less-than-or-equal, so a row created exactly at the cutoff instant is also
      ' removed.
      DVDS.Filters.SetColumnFilter(DT.CreatedDateColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThanOrEquals)

      DT.TableAdapter.Load(DT, DVDS)

      ' Delete only marks each loaded row; nothing reaches the database until the Save below.
      For Each Row In DT
         Row.Delete()
      Next

      DT.TableAdapter.Save(DT)
   End Sub

   ''' <summary>
   ''' Search specifically FENSALIX_File table for the files(s) match given file full path
   ''' </summary>
   ''' <remarks></remarks>
   Public Function FindByFileNameAndExtension(OriginalFileName As String) As FENSALIX_FileRow()
      ' Only the file name part of the path is matched, as a substring, so "C:\in\a.txt" also
      ' finds stored names such as "data.txt.bak".
      Dim fileName As String = System.IO.Path.GetFileName(OriginalFileName)
      Dim Sql As String = ""
      ' Single quotes in the name are doubled so it stays inside the SQL literal; a Nothing name
      ' becomes an empty pattern, which matches every row.
      Sql = String.Format("SELECT * FROM _FENSALIX_File " & SQLLanguageWriter.SQLLanguageFormatter.SQLServerNOLOCKHint & " WHERE OriginalFileName LIKE '%{0}%'", If(fileName, "").Replace("'", "''"))

      Dim Dt As FENSALIX_FileDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileDataTable)(Me)
      Dim cmd As New FENSALIXDataCommandParameters(Sql, CommandType.Text, "_FENSALIX_File", UserProps)
      ' The fill runs in a transaction scope on the table's own data source, and the scope is
      ' completed once the fill returns.
      Using tsCurrentFile As New FENSALIXTransactionScope(FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(Dt.DataSourceDefinitionRow, True))
         Call DataCommandLibrary.CommandExecuteFillDataTable(cmd, Dt)
         tsCurrentFile.Complete()
      End Using

      ' Only the first matching row is decompressed here; the returned array holds all matches,
      ' and Nothing is returned when there are none.
      If Dt.Count >= 1 Then
         If Dt(0).IsCompressed.HasValue Then
            If Dt(0).IsCompressed Then
               Call FENSALIXCompressionLibrary.DecompressFile(Dt(0).File, Nothing, Dt(0).File)
               Dt(0).IsCompressed = False
            End If
         End If
         Return Dt.Select
      End If

      Return Nothing
   End Function

#Region " Load Data "

   Public Overloads Sub LoadData(data As FENSALIXDataTable, dataView As FENSALIXDataViewDataSet, cmd As DataAccess.FENSALIXDataCommandParameters, DecompressDataIfNecessary As Boolean)

      Dim dt = CType(data, FENSALIX_FileDataTable)
      ' Whether File and IsCompressed were requested is read before loading, because the block
      ' below may add IsCompressed to the view.
      Dim FileIsSelected = (dataView.Columns.FindByDataViewColumnName(dt.FileColumn.ColumnName) IsNot Nothing)
      Dim IsCompressedIsSelected = (dataView.Columns.FindByDataViewColumnName(dt.IsCompressedColumn.ColumnName) IsNot Nothing)
      If FileIsSelected Then
         ' if the file column has been selected then IN ALL CASES the IsCompressed column must be selected because we need it to determine 
         ' whether we decompress the data. At the end of the load that data will be removed if IsCompressed has not been explicitly selected
         If Not IsCompressedIsSelected Then
            ' We have been programatically modified the Dataview to ensure it has been explicitly requested by the user
            dataView.Columns.EnsureColumnIsSelected(False, False, dt.IsCompressedColumn)
         End If
      End If
      MyBase.Load(data, dataView, cmd, Nothing, Nothing)

      If FileIsSelected Then
         ' Size is reset to the in-memory blob length in every branch: decompressed rows report
         ' the expanded length, still-compressed rows the stored length, and uncompressed rows
         ' also lose any CompressionRatio.
         For Each Row In dt
            If Row.File IsNot Nothing Then
               If Row.IsCompressed Then
                  If DecompressDataIfNecessary Then
                     Call FENSALIXCompressionLibrary.DecompressFile(Row.File, Nothing, Row.File)
                     Row.IsCompressed = False
                     Row.Size = Row.File.Length
                  Else
                     Row.IsCompressed = True
                     Row.Size = Row.File.Length
                  End If
               Else
                  Row.IsCompressed = False
                  Row.Size = Row.File.Length
                  Row.CompressionRatio = Nothing
               End If
            End If
         Next

         ' Accepting changes keeps the IsCompressed, Size and CompressionRatio edits made above
         ' from showing as pending modifications on a later save.
         data.AcceptChanges()
      End If


   End Sub

   ''' <summary>
   ''' The paging arguments are dropped; every Load goes through LoadData with decompression on, so
   ''' callers get plain file bytes.
   ''' </summary>
   Public Overrides Sub Load(data As FENSALIXDataTable, dataView As FENSALIXDataViewDataSet, cmd As FENSALIXDataCommandParameters, StartRowIndex As Integer?, MaximumNumberOfRows As Integer?)
      LoadData(data, dataView, cmd, True)
   End Sub

#End Region

#Region " Save Data "

   ''' <summary>
   ''' Saves added, deleted and modified rows, compressing blobs first when asked.
   ''' </summary>
   Public Overloads Sub SaveData(data As FENSALIXDataTable, CompressDataIfAppropriate As Boolean)
      Me.SaveData(data, DataRowState.Added Or DataRowState.Deleted Or DataRowState.Modified, CompressDataIfAppropriate)
   End Sub

   Public Overloads Sub SaveData(data As FENSALIXDataTable, RowVersions As DataRowState, CompressDataIfAppropriate As Boolean)
      Dim A As New List(Of DataRow)
      ' Deleted rows are gathered first and the rest after, so the array passed on lists deletions
      ' ahead of inserts and updates; the matching Save overload orders rows the same way.
      Dim ViewState = FENSALIXDataSetLibrary.ConvertRowVersionToRowViewState(RowVersions)
      A.AddRange(data.Select(ViewState And DataViewRowState.Deleted))
      A.AddRange(data.Select(ViewState And Not DataViewRowState.Deleted))
      Me.SaveData(data, A.ToArray, CompressDataIfAppropriate)
   End Sub

   Public Overloads Sub SaveData(data As FENSALIXDataTable, rows() As DataRow, CompressDataIfAppropriate As Boolean)

      Dim dt = CType(data, FENSALIX_FileDataTable)

      ' Compression walks every non-deleted row in the table, not only those in rows, while the
      ' database write below uses rows alone.
      For Each Row As FENSALIX_FileRow In dt.Rows
         If Row.RowState <> DataRowState.Deleted Then
            ' We don't want to attempt to compress deleted rows (it takes a heap of time and is therefore silly!)
            If CompressDataIfAppropriate Then
               If Row.File IsNot Nothing Then
                  If Row.IsCompressed Then
                     ' We know we have previously compressed this - so don't do it again!
                     Continue For
                  End If
                  ' A blob judged suitable is replaced by the bytes CompressFileData returns, with
                  ' OriginalSize keeping the old length; if the library reports no actual
                  ' compression, those bytes are still stored and the row is flagged uncompressed.
                  If FENSALIXCompressionLibrary.FileIsSuitableForCompression(Row.OriginalFileName, Row.File.Length) Then
                     Row.OriginalSize = CLng(Row.File.Length)
                     Row.File = FENSALIXCompressionLibrary.CompressFileData(Row.File, Nothing, True)
                     ' These shared library values are read straight after CompressFileData, with
                     ' no other compression call between.
                     If FENSALIXCompressionLibrary.WasLastFileActuallyCompressed Then
                        Row.IsCompressed = True
                        Row.Size = Row.File.Length
                        Row.CompressionRatio = FENSALIXCompressionLibrary.GetCompressionRatioForLastCompressedFile
                     Else
                        Row.IsCompressed = False
                        Row.CompressionRatio = Nothing
                        Row.Size = Row.File.Length
                     End If
                  Else
                     Row.IsCompressed = False
                     Row.CompressionRatio = Nothing
                     Row.Size = Row.File.Length
                  End If
               End If
            End If
         End If
      Next
      Me.Save(data, rows)

   End Sub

   Public Overloads Sub Save(data As FENSALIXDataTable)
      Me.Save(data, DataRowState.Added Or DataRowState.Deleted Or DataRowState.Modified)
   End Sub

   Public Overloads Sub Save(data As FENSALIXDataTable, RowVersions As DataRowState)
      Dim A As New List(Of DataRow)
      Dim ViewState = FENSALIXDataSetLibrary.ConvertRowVersionToRowViewState(RowVersions)
      A.AddRange(data.Select(ViewState And DataViewRowState.Deleted))
      A.AddRange(data.Select(ViewState And Not DataViewRowState.Deleted))
      Me.Save(data, A.ToArray)
   End Sub


   ''' <summary>
   ''' Bucket work happens before the database write: an added bucket-backed row is uploaded and a
   ''' deleted one is removed from the bucket. Any status other than 200 or 204 throws, so
   ''' MyBase.Save is not reached and no row is written.
   ''' </summary>
   Public Overloads Overrides Sub Save(data As FENSALIXDataTable, rows() As DataRow)

      For Each Row As FENSALIX_FileRow In data.Rows
         If Row.RowState = DataRowState.Added Then
            If Row.FileStorageType = FileStorageType.AWSBucket Then
               ' Task.Run with GetResult blocks this thread until the async call finishes, and a
               ' fault in the call surfaces here as an exception.
               Dim Response = Task.Run(Function() UploadFileToAWS(Row)) _
                              .ConfigureAwait(True) _
                              .GetAwaiter _
                              .GetResult
               If Response.HttpStatusCode <> HttpStatusCode.OK AndAlso Response.HttpStatusCode <> HttpStatusCode.NoContent Then
                  Throw New FENSALIXBusinessException("Unable to save file to AWS: " & Response.ToString)
               End If
            End If
         End If
         ' A row has only one state, so at most one of the two bucket calls runs for it.
         If Row.RowState = DataRowState.Deleted Then
            ' If we deleted normally (ie from the admin page) this might not be performed. It is performed when the entry is deleted from the audit code - but we want it whenever a row is deleted.
            If Row.FileStorageType = FileStorageType.AWSBucket Then
               Dim Response = Task.Run(Function() DeleteFileFromAWS(Row)) _
                              .ConfigureAwait(True) _
                              .GetAwaiter _
                              .GetResult
               If Response.HttpStatusCode <> HttpStatusCode.OK AndAlso Response.HttpStatusCode <> HttpStatusCode.NoContent Then
                  Throw New FENSALIXBusinessException("Unable to delete file from AWS: " & Response.ToString)
               End If
            End If

         End If
      Next

      MyBase.Save(data, rows)
   End Sub

   ''' <summary>
   ''' For file tables, the bucket objects of rows matching the filter are deleted first; envelope
   ''' attachment rows linked through the same filter go next, and only then does the base class
   ''' delete the file rows.
   ''' </summary>
   Public Overloads Overrides Sub Delete(data As FENSALIXDataTable, filter As FENSALIXDataViewDataSet, IncludeChildData As Boolean)

      If TypeOf data Is FENSALIX_FileDataTable Then
         Dim SearchResult = GetRowsFromFilter(data, filter)
         For i As Integer = 0 To SearchResult.Length - 1
            Dim Row As FENSALIX_FileRow = CType(SearchResult(i), FENSALIX_FileRow)
            If Row.FileStorageType = FileStorageType.AWSBucket Then
               Try
                  Dim Response = Task.Run(Function() DeleteFileFromAWS(Row)) _
                                 .ConfigureAwait(True) _
                                 .GetAwaiter _
                                 .GetResult
                  ' A failing status is thrown inside the Try, so the same catch handles it and
                  ' transport errors alike.
                  If Response.HttpStatusCode <> HttpStatusCode.OK AndAlso Response.HttpStatusCode <> HttpStatusCode.NoContent Then
                     Throw New FENSALIXBusinessException("Unable to delete file in AWS: " & Response.ToString)
                  End If
               Catch ex As Exception
                  ' This exception will happen if we are making a copy. DO NOTHING
                  If Not My.Computer.Keyboard.CtrlKeyDown Then
                     ' Any failure, including a non-success status, is rethrown unless the Ctrl
                     ' key is down at that moment; in that case the bucket object stays and the
                     ' loop moves on.
                     Throw
                  End If
               End Try

            End If
         Next
      End If


      Dim dt As FENSALIX_Envelope_AttachmentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Envelope_AttachmentDataTable)(Me)
      Dim dvEA = FENSALIXDataViewDataSet.CreateDataView(dt)
      dvEA.Filters.AddLinkedFilter(filter)
      dt.TableAdapter.Delete(dt, dvEA)

      MyBase.Delete(data, filter, IncludeChildData)

   End Sub

   ''' <summary>
   ''' Added or modified rows are decompressed first, so the bucket receives plain bytes, and are
   ''' marked as bucket-stored with no compression before FilePathUploadedFrom and the row are
   ''' passed to the upload. Deleted rows are removed from the bucket instead, and any other state
   ''' returns Nothing without a call.
   ''' </summary>
   Public Overridable Async Function UploadFileToAWS(row As FENSALIX_FileRow) As Task(Of AmazonWebServiceResponse)
      Dim Response As AmazonWebServiceResponse
      If row.RowState = DataRowState.Added OrElse row.RowState = DataRowState.Modified Then
         If row.IsCompressed AndAlso row.File IsNot Nothing Then
            Call FENSALIXCompressionLibrary.DecompressFile(row.File, Nothing, row.File)
            row.Size = row.File.Length
         End If
         row.IsCompressed = False
         row.CompressionRatio = Nothing
         row.FileStorageType = FileStorageType.AWSBucket
         Dim X = Path.GetExtension(row.FilePathUploadedFrom) ' If we want to restrict to a particular set of extensions we use 
         Response = Await CCCAWSFileLibrary.GetInstance.UploadObjectAsync(row.FilePathUploadedFrom, row)
      Else
         If row.RowState = DataRowState.Deleted Then
            Response = Await CCCAWSFileLibrary.GetInstance.DeleteObjectAsync(row)
         Else
            Response = Nothing
         End If
      End If
      Return Response
   End Function
   ''' <summary>
   ''' Like the upload, this is Overridable, so a subclass can replace the bucket call.
   ''' </summary>
   Public Overridable Async Function DeleteFileFromAWS(row As FENSALIX_FileRow) As Task(Of AmazonWebServiceResponse)
      Return Await CCCAWSFileLibrary.GetInstance.DeleteObjectAsync(row)
   End Function

#End Region

End Class
