Option Strict On
Option Explicit On

Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Fills a document template with report data and writes the result to the given TextWriter.
''' </summary>
Public Class FENSALIXDocumentReportWriter

	''' <summary>
	''' DocumentStream is disposed when this returns, because the text writer below owns it.
	''' </summary>
	Public Shared Sub ProcessDocumentReport(ByVal SourceDocumentText As String, ByVal ReportDataLoader As CCCbaseReportDataLoader, ByVal DocumentStream As IO.TextWriter, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal UserName As String, ByVal ProcessDocumentPrintedValues As Boolean)

		Dim Parser As FENSALIXDocumentParser
		Dim UserViewForReportExport As FENSALIXDataViewDataSet
		Dim rptData As FENSALIXDataTable
		Dim strOrderByClause As String
		Dim strWhereClause As String
		Dim Navigator As FENSALIXDataTableNavigator
		Dim DocumentRepeatBlocks As FENSALIXDocumentRepeatBlock()

		'Need to know the kind of checks and stuff, but ideally can turn off some checks if not essentail for '
		' performance and consistency reasons. (Otherwise mismatches between the list and the report lead to errors)
		'Don't do the reset of stuff that common code will do better
		FENSALIXCheck.CheckNotNothing(ReportDataLoader, "ReportDataLoader")
		FENSALIXCheck.CheckNotNothing(DocumentStream, "DocumentStream")
		FENSALIXCheck.CheckNotNothing(ReportDefinition, "ReportDefinition")
		' UserViewForReport may be Nothing; its checks run only when it is given.
		If UserViewForReport IsNot Nothing Then
			UserViewForReport.RunChecks()
		End If

		'MEMO: There was a generate report wizard check for system variables
		FENSALIXCheck.CheckCondition(ReportDefinition.ReportRow.IsDocument.Value, "Report should be a document")
		' Empty source text is rejected before any of the global tables are touched.
		FENSALIXCheck.CheckCondition(SourceDocumentText <> "", "Document should contain text.")

		'Clear any previously defined font colourdata'
		ReportDataLoader.SubReportDataCollection.GlobalColourTable.ClearColours()

		'Clear any previously defined font table'
		ReportDataLoader.SubReportDataCollection.GlobalFontTable.ClearFonts()

		'Also need to know how to cleverly extract the text, so this could go into a common place'
		Parser = FENSALIXMessageLibrary.CreateParser(ReportDefinition)

		'Deal with fonts tables'
		SourceDocumentText = ReportDataLoader.SubReportDataCollection.GlobalFontTable.ExtractFontsFromRTFDocument(SourceDocumentText, False, Parser)
		' The tables were cleared above, so nothing carries over from a previous run. Fonts,
		' colours and styles are each extracted from the text the previous step returned, so keep
		' this order.
		SourceDocumentText = ReportDataLoader.SubReportDataCollection.GlobalColourTable.ProcessDocument(SourceDocumentText, False)
		SourceDocumentText = CCCRTFStyleSheet.ExtractStylesFromRTFDocument(SourceDocumentText, False, Parser)

		'Should really standardise the order of these FENSALIXDataView arguments

		UserViewForReportExport = ReportDefinition.ExportViewForReport(True, False, True, False, False)

		' #Populate Report Data Collection
		If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()
		' Subreport data is built only when subreports are allocated.
		If ReportDefinition.AllocatedSubReports.Count > 0 Then
			ReportDataLoader.GenerateSubreportDataCollectionForReport(ReportDefinition, UserViewForReport, UserViewForReportDataSource, Nothing, Nothing)
		End If

		rptData = ReportDataLoader.GetReportData(ReportDefinition, UserViewForReport, UserViewForReportDataSource, RDLDataRegion.AllDataRegion, False)
		If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()

		With CCCSQLLanguageWriter.CreateSQLWriterForADONET
			strOrderByClause = .BuildOrderByClause(UserViewForReport, False, False, Nothing, Nothing)
			strWhereClause = .BuildWhereClause(UserViewForReport, False, True, Nothing, False)
		End With
		' The user view's filter and sort are applied through a DataView over data that is already
		' loaded.
		Navigator = FENSALIXDataTableNavigator.CreateNavigatorForAllRecords(New DataView(rptData, strWhereClause, strOrderByClause, DataViewRowState.CurrentRows), ReportDataLoader)

		''Determine which navigator to use'
		'Need to make sure outermost data table is marked as outer data - previously had some problems with this.
		Navigator.IsOuterData = True
		' IsOuterData is set before the blocks are built from this navigator.
		DocumentRepeatBlocks = FENSALIXDocumentRepeatBlock.GetRepeatBlocksFromTextAsWholeDocument(SourceDocumentText, ReportDefinition, UserViewForReportExport, UserViewForReport, UserViewForReportDataSource, Parser, Navigator)
		If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()
		' Disposing the writer flushes the last buffered line. Each block is disposed after it is
		' processed, and cancellation is checked between blocks.
		Using DocWriter As New FENSALIXDocumentTextWriter(DocumentStream, Parser)
			For Each RepeatBlock As FENSALIXDocumentRepeatBlock In DocumentRepeatBlocks
				Using RepeatBlock
					RepeatBlock.ProcessBlock(DocWriter, ProcessDocumentPrintedValues)
				End Using
				If Not ReportDefinition Is Nothing Then ReportDefinition.CheckCancelCurrentReportOrMessage()
			Next
		End Using

	End Sub


End Class
