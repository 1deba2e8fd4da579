' Builds a single-sheet spreadsheet in the Office Open XML package format from a DataView and
' writes it as a zip archive to a stream the caller supplies. GenerateExcel2003File drives the
' whole run: it clears a temporary directory, has each Write method produce one package part as a
' file under that directory, then zips the directory and deletes it. The worksheet writer is the
' only part that depends on the data. It fills a CCCXLSXStyle and a shared-strings table as it
' goes, so styles are saved after it runs, and it writes the workbook part itself because that
' part needs the final row and column counts. The fixed parts refer to each other by relationship
' ids and part paths, which have to stay in step with ExcelFileItemPath.
Imports System.Drawing

Public Class CCCXLSXGenerator

    ''' <summary>
    ''' GetExcelColumnWidth multiplies a column width in pixels by this factor to get an Excel
    ''' character width; for example, 100 pixels become 18.
    ''' </summary>
    Public Const cintExcelWidthPerPixel As Double = 0.18 ' Based on trial and error

    ''' <summary>
    ''' Holds the temporary directory path between calls. RootTempPath chooses it once and keeps it
    ''' for the life of the process, unless EnsureTempPathIsEmpty resets it to Nothing.
    ''' </summary>
    Private Shared m_StrRootTempPath As String = Nothing

    ''' <summary>
    ''' Picks the sheet name in order of preference: the report's export sheet name, then the report
    ''' name, then the view's table name; with no report definition it goes straight to the table
    ''' name. SanitizeForExcelSheetName then cleans the result, with Sheet1 as the fallback, and
    ''' that one name feeds the workbook, the app properties and the filter range.
    ''' </summary>
    Private Shared Function GetSheetNameFromView(ByVal View As DataView, ByVal ReportDefinition As FENSALIXReportDataSet) As String
        Dim strSheetName As String = Nothing
        If ReportDefinition IsNot Nothing Then
            If Len(ReportDefinition.ReportRow.ExcelExportSheetName) > 0 Then
                strSheetName = ReportDefinition.ReportRow.ExcelExportSheetName
            Else
                strSheetName = ReportDefinition.ReportRow.ReportName
            End If
        End If
        ' Len treats Nothing as zero, so this also covers the cases where no report definition was
        ' given or the report name is empty.
        If Len(strSheetName) = 0 Then
            strSheetName = View.Table.TableName
        End If
        strSheetName = FENSALIXStringLibrary.SanitizeForExcelSheetName(strSheetName, "Sheet1")
        Return strSheetName
    End Function

    ''' <summary>
    ''' Writes every package part into the temporary directory and then zips the directory into
    ''' ExportStream. The worksheet call must come before SaveStyles because it registers the
    ''' heading style and the number formats with styles. The sheet name is worked out once and
    ''' handed to each writer that needs it.
    ''' </summary>
    Public Shared Sub GenerateExcel2003File(ByVal View As DataView,
                                            ByVal ViewSettings As FENSALIXDataViewDataSet,
                                            ByVal IncludeColumnHeadings As Boolean,
                                            ByVal ExportStream As System.IO.Stream,
                                            ByVal ReportDefinition As FENSALIXReportDataSet)
        ' Starts from an empty directory, so parts left by an earlier run that failed before
        ' DeleteTempData cannot end up in this archive.
        EnsureTempPathIsEmpty()

        Dim strSheetName As String = GetSheetNameFromView(View, ReportDefinition)

        Dim styles As New CCCXLSXStyle

        WriteRelationships(ExcelFileItemPath(ExcelFileItemType.WorkbookRels, strSheetName), strSheetName)
        WriteAPPData(ExcelFileItemPath(ExcelFileItemType.App, strSheetName), strSheetName)
        WriteContentTypes(ExcelFileItemPath(ExcelFileItemType.ContentTypes, strSheetName), strSheetName)
        ' Also writes sharedStrings.xml and workbook.xml, because both depend on what is found
        ' while the rows are written.
        WriteWorksheetSharedStringsAndWorkBook(View, ViewSettings, IncludeColumnHeadings, ReportDefinition, styles, ExcelFileItemPath(ExcelFileItemType.Worksheet, strSheetName), strSheetName)
        styles.SaveStyles(ExcelFileItemPath(ExcelFileItemType.Styles, strSheetName))
        WriteCore(ExcelFileItemPath(ExcelFileItemType.Core, strSheetName))
        WriteRels(ExcelFileItemPath(ExcelFileItemType.Rels, strSheetName))
        WriteTheme(ExcelFileItemPath(ExcelFileItemType.Theme, strSheetName))

        ' AddDirectory with an empty archive path puts the directory's contents at the root of the
        ' zip, so [Content_Types].xml, _rels, docProps and xl sit where the package format expects
        ' them. The zip is saved from the files on disk, so the directory must still exist at this
        ' point.
        Dim file As New Ionic.Zip.ZipFile()
        file.AddDirectory(RootTempPath, "")
        file.Save(ExportStream)

        ' If any step above throws, this line is not reached and the files stay until the next
        ' call clears them in EnsureTempPathIsEmpty.
        DeleteTempData()
    End Sub

    ''' <summary>
    ''' Removes the temporary directory and everything in it. Any failure is swallowed, so a
    ''' finished export is not turned into an error by the cleanup.
    ''' </summary>
    Private Shared Sub DeleteTempData()
        Try
            IO.Directory.Delete(RootTempPath, True)
        Catch ex As Exception
            ' Ignore error if not enough permissions to delete file/directory
        End Try
    End Sub

    ''' <summary>
    ''' Reading RootTempPath creates the directory if it is missing, so the first delete always has
    ''' a target. If that delete fails, the path is reset, RootTempPath picks and creates a new
    ''' GUID-named directory, and that directory is deleted; an error from this second delete goes
    ''' to the caller. The directory comes back on the next access, when the first writer asks for
    ''' its file path.
    ''' </summary>
    Private Shared Sub EnsureTempPathIsEmpty()
        Try
            IO.Directory.Delete(RootTempPath, True)
        Catch ex As System.Exception
            m_StrRootTempPath = Nothing
            IO.Directory.Delete(RootTempPath, True)
        End Try

    End Sub

#Region "Internal xml file enumeration"

    ''' <summary>
    ''' One value per package part; ExcelFileItemPath maps each value to its file below the
    ''' temporary directory.
    ''' </summary>
    Private Enum ExcelFileItemType
        ContentTypes
        Rels
        App
        Core
        WorkbookRels
        Worksheet
        SharedStrings
        Styles
        Workbook
        Theme
    End Enum

    ''' <summary>
    ''' Picks a unique directory under the effective temp folder, named by a new GUID, the first
    ''' time it is read, and recreates that directory on any read where it is missing. The path is
    ''' kept in a shared field, so repeated reads and later exports use the same directory until
    ''' EnsureTempPathIsEmpty clears the field.
    ''' </summary>
    Private Shared ReadOnly Property RootTempPath As String
        Get
            If Len(m_StrRootTempPath) = 0 Then
                m_StrRootTempPath = IO.Path.Combine(FENSALIXTempFilesLibrary.GetEffectiveTempFileDirectory(), Guid.NewGuid.ToString())
            End If
            If Not System.IO.Directory.Exists(m_StrRootTempPath) Then
                IO.Directory.CreateDirectory(m_StrRootTempPath)
            End If
            Return m_StrRootTempPath
        End Get
    End Property

    ''' <summary>
    ''' Returns the full file path of a part. These relative paths must match the PartName values in
    ''' WriteContentTypes and the targets in WriteRels and WriteRelationships, because the zip keeps
    ''' this layout. Only one worksheet, sheet1.xml, is ever produced.
    ''' </summary>
    Private Shared ReadOnly Property ExcelFileItemPath(ByVal ItemType As ExcelFileItemType,
                                                       ByVal strSheetName As String) As String
        Get
            Select Case ItemType
                Case ExcelFileItemType.App
                    Return IO.Path.Combine(RootTempPath, "docProps\app.xml")
                Case ExcelFileItemType.ContentTypes
                    Return IO.Path.Combine(RootTempPath, "[Content_Types].xml")
                Case ExcelFileItemType.Core
                    Return IO.Path.Combine(RootTempPath, "docProps\core.xml")
                Case ExcelFileItemType.Rels
                    Return IO.Path.Combine(RootTempPath, "_rels\.rels")
                Case ExcelFileItemType.SharedStrings
                    Return IO.Path.Combine(RootTempPath, "xl\sharedStrings.xml")
                Case ExcelFileItemType.Styles
                    Return IO.Path.Combine(RootTempPath, "xl\styles.xml")
                Case ExcelFileItemType.Workbook
                    Return IO.Path.Combine(RootTempPath, "xl\workbook.xml")
                Case ExcelFileItemType.WorkbookRels
                    Return IO.Path.Combine(RootTempPath, "xl\_rels\workbook.xml.rels")
                Case ExcelFileItemType.Worksheet
                    Return IO.Path.Combine(RootTempPath, "xl\worksheets\sheet1.xml")
                Case ExcelFileItemType.Theme
                    Return IO.Path.Combine(RootTempPath, "xl\theme\theme1.xml")
                ' A value added to ExcelFileItemType without a case here lands in this branch,
                ' where the check is given False.
                Case Else
                    FENSALIXCheck.CheckCondition(False, "Unknown Item Type")
                    Return Nothing
            End Select

        End Get

    End Property

