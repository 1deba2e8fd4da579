' Produces report exports as delimited text, fixed-width text, XML or Excel, and builds sample
' files for file import definitions. GenerateExportToFile checks the views, resolves the report's
' default view and works on a copy. It drops hidden columns, loads the data through a report data
' loader, prepares the destination and hands an open stream to WriteExport. WriteExport picks a
' writer from the report's export format, and each text or XML writer chooses its columns and
' their order through GetColumnListOrdered. ExportExampleImportFile builds one typed table per
' line format, fills it with sample rows, writes it with the same writers and returns the temp
' file paths, recording failures in a broken-rules list.
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor.DataViewColumnExtensions
Imports System.Text



Public Class FENSALIXExportLibrary
  Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXExportLibrary)

  Public Sub New()
    MyBase.New(False)
  End Sub


#Region "Create Export Data"
  ''' <summary>
  ''' Maps the first report row's export format to an extension without a leading dot. Tab-delimited
  ''' uses the report's own configured extension. A missing or unrecognised format gives "txt". For
  ''' example, ExportExcel gives "xlsx".
  ''' </summary>
  Public Shared Function GetFileExtension(ReportDefinition As FENSALIXReportDataSet) As String
    FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

    ' Requires the Report table to hold at least one row; indexing an empty typed table throws.
    Dim rptDefinition As FENSALIX_ReportRow = ReportDefinition.Report(0)

    If rptDefinition.ExportFormatID.HasValue Then
      Select Case rptDefinition.ExportFormatID.Value
        Case ExportFormat.ExportCSV
          Return "csv"
        Case ExportFormat.ExportTabDelimited
          Return rptDefinition.ExportFileExtension
        Case ExportFormat.ExportXML
          Return "xml"
        Case ExportFormat.ExportExcel
          Return "xlsx"
        Case Else
          Return "txt"
      End Select
    End If

    Return "txt"
  End Function

  Public Shared Function GetDefaultFileName(ReportDefinition As FENSALIXReportDataSet) As String
    FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

    ' The dot is added here because GetFileExtension returns a bare extension. For example, a
    ' report named "Sales" with CSV format gives "Sales.csv".
    Return ReportDefinition.ReportRow.ReportName & "." & GetFileExtension(ReportDefinition)
  End Function

  Public Shared Function GetTempFilePath(ReportDefinition As FENSALIXReportDataSet) As String
    Return GetTempFilePath(ReportDefinition, False)
  End Function

  ''' <summary>
  ''' With UseGuidAsName set, a new GUID names the file, so each call gets a distinct name.
  ''' Otherwise the report name repeats across calls of the same report.
  ''' </summary>
  Public Shared Function GetTempFilePath(ReportDefinition As FENSALIXReportDataSet, UseGuidAsName As Boolean) As String
    FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")

    Dim sName As String
    If UseGuidAsName Then
      sName = Guid.NewGuid.ToString
    Else
      sName = ReportDefinition.ReportRow.ReportName
    End If

    Dim sExt As String = GetFileExtension(ReportDefinition)

    ' The extension goes to the temp files library without a dot, just as GetFileExtension returns
    ' it.
    Return FENSALIXTempFilesLibrary.GetTempFilePath(sName, sExt)
  End Function

  Public Shared Sub GenerateExportToFile(ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet, UserViewForReportDataSource As FENSALIXDataViewDataSet, DestinationPath As String, PreventDefaultViewsLoading As Boolean)
    ' Passes Nothing as the loader, so the full overload creates one from the report definition.
    GenerateExportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, DestinationPath, PreventDefaultViewsLoading, Nothing)
  End Sub

  Public Shared Sub GenerateExportToFile(ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet, UserViewForReportDataSource As FENSALIXDataViewDataSet, DestinationPath As String, PreventDefaultViewsLoading As Boolean, ReportDataLoader As CCCbaseReportDataLoader)
    ' Treats the export as a main export, so hidden report columns are removed from the view.
    GenerateExportToFile(ReportDefinition, UserViewForReport, UserViewForReportDataSource, DestinationPath, PreventDefaultViewsLoading, ReportDataLoader, False)
  End Sub
  ''' <summary>
  ''' The order matters: validate, resolve the view, copy it, remove hidden columns, load data,
  ''' check for cancellation, prepare the path, then write. Data is loaded with the trimmed copy, so
  ''' hidden columns are not requested from the loader.
  ''' </summary>
  Public Shared Sub GenerateExportToFile(ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet, UserViewForReportDataSource As FENSALIXDataViewDataSet, DestinationPath As String, PreventDefaultViewsLoading As Boolean, ReportDataLoader As CCCbaseReportDataLoader, IsSubAttachment As Boolean)

    'Get User View
    FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
    ' Both views must be non-null and pass their own checks before any data is loaded.
    FENSALIXCheck.CheckNotNothing(UserViewForReport, "ViewOnReport")
    UserViewForReport.RunChecks()
    FENSALIXCheck.CheckNotNothing(UserViewForReportDataSource, "ViewOnDataSource")
    UserViewForReportDataSource.RunChecks()

    'Pick up the report's default view
    UserViewForReport = FENSALIXDataViewDataSet.PickupDefaultView(ReportDefinition.ReportRow.ReportID, ReportDefinition, UserViewForReport, PreventDefaultViewsLoading)

    'Work on a copy of the user's view on their report
    Dim ViewUsedForExport As FENSALIXDataViewDataSet = UserViewForReport.Copy(UserViewForReport.GetMainDataViewRow.DataViewName, True, True, True, True, True)
    ' Holds the loaded rows that WriteExport later writes to the file stream.
    Dim DataToExport As FENSALIXDataTable

    ' Sub-attachments keep every column. Otherwise a view column is removed when a report column
    ' with the same caption is flagged hidden. A null hidden flag counts as visible, and captions
    ' with no matching report column are kept.
    If Not IsSubAttachment Then
      ' Select() returns an array, so deleting rows inside the loop does not disturb the
      ' enumeration.
      For Each vcr As FENSALIX_DataView_ColumnRow In ViewUsedForExport.Columns.Select()
        If Not ReportDefinition.Columns.FindByCaption(vcr.Caption) Is Nothing Then
          If ReportDefinition.Columns.FindByCaption(vcr.Caption).IsHidden.GetValueOrDefault Then
            vcr.Delete()
          End If
        End If
      Next
      ' Commits the deletions so the rows leave the table entirely. Without it they would stay in
      ' Rows in the Deleted state, where reading their fields throws.
      ViewUsedForExport.Columns.AcceptChanges()
    End If

    'Get the data
    If ReportDataLoader Is Nothing Then
      ' A loader is built only when the caller supplied none, so a caller can reuse its own
      ' loader.
      ReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(ReportDefinition, False)
    End If
    ' Loads every data region using the export copy of the view plus the data-source view.
    DataToExport = ReportDataLoader.GetReportData(ReportDefinition, ViewUsedForExport, UserViewForReportDataSource, RDLDataRegion.AllDataRegion, False)

    ' Gives cancellation a chance after the possibly long data load, before any file work starts.
    If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()

    'Delete any preexisting file
    If File.Exists(DestinationPath) Then
      ' The stream below opens with FileMode.CreateNew, which throws if the file exists, so an old
      ' file must be removed first.
      File.Delete(DestinationPath)
    ElseIf Not String.IsNullOrEmpty(Path.GetDirectoryName(DestinationPath)) AndAlso Not Directory.Exists(Path.GetDirectoryName(DestinationPath)) Then
      ' Runs only when the file is absent. A bare file name has no directory part, so nothing is
      ' created for it; otherwise any missing parent folders are created.
      Directory.CreateDirectory(Path.GetDirectoryName(DestinationPath))
    End If

    'Create the new temp file
    Using fs As Stream = New FileStream(DestinationPath, FileMode.CreateNew, FileAccess.Write)
      ' The Using block disposes the file stream once writing returns or throws.
      WriteExport(DataToExport, fs, ReportDefinition, ViewUsedForExport)
    End Using
  End Sub

  ''' <summary>
  ''' Dispatches on the first report row's export format. For CSV and tab-delimited, ExportUseQuotes
  ''' and ExportIncludeHeader must have values, since .Value on an empty nullable throws. When no
  ''' format is set, nothing is written to the stream.
  ''' </summary>
  Public Shared Sub WriteExport(data As FENSALIXDataTable, ExportStream As Stream, ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet)
    FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
    FENSALIXCheck.CheckNotNothing(data, "data")

    Dim rptDefinition As FENSALIX_ReportRow = ReportDefinition.Report(0)

    If rptDefinition.ExportFormatID.HasValue Then
      Select Case rptDefinition.ExportFormatID.Value
        Case ExportFormat.ExportCSV
          WriteDelimitedFile(ExportStream, data, ",", rptDefinition.ExportUseQuotes.Value, rptDefinition.ExportIncludeHeader.Value, ReportDefinition, UserViewForReport)

        Case ExportFormat.ExportTabDelimited
          ' Tab is the fallback. A non-empty configured delimiter replaces it, and Len of Nothing
          ' is 0, so a null setting keeps the tab.
          Dim sDelimiter As String = ControlChars.Tab

          'Make sure no one accidentially puts in a \t for the field delimiter
          If Len(rptDefinition.ExportColumnDelimiter) > 0 Then
            sDelimiter = rptDefinition.ExportColumnDelimiter
          End If

          WriteDelimitedFile(ExportStream, data, sDelimiter, rptDefinition.ExportUseQuotes.Value, rptDefinition.ExportIncludeHeader.Value, ReportDefinition, UserViewForReport)

        Case ExportFormat.ExportXML
          'Name the table properly so that it gets descriptive names
          'This is especially important for the DataRowElementName and DocumentElementName
          data.TableName = rptDefinition.ReportName

          ' A null attribute setting means element mapping. Blank element names fall back inside
          ' WriteXMLExport.
          WriteXMLExport(ExportStream, data, rptDefinition.ExportXMLAttributes.GetValueOrDefault, rptDefinition.ExportXMLDocElementName, rptDefinition.ExportXMLRowElementName, ReportDefinition, UserViewForReport)

        Case ExportFormat.ExportExcel
          ' The whole table is wrapped in an unfiltered DataView for the Excel writer, together
          ' with the user's view.
          FENSALIXExportToExcelLibrary.ExportTableToExcel(New DataView(data), UserViewForReport, True, ExportStream, ReportDefinition)

      End Select
    End If

    rptDefinition = Nothing
  End Sub

#Region "XML"

  Public Shared Sub WriteXMLExport(ExportStream As Stream, Data As FENSALIXDataTable, UseAttributes As Boolean, UserViewForReport As FENSALIXDataViewDataSet)
    ' Blank document and row names fall back to the defaults chosen in the full overload.
    WriteXMLExport(ExportStream, Data, UseAttributes, "", "", UserViewForReport)
  End Sub

  Public Shared Sub WriteXMLExport(ExportStream As Stream, Data As FENSALIXDataTable, UseAttributes As Boolean, DocumentElementName As String, UserViewForReport As FENSALIXDataViewDataSet)
    WriteXMLExport(ExportStream, Data, UseAttributes, DocumentElementName, "",  UserViewForReport)
  End Sub

  Public Shared Sub WriteXMLExport(ExportStream As Stream, Data As FENSALIXDataTable, UseAttributes As Boolean, DocumentElementName As String, RowElementName As String, UserViewForReport As FENSALIXDataViewDataSet)
    ' With no report definition, the cancellation check before writing is skipped.
    WriteXMLExport(ExportStream, Data, UseAttributes, DocumentElementName, RowElementName, Nothing, UserViewForReport)
  End Sub

  ''' <summary>
  ''' Data is changed in place: its table name, column names and column mappings stay altered after
  ''' the call. The table must not already belong to another DataSet, because Tables.Add throws in
  ''' that case.
  ''' </summary>
  Public Shared Sub WriteXMLExport(ExportStream As Stream, Data As FENSALIXDataTable, UseAttributes As Boolean, DocumentElementName As String, RowElementName As String, ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet)
    FENSALIXCheck.CheckNotNothing(Data, "Data")

    ' DataSet.WriteXml uses the DataSet name as the root element. A sanitised name that comes out
    ' blank falls back to "Data".
    Dim sDocumentElementName As String = FENSALIXBlankLibrary.NoBlank(FENSALIXStringLibrary.SanitizeStringForXMLTag(DocumentElementName), "Data")

    Dim xmlExportSet As New DataSet(sDocumentElementName)

    'XML RowTags : The XSD / XML will have a schema of its own later - for now we need to make sure that the name of the "Row" is not paremeterised
    'it should always take either the RowElementName (string) if it is a valid name and no violated characters - if it is then we should use th
    Dim sRowTagName As String = FENSALIXBlankLibrary.NoBlank(FENSALIXStringLibrary.SanitizeStringForXMLTag(RowElementName), FENSALIXBlankLibrary.NoBlank(FENSALIXStringLibrary.SanitizeStringForXMLTag(Data.TableName), "Row"))

    ' DataSet.WriteXml names each row element after the table. The name is the sanitised
    ' RowElementName, else the sanitised table name, else "Row". For example, with a blank
    ' RowElementName and a report named "Sales" (set by WriteExport), each row is written as a
    ' Sales element.
    Data.TableName = sRowTagName 'set them the same

    'Check that the column name is valid etc

    Dim aColumnList As FENSALIX_DataView_ColumnRow() = GetColumnListOrdered(UserViewForReport)


    'Hide them all - the we 'unhide' them using the usual control - ALSO give them mapping types
    For Each dc As DataColumn In Data.Columns
      ' WriteXml omits Hidden columns, so only the columns unhidden below appear in the output.
      dc.ColumnMapping = MappingType.Hidden
    Next

    ' The lookup uses the view column name before the rename, so the rename must come after it.
    ' Each visible column becomes either an XML attribute or a child element of the row.
    For Each cr As FENSALIX_DataView_ColumnRow In aColumnList
      'fix the name of the column
      Dim xmlColumn As DataColumn = Data.Columns(cr.DataViewColumnName)
      xmlColumn.ColumnName = FENSALIXStringLibrary.SanitizeStringForXMLTag(xmlColumn.ColumnName)

      If UseAttributes Then
        xmlColumn.ColumnMapping = MappingType.Attribute
      Else
        xmlColumn.ColumnMapping = MappingType.Element
      End If
    Next

    ' The cast adds the table itself to the export DataSet rather than a copy of it.
    xmlExportSet.Tables.Add(CType(Data, DataTable))

    'Do cancel check before intensive XML operation
    If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()

    ' Disposing this writer also closes ExportStream, as StreamWriter closes its underlying stream
    ' by default.
    Using xmlStreamWriter As StreamWriter = New StreamWriter(ExportStream)

      xmlStreamWriter.WriteLine("<?xml version=" & Chr(34) & "1.0" & Chr(34) & "?>")
      ' WriteXml writes straight to ExportStream, bypassing the writer. Without this flush, the
      ' buffered declaration would land after the XML body.
      xmlStreamWriter.Flush()
      xmlExportSet.WriteXml(ExportStream, XmlWriteMode.IgnoreSchema)

    End Using

  End Sub

