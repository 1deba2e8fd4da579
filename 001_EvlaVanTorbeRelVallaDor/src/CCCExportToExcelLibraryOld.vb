' Writes a DataView to a stream as an Excel XML Spreadsheet workbook with a single worksheet,
' per-column styles and an autofilter on the first row. ExportTableToExcel runs the whole
' sequence. It builds the ordered column list and registers a style for each column, so each
' column carries its header and body style IDs. It then writes the head, style sheet, worksheet
' names, column widths, the optional heading row, the data rows and the footer, strictly in that
' order. Each cell's text comes from FormatValue, and ColumnDataTypeToExcelDataType gives the
' matching ss:Type, both decided by the column's declared code type.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCExportToExcelLibraryOld
	Public Shared Sub ExportTableToExcel(ByVal View As DataView, ByVal ViewSettings As CCCDataViewDataSet, ByVal IncludeColumnHeadings As Boolean, ByVal ExportStream As System.IO.Stream, ByVal ReportDefinition As CCCReportDataSet)
		Dim intRowCount As Integer

		Dim cols As New List(Of CCCExcelExportColumnOld)

		cols.Clear()

		' Columns come back in the order the view settings define, and that order fixes both the
		' cell positions and the style IDs used for every row.
		Dim dvCols() As CCC_DataView_ColumnRow = CCCExportLibrary.GetColumnListOrdered(ViewSettings)

		For Each dvc As CCC_DataView_ColumnRow In dvCols
			Dim ExportCol As New CCCExcelExportColumnOld
			ExportCol.Column = dvc
			cols.Add(ExportCol)
		Next

		Dim sw As New System.IO.StreamWriter(ExportStream, System.Text.Encoding.Unicode)


		sw.Write(GetXMLHead())
		Dim styleSheet As CCCExcelXMLStyleSheetOld = CCCObjectFactory.CreateObject(Of CCCExcelXMLStyleSheetOld)()
		' Add style info for each column
		For Each ec As CCCExcelExportColumnOld In cols
			Dim dc As DataColumn = View.Table.Columns(ec.Column.DataViewColumnName)
			' The returned header and body style IDs are kept on the export column, because the
			' cell-writing loops below refer to styles only by these IDs.
			ec.StyleSheetIDs = styleSheet.AddStyleForColumn(ec.Column.AvailableColumn, IncludeColumnHeadings)
		Next

		sw.Write(styleSheet.GenerateStyleSheet())

		' Worksheet names are cut to 31 characters, Excel's limit. The same truncated name must be
		' repeated in the named range below, or its reference would not resolve.
		If Len(View.Table.TableName) > 0 Then
			sw.WriteLine("<Worksheet ss:Name=""" & CCCStringLibrary.TruncateText(31, View.Table.TableName, False) & """>")
		Else
			sw.WriteLine("<Worksheet ss:Name=""Export"">")
		End If
		sw.WriteLine("<Names>")
		' With 5 columns this refers to R1C1:R1C5. It has to match the AutoFilter range written by
		' GetXMLFoot from the same cols.Count.
		sw.WriteLine("<NamedRange ss:Name=""_FilterDatabase"" ss:RefersTo=""='" & If(Len(View.Table.TableName) > 0, CCCStringLibrary.TruncateText(31, View.Table.TableName, False), "Export") & "'!R1C1:R1C" & cols.Count & """")
		sw.WriteLine("ss:Hidden=""1""/>")
		sw.WriteLine("</Names>")

		' The configured order-by comes first and the view's own sort is appended. For example,
		' "Name ASC" plus "Id" gives "Name ASC,Id", so the settings take precedence.
		Dim strSort As String = CCCSQLLanguageWriter.CreateSQLWriterForADONET().BuildOrderByClause(ViewSettings, False, False, Nothing, Nothing)

		If Len(View.Sort) > 0 Then
			If Len(strSort) > 0 Then
				strSort &= ","
			End If
			strSort &= View.Sort
		End If
		Dim strFilter As String = View.RowFilter

		' A separate view is built over the same table, so the caller's View keeps its sort while
		' the export uses the combined one with the same filters.
		Dim dvCust As New DataView(View.Table, strFilter, strSort, View.RowStateFilter)
		' ExpandedRowCount must cover every Row written. For example, 10 data rows with headings
		' gives 11.
		intRowCount = dvCust.Count
		If IncludeColumnHeadings Then
			intRowCount += 1
		End If

		sw.WriteLine("<Table ss:ExpandedColumnCount=""" & cols.Count & """ ss:ExpandedRowCount=""" & intRowCount & """ x:FullColumns=""1"" x:FullRows=""1"" ss:DefaultRowHeight=""15"">")

		For Each ec As CCCExcelExportColumnOld In cols
			' Columns without a configured width get 190 points.
			If ec.Column.ColumnWidth.HasValue Then
				sw.WriteLine(String.Format("<Column ss:Width=""{0}""/>", ec.Column.ColumnWidth.Value))
			Else
				sw.WriteLine("<Column ss:Width=""190""/>")
			End If
		Next

		If IncludeColumnHeadings Then
			sw.WriteLine("<Row ss:AutoFitHeight=""0"">")

			For Each ec As CCCExcelExportColumnOld In cols
				' HeaderStyleID.Value assumes AddStyleForColumn set a header style, which it was
				' asked to do when IncludeColumnHeadings is True.
				sw.WriteLine(String.Format("<Cell ss:StyleID=""s{0}""><Data ss:Type=""String"">{1}</Data><NamedCell ss:Name=""_FilterDatabase""/></Cell>", ec.StyleSheetIDs.HeaderStyleID.Value, SanitizeStringForXML(ec.Column.Caption)))
			Next


			sw.WriteLine("</Row>")
		End If

		For Each drv As DataRowView In CType(dvCust, IEnumerable)
			If Not ReportDefinition Is Nothing Then
				' This is checked once per row, so a long export can be interrupted between rows
				' rather than only at the end.
				ReportDefinition.CheckCancelCurrentReportOrMessage()
			End If
			sw.WriteLine("<Row ss:AutoFitHeight=""0"">")
			With drv.Row
				For Each ec As CCCExcelExportColumnOld In cols
					Dim dc As DataColumn = .Table.Columns(ec.Column.DataViewColumnName)
					Dim strValue As String = FormatValue(drv.Row, ec.Column)
					Dim blnIsColumnHidden As Boolean = False
					Dim AvailableColumn As ICCCAvailableColumn = ec.Column.AvailableColumn
					' Permissions are checked per cell for the current user. Masked values become
					' asterisks and are typed as String, so a Number cell never holds non-numeric
					' text.
					If CCCPermissionsLibrary.GetFieldPermissions(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), AvailableColumn, Nothing) = FieldPermissions.FieldDataHidden Then
						blnIsColumnHidden = True
						strValue = "******"
					End If
					' Null or empty values still produce a styled, data-less cell, which keeps
					' column styling and positions intact.
					If Len(strValue) > 0 Then
						sw.WriteLine(String.Format("<Cell ss:StyleID=""s{0}""><Data ss:Type=""{1}"">{2}</Data></Cell>", ec.StyleSheetIDs.BodyStyleID, ColumnDataTypeToExcelDataType(ec.Column.AvailableColumn, blnIsColumnHidden), strValue))
					Else
						sw.WriteLine(String.Format("<Cell ss:StyleID=""s{0}""/>", ec.StyleSheetIDs.BodyStyleID))
					End If
				Next
			End With
			sw.WriteLine("</Row>")
		Next

		sw.WriteLine("</Table>")
		sw.Write(GetXMLFoot(cols.Count))

		' The writer is only flushed, not closed, because closing a StreamWriter also closes
		' ExportStream. Without the flush, buffered text would never reach the stream.
		sw.Flush()
	End Sub

	Private Shared Function GetXMLHead() As String

		Dim strXML As New System.Text.StringBuilder()

		strXML.AppendLine("<?xml version=""1.0""?>")
		strXML.AppendLine("<?mso-application progid=""Excel.Sheet""?>")
		strXML.AppendLine("<Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet""")
		strXML.AppendLine("xmlns:o=""urn:schemas-microsoft-com:office:office""")
		strXML.AppendLine("xmlns:x=""urn:schemas-microsoft-com:office:excel""")
		strXML.AppendLine("xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet""")
		strXML.AppendLine("xmlns:html=""http://www.w3.org/TR/REC-html40"">")
		strXML.AppendLine("<OfficeDocumentSettings xmlns=""urn:schemas-microsoft-com:office:office"">")
		strXML.AppendLine("<AllowPNG/>")
		strXML.AppendLine("</OfficeDocumentSettings>")

		Return strXML.ToString

	End Function

	Private Shared Function GetXMLFoot(ByVal intColCount As Integer) As String

		Dim strXML As New System.Text.StringBuilder

		' R1C1:R1Cn spans the first row across every exported column, matching the _FilterDatabase
		' range.
		strXML.AppendLine("<AutoFilter x:Range=""R1C1:R1C" & intColCount & """ xmlns=""urn:schemas-microsoft-com:office:excel"">")
		strXML.AppendLine("</AutoFilter>")
		strXML.AppendLine("</Worksheet>")
		strXML.AppendLine("</Workbook>")

		Return strXML.ToString

	End Function

	Private Shared Function IsColumnTypeNumber(ByVal col As ICCCAvailableColumn) As Boolean
		CCCCheck.CheckNotNothing(col, "col")
		Dim blnIsTypeNumber As Boolean = False
		' The type name is compared in lower case, so casing does not matter. Names not listed
		' here return False and are exported as String.
		Select Case LCase(col.CodeDataType)
			Case "system.integer"
				blnIsTypeNumber = True
			Case "system.int32"
				blnIsTypeNumber = True
			Case "system.int16"
				blnIsTypeNumber = True
			Case "system.uint32"
				blnIsTypeNumber = True
			Case "system.uint16"
				blnIsTypeNumber = True
			Case "system.byte"
				blnIsTypeNumber = True
			Case "system.decimal"
				blnIsTypeNumber = True
			Case "system.double"
				blnIsTypeNumber = True
		End Select
		Return blnIsTypeNumber
	End Function

	Private Shared Function IsColumnTypeDateTime(ByVal col As ICCCAvailableColumn) As Boolean
		CCCCheck.CheckNotNothing(col, "col")
		Select Case LCase(col.CodeDataType)
			Case "system.datetime"
				Return True
			Case "system.date"
				Return True
			Case Else
				Return False
		End Select
	End Function

	Private Shared Function ColumnDataTypeToExcelDataType(ByVal col As ICCCAvailableColumn, ByVal blnIsColumnHidden As Boolean) As String
		CCCCheck.CheckNotNothing(col, "col")
		Dim strDataType As String
		' The hidden check comes first so masked values stay String even in numeric or date
		' columns.
		If blnIsColumnHidden Then
			strDataType = "String"
		ElseIf IsColumnTypeNumber(col) Then
			strDataType = "Number"
		ElseIf IsColumnTypeDateTime(col) Then
			strDataType = "DateTime"
		Else
			strDataType = "String"
		End If
		Return strDataType
	End Function

	Private Shared Function SanitizeStringForXML(ByVal strValue As String) As String
		If strValue Is Nothing Then
			Return strValue
		End If
		' The ampersand is replaced first; doing it later would turn the "&lt;" and "&gt;"
		' produced below into "&amp;lt;" and "&amp;gt;".
		strValue = strValue.Replace("&", "&amp;")
		strValue = strValue.Replace("<", "&lt;")
		strValue = strValue.Replace(">", "&gt;")
		Return strValue
	End Function

	Private Shared Function FormatValue(ByVal row As DataRow, ByVal vCol As CCC_DataView_ColumnRow) As String
		CCCCheck.CheckNotNothing(row, "row")
		CCCCheck.CheckNotNothing(vCol, "vCol")
		Dim strValue As String = ""
		If Not row.IsNull(vCol.DataViewColumnName) Then
			If IsColumnTypeDateTime(vCol.AvailableColumn) Then
				Dim dteValue As DateTime = CDate(row(vCol.DataViewColumnName))
				' Dates are written as yyyy-MM-ddTHH:mm:ss.fff on a 24-hour clock, the layout a
				' SpreadsheetML DateTime cell accepts, regardless of the current culture.
				strValue = String.Format("{0:yyyy}-{0:MM}-{0:dd}T{0:HH}:{0:mm}:{0:ss}.{0:fff}", dteValue)
			ElseIf row(vCol.DataViewColumnName) IsNot Nothing Then
				' Numeric columns use the invariant culture so the decimal separator is always a
				' point. For example, 1234.5 stays "1234.5" rather than "1234,5" under a
				' comma-decimal culture.
				strValue = Convert.ToString(row(vCol.DataViewColumnName), If(IsColumnTypeNumber(vCol.AvailableColumn), System.Globalization.CultureInfo.InvariantCulture, System.Globalization.CultureInfo.CurrentCulture))
			End If
		End If
		Return SanitizeStringForXML(strValue)
	End Function


End Class


''' <summary>
''' Pairs a view column with the style IDs assigned to it, for the duration of one export.
''' </summary>
Public Class CCCExcelExportColumnOld
	Public Property Column As CCC_DataView_ColumnRow = Nothing
	Public Property StyleSheetIDs As CCCExcelXMLStyleSheetItemIndexesOld = Nothing
End Class