#End Region

    ''' <summary>
    ''' Creates any missing folders in the path, such as xl\worksheets, before opening the file.
    ''' FileMode.Create truncates a file that already exists, and FileShare.None keeps other handles
    ''' out while the file is written.
    ''' </summary>
    Private Shared Function CreateFileStream(ByVal strFilename As String) As System.IO.FileStream
        Dim strDirectoryName As String = System.IO.Path.GetDirectoryName(strFilename)
        If Not System.IO.Directory.Exists(strDirectoryName) Then
            System.IO.Directory.CreateDirectory(strDirectoryName)
        End If
        Return New System.IO.FileStream(strFilename, System.IO.FileMode.Create, System.IO.FileAccess.Write, System.IO.FileShare.None)

    End Function

    ''' <summary>
    ''' A StreamWriter built this way uses UTF-8 without a byte order mark, which matches the
    ''' encoding declared in each XML header written here.
    ''' </summary>
    Private Shared Function CreateStreamWriter(ByVal stmFile As System.IO.FileStream) As System.IO.StreamWriter

        FENSALIXCheck.CheckNotNothing(stmFile, "stmFile")
        Return New System.IO.StreamWriter(stmFile)

    End Function

    ''' <summary>
    ''' Flushes and then closes the writer and the file stream. Each writer's Finally block calls
    ''' it, so either argument may be Nothing if opening failed. If either stage fails, it closes
    ''' what it can, ignores errors from that, and rethrows the first exception so the caller sees
    ''' the real cause.
    ''' </summary>
    Private Shared Sub CloseStreams(ByVal stmFile As System.IO.FileStream,
                                    ByVal stmWriter As System.IO.StreamWriter)
        Try
            If stmWriter IsNot Nothing Then
                stmWriter.Flush()
            End If
            If stmFile IsNot Nothing Then
                stmFile.Flush()
            End If
        Catch ex As Exception
            Try
                If stmWriter IsNot Nothing Then
                    stmWriter.Close()
                End If
                If stmFile IsNot Nothing Then
                    stmFile.Close()
                End If
            Catch ex2 As Exception
                ' Ignore this error, just close what we can and rethrow the original error
            End Try
            Throw
        End Try
        Try

            ' Closing the StreamWriter also closes the FileStream it wraps; the later Close on the
            ' file stream then has no further effect.
            If stmWriter IsNot Nothing Then
                stmWriter.Close()
            End If
        Catch ex As Exception
            Try
                If stmFile IsNot Nothing Then
                    stmFile.Close()
                End If
            Catch ex2 As Exception
                ' Ignore this error, just close what we can and rethrow the original error
            End Try
            Throw
        End Try
        If stmFile IsNot Nothing Then
            stmFile.Close()
        End If

    End Sub

    ''' <summary>
    ''' Writes xl\_rels\workbook.xml.rels, which links the workbook to its styles, theme, single
    ''' worksheet and shared strings. rId1 must stay the worksheet's id because WriteWorkbook refers
    ''' to the sheet as rId1, and the targets are relative to the xl folder.
    ''' </summary>
    Public Shared Sub WriteRelationships(ByVal strFilename As String, ByVal strSheetName As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">")
            stmWriter.WriteLine("<Relationship Id=""rId3"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/styles"" Target=""styles.xml""/>")
            stmWriter.WriteLine("<Relationship Id=""rId2"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/theme"" Target=""theme/theme1.xml""/>")
            stmWriter.WriteLine("<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/>")
            stmWriter.WriteLine("<Relationship Id=""rId4"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/sharedStrings"" Target=""sharedStrings.xml""/>")
            stmWriter.WriteLine("</Relationships>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes docProps\app.xml, the extended properties. HeadingPairs declares one group named
    ''' Worksheets with a count of 1, which must agree with the single TitlesOfParts entry that
    ''' carries the sheet name.
    ''' </summary>
    Public Shared Sub WriteAPPData(ByVal strFilename As String, ByVal strSheetName As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<Properties xmlns=""http://schemas.openxmlformats.org/officeDocument/2006/extended-properties"" xmlns:vt=""http://schemas.openxmlformats.org/officeDocument/2006/docPropsVTypes"">")
            stmWriter.WriteLine("<Application>Microsoft Excel</Application>")
            stmWriter.WriteLine("<DocSecurity>0</DocSecurity>")
            stmWriter.WriteLine("<ScaleCrop>false</ScaleCrop>")
            stmWriter.WriteLine("<HeadingPairs>")
            stmWriter.WriteLine("<vt:vector size=""2"" baseType=""variant"">")
            stmWriter.WriteLine("<vt:variant>")
            stmWriter.WriteLine("<vt:lpstr>Worksheets</vt:lpstr>")
            stmWriter.WriteLine("</vt:variant>")
            stmWriter.WriteLine("<vt:variant>")
            stmWriter.WriteLine("<vt:i4>1</vt:i4>")
            stmWriter.WriteLine("</vt:variant>")
            stmWriter.WriteLine("</vt:vector>")
            stmWriter.WriteLine("</HeadingPairs>")
            stmWriter.WriteLine("<TitlesOfParts>")
            stmWriter.WriteLine("<vt:vector size=""1"" baseType=""lpstr"">")
            stmWriter.WriteLine("<vt:lpstr>" & strSheetName & "</vt:lpstr>")
            stmWriter.WriteLine("</vt:vector>")
            stmWriter.WriteLine("</TitlesOfParts>")
            stmWriter.WriteLine("<Company/>")
            stmWriter.WriteLine("<LinksUpToDate>false</LinksUpToDate>")
            stmWriter.WriteLine("<SharedDoc>false</SharedDoc>")
            stmWriter.WriteLine("<HyperlinksChanged>false</HyperlinksChanged>")
            stmWriter.WriteLine("<AppVersion>14.0300</AppVersion>")
            stmWriter.WriteLine("</Properties>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes [Content_Types].xml. The rels and xml extensions get default types, and each Override
    ''' names one part by its path in the package, so any part added, renamed or removed in
    ''' ExcelFileItemPath needs a matching change here.
    ''' </summary>
    Public Shared Sub WriteContentTypes(ByVal strFilename As String, ByVal strSheetName As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">")
            stmWriter.WriteLine("<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/>")
            stmWriter.WriteLine("<Default Extension=""xml"" ContentType=""application/xml""/>")
            stmWriter.WriteLine("<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/xl/theme/theme1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.theme+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/xl/styles.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.styles+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/xl/sharedStrings.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sharedStrings+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/docProps/core.xml"" ContentType=""application/vnd.openxmlformats-package.core-properties+xml""/>")
            stmWriter.WriteLine("<Override PartName=""/docProps/app.xml"" ContentType=""application/vnd.openxmlformats-officedocument.extended-properties+xml""/>")
            stmWriter.WriteLine("</Types>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes xl\workbook.xml for the single sheet, with sheetId 1 and r:id rId1 tying it to the
    ''' worksheet relationship. The hidden _xlnm._FilterDatabase name stores the range of the
    ''' autofilter that the worksheet declares, built from the same column and row counts.
    ''' </summary>
    Public Shared Sub WriteWorkbook(ByVal strFilename As String, ByVal strSheetName As String,
                                    ByVal intColumnCount As Integer, ByVal intRowCount As Integer)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"">")
            stmWriter.WriteLine("<fileVersion appName=""xl"" lastEdited=""5"" lowestEdited=""4"" rupBuild=""9303""/>")
            stmWriter.WriteLine("<workbookPr filterPrivacy=""1"" defaultThemeVersion=""124226""/>")
            stmWriter.WriteLine("<bookViews>")
            stmWriter.WriteLine("<workbookView xWindow=""240"" yWindow=""105"" windowWidth=""14805"" windowHeight=""8010""/>")
            stmWriter.WriteLine("</bookViews>")
            stmWriter.WriteLine("<sheets>")
            stmWriter.WriteLine("<sheet name=""" & strSheetName & """ sheetId=""1"" r:id=""rId1""/>")
            stmWriter.WriteLine("</sheets>")
            stmWriter.WriteLine("<definedNames>")
            ' Example: with sheet name Data, 3 columns and 11 rows, the range is
            ' 'Data'!$A$1:$C$11; a row count of 0 still gives row 1. The column count must be
            ' between 1 and 702, the range GetExcelColumnNameFromColumnNumber maps, and
            ' localSheetId 0 is the zero-based position of the only sheet.
            stmWriter.WriteLine(String.Format("<definedName name=""_xlnm._FilterDatabase"" hidden=""1"" localSheetId=""0"">'{0}'!$A$1:${1}${2}</definedName>", strSheetName, GetExcelColumnNameFromColumnNumber(intColumnCount), IIf(intRowCount > 0, intRowCount, 1)))
            stmWriter.WriteLine("</definedNames>")
            stmWriter.WriteLine("<calcPr calcId=""122211""/>")
            stmWriter.WriteLine("</workbook>")
        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Compares the column's CodeDataType case-insensitively, so System.DateTime and
    ''' system.datetime both count as dates.
    ''' </summary>
    Public Shared Function IsColumnTypeDateTime(ByVal col As ICCCAvailableColumn) As Boolean
        FENSALIXCheck.CheckNotNothing(col, "col")
        Select Case LCase(col.CodeDataType)
            Case "system.datetime"
                Return True
            Case "system.date"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Decides whether a cell is written as a number. When the column has an aggregation other than
    ''' GroupBy, the type checked is the one GetDataTypeForAggregateFunction gives for that
    ''' aggregate, not the column's own type; a missing aggregation id counts as GroupBy. Types
    ''' outside the list, such as System.String, return False, and the worksheet writer then stores
    ''' the value as a shared string unless it is a date.
    ''' </summary>
    Public Shared Function IsColumnTypeNumber(ByVal col As ICCCAvailableColumn) As Boolean
        FENSALIXCheck.CheckNotNothing(col, "col")
        Dim aggFunc As AggregateFunction = AggregateFunction.GroupBy
        Dim strDataType As String
        If col.ColumnAggregationTypeID IsNot Nothing Then
            aggFunc = CType(col.ColumnAggregationTypeID, AggregateFunction)
        End If
        If aggFunc <> AggregateFunction.GroupBy Then
            strDataType = FENSALIXFieldLibrary.GetDataTypeForAggregateFunction(CByte(aggFunc), col)
        Else
            strDataType = col.CodeDataType
        End If
        Select Case LCase(strDataType)
            Case "system.integer"
                Return True
            Case "system.int32"
                Return True
            Case "system.int16"
                Return True
            Case "system.uint32"
                Return True
            Case "system.uint16"
                Return True
            Case "system.byte"
                Return True
            Case "system.decimal"
                Return True
            Case "system.double"
                Return True
            Case Else
                Return False
        End Select

    End Function

    ''' <summary>
    ''' Returns the text for one column of one row, or an empty string for DBNull, which the
    ''' worksheet writer turns into no cell at all. Dates become an OLE Automation serial, so 1
    ''' January 2000 at noon gives 36526.5, written with a point in any culture. Numbers also use
    ''' the invariant culture so the XML value parses; other values use the current culture.
    ''' </summary>
    Public Shared Function FormatValue(ByVal row As DataRow, ByVal vCol As FENSALIX_DataView_ColumnRow) As String
        FENSALIXCheck.CheckNotNothing(row, "row")
        FENSALIXCheck.CheckNotNothing(vCol, "vCol")
        Dim strValue As String = ""
        If Not row.IsNull(vCol.DataViewColumnName) Then
            If IsColumnTypeDateTime(vCol.AvailableColumn) Then
                strValue = CType(row(vCol.DataViewColumnName), Date).ToOADate().ToString(System.Globalization.CultureInfo.InvariantCulture)
            Else
                If row(vCol.DataViewColumnName) IsNot Nothing Then
                    strValue = Convert.ToString(row(vCol.DataViewColumnName), If(IsColumnTypeNumber(vCol.AvailableColumn), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.CultureInfo.CurrentCulture))
                End If
            End If
        End If
        Return strValue
    End Function

    ''' <summary>
    ''' Cache of column number to column letters, filled once on first use by
    ''' EnsureExcelLettersToNumberMappingsAreSetup: 1 maps to A, 26 to Z and 27 to AA.
    ''' </summary>
    Public Shared m_clnExcelLettersToNumberMappings As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Fills the cache with 27 blocks of 26 entries, 702 in all. Block 0 has no prefix letter and
    ''' gives A to Z; block n puts the nth letter in front, so column 28 is block 1, letter 2,
    ''' giving AB, and column 702 is ZZ. The inner IIf keeps the index at least 1 because IIf
    ''' evaluates both branches, and abc(-1) would throw even when the prefix is not used.
    ''' </summary>
    Private Shared Sub EnsureExcelLettersToNumberMappingsAreSetup()
        If m_clnExcelLettersToNumberMappings.Count = 0 Then
            Dim abc As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
            Dim intColumn As Integer = 1
            For intIndex As Integer = 0 To 26
                For intIndex2 As Integer = 1 To 26
                    m_clnExcelLettersToNumberMappings.Item(intColumn) = String.Format("{0}{1}", IIf(intIndex > 0, abc(CInt(IIf(intIndex > 0, intIndex, 1)) - 1), ""), abc(intIndex2 - 1))
                    intColumn += 1
                Next
            Next

        End If

    End Sub

    ''' <summary>
    ''' Column numbers outside 1 to 702, including 0, fail the check before the lookup.
    ''' </summary>
    Public Shared Function GetExcelColumnNameFromColumnNumber(ByVal intColumnNumber As Integer) As String
        EnsureExcelLettersToNumberMappingsAreSetup()
        FENSALIXCheck.CheckCondition(m_clnExcelLettersToNumberMappings.ContainsKey(intColumnNumber), "Invalid column number, ", intColumnNumber)
        Return m_clnExcelLettersToNumberMappings.Item(intColumnNumber)

    End Function

    ''' <summary>
    ''' Starts the worksheet XML. The dimension element gives the used range, with the row count
    ''' raised to 1 when it is 0, and the sheet view marks this tab as selected with A1 active. The
    ''' mc:Ignorable declaration lets readers that do not know the x14ac namespace skip the
    ''' dyDescent attributes used here and on each row.
    ''' </summary>
    Public Shared Function GetXMLHead(ByVal intRowCount As Integer, ByVal intColCount As Integer) As String
        Dim strValue As New System.Text.StringBuilder
        strValue.AppendLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
        strValue.AppendLine("<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships"" xmlns:mc=""http://schemas.openxmlformats.org/markup-compatibility/2006"" mc:Ignorable=""x14ac"" xmlns:x14ac=""http://schemas.microsoft.com/office/spreadsheetml/2009/9/ac"">")
        strValue.AppendLine(String.Format("<dimension ref=""A1:{0}{1}""/>", GetExcelColumnNameFromColumnNumber(intColCount), IIf(intRowCount > 0, intRowCount, 1)))
        strValue.AppendLine("<sheetViews>")
        strValue.AppendLine("<sheetView tabSelected=""1"" workbookViewId=""0"">")
        strValue.AppendLine("<selection activeCell=""A1"" sqref=""A1""/>")
        strValue.AppendLine("</sheetView>")
        strValue.AppendLine("</sheetViews>")
        strValue.AppendLine("<sheetFormatPr defaultRowHeight=""15"" x14ac:dyDescent=""0.25""/>")
        Return strValue.ToString()

    End Function

    ''' <summary>
    ''' Closes the worksheet; pageMargins goes after sheetData and autoFilter because the worksheet
    ''' schema fixes the order of these elements.
    ''' </summary>
    Public Shared Function GetXMLFoot(ByVal intColCount As Integer) As String
        Dim strValue As New System.Text.StringBuilder
        strValue.AppendLine("<pageMargins left=""0.7"" right=""0.7"" top=""0.75"" bottom=""0.75"" header=""0.3"" footer=""0.3""/>")
        strValue.AppendLine("</worksheet>")
        Return strValue.ToString

    End Function

    ''' <summary>
    ''' Converts the view's width in pixels to Excel character units, using 190 pixels when no width
    ''' is set: 190 × 0.18 = 34.2. Excel column widths stop at 255, so a 2000-pixel column, which
    ''' would give 360, is capped at 255.
    ''' </summary>
    Public Shared Function GetExcelColumnWidth(ByVal col As FENSALIX_DataView_ColumnRow) As Double
        FENSALIXCheck.CheckNotNothing(col, "col")
        Dim intColumnWidthPixels As Integer = 190 ' Default
        If col.ColumnWidth IsNot Nothing Then
            intColumnWidthPixels = col.ColumnWidth.Value
        End If

        Dim douExcelWidth As Double = cintExcelWidthPerPixel * intColumnWidthPixels
        If douExcelWidth > 255 Then
            douExcelWidth = 255
        End If
        Return douExcelWidth
    End Function

    ''' <summary>
    ''' Streams the worksheet into sheet1.xml row by row while collecting shared strings and styles,
    ''' then saves the shared strings and writes workbook.xml with the counts found here. Columns
    ''' come from the view settings in their ordered list. Rows come from a new DataView over the
    ''' same table that keeps the original filter and row state filter but uses a combined sort.
    ''' </summary>
    Public Shared Sub WriteWorksheetSharedStringsAndWorkBook(ByVal View As DataView,
                                                             ByVal ViewSettings As FENSALIXDataViewDataSet,
                                                             ByVal IncludeColumnHeadings As Boolean,
                                                             ByVal ReportDefinition As FENSALIXReportDataSet,
                                                             ByVal Styles As CCCXLSXStyle,
                                                             ByVal strWorkSheetFilename As String,
                                                             ByVal strSheetName As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strWorkSheetFilename)
            stmWriter = CreateStreamWriter(stmFile)
            Dim dvExcel As DataView
            Dim strStringID As Integer
            Dim strStyleID As Integer
            ' Each string cell stores an index into this table instead of its text; the table is
            ' saved to sharedStrings.xml after the last row.
            Dim sharedStrings As New FENSALIXExcelSharedStrings(ExcelFileItemPath(ExcelFileItemType.SharedStrings, strSheetName))
            Dim clnColumns As New List(Of FENSALIX_DataView_ColumnRow)
            For Each col As FENSALIX_DataView_ColumnRow In FENSALIXExportLibrary.GetColumnListOrdered(ViewSettings)
                clnColumns.Add(col)
            Next
            Dim strRowFilter As String = View.RowFilter
            ' The sort from the view settings comes first, and the DataView's own Sort is appended
            ' after a comma, so the view sort only orders rows that tie on the settings' keys. For
            ' example, if the settings give X and the view sorts by Id, the result is X,Id; with
            ' neither set, the sort stays empty.
            Dim strRowSort As String = EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageWriter.CreateSQLWriterForADONET().BuildOrderByClause(ViewSettings, False, False, Nothing, Nothing)
            If Len(View.Sort) > 0 Then
                If Len(strRowSort) > 0 Then
                    strRowSort &= ","
                End If
                strRowSort &= View.Sort
            End If
            dvExcel = New DataView(View.Table, strRowFilter, strRowSort, View.RowStateFilter)

            ' The count comes from the underlying table, plus one for the heading row, and is used
            ' for the dimension, autoFilter and defined-name ranges.
            Dim intRowCount As Integer = dvExcel.Table.Rows.Count
            If IncludeColumnHeadings Then
                intRowCount += 1
            End If

            'Write the XML-Head
            stmWriter.Write(GetXMLHead(intRowCount, clnColumns.Count))
            stmWriter.WriteLine("<cols>")
            For intColumnIndex As Integer = 0 To clnColumns.Count - 1
                ' min and max are 1-based column numbers; setting them equal gives each column its
                ' own width. The width is written with a point, as the XML reads it, in any culture.
                stmWriter.WriteLine("<col customWidth=""1"" width=""" & GetExcelColumnWidth(clnColumns(intColumnIndex)).ToString(System.Globalization.CultureInfo.InvariantCulture) & """ max=""" & intColumnIndex + 1 & """ min=""" & intColumnIndex + 1 & """/>")
            Next
            stmWriter.WriteLine("</cols>")
            stmWriter.WriteLine("<sheetData>")
            'Write columns
            Dim intRowIndex As Integer = 1
            ' The heading row uses one bold Tahoma 11 style for every caption. Each caption goes
            ' into the shared strings, so t is s and v holds the returned index; the first heading
            ' cell is A1.
            If IncludeColumnHeadings Then
                strStyleID = Styles.AddOrGetStyle(New Font("Tahoma", 11, FontStyle.Bold), Nothing)
                ' r is the 1-based row number, shared with the data rows below; spans gives the
                ' column range from 1 to the column count.
                stmWriter.WriteLine("<row r=""" & intRowIndex & """ spans=""1:" & clnColumns.Count & """ x14ac:dyDescent=""0.25"">")
                For intColumnIndex As Integer = 0 To clnColumns.Count - 1
                    strStringID = sharedStrings.AddString(clnColumns(intColumnIndex).Caption)
                    stmWriter.WriteLine("<c r=""" & GetExcelColumnNameFromColumnNumber(intColumnIndex + 1) & intRowIndex & """ t=""s"" s=""" & strStyleID & """>")
                    stmWriter.Write("<v>")
                    stmWriter.Write(strStringID)
                    stmWriter.WriteLine("</v>")
                    stmWriter.WriteLine("</c>")
                Next
                stmWriter.WriteLine("</row>")
                intRowIndex += 1
            End If
            ' Rows follow the combined sort of dvExcel; when a report definition is given,
            ' CheckCancelCurrentReportOrMessage runs before each row.
            For Each drv As DataRowView In dvExcel
                If ReportDefinition IsNot Nothing Then
                    ReportDefinition.CheckCancelCurrentReportOrMessage()
                End If
                stmWriter.WriteLine("<row r=""" & intRowIndex & """ spans=""1:" & clnColumns.Count & """ x14ac:dyDescent=""0.25"">")
                For intColumnIndex As Integer = 0 To clnColumns.Count - 1
                    Dim strValue As String = FormatValue(drv.Row, clnColumns(intColumnIndex))
                    Dim col As ICCCAvailableColumn = clnColumns(intColumnIndex).AvailableColumn
                    ' Otherwise, any column that is neither a number nor a date becomes a shared
                    ' string.
                    Dim blnIsString As Boolean = col.IsReportColumnExpressionTextSet OrElse (Not IsColumnTypeNumber(col) AndAlso Not IsColumnTypeDateTime(col)) 'If column expression is set it is *always* a string
                    ' A hidden field gets six asterisks in place of its value and is forced to a
                    ' shared string, even for number and date columns, so the real value is not
                    ' written to the file.
                    If FENSALIXPermissionsLibrary.GetFieldPermissions(ViewSettings.GetCurrentUserName(), col, ViewSettings.UserProps) = FieldPermissions.FieldDataHidden Then
                        strValue = "******"
                        blnIsString = True
                    End If

                    ' An empty value writes no c element, which leaves the cell blank. The row
                    ' element is still written, so row numbers stay consecutive.
                    If Len(strValue) > 0 Then
                        If blnIsString Then
                            stmWriter.WriteLine("<c r=""" & GetExcelColumnNameFromColumnNumber(intColumnIndex + 1) & intRowIndex & """ t=""s"">")
                        Else
                            ' Dates always get a style, from the column's sanitised format or a
                            ' default, because the stored serial would otherwise show as a plain
                            ' number such as 36526.5. Numbers get a style only when the column has
                            ' a format. The s attribute holds the index AddOrGetStyle returns, and
                            ' a cell with neither s nor t is a plain number.
                            Dim intStyleID As Integer? = Nothing
                            If IsColumnTypeDateTime(col) Then
                                Dim strFormat As String = FENSALIXFieldLibrary.GetFormat(col)
                                strFormat = FENSALIXExcelFormatExpressions.SanitizeColumnTextFieldFormat(strFormat)
                                If Len(strFormat) > 0 Then
                                    intStyleID = Styles.AddOrGetStyle(Nothing, strFormat)
                                Else
                                    ' The backslash marks the following space as a literal
                                    ' character in the Excel number format.
                                    intStyleID = Styles.AddOrGetStyle(Nothing, "dd/mm/yyyy\ hh:mm:ss")
                                End If
                            ElseIf IsColumnTypeNumber(col) Then
                                Dim strFormat As String = FENSALIXFieldLibrary.GetFormat(col)
                                strFormat = FENSALIXExcelFormatExpressions.SanitizeColumnTextFieldFormat(strFormat)
                                If Len(strFormat) > 0 Then
                                    intStyleID = Styles.AddOrGetStyle(Nothing, strFormat)
                                End If
                            End If
                            If intStyleID IsNot Nothing Then
                                stmWriter.WriteLine("<c r=""" & GetExcelColumnNameFromColumnNumber(intColumnIndex + 1) & intRowIndex & """ s=""" & CInt(intStyleID) & """>")
                            Else
                                stmWriter.WriteLine("<c r=""" & GetExcelColumnNameFromColumnNumber(intColumnIndex + 1) & intRowIndex & """>")
                            End If
                        End If
                        stmWriter.Write("<v>")
                        ' String cells get the shared-string index; number and date cells get the
                        ' value itself, passed through SanitizeStringForXML before it goes into
                        ' the v element.
                        If blnIsString Then
                            strStringID = sharedStrings.AddString(strValue)
                            stmWriter.Write(strStringID)
                        Else
                            stmWriter.Write(FENSALIXStringLibrary.SanitizeStringForXML(strValue))
                        End If
                        stmWriter.WriteLine("</v>")
                        stmWriter.WriteLine("</c>")
                    End If
                Next
                stmWriter.WriteLine("</row>")
                intRowIndex += 1
            Next

            stmWriter.WriteLine("</sheetData>")
            ' This range matches the hidden _xlnm._FilterDatabase name that WriteWorkbook writes,
            ' since both use the same column count and row count.
            stmWriter.WriteLine(String.Format("<autoFilter ref=""A1:{0}{1}""/>", GetExcelColumnNameFromColumnNumber(clnColumns.Count), IIf(intRowCount > 0, intRowCount, 1)))
            stmWriter.Write(GetXMLFoot(clnColumns.Count))
            ' Shared strings and workbook.xml are written while this file's streams are still
            ' open; the Finally block below then closes sheet1.xml.
            sharedStrings.Save()
            WriteWorkbook(ExcelFileItemPath(ExcelFileItemType.Workbook, strSheetName), strSheetName, clnColumns.Count, intRowCount)
        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes docProps\core.xml with empty creator and last-modified-by fields and fixed created
    ''' and modified timestamps, so these values do not depend on the user or the time of export.
    ''' </summary>
    Public Shared Sub WriteCore(ByVal strFilename As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<cp:coreProperties xmlns:cp=""http://schemas.openxmlformats.org/package/2006/metadata/core-properties"" xmlns:dc=""http://purl.org/dc/elements/1.1/"" xmlns:dcterms=""http://purl.org/dc/terms/"" xmlns:dcmitype=""http://purl.org/dc/dcmitype/"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"">")
            stmWriter.WriteLine("<dc:creator></dc:creator>")
            stmWriter.WriteLine("<cp:lastModifiedBy></cp:lastModifiedBy>")
            stmWriter.WriteLine("<dcterms:created xsi:type=""dcterms:W3CDTF"">2006-09-16T00:00:00Z</dcterms:created>")
            stmWriter.WriteLine("<dcterms:modified xsi:type=""dcterms:W3CDTF"">2012-10-09T10:48:17Z</dcterms:modified>")
            stmWriter.WriteLine("</cp:coreProperties>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' Writes the package-level _rels\.rels, which points readers at xl/workbook.xml as the main
    ''' document and at the two docProps parts. These targets are relative to the package root,
    ''' unlike those in workbook.xml.rels.
    ''' </summary>
    Public Shared Sub WriteRels(ByVal strFilename As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            stmWriter.WriteLine("<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">")
            stmWriter.WriteLine("<Relationship Id=""rId3"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/extended-properties"" Target=""docProps/app.xml""/>")
            stmWriter.WriteLine("<Relationship Id=""rId2"" Type=""http://schemas.openxmlformats.org/package/2006/relationships/metadata/core-properties"" Target=""docProps/core.xml""/>")
            stmWriter.WriteLine("<Relationship Id=""rId1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/>")
            stmWriter.WriteLine("</Relationships>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

    ''' <summary>
    ''' The theme part that the workbook relationships and the content types name: the standard
    ''' colour, font and format schemes that defaultThemeVersion 124226 refers to.
    ''' </summary>
    Public Shared Sub WriteTheme(ByVal strFilename As String)
        Dim stmFile As System.IO.FileStream = Nothing
        Dim stmWriter As System.IO.StreamWriter = Nothing
        Try
            stmFile = CreateFileStream(strFilename)
            stmWriter = CreateStreamWriter(stmFile)

            stmWriter.WriteLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
            ' The colour scheme lists its twelve slots in the order the format requires: dark 1,
            ' light 1, dark 2, light 2, six accents, then hyperlink and followed hyperlink.
            stmWriter.WriteLine("<a:theme xmlns:a=""http://schemas.openxmlformats.org/drawingml/2006/main"" name=""Office Theme""><a:themeElements>")
            stmWriter.WriteLine("<a:clrScheme name=""Office"">")
            stmWriter.WriteLine("<a:dk1><a:sysClr val=""windowText"" lastClr=""000000""/></a:dk1>")
            stmWriter.WriteLine("<a:lt1><a:sysClr val=""window"" lastClr=""FFFFFF""/></a:lt1>")
            stmWriter.WriteLine("<a:dk2><a:srgbClr val=""1F497D""/></a:dk2>")
            stmWriter.WriteLine("<a:lt2><a:srgbClr val=""EEECE1""/></a:lt2>")
            stmWriter.WriteLine("<a:accent1><a:srgbClr val=""4F81BD""/></a:accent1>")
            stmWriter.WriteLine("<a:accent2><a:srgbClr val=""C0504D""/></a:accent2>")
            stmWriter.WriteLine("<a:accent3><a:srgbClr val=""9BBB59""/></a:accent3>")
            stmWriter.WriteLine("<a:accent4><a:srgbClr val=""8064A2""/></a:accent4>")
            stmWriter.WriteLine("<a:accent5><a:srgbClr val=""4BACC6""/></a:accent5>")
            stmWriter.WriteLine("<a:accent6><a:srgbClr val=""F79646""/></a:accent6>")
            stmWriter.WriteLine("<a:hlink><a:srgbClr val=""0000FF""/></a:hlink>")
            stmWriter.WriteLine("<a:folHlink><a:srgbClr val=""800080""/></a:folHlink>")
            stmWriter.WriteLine("</a:clrScheme>")
            stmWriter.WriteLine("<a:fontScheme name=""Office"">")
            ' The major font, Cambria, is used for headings and the minor font, Calibri, for body
            ' text; the empty ea and cs typefaces leave East Asian and complex-script fonts unset.
            stmWriter.WriteLine("<a:majorFont><a:latin typeface=""Cambria""/><a:ea typeface=""""/><a:cs typeface=""""/></a:majorFont>")
            stmWriter.WriteLine("<a:minorFont><a:latin typeface=""Calibri""/><a:ea typeface=""""/><a:cs typeface=""""/></a:minorFont>")
            stmWriter.WriteLine("</a:fontScheme>")
            stmWriter.WriteLine("<a:fmtScheme name=""Office"">")
            ' Each of the fill, line, effect and background lists carries three entries, and the
            ' fills use the placeholder colour phClr, which resolves to the colour of whatever
            ' element applies the style.
            stmWriter.WriteLine("<a:fillStyleLst><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill></a:fillStyleLst>")
            stmWriter.WriteLine("<a:lnStyleLst><a:ln w=""9525""><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill></a:ln><a:ln w=""9525""><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill></a:ln><a:ln w=""9525""><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill></a:ln></a:lnStyleLst>")
            stmWriter.WriteLine("<a:effectStyleLst><a:effectStyle><a:effectLst/></a:effectStyle><a:effectStyle><a:effectLst/></a:effectStyle><a:effectStyle><a:effectLst/></a:effectStyle></a:effectStyleLst>")
            stmWriter.WriteLine("<a:bgFillStyleLst><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill><a:solidFill><a:schemeClr val=""phClr""/></a:solidFill></a:bgFillStyleLst>")
            stmWriter.WriteLine("</a:fmtScheme>")
            stmWriter.WriteLine("</a:themeElements></a:theme>")

        Finally
            CloseStreams(stmFile, stmWriter)
        End Try

    End Sub

End Class