#End Region

#Region "Fixed Width"
  ''' <summary>
  ''' Writes each value padded with spaces or cut to its column width, with no delimiter between
  ''' fields and CRLF after each line. The width comes from the view column's MaxTextLength, else
  ''' the DataColumn's MaxLength, else the value is written at its natural length. For example,
  ''' width 5 turns "Ab" into "Ab   " and "Abcdefg" into "Abcde".
  ''' </summary>
  Public Shared Sub WriteFixedWidthFile(ExportStream As Stream, Data As FENSALIXDataTable, IncludeRowHeader As Boolean, View As FENSALIXDataViewDataSet)
    FENSALIXCheck.CheckNotNothing(Data, "Data")

    Dim aColumnList As FENSALIX_DataView_ColumnRow()

    ' Disposing the writer also closes ExportStream, so the stream cannot be written again after
    ' this call.
    Using sw As StreamWriter = New StreamWriter(ExportStream, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)

      aColumnList = GetColumnListOrdered(View)

      'Create the header
      If IncludeRowHeader Then
        For Each c As FENSALIX_DataView_ColumnRow In aColumnList
          Dim sColData As String = c.Caption
          Dim iColumnWidth As Integer = 0
          Try
            ' Any failure while reading a width, such as a missing column, leaves the width at 0,
            ' so the caption is written unpadded. The header finds the data column by caption, not
            ' by view column name.
            If c.AvailableColumn.MaxTextLength > 0 Then
              iColumnWidth = c.AvailableColumn.MaxTextLength
            ElseIf Data.Columns(sColData).MaxLength > 0 Then
              iColumnWidth = Data.Columns(sColData).MaxLength
            End If
          Catch ex As Exception
            'Ignore
          End Try

          ' Pads with single spaces until the width is reached, or truncates to the width. Values
          ' already at the width are left alone.
          If iColumnWidth > 0 Then
            If Len(sColData) < iColumnWidth Then
              While Len(sColData) < iColumnWidth
                sColData = sColData & Space(1)
              End While
            ElseIf Len(sColData) > iColumnWidth Then
              sColData = sColData.Substring(0, iColumnWidth)
            End If
          End If

          sw.Write(sColData)

        Next

        'End the line
        sw.Write(ControlChars.CrLf)
      End If


      'Create the data
      For Each dr As DataRow In Data.Rows
        For Each c As FENSALIX_DataView_ColumnRow In aColumnList
          ' Data cells find their column by view column name, unlike the header, which uses the
          ' caption.
          Dim col As DataColumn = dr.Table.Columns(c.DataViewColumnName)

          Dim sColData As String = FENSALIXFieldLibrary.FormatValue(dr, col, Nothing)
          Dim iColumnWidth As Integer = 0
          Try
            If c.AvailableColumn.MaxTextLength > 0 Then
              iColumnWidth = c.AvailableColumn.MaxTextLength
            ElseIf col.MaxLength > 0 Then
              iColumnWidth = col.MaxLength
            End If
          Catch ex As Exception
            'Ignore
          End Try

          If iColumnWidth > 0 Then
            If Len(sColData) < iColumnWidth Then
              While Len(sColData) < iColumnWidth
                sColData = sColData & Space(1)
              End While
            ElseIf Len(sColData) > iColumnWidth Then
              sColData = sColData.Substring(0, iColumnWidth)
            End If
          End If

          sw.Write(sColData)
        Next

        'End the line
        sw.Write(ControlChars.CrLf)

      Next


      sw.Flush()
    End Using

  End Sub
