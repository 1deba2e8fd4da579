' Merges many stored document bodies into one output in a single text format, which the derived
' class picks through GetDocumentType and shapes through its header, footer and section-break
' strings. Data-table entry points keep only rows whose BodyFormatID matches that format, and file
' entry points prepare the target path and then hand a new FileStream to the stream versions. For
' row arrays, body text is fetched from the database in batches sized by the largest body in the
' next group of rows. Each body is passed through GetCustomisedBodyText and written. Document rows
' also get printed-date substitution and have their body cleared after writing; envelope rows get
' neither. Every write goes through an overridable working stream, which is flushed, copied into
' the final stream and closed, in that order.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.IO

Public MustInherit Class FENSALIXBaseDocumentCombiner

#Region "Constructor"
    Protected Sub New()

    End Sub
#End Region

    ''' <summary>
    ''' Allows for a descendant (eg derived by the Collateral Combiner to be passed along)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overridable Function GetDocumentParser() As FENSALIXDocumentParser
        ' A new parser instance is built on every call, chosen by the format the derived class
        ' reports; any other format raises a technical exception, so
        ' UpdateBodyTextWithPrintedDateValues fails for such formats.
        Select Case GetDocumentType()
            Case TextFormat.RichTextFile
                Return New FENSALIXDocumentRichTextParser
            Case TextFormat.PlainTextFile
                Return New FENSALIXDocumentPlainTextParser
            Case TextFormat.XML
                Return New FENSALIXDocumentXMLDocTextParser
            Case Else
                Throw New FENSALIXTechnicalException("Document type not supported")
        End Select
    End Function

    ''' <summary>
    ''' Used to indicate what type of data the implemented class will
    ''' combine (see FENSALIXDocumentType for the possible values)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride Function GetDocumentType() As TextFormat

#Region "Combining Data Tables/Rows"

    Public Sub CombineDocumentsToFile(ByVal DocumentDataTable As FENSALIX_DocumentDataTable, ByVal Filename As String)
        'Only include records from the data table that have the same body format
        Dim strFilter As String = String.Format("{0}={1}", DocumentDataTable.BodyFormatIDColumn.ColumnName, CByte(GetDocumentType()))
        CombineDocumentsToFile(DocumentDataTable.Select(strFilter), Filename)
    End Sub
    Public Sub CombineDocumentsToFile(ByVal DocumentDataTable As FENSALIX_EnvelopeDataTable, ByVal Filename As String)
        'Only include records from the data table that have the same body format
        Dim strFilter As String = String.Format("{0}={1}", DocumentDataTable.BodyFormatIDColumn.ColumnName, CByte(GetDocumentType()))
        CombineEnvelopeDocumentsToFile(DocumentDataTable.Select(strFilter), Filename)
    End Sub

    Public Overridable Sub CombineDocumentsToFile(ByVal DocumentRows() As FENSALIX_DocumentRow, ByVal Filename As String)
        ' An existing target is deleted so that FileMode.CreateNew below cannot throw. Otherwise
        ' the parent folder is created only when the path has a directory part; a bare filename
        ' goes to the current directory.
        If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename) Else If Not String.IsNullOrEmpty(System.IO.Path.GetDirectoryName(Filename)) AndAlso Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Filename)) Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Filename))
        ' CombineDocuments disposes this stream in its Using block, so the Close that follows acts
        ' on a stream that is already disposed.
        Dim objStream As New IO.FileStream(Filename, FileMode.CreateNew)
        CombineDocuments(DocumentRows, objStream)
        objStream.Close()

    End Sub
    Public Overridable Sub CombineEnvelopeDocumentsToFile(ByVal DocumentRows() As FENSALIX_EnvelopeRow, ByVal Filename As String)
        If System.IO.File.Exists(Filename) Then System.IO.File.Delete(Filename) Else If Not String.IsNullOrEmpty(System.IO.Path.GetDirectoryName(Filename)) AndAlso Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Filename)) Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Filename))
        Dim objStream As New IO.FileStream(Filename, FileMode.CreateNew)
        CombineEnvelopeDocuments(DocumentRows, objStream)
        objStream.Close()

    End Sub
    ''' <summary>
    ''' 52,428,800 bytes is 50 × 1024 × 1024. It caps the total body bytes one batch load aims for,
    ''' and cMaxBatchCount caps the number of rows in a batch.
    ''' </summary>
    Private Const cMaxBatchSize As Integer = 52428800
    Private Const cMaxBatchCount As Integer = 50
    ''' <summary>
    ''' Returns the largest stored body length among up to intMaxCount rows starting at
    ''' intStartIndex, using one scalar query with an IN list of quoted, braced keys. For example,
    ''' with 30 rows, start 10 and count 50, intMax = Min(29, 59) = 29, so rows 10 to 29 are
    ''' queried.
    ''' </summary>
    Private Shared Function GetMaxSizeOfDocument(ByVal rows() As FENSALIX_DocumentRow, ByVal intStartIndex As Integer, ByVal intMaxCount As Integer) As Integer
        Dim objWriter As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
        Dim objTbl As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)()
        Dim intMax As Integer = Math.Min(rows.Length - 1, intStartIndex + intMaxCount - 1)
        'Build up a list of document keys
        Dim sbKeys As New Text.StringBuilder
        For idx As Integer = intStartIndex To intMax
            ' Every row in the range must carry its key, because the key is both the query filter
            ' and the lookup later.
            FENSALIXCheck.CheckCondition(rows(idx).DocumentID.HasValue, "No value for DocumentID, check that the document rows contain this data")
            If sbKeys.Length > 0 Then
                sbKeys.Append(",")
            End If
            sbKeys.Append("'{")
            sbKeys.Append(rows(idx).DocumentID.Value.ToString)
            sbKeys.Append("}'")
        Next
        ' Reached when intStartIndex is past the last row, so no query runs.
        If sbKeys.Length = 0 Then Return 0
        Dim sbSQL As New Text.StringBuilder
        sbSQL.Append("SELECT Max(DataLength([")
        sbSQL.Append(objTbl.BodyColumn.ColumnName)
        sbSQL.Append("])) FROM ")
        sbSQL.Append(objWriter.GetDBObjectName(objTbl.DataSourceDefinition, False, Nothing))
        sbSQL.Append(" WHERE [")
        sbSQL.Append(objTbl.DocumentIDColumn.ColumnName)
        sbSQL.Append("] IN (")
        sbSQL.Append(sbKeys.ToString)
        sbSQL.Append(")")
        ' A Nothing result and any value CInt cannot convert both give 0, which makes the caller
        ' fall back to a batch of one.
        Dim objFirst As Object = FENSALIXDocumentCombinerSQLCode.RunQueryScalar(sbSQL.ToString())
        If objFirst Is Nothing Then
            Return 0
        End If
        Try
            Return CInt(objFirst)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Same calculation as the document version, keyed on EnvelopeID against the envelope table.
    ''' </summary>
    Private Shared Function GetMaxSizeOfDocument(ByVal rows() As FENSALIX_EnvelopeRow, ByVal intStartIndex As Integer, ByVal intMaxCount As Integer) As Integer
        Dim objWriter As CCCSQLLanguageWriter = FENSALIXObjectFactory.CreateObject(Of CCCSQLLanguageWriter)()
        Dim objTbl As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)()
        Dim intMax As Integer = Math.Min(rows.Length - 1, intStartIndex + intMaxCount - 1)
        'Build up a list of document keys
        Dim sbKeys As New Text.StringBuilder
        For idx As Integer = intStartIndex To intMax
            FENSALIXCheck.CheckCondition(rows(idx).EnvelopeID.HasValue, "No value for EnvelopeID, check that the document rows contain this data")
            If sbKeys.Length > 0 Then
                sbKeys.Append(",")
            End If
            sbKeys.Append("'{")
            sbKeys.Append(rows(idx).EnvelopeID.Value.ToString)
            sbKeys.Append("}'")
        Next
        If sbKeys.Length = 0 Then Return 0
        Dim sbSQL As New Text.StringBuilder
        sbSQL.Append("SELECT Max(DataLength([")
        sbSQL.Append(objTbl.BodyColumn.ColumnName)
        sbSQL.Append("])) FROM ")
        sbSQL.Append(objWriter.GetDBObjectName(objTbl.DataSourceDefinition, False, Nothing))
        sbSQL.Append(" WHERE [")
        sbSQL.Append(objTbl.EnvelopeIDColumn.ColumnName)
        sbSQL.Append("] IN (")
        sbSQL.Append(sbKeys.ToString)
        sbSQL.Append(")")
        Dim objFirst As Object = FENSALIXDocumentCombinerSQLCode.RunQueryScalar(sbSQL.ToString())
        If objFirst Is Nothing Then
            Return 0
        End If
        Try
            Return CInt(objFirst)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Called for every row by the combine loop. It returns at once when the current row already
    ''' has body text, so only the first row of each batch triggers a database load; the other rows
    ''' in that batch are already filled when the loop reaches them.
    ''' </summary>
    Private Sub EnsureBodyTextIsLoadedForAtLeastCurrentRow(ByVal rows() As FENSALIX_DocumentRow, ByVal intStartIndex As Integer)
        If intStartIndex > rows.Length - 1 Then
            Return
        End If
        If Len(rows(intStartIndex).Body) > 0 Then
            Return
        End If
        ' A separate table receives the loaded bodies, which are then copied onto the caller's
        ' rows by key.
        Dim objTbl As FENSALIX_DocumentDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DocumentDataTable)(Me)
        Dim objFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTbl)

        'Work out the size of the largest document and work out from that size how many docs can be included
        Dim intMaxSize As Integer = GetMaxSizeOfDocument(rows, intStartIndex, cMaxBatchCount)
        ' Batch size = Min(50, CInt(52428800 / maxSize)), never below 1. For example, a
        ' 2,000,000-byte maximum gives 26.2, which rounds to 26 rows; 100,000 bytes gives 524,
        ' capped at 50; 200,000,000 bytes gives 0.26, which rounds to 0 and is raised to 1.
        Dim intMaxCount As Integer = 1
        If intMaxSize > 0 Then
            intMaxCount = Math.Min(cMaxBatchCount, CInt(cMaxBatchSize / intMaxSize))
            If intMaxCount < 1 Then
                intMaxCount = 1
            End If
        Else
            'This should not happen
            intMaxCount = 1
        End If

        ' Only the primary key columns and the body are selected, keeping each load to what
        ' FindByDocumentID and the copy below need.
        objFilter.Columns.AddPKColumns()
        objFilter.Columns.EnsureColumnIsSelected(False, False, objTbl.BodyColumn)
        For idx As Integer = intStartIndex To Math.Min(rows.Length - 1, intStartIndex + (intMaxCount - 1))
            FENSALIXCheck.CheckCondition(rows(idx).DocumentID.HasValue, "No value for DocumentID, check that the document rows contain this data")
            ' One filter entry is added per row in the batch, using the same index range as the
            ' copy loop below.
            objFilter.Filters.AddRow(LogicAndOr.[And], objTbl.DocumentIDColumn, FilterOperator.OperatorEquals, rows(idx).DocumentID.Value, False)
        Next
        FENSALIXCheck.CheckCondition(objFilter.Filters.Count > 0, "Expected at least 1 row to be returned")
        objTbl.TableAdapter.Load(objTbl, objFilter)
        ' Minimum and maximum are both the filter count, so the check passes only when exactly one
        ' loaded row came back per requested key.
        FENSALIXCheck.CheckWithinRange(objFilter.Filters.Count, objFilter.Filters.Count, objTbl.Count, "tbl.Count")
        For idx As Integer = intStartIndex To Math.Min(rows.Length - 1, intStartIndex + (intMaxCount - 1))
            ' This fills Body on every row of the batch, so the early return above fires for the
            ' remaining rows of the batch.
            rows(idx).Body = objTbl.FindByDocumentID(rows(idx).DocumentID.Value).Body
        Next
    End Sub
    ''' <summary>
    ''' Envelope counterpart of the batch loader, with the same sizing rules but keyed on
    ''' EnvelopeID.
    ''' </summary>
    Private Sub EnsureBodyTextIsLoadedForAtLeastCurrentRow(ByVal rows() As FENSALIX_EnvelopeRow, ByVal intStartIndex As Integer)
        If intStartIndex > rows.Length - 1 Then
            Return
        End If
        If Len(rows(intStartIndex).Body) > 0 Then
            Return
        End If
        Dim objTbl As FENSALIX_EnvelopeDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EnvelopeDataTable)(Me)
        Dim objFilter As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(objTbl)

        'Work out the size of the largest document and work out from that size how many docs can be included
        Dim intMaxSize As Integer = GetMaxSizeOfDocument(rows, intStartIndex, cMaxBatchCount)
        Dim intMaxCount As Integer = 1
        If intMaxSize > 0 Then
            intMaxCount = Math.Min(cMaxBatchCount, CInt(cMaxBatchSize / intMaxSize))
            If intMaxCount < 1 Then
                intMaxCount = 1
            End If
        Else
            'This should not happen
            intMaxCount = 1
        End If

        objFilter.Columns.AddPKColumns()
        objFilter.Columns.EnsureColumnIsSelected(False, False, objTbl.BodyColumn)
        For idx As Integer = intStartIndex To Math.Min(rows.Length - 1, intStartIndex + (intMaxCount - 1))
            FENSALIXCheck.CheckCondition(rows(idx).EnvelopeID.HasValue, "No value for EnvelopeID, check that the document rows contain this data")
            objFilter.Filters.AddRow(LogicAndOr.[And], objTbl.EnvelopeIDColumn, FilterOperator.OperatorEquals, rows(idx).EnvelopeID.Value, False)
        Next
        FENSALIXCheck.CheckCondition(objFilter.Filters.Count > 0, "Expected at least 1 row to be returned")
        objTbl.TableAdapter.Load(objTbl, objFilter)
        FENSALIXCheck.CheckWithinRange(objFilter.Filters.Count, objFilter.Filters.Count, objTbl.Count, "tbl.Count")
        For idx As Integer = intStartIndex To Math.Min(rows.Length - 1, intStartIndex + (intMaxCount - 1))
            rows(idx).Body = objTbl.FindByEnvelopeID(rows(idx).EnvelopeID.Value).Body
        Next
    End Sub

    ''' <summary>
    ''' Clearing the body after it has been written lets the combine loop avoid holding every body
    ''' in memory at once.
    ''' </summary>
    Private Shared Sub ClearBodyTextData(ByVal row As FENSALIX_DocumentRow)
        row.Body = Nothing
    End Sub
    Private Shared Sub ClearBodyTextData(ByVal row As FENSALIX_EnvelopeRow)
        row.Body = Nothing
    End Sub

    ''' <summary>
    ''' Default hooks: the working stream is the final stream itself, and copy and close do nothing.
    ''' A derived class may return a separate stream, fill it, and move its contents across in
    ''' CopyWorkingStreamToMainOutputStream.
    ''' </summary>
    Protected Overridable Function GetWorkingStream(ByVal OutputStream As Stream) As Stream
        Return OutputStream
    End Function
    Protected Overridable Sub CopyWorkingStreamToMainOutputStream(ByVal TempStream As Stream, ByVal MainStream As Stream)
        'No action in base version
    End Sub
    Protected Overridable Sub CloseWorkingStream(ByVal TempStream As Stream)
        'No action in base version
    End Sub

    Public Sub CombineDocuments(ByVal DocumentDataTable As FENSALIX_DocumentDataTable, ByVal OutputStream As Stream)
        'Only include records from the data table that have the same body format
        Dim strFilter As String = String.Format("{0}={1}", DocumentDataTable.BodyFormatIDColumn.ColumnName, CByte(GetDocumentType()))
        CombineDocuments(DocumentDataTable.Select(strFilter), OutputStream)
    End Sub
    Public Sub CombineDocuments(ByVal DocumentDataTable As FENSALIX_EnvelopeDataTable, ByVal OutputStream As Stream)
        'Only include records from the data table that have the same body format
        Dim strFilter As String = String.Format("{0}={1}", DocumentDataTable.BodyFormatIDColumn.ColumnName, CByte(GetDocumentType()))
        CombineEnvelopeDocuments(DocumentDataTable.Select(strFilter), OutputStream)
    End Sub

    ''' <summary>
    ''' The Using block disposes FinalOutputStream at the end, so the caller's stream is closed
    ''' after this returns. Output is the header, then each matching body, then the footer; with
    ''' matching rows A, B and C it reads header, A, break, B, break, C, footer.
    ''' </summary>
    Public Overridable Sub CombineDocuments(ByVal DocumentRows() As FENSALIX_DocumentRow, ByVal FinalOutputStream As Stream)
        FENSALIXCheck.CheckNotNothing(FinalOutputStream, "OutputStream")
        Using FinalOutputStream
            Dim Stream As Stream = GetWorkingStream(FinalOutputStream)
            Dim ResponseStream As StreamWriter = New StreamWriter(Stream)

            ResponseStream.Write(Me.GetHeader())

            'Now add documents

            Dim blnFirst As Boolean = True
            For r As Integer = 0 To DocumentRows.Length - 1
                'Load up the document body text in batches
                EnsureBodyTextIsLoadedForAtLeastCurrentRow(DocumentRows, r)
                Dim currentDocument As FENSALIX_DocumentRow = DocumentRows(r)
                If currentDocument.BodyFormatID.Value = GetDocumentType() Then
                    ' blnFirst changes only when a row is written, so skipped rows never produce
                    ' an extra section break.
                    If Not blnFirst Then 'first document has no break before text, all others do
                        ResponseStream.Write(Me.GetSectionBreak)
                    End If
                    blnFirst = False
                    Dim strBodyText As String = GetCustomisedBodyText(currentDocument.Body)
                    ' Printed date and creator come from the row itself.
                    strBodyText = UpdateBodyTextWithPrintedDateValues(strBodyText, currentDocument.PrintedDate, currentDocument.CreatedBy)
                    ResponseStream.Write(strBodyText)
                    'Blank the body text
                    ClearBodyTextData(currentDocument)
                End If
            Next

            ResponseStream.Write(Me.GetFooter)
            ' The StreamWriter is flushed into the working stream before that stream is flushed
            ' and copied; reversing these steps would copy incomplete output.
            ResponseStream.Flush()
            Stream.Flush()
            CopyWorkingStreamToMainOutputStream(Stream, FinalOutputStream)
            CloseWorkingStream(Stream)
            FinalOutputStream.Flush()
        End Using

    End Sub
    ''' <summary>
    ''' Same flow as CombineDocuments for envelope rows, except that there is no printed-date
    ''' substitution and bodies are left on the rows after writing.
    ''' </summary>
    Public Overridable Sub CombineEnvelopeDocuments(ByVal DocumentRows() As FENSALIX_EnvelopeRow, ByVal FinalOutputStream As Stream)
        FENSALIXCheck.CheckNotNothing(FinalOutputStream, "OutputStream")
        Using FinalOutputStream
            Dim Stream As Stream = GetWorkingStream(FinalOutputStream)
            Dim ResponseStream As StreamWriter = New StreamWriter(Stream)
            ResponseStream.Write(Me.GetHeader())
            'Now add documents
            Dim blnFirst As Boolean = True
            For r As Integer = 0 To DocumentRows.Length - 1
                'Load up the document body text in batches
                EnsureBodyTextIsLoadedForAtLeastCurrentRow(DocumentRows, r)
                Dim currentDocument As FENSALIX_EnvelopeRow = DocumentRows(r)
                If currentDocument.BodyFormatID.Value = GetDocumentType() Then
                    If Not blnFirst Then 'first document has no break before text, all others do
                        ResponseStream.Write(Me.GetSectionBreak)
                    End If
                    blnFirst = False
                    Dim strBodyText As String = GetCustomisedBodyText(currentDocument.Body)
                    ResponseStream.Write(strBodyText)
                End If
            Next
            ResponseStream.Write(Me.GetFooter)
            ResponseStream.Flush()
            Stream.Flush()
            CopyWorkingStreamToMainOutputStream(Stream, FinalOutputStream)
            CloseWorkingStream(Stream)
            FinalOutputStream.Flush()
        End Using

    End Sub
#End Region

#Region "Combining Raw Body Text"

    ''' <summary>
    ''' This overload always closes the supplied stream once writing ends.
    ''' </summary>
    Public Sub CombineDocumentsFromDocumentText(ByVal DocumentText() As String, ByVal OutputStream As Stream)
        CombineDocumentsFromDocumentText(DocumentText, OutputStream, True)
    End Sub

    ''' <summary>
    ''' Pass False to keep the stream open, for example to keep writing after the footer.
    ''' </summary>
    Public Overridable Sub CombineDocumentsFromDocumentText(ByVal DocumentText() As String, ByVal OutputStream As Stream, ByVal CloseOutputStream As Boolean)
        FENSALIXCheck.CheckNotNothing(OutputStream, "OutputStream")
        If CloseOutputStream Then
            Using OutputStream
                CombineDocumentsCore(DocumentText, OutputStream)
            End Using
        Else
            CombineDocumentsCore(DocumentText, OutputStream)
        End If
    End Sub
    ''' <summary>
    ''' Builds the same header, body, section-break and footer layout from raw strings, and does not
    ''' close OutputStream itself. An empty array produces just the header and footer.
    ''' </summary>
    Protected Overridable Sub CombineDocumentsCore(ByVal DocumentText() As String, ByVal OutputStream As Stream)
        FENSALIXCheck.CheckNotNothing(OutputStream, "OutputStream")
        Dim Stream As Stream = GetWorkingStream(OutputStream)
        Dim ResponseStream As New StreamWriter(Stream)
        ResponseStream.Write(Me.GetHeader())
        Dim blnFirst As Boolean = True
        'Now add documents
        For Each docText As String In DocumentText
            If blnFirst Then
                blnFirst = False
            Else
                ResponseStream.Write(Me.GetSectionBreak)
            End If
            Dim strBodyText As String = GetCustomisedBodyText(docText)
            ' With no row to read from, each document is stamped with the current time and current
            ' user name, both read again for every document.
            strBodyText = UpdateBodyTextWithPrintedDateValues(strBodyText, FENSALIXDateTimeLibrary.Now, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
            ResponseStream.Write(strBodyText)
        Next
        ResponseStream.Write(Me.GetFooter)
        ResponseStream.Flush()
        Stream.Flush()
        CopyWorkingStreamToMainOutputStream(Stream, OutputStream)
        CloseWorkingStream(Stream)
        OutputStream.Flush()
    End Sub
#End Region

#Region "Read Basic Text Information"

    ''' <summary>
    ''' These strings frame the combined output: the header once at the start, the section break
    ''' between documents, and the footer once at the end.
    ''' </summary>
    Public MustOverride Function GetFooter() As String
    Public MustOverride Function GetHeader() As String
    Public MustOverride Function GetSectionBreak() As String

#End Region

#Region "Allow for dervied classes to make changes to the final body text or date"
    ''' <summary>
    ''' Runs on every body before printed-date substitution; the base version returns the text
    ''' unchanged.
    ''' </summary>
    Protected Overridable Function GetCustomisedBodyText(ByVal BodyText As String) As String
        Return BodyText
    End Function
    Protected Overridable Function UpdateBodyTextWithPrintedDateValues(ByVal BodyText As String, ByVal PrintedDate As Date?, ByVal CreatedBy As String) As String
        ' Placeholder replacement is delegated to the document library along with the parser for
        ' this format; PrintedDate may be Nothing.
        Return FENSALIXDocumentLibrary.ReplaceDocumentPrintedValues(BodyText, GetDocumentParser(), PrintedDate, CreatedBy)
    End Function

#End Region

End Class