#End Region

#Region "Delimited"
  ''' <summary>
  ''' Passes no report definition, so per-row cancellation checks are skipped.
  ''' </summary>
  Public Shared Sub WriteDelimitedFile(ExportStream As Stream, Data As FENSALIXDataTable, Delimiter As String, UseQuotes As Boolean, IncludeRowHeader As Boolean, UserViewForReport As FENSALIXDataViewDataSet)
    WriteDelimitedFile(ExportStream, Data, Delimiter, UseQuotes, IncludeRowHeader, Nothing, UserViewForReport)
  End Sub

  ''' <summary>
  ''' Writes one line per row, separated by Delimiter and ended with CRLF. A delimiter goes before
  ''' every field except the first, so there is no trailing delimiter. An empty column list yields
  ''' an empty header line and one empty line per row.
  ''' </summary>
  Public Shared Sub WriteDelimitedFile(ExportStream As Stream, Data As FENSALIXDataTable, Delimiter As String, UseQuotes As Boolean, IncludeRowHeader As Boolean, ReportDefinition As FENSALIXReportDataSet, UserViewForReport As FENSALIXDataViewDataSet)
    FENSALIXCheck.CheckNotNothing(Data, "Data")

    Dim aColumnList As FENSALIX_DataView_ColumnRow()


    Using sw As StreamWriter = New StreamWriter(ExportStream, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)

      aColumnList = GetColumnListOrdered(UserViewForReport)

      'Create the header
      If IncludeRowHeader Then
        ' Example: captions A, B and C with "," and no quotes give A,B,C.
        Dim bIsFirst As Boolean = True
        'Use the attached data view (complete with attached columns) to Get List of Column Names
        For Each c As FENSALIX_DataView_ColumnRow In aColumnList

          Dim sColData As String = c.Caption

          If Not bIsFirst Then
            sw.Write(Delimiter)
          End If
          bIsFirst = False

          If UseQuotes Then
            ' With UseQuotes, every caption is wrapped in double quotes. Without it, only captions
            ' containing the delimiter are quoted.
            sw.Write(String.Format("""{0}""", sColData))
          ElseIf Len(sColData) > 0 AndAlso Len(Delimiter) > 0 AndAlso sColData.IndexOf(Delimiter) >= 0 Then
            sw.Write(String.Format("""{0}""", sColData))
          Else
            sw.Write(sColData)
          End If
        Next

        'End the line
        sw.Write(ControlChars.CrLf)

      End If


      'Create the data
      For Each dr As DataRow In Data.Rows
        'Do cancel check during each Row 
        If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage
        ' Reset for each row so every line starts without a delimiter.
        Dim bIsFirst As Boolean = True
        For Each c As FENSALIX_DataView_ColumnRow In aColumnList
          ' The column is found by view column name, so the data table must contain a column of
          ' that name.
          Dim col As DataColumn = dr.Table.Columns(c.DataViewColumnName)

          If Not bIsFirst Then
            sw.Write(Delimiter)
          End If
          bIsFirst = False

          Dim sColData As String = FENSALIXFieldLibrary.FormatValue(dr, col, Nothing)
          ' With UseQuotes, only String columns are quoted, whereas the header quotes every
          ' caption. Other types are quoted only when the formatted value contains the delimiter
          ' anywhere. For example, "a,b" with "," is written as "a,b" inside double
          ' quotes.
          If UseQuotes AndAlso col.DataType Is GetType(System.String) Then
            sw.Write(String.Format("""{0}""", sColData))
          ElseIf Len(sColData) > 0 AndAlso Len(Delimiter) > 0 AndAlso sColData.IndexOf(Delimiter) >= 0 Then
            sw.Write(String.Format("""{0}""", sColData))
          Else
            sw.Write(sColData)
          End If
        Next

        'End the line
        sw.Write(ControlChars.CrLf)

      Next

      sw.Flush()
    End Using

  End Sub
#End Region

  ''' <summary>
  ''' DataTable.Select returns only the columns with IsVisible = 1 and a non-negative order, sorted
  ''' by ascending order. A negative order therefore hides a column from every writer.
  ''' </summary>
  Friend Shared Function GetColumnListOrdered(DataView As FENSALIXDataViewDataSet) As FENSALIX_DataView_ColumnRow()
    Return DataView.Columns.Select("[DataViewColumnOrder]>=0 AND [IsVisible]=1", "[DataViewColumnOrder] ASC")
  End Function

#Region "HTML Functions"

  ''' <summary>
  ''' Opens an html element with Office namespaces, a body and a bordered table.
  ''' </summary>
  Private Shared Function GetHTMLHead() As String
    Dim strHTMLHead As New Text.StringBuilder

    strHTMLHead.AppendLine("<html xmlns:o=" & Chr(34) & "urn:schemas-microsoft-com:office:office" & Chr(34) & " xmlns:x = " & Chr(34) & "urn:schemas-microsoft-com:office:excel" & Chr(34) & " xmlns = " & Chr(34) & "http://www.w3.org/TR/REC-html40" & Chr(34) & " >")
    strHTMLHead.AppendLine("<body>")
    strHTMLHead.AppendLine("<table border=" & Chr(34) & "1" & Chr(34) & ">")

    Return strHTMLHead.ToString
  End Function

  ''' <summary>
  ''' Closes the elements that GetHTMLHead opens, in reverse order.
  ''' </summary>
  Private Shared Function GetHTMLFoot() As String
    Dim strHTMLFoot As New Text.StringBuilder

    strHTMLFoot.AppendLine("</table>")
    strHTMLFoot.AppendLine("</body>")
    strHTMLFoot.AppendLine("</html>")

    Return strHTMLFoot.ToString
  End Function
  ''' <summary>
  ''' CRLF is replaced first, so one Windows line break becomes one space rather than two. LF+CR
  ''' pairs, lone CR and lone LF follow. For example, "a" CRLF "b" gives "a b", and Nothing gives
  ''' "".
  ''' </summary>
  Private Shared Function AddSpacesToHTMLDataValue(strValue As String) As String
    If strValue Is Nothing Then
      strValue = ""
    End If

    strValue = strValue.Replace(vbCrLf, " ")
    strValue = strValue.Replace(vbLf & vbCr, " ")
    strValue = strValue.Replace(vbCr, " ")
    strValue = strValue.Replace(vbLf, " ")

    Return strValue

  End Function

#End Region

#End Region

#Region "Create Example Import File"

  Public Shared Function ExportExampleImportFile(Import As FENSALIXFileImportDefinitionDataSet, BrokenRules As FENSALIXBrokenRulesList) As List(Of String)
    ' Routes through the shared instance, so a replacement class can override the core method.
    Return GetInstance.ExportExampleImportFileCore(Import, BrokenRules)
  End Function

  Public Shared Function ExportExampleImportFile(ImportID As Guid, BrokenRules As FENSALIXBrokenRulesList) As List(Of String)
    ' Loads the definition by ID before building the files.
    Return GetInstance.ExportExampleImportFileCore(ImportID, BrokenRules)
  End Function

  ''' <summary>
  ''' Only Delimited, FixedWidth and Excel sources are handled; any other type returns an empty list
  ''' with no broken rule. A blank file name format adds a strict broken rule. An exception adds a
  ''' warning and returns the paths collected so far.
  ''' </summary>
  Protected Overridable Function ExportExampleImportFileCore(Import As FENSALIXFileImportDefinitionDataSet, BrokenRules As FENSALIXBrokenRulesList) As List(Of String)
    FENSALIXCheck.CheckNotNothing(Import, "Import Definition")
    FENSALIXCheck.CheckNotNothing(BrokenRules, "BrokenRules")

    'most of the Code here is quite similar to that used in FENSALIXTestDataGeneratorLibrary.GetTestFileImportDataViewDatasets
    Dim result As New List(Of String)

    Try

      ' Only the first import definition row is used.
      Dim ImportDefinition As FENSALIX_FileImportDefinitionRow = Import.ImportDefinition(0)

      Select Case ImportDefinition.ImportSourceType.GetValueOrDefault
        Case ImportSourceType.Delimited, ImportSourceType.FixedWidth, ImportSourceType.Excel

          If Not FENSALIXBlankLibrary.IsBlank(ImportDefinition.FileNameFormat) Then

            ' Each ";"-separated file name format produces its own sample file.
            Dim aFNF As String() = ImportDefinition.FileNameFormat.Split(";"c)

            For Each sFNF As String In aFNF


              'We need to handle both ";" delimited file name formats as well as "*"
              sFNF = Trim(sFNF)
              ' The first "*" is replaced by a placeholder, and any remaining stars are removed.
              ' For example, "Orders_*.csv" becomes
              ' "Orders_[ReplaceMeAndBracketsWithAnyOrNoText].csv", and "a*b*.txt" becomes
              ' "a[ReplaceMeAndBracketsWithAnyOrNoText]b.txt".
              Dim iFNFFirstStar As Integer = sFNF.IndexOf("*"c, 0)
              If iFNFFirstStar >= 0 Then
                sFNF = sFNF.Insert(iFNFFirstStar, "[ReplaceMeAndBracketsWithAnyOrNoText]")
              End If
              sFNF = sFNF.Replace("*", "")

              Dim sName As String = System.IO.Path.GetFileNameWithoutExtension(sFNF)
              ' The extension loses its dot, so ".csv" becomes "csv". A format with no extension
              ' gives an empty extension.
              Dim sExt As String = IO.Path.GetExtension(sFNF).Replace(".", "")

              Dim sTempFileName As String = FENSALIXTempFilesLibrary.GetTempFilePath(sName, sExt)

              Dim iLineFormatCount As Integer = 0
              ' Line formats are taken in their defined order. The counter starts at 1 and feeds
              ' the fallback table names and the file mode choice.
              For Each lf As FENSALIX_FileImportDefinition_LineFormatRow In Import.LineFormats.SelectOrdered

                iLineFormatCount = iLineFormatCount + 1
                Dim DataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(lf.DataSourceID.GetValueOrDefault)


                'Now Create the table
                Dim ImportDefinitionTable As FENSALIXDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataTable)()

                'OK now write the data - we need to be able to handle the different worksheets

                If ImportDefinition.ImportSourceType = ImportSourceType.Excel Then
                  ' An Excel line format read by table uses its OLEDB source as the sheet name
                  ' with "$" removed, so "Orders$" gives "Orders". Otherwise the sheets are named
                  ' Sheet1, Sheet2 and so on.
                  If lf.OLEDBMethod.Equals("Table") AndAlso Not FENSALIXBlankLibrary.IsBlank(lf.OLEDBSource) Then
                    ImportDefinitionTable.TableName = lf.OLEDBSource.Replace("$", "")
                  Else
                    ImportDefinitionTable.TableName = String.Format("Sheet{0}", iLineFormatCount)
                  End If
                Else
                  ' Text formats use the line format name, or LineFormat1, LineFormat2 and so on
                  ' when it is blank.
                  ImportDefinitionTable.TableName = FENSALIXBlankLibrary.NoBlank(lf.LineFormat, String.Format("LineFormat{0}", iLineFormatCount))
                End If

                For Each FieldDef As FENSALIX_FileImportDefinition_FieldRow In Import.Fields.SelectOrderedForLineFormat(lf.FileImportDefinitionLineFormatID.GetValueOrDefault)
                  'ImportMapping

                  'Check if there is a mapping DSC
                  Dim DSCol As FENSALIX_DataSource_ColumnRow = DataSource.Columns.FindByDataSourceColumnName(FieldDef.DataSourceColumnName)

                  ' String is the default type, and fixed-width files always keep it.
                  Dim colType As Type = FENSALIXTypeLibrary.StringType
                  Dim ColumnName As String = FieldDef.DataSourceColumnName
                  ' Excel columns are named by their OLEDB column; the other source types use the
                  ' data source column name.
                  If ImportDefinition.ImportSourceType = ImportSourceType.Excel Then
                    ColumnName = FieldDef.OLEDBColumnName
                  End If

                  ' For non-fixed-width sources, the matching data source column's CodeDataType is
                  ' resolved with Type.GetType to give a typed sample column.
                  If ImportDefinition.ImportSourceType <> ImportSourceType.FixedWidth Then
                    If Not DSCol Is Nothing Then
                      If Not FENSALIXBlankLibrary.IsBlank(DSCol.CodeDataType) Then
                        colType = System.Type.GetType(DSCol.CodeDataType)
                      End If
                    End If
                  End If

                  Dim c As New FENSALIXDataColumn(ColumnName, colType)

                  'Ensure that the Caption and name are the same 
                  c.Caption = ColumnName
                  c.ColumnType = ColumnType.DBColumn
                  c.DBIsRequired = False


                  ' Only string columns take the field length. The fixed-width writer then reads
                  ' it back as MaxLength to choose the column width.
                  If colType Is FENSALIXTypeLibrary.StringType Then
                    If FieldDef.FieldLength.HasValue Then
                      c.MaxLength = FieldDef.FieldLength
                    End If
                  End If

                  'Add the new column to the DataImportDefinition
                  ImportDefinitionTable.Columns.Add(c)

                Next

                ImportDefinitionTable.AcceptChanges()
                ImportDefinitionTable.InferMissingMetaData()

                If Not ImportDefinition.IncludesRowHeader.GetValueOrDefault Then
                  ' The row-header flag decides which generator adds the three sample rows.
                  FENSALIXSampleDataGenerator.AddSampleDataUsingHeader(ImportDefinitionTable, 3)
                Else
                  FENSALIXSampleDataGenerator.AddSampleData(ImportDefinitionTable, 3)
                End If

                ' The writers take their column list from this view, so every table column is
                ' selected in it.
                Dim importDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(ImportDefinitionTable)
                For Each col As DataColumn In ImportDefinitionTable.Columns
                  importDataView.Columns.EnsureColumnIsSelected(True, False, col)
                Next

                'We need to Write the sample data to the Temp Directory but Each Sub file will follow this pattern
                'FileImportDefinitionName
                '_{FileImportDefinition_LineFormat.LineFormat}

                Dim fileOpenMode As FileMode = FileMode.Create
                ' The first line format creates or truncates the file. Later line formats append
                ' to the end of the same path.
                If iLineFormatCount > 1 Then
                  fileOpenMode = FileMode.Append
                End If

                Dim bUseTextQualifier As Boolean = False
                ' Quoting is enabled only for delimited imports whose qualifier is a double or
                ' single quote. WriteDelimitedFile still writes double quotes either way.
                If ImportDefinition.ImportSourceType = ImportSourceType.Delimited AndAlso Not FENSALIXBlankLibrary.IsBlank(ImportDefinition.TextQualifier) Then
                  If ImportDefinition.TextQualifier.Equals("""") OrElse ImportDefinition.TextQualifier.Equals("'") Then
                    bUseTextQualifier = True
                  End If
                End If

                ' The writers dispose their StreamWriter, which also closes this stream. The Using
                ' block then finishes the cleanup.
                Using fs As New FileStream(sTempFileName, fileOpenMode)
                  Select Case ImportDefinition.ImportSourceType.GetValueOrDefault
                    Case ImportSourceType.Excel
                      Dim dv As New DataView(ImportDefinitionTable)

                      FENSALIXExportToExcelLibrary.ExportTableToExcel(dv, importDataView, True, fs, Nothing)

                    Case ImportSourceType.Delimited
                      ' The field delimiter and header flag come straight from the import
                      ' definition.
                      FENSALIXExportLibrary.WriteDelimitedFile(fs, ImportDefinitionTable, ImportDefinition.FieldDelimiter, bUseTextQualifier, ImportDefinition.IncludesRowHeader.GetValueOrDefault, importDataView)

                    Case ImportSourceType.FixedWidth
                      FENSALIXExportLibrary.WriteFixedWidthFile(fs, ImportDefinitionTable, ImportDefinition.IncludesRowHeader.GetValueOrDefault, importDataView)

                  End Select
                End Using

                ' The same path is added once per line format, so a definition with two line
                ' formats lists it twice.
                result.Add(sTempFileName)

              Next

            Next

          Else

            ' A strict broken rule is recorded here because no file name can be derived.
            BrokenRules.Add("Could not create an example file for the import '" & Import.ImportDefinition(0).FileImportDefinitionName & "' as it has no File Name Format specified", EnforcementLevel.StrictEnforcement)

          End If
      End Select


    Catch ex As Exception
      ' Failures are downgraded to a warning carrying the exception message, rather than
      ' propagating to the caller.
      BrokenRules.Add("Could not create an example file for the import '" & Import.ImportDefinition(0).FileImportDefinitionName & "' due to an error - " & ex.Message, EnforcementLevel.WarningEnforcement)
    End Try

    Return result

  End Function

  ''' <summary>
  ''' The second argument of GetImport is Nothing. The loaded definition is passed to the
  ''' overridable overload.
  ''' </summary>
  Protected Function ExportExampleImportFileCore(ImportID As Guid, BrokenRules As FENSALIXBrokenRulesList) As List(Of String)
    Dim import As FENSALIXFileImportDefinitionDataSet = FENSALIXMetaData.GetImport(ImportID, Nothing)
    Return ExportExampleImportFileCore(import, BrokenRules)
  End Function

#End Region

End Class

''' <summary>
''' Pairs a condition string with a format expression string. Both are read-only fields, set once in
''' the constructor.
''' </summary>
Public Class CCCRDLFormatExpression

  Public ReadOnly Condition As String
  Public ReadOnly FormatExpression As String

  Public Sub New(ByVal Condition As String, ByVal FormatExpression As String)
    Me.Condition = Condition
    Me.FormatExpression = FormatExpression
  End Sub
End Class
