Imports System.IO
Imports System.Text.RegularExpressions
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXOperationCanceller
Imports EvlaVan.TorbeRel.VallaDor.FENSALIXTypeConverters

Public Class FENSALIXDocumentLibrary

	''' <summary>
	''' Stores the value that allows the user to set the output path for documents
	''' </summary>
	Private Shared m_strDocumentOutputDirectoryOverride As String = Nothing

	''' <summary>
	''' When set to true Office 2007+ optimisation is turned on.
	''' </summary>
	Private Shared m_blnOptimiseForMSWord As Boolean = True

	''' <summary>
	''' Gets/Sets the value that allows the user to set the output path for documents
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Property DocumentOutputDirectoryOverride() As String
		Get
			Return m_strDocumentOutputDirectoryOverride
		End Get
		Set(value As String)
			m_strDocumentOutputDirectoryOverride = value
		End Set
	End Property

	''' <summary>
	''' Removes smart tags contents from the given string
	''' </summary>
	''' <param name="strDocText"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function RemoveSmartTagsFromDocument(strDocText As String) As String
		' Nothing or empty input returns "", not Nothing.
		If (strDocText Is Nothing) OrElse (strDocText.Length = 0) Then Return ""

		strDocText = CCCRTFRegExLibrary.SmartTagRegEx.Replace(strDocText, "")

		Return strDocText

	End Function

	''' <summary>
	''' Returns the output path for the document based on the DocumentOutputDirectoryOverride setting.
	''' If a custom output directory is specified this function will return it with the file name &amp; extension
	''' Otherwise it will create a file in the temp folder
	''' </summary>
	''' <param name="Name">File name without extension</param>
	''' <param name="FileExt">File extension without the preceeding dot</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetDocumentOutputPath(Name As String, FileExt As String) As String

		Dim useTempFolder As Boolean = False
		Dim strOutputFolder As String = ""

		' An empty or Nothing override means the temp folder is used.
		If Len(DocumentOutputDirectoryOverride) > 0 Then
			Try
				If Not Directory.Exists(DocumentOutputDirectoryOverride) Then
					Directory.CreateDirectory(DocumentOutputDirectoryOverride)
				End If
				strOutputFolder = DocumentOutputDirectoryOverride
				useTempFolder = False

			Catch ex As Exception
				useTempFolder = True
				' If the override folder cannot be created, the temp folder is used instead.
				' Cancellation is the exception and is passed on.
				ReThrowIfExceptionIsOperationCancelledException(ex)
			End Try
		Else
			useTempFolder = True
		End If

		If useTempFolder Then
			Return FENSALIXTempFilesLibrary.GetTempFilePath(Name, FileExt)
		Else
			Dim strOutputPath As String = Path.Combine(strOutputFolder, Name & "." & FileExt)

			Try
				' An existing file is deleted so that the plain name can be reused. A locked
				' file stays and forces the numbered names below.
				If File.Exists(strOutputPath) Then File.Delete(strOutputPath)
			Catch ex As Exception
				ReThrowIfExceptionIsOperationCancelledException(ex)
				' File may be locked
			End Try

			Dim count As Integer = 1
			' Suffixes are tried in order, each with its own delete attempt, until a name is
			' free. For example, "Invoice.txt" locked gives "Invoice1.txt", then
			' "Invoice2.txt".
			While (File.Exists(strOutputPath))
				strOutputPath = Path.Combine(strOutputFolder, Name & count.ToString & "." & FileExt)
				Try
					If File.Exists(strOutputPath) Then File.Delete(strOutputPath)
				Catch ex As Exception
					ReThrowIfExceptionIsOperationCancelledException(ex)
					' File may be locked
				End Try
				count += 1
			End While

			Return strOutputPath
		End If

	End Function

	''' <summary>
	''' When set to true Office 2007+ optimisation is turned on.
	''' </summary>
	Public Shared Property ShouldOptimiseForMSWord() As Boolean
		Get
			Return m_blnOptimiseForMSWord
		End Get
		Set(value As Boolean)
			m_blnOptimiseForMSWord = value
		End Set
	End Property

	''' <summary>
	''' This function has been put in place to remove those settings that may not open up properly in 
	''' MS Word 2010.  The RichTextBox settings have specified text direction which results in Word 2010
	''' generating a corrupted file (doesn't load).  
	''' </summary>
	''' <param name="strDocText"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function OptimiseForMSWord(ByVal strDocText As String) As String
		' Nothing or empty input returns "", not Nothing.
		If (strDocText Is Nothing) OrElse (strDocText.Length = 0) Then Return ""

		strDocText = CCCRTFRegExLibrary.OptimiseForMSWordRegEx.Replace(strDocText, "")

		Return strDocText

	End Function



	''' <summary>
	''' Get a file extension based on the document type ID
	''' </summary>
	''' <param name="DocumentType"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetFileExtension(ByVal DocumentType As TextFormat) As String
		' Unknown types fall back to "txt", unlike CreateDocumentCombiner, which throws.
		Select Case DocumentType
			Case TextFormat.PlainTextFile
				Return "txt"
			Case TextFormat.RichTextFile
				Return "rtf"
			Case TextFormat.XML
				Return "xml"
			Case Else
				Return "txt"
		End Select
	End Function

	''' <summary>
	''' Get a file extension based on the given report
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetFileExtension(ByVal ReportDefinition As FENSALIXReportDataSet) As String
		Dim reportDefinitionRow As FENSALIX_ReportRow
		reportDefinitionRow = ReportDefinition.Report(0)

		' A report with no document type gets "txt".
		If reportDefinitionRow.DocumentTypeID.HasValue Then
			Return GetFileExtension(reportDefinitionRow.DocumentTypeID.Value)
		Else
			Return "txt"
		End If

	End Function

	''' <summary>
	''' Generates RepeatSection text based on selected text.
	''' </summary>
	''' <param name="SelectedText"></param>
	''' <param name="IncludePageBreak">Indicates whether the function should include page break with the repeat separator.</param>
	''' <param name="ReportColumns"></param>
	''' <returns></returns>
	Public Shared Function GenerateRepeatSectionText(SelectedText As String, IncludePageBreak As Boolean, ReportColumns() As FENSALIX_Report_ColumnRow) As String
		Dim repeatseparator As String
		If IncludePageBreak Then
			repeatseparator = "<cmd.repeatseparator>" & "<cmd.newpage>"
		Else
			repeatseparator = "<cmd.repeatseparator>"
		End If
		' With no columns, the repeat tags carry no captions. The page break, when requested,
		' follows the separator.
		If ReportColumns Is Nothing OrElse ReportColumns.Length = 0 Then
			Return "<cmd.repeatstart>" & vbNewLine & SelectedText & vbNewLine & repeatseparator & "<cmd.repeatend>"
		End If

		Dim lstCaptions As New Text.StringBuilder
		For Each column As FENSALIX_Report_ColumnRow In ReportColumns
			If lstCaptions.Length > 0 Then lstCaptions.Append(",")
			lstCaptions.Append(column.Caption)
		Next

		If IncludePageBreak Then
			' The captions are joined with commas and repeated in all three tags. For example,
			' columns Name and Qty give "<cmd.repeatstart:Name,Qty>" ...
			' "<cmd.repeatseparator:Name,Qty>" ... "<cmd.repeatend:Name,Qty>".
			repeatseparator = "<cmd.repeatseparator:" & lstCaptions.ToString & ">" & "<cmd.newpage>"
		Else
			repeatseparator = "<cmd.repeatseparator:" & lstCaptions.ToString & ">"
		End If

		Return "<cmd.repeatstart:" & lstCaptions.ToString & ">" & vbNewLine & SelectedText & vbNewLine & repeatseparator & "<cmd.repeatend:" & lstCaptions.ToString & ">"
	End Function

	''' <summary>
	''' Returns the filename for the given report.
	''' This is just based on the file extension and the report name.
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetDefaultFileName(ByVal ReportDefinition As FENSALIXReportDataSet) As String
		Return ReportDefinition.ReportRow.ReportName & "." & GetFileExtension(ReportDefinition)
	End Function

	''' <summary>
	''' This function returns a list of all commands that are available in the current version
	''' </summary>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetListOfCommands() As String()
		Dim lst As New List(Of String)

		lst.Add("<cmd.newpage>")
		lst.Add("<cmd.newsection>")
		lst.Add("<cmd.nextrecord>")
		lst.Add("<cmd.removelineifnodata>")

		lst.Add("<cmd.blankifnodatastart>")
		lst.Add("<cmd.blankifnodataend>")

		Return lst.ToArray
	End Function

	''' <summary>
	''' This function returns the field codes for the given report including system values.
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetListOfFields(ByVal ReportDefinition As FENSALIXReportDataSet) As String()
		Return GetListOfFields(ReportDefinition, False)
	End Function

	''' <summary>
	''' This function returns the field codes for the given report including system values.
	''' Specify whether hidden columns should be displayed.
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetListOfFields(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal blnIgnoreHiddenFields As Boolean, Optional ByVal IgnoreSignatureFields As Boolean = True) As String()
		' At least one column is required, even though system values alone could be listed.
		FENSALIXCheck.CheckCondition(ReportDefinition IsNot Nothing AndAlso ReportDefinition.Columns.Count > 0, "ReportDefinition must contain at least one column")

		'Add all fields
		Dim list As New List(Of String)
		'Add all columns
		Dim Columns() As FENSALIX_Report_ColumnRow
		Columns = ReportDefinition.Columns.SelectVisibleOrdered("")
		For Each Column As FENSALIX_Report_ColumnRow In Columns
			If blnIgnoreHiddenFields Then
				' A column with no ShowByDefault value counts as hidden.
				If Not Column.ShowByDefault.GetValueOrDefault Then Continue For
			End If
			list.Add(String.Format("<data:{0}>", Column.Caption))
		Next

		' Signature fields appear only when asked for and the report is an envelope. Each
		' recipient gets four tags, numbered from 1.
		If IgnoreSignatureFields = False Then
			If ReportDefinition.Report(0).IsEnvelope.HasValue AndAlso ReportDefinition.Report(0).IsEnvelope.Value = True Then
				'Add envelope Recipient lines
				Dim Count As Integer = 1
				' On the FENSALIXMessageSender screen, recipients come from
				' EnvelopeRecipients. Elsewhere they come from the report's own recipient
				' list.
				If FENSALIXExecutionContext.ContainsScreen("FENSALIXMessageSender") Then
					'Add the Envelope Recipient lines if we are on the Send Message screen
					For Each Recipient As CCC_EnvelopeRecipientRow In ReportDefinition.EnvelopeRecipients.Select
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Name"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Initials"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Signature"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Date Signed"))
						Count += 1
					Next
				Else
					'Add the Report Envelope Recipient lines if we are on the Document Handler screen
					For Each Recipient As FENSALIX_Report_EnvelopeRecipientRow In ReportDefinition.Report_EnvelopeRecipients.Select
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Name"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Initials"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Signature"))
						list.Add(String.Format("<envelope:Recipient {0} {1}>", Count, "Date Signed"))
						Count += 1
					Next
				End If
			End If
		End If

		'Add Sub Reports
		For Each AllocatedSubReportsRow As FENSALIX_Report_AllocatedSubReportRow In ReportDefinition.AllocatedSubReports.SelectOrdered(FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
			' Drillthrough sub-reports are not offered as fields.
			If AllocatedSubReportsRow.IsDrillthroughReport Then Continue For
			list.Add(String.Format("<SubReport:{0}>", AllocatedSubReportsRow.ReportName))
		Next

		'Add System Values
		For Each Sysval As CCC_Reference_SystemValueRow In ReportDefinition.SystemValues
			list.Add(String.Format("<systemvalue:{0}>", Sysval.SystemValueID))
		Next

		' These fixed system values follow the report's own values, with no check for
		' duplicates.
		list.Add("<systemvalue:DocumentPrintedBy>")
		list.Add("<systemvalue:DocumentPrintedDate>")
		list.Add("<systemvalue:DocumentPrintedDateAndTime>")
		list.Add("<systemvalue:ReportFilterText>")
		list.Add("<systemvalue:UserFilterText>")
		list.Add("<systemvalue:UserCriteriaText>")
		list.Add("<systemvalue:UserLinkedFilterText>")

		Return list.ToArray
	End Function

	''' <summary>
	''' This function returns the autobiz document field code data type for the given report, hidden column state and field name
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetFieldCodeDataType(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal blnIgnoreHiddenFields As Boolean, ByVal strFieldCaption As String) As String
		Dim found As Boolean = False
		Dim returnedType As String = "String"
		' Captions starting with "<systemvalue:" skip the column search and the column check.
		If Not strFieldCaption.StartsWith("<systemvalue:", StringComparison.OrdinalIgnoreCase) Then
			FENSALIXCheck.CheckCondition(ReportDefinition IsNot Nothing AndAlso ReportDefinition.Columns.Count > 0, "ReportDefinition must contain at least one column")
			'Add all columns

			Dim columns = ReportDefinition.Columns.SelectVisibleOrdered("")
			For Each Column As FENSALIX_Report_ColumnRow In columns
				If blnIgnoreHiddenFields Then
					If Not Column.ShowByDefault.GetValueOrDefault Then Continue For
				End If
				' The match is exact and case-sensitive against "<data:Caption>".
				If String.Format("<data:{0}>", Column.Caption) = strFieldCaption Then
					returnedType = Column.CodeDataType
					found = True
					Exit For
				End If
			Next
		End If

		'Add System Values
		If Not found Then
			For Each Sysval As CCC_Reference_SystemValueRow In ReportDefinition.SystemValues
				If String.Format("<systemvalue:{0}>", Sysval.SystemValueID) = strFieldCaption Then
					returnedType = Sysval.CodeDataType
					found = True
					Exit For
				End If
			Next
		End If

		If Not found Then
			Dim value As String = strFieldCaption
			'<systemvalue:DocumentPrintedBy>
			'<systemvalue:DocumentPrintedDate>
			'<systemvalue:DocumentPrintedDateAndTime>
			'<systemvalue:ReportFilterText>
			'<systemvalue:UserFilterText>
			'<systemvalue:UserCriteriaText>
			'<systemvalue:UserLinkedFilterText>
			Select Case value
				' Anything not matched, including UserCriteriaText and UserLinkedFilterText,
				' keeps the "String" default.
				Case "<systemvalue:DocumentPrintedBy>", "<systemvalue:ReportFilterText>", "<systemvalue:UserFilterText>"
					returnedType = "String"
				Case "<systemvalue:DocumentPrintedDate>", "<systemvalue:DocumentPrintedDateAndTime>"
					returnedType = "DateTime"
			End Select
		End If

		Return returnedType
	End Function


	''' <summary>
	''' Processes the given document image report and outputs to file
	''' </summary>
	''' <param name="Report"></param>
	''' <param name="UserViewForReport"></param>
	''' <param name="UserViewForReportDataSource"></param>
	''' <param name="DestinationPath"></param>
	''' <param name="PreventDefaultViewsLoading">When set to True this function will prevent the loading of the default user view settings for the report.  Callers of this function should specify this parameter as true once they have loaded and specified the default view for the report</param>
	''' <param name="ReportDataLoader"></param>
	Public Shared Sub GenerateDocumentReportToFile(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DestinationPath As String, ByVal PreventDefaultViewsLoading As Boolean, ByVal ReportDataLoader As CCCbaseReportDataLoader)
		'Load default views if they haven't been specified
		UserViewForReport = FENSALIXDataViewDataSet.PickupDefaultView(Report.ReportRow.ReportID, Report, UserViewForReport, PreventDefaultViewsLoading)

		' A loader is created only when the caller gave none.
		If ReportDataLoader Is Nothing Then
			ReportDataLoader = CCCbaseReportDataLoader.CreateReportLoader(Report, False)
		End If

		' The existing file is deleted so that FileMode.CreateNew can succeed. The folder is
		' created only when the file did not exist.
		If File.Exists(DestinationPath) Then
			File.Delete(DestinationPath)
		Else
			If Not String.IsNullOrEmpty(Path.GetDirectoryName(DestinationPath)) AndAlso Not Directory.Exists(Path.GetDirectoryName(DestinationPath)) Then
				Directory.CreateDirectory(Path.GetDirectoryName(DestinationPath))
			End If
		End If

		Using stream As Stream = New FileStream(DestinationPath, FileMode.CreateNew, FileAccess.Write)
			Dim writer As StreamWriter
			Select Case Report.ReportRow.DocumentTypeID.Value
				Case TextFormat.RichTextFile, TextFormat.PlainTextFile
					' Rich and plain text use the default ASCII text encoding. Other types use
					' the StreamWriter default.
					writer = New StreamWriter(stream, FENSALIXStringLibrary.GetDefaultASCIITextEncoding)
				Case Else
					writer = New StreamWriter(stream)
			End Select
			' The document text must be loaded before ReportRow.DocumentText is read below.
			Report.Report.EnsureDocumentTextIsLoaded(Report.Report(0))
			If Report IsNot Nothing Then
				' A cancelled report stops here, before any processing is written to the file.
				Report.CheckCancelCurrentReportOrMessage()
			End If
			FENSALIXDocumentReportWriter.ProcessDocumentReport(Report.ReportRow.DocumentText, ReportDataLoader, writer, Report, UserViewForReport, UserViewForReportDataSource, Report.GetCurrentUserName, True)

		End Using
	End Sub

	''' <summary>
	''' Processes the given document image report and outputs to file
	''' </summary>
	''' <param name="Report"></param>
	''' <param name="UserViewForReport"></param>
	''' <param name="UserViewForReportDataSource"></param>
	''' <param name="DestinationPath"></param>
	''' <param name="PreventDefaultViewsLoading">When set to True this function will prevent the loading of the default user view settings for the report.  Callers of this function should specify this parameter as true once they have loaded and specified the default view for the report</param>
	Public Shared Sub GenerateDocumentReportToFile(ByVal Report As FENSALIXReportDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal DestinationPath As String, ByVal PreventDefaultViewsLoading As Boolean)
		GenerateDocumentReportToFile(Report, UserViewForReport, UserViewForReportDataSource, DestinationPath, PreventDefaultViewsLoading, Nothing)
	End Sub

	''' <summary>
	''' Converts rtf formatted text to plain text
	''' </summary>
	''' <param name="RichText"></param>
	''' <returns></returns>
	Public Shared Function ConvertRichtextToPlainText(ByVal RichText As String) As String

		Dim strPlainText As String = RichText

		' Pictures, blips and drawing objects go first so that their embedded data never
		' reaches the later passes as text.
		strPlainText = CCCRTFRegExLibrary.BlipTagRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.PictureTagRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.DrawingObjectRegEx.Replace(strPlainText, "")

		' Paragraph and section marks become placeholders before the other RTF code is removed
		' and whitespace is collapsed. This lets the breaks survive until they are turned into
		' real line breaks below.
		strPlainText = CCCRTFRegExLibrary.ParagraphRegEx.Replace(strPlainText, "<crlf>")
		strPlainText = CCCRTFRegExLibrary.SectionRegEx.Replace(strPlainText, "<newpage>")
		strPlainText = CCCRTFRegExLibrary.DocumentInfoRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.DocumentStyleSheetRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.StartingRTFTagSectionRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.OtherRTFCodeRegEx.Replace(strPlainText, "")
		strPlainText = CCCRTFRegExLibrary.OtherRTFCode2RegEx.Replace(strPlainText, "")

		' Escaped braces are parked as placeholders so that the bare RTF group braces can be
		' stripped. They are restored as literal braces afterwards.
		strPlainText = strPlainText.Replace("\{", "<OpenCurlyBracket>")
		strPlainText = strPlainText.Replace("\}", "<CloseCurlyBracket>")
		strPlainText = strPlainText.Replace("{", "")
		strPlainText = strPlainText.Replace("}", "")
		strPlainText = strPlainText.Replace("<OpenCurlyBracket>", "{")
		strPlainText = strPlainText.Replace("<CloseCurlyBracket>", "}")

		strPlainText = FENSALIXGeneralRegExLibrary.WhiteSpaceRegEx.Replace(strPlainText, " ")
		strPlainText = strPlainText.Replace("<crlf>", vbNewLine)
		' A section break becomes a new line followed by a form feed (character 12).
		strPlainText = strPlainText.Replace("<newpage>", vbNewLine & Chr(12))

		strPlainText = FENSALIXGeneralRegExLibrary.WhiteSpaceRegEx.Replace(strPlainText, " ")

		Return strPlainText
	End Function

	''' <summary>
	''' Converts HTML formatted text to plain text
	''' </summary>
	''' <param name="source"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ConvertHTMLToPlainText(ByVal source As String) As String
		Dim watch As New Stopwatch
		watch.Reset()
		watch.Start()

		' Source line breaks become spaces, so only markup (br, li, div, tr, p, td) produces
		' breaks. Head, script and style sections are dropped, then remaining tags and
		' entities.
		Try
			'replace all carriage returns lf (vbcrlf) with lf (vblf)
			Dim text As String = source.Replace(vbCrLf, " ")

			'now all just lf (vblf) replace with space, remember the orginal html
			'had all the crlf (vbcrlf) replaced with just lf (vblf) so no orginal
			'formating should be lost.
			text = text.Replace(vbLf, " ")

			''completely remove all tabs
			text = text.Replace(vbTab, String.Empty)

			'cleanup waste
			text = FENSALIXGeneralRegExLibrary.RepeatingSpacesRegEx.Replace(text, " ")

			'place the newlines &now add formatting as needed
			'first line breaks
			'replace all head tags like <head xyz > with just <head>
			text = CCCHTMLRegExLibrary.OpeningHEADTagRegEx.Replace(text, "<head>")    'start head
			'replace all end head tags like value with just </head>
			text = CCCHTMLRegExLibrary.ClosingHEADTagRegEx.Replace(text, "</head>")     'end head

			'now remove everything between <head> and </head>
			text = CCCHTMLRegExLibrary.HEADSectionRegEx.Replace(text, String.Empty)

			'now repeat for script tags
			'replace all Script tags  <script > with just <script>
			text = CCCHTMLRegExLibrary.OpeningScriptTagRegEx.Replace(text, "<script>")    'start Script
			'replace all end Script tags like value with just </script>
			text = CCCHTMLRegExLibrary.ClosingScriptTagRegEx.Replace(text, "</script>")     'end Script

			'now remove everything between <Script> and </Script>
			text = CCCHTMLRegExLibrary.ScriptSectionRegEx.Replace(text, String.Empty)

			'now repeat for style tags
			'replace all Style tags like <style xyz > with just <style>
			text = CCCHTMLRegExLibrary.OpeningStyleTagRegEx.Replace(text, "<style>")    'start style
			'replace all end style tags like value with just </style>
			text = CCCHTMLRegExLibrary.ClosingStyleTagRegEx.Replace(text, "</style>")     'end style

			'now remove everything between <style> and </style>
			text = CCCHTMLRegExLibrary.StyleSectionRegEx.Replace(text, String.Empty)

			'replace all opening TD tags  (usually in a table) with a tab
			'this should be before removing any other html codes
			text = CCCHTMLRegExLibrary.OpeningTDTagRegEx.Replace(text, vbTab)

			'replace all BR tags  with vbcrlf
			text = CCCHTMLRegExLibrary.BRTagRegEx.Replace(text, vbCrLf)

			'replace all LI tags  with vbcrlf
			text = CCCHTMLRegExLibrary.LITagRegEx.Replace(text, vbCrLf)

			'replace all Div tags  with 2  vbcrlf
			text = CCCHTMLRegExLibrary.OpeningDIVTagRegEx.Replace(text, vbCrLf & vbCrLf)

			'replace all TR tags  with 2  vbcrlf
			text = CCCHTMLRegExLibrary.OpeningTRTagRegEx.Replace(text, vbCrLf & vbCrLf)

			' replace all P tags with 2 VbCrLf
			text = CCCHTMLRegExLibrary.OpeningPTagRegEx.Replace(text, vbCrLf & vbCrLf)

			'now remove all the other HTML codes like <everything and anything > and replace all end HTML codes like </everything and anything > with nothing
			text = CCCHTMLRegExLibrary.GenericHTMLTagRegEx.Replace(text, String.Empty)

			'now replace the html entity code like for examples see http://www.w3schools.com/HTML/html_entities.asp 
			'for none numeric character codes only e.g. ndash (entity code &ndash;


			'note &nbsp needs replacing with spaces as the entitycodes.replace screws it up
			'replace "&nbsp;" with " "
			text = CCCHTMLRegExLibrary.NBSPEntityCharacterRegEx.Replace(text, Chr(32))
			' "&bull;" with *
			text = CCCHTMLRegExLibrary.BulletMarkEntityCharacterRegEx.Replace(text, " * ")
			' "&lsaquo;" with < 
			text = CCCHTMLRegExLibrary.LSAQUOEntityCharacterRegEx.Replace(text, "<")
			' "&rsaquo;" with >
			text = CCCHTMLRegExLibrary.RSAQUOEntityCharacterRegEx.Replace(text, ">")
			' "&trade;" with (tm)
			text = CCCHTMLRegExLibrary.TradeMarkEntityCharacterRegEx.Replace(text, "(tm)")
			' "&frasl;" with /
			text = CCCHTMLRegExLibrary.FRASLEntityCharacterRegEx.Replace(text, "/")
			' "&lt;" with <
			text = CCCHTMLRegExLibrary.LessThanEntityCharacterRegEx.Replace(text, "<")
			' "&gt;" with >
			text = CCCHTMLRegExLibrary.GreaterThanEntityCharacterRegEx.Replace(text, ">")
			' "&copy;" with (c)
			text = CCCHTMLRegExLibrary.CopyRightEntityCharacterRegEx.Replace(text, "(c)")
			' "&reg;" with (r)
			text = CCCHTMLRegExLibrary.RegTradeMarkEntityCharacterRegEx.Replace(text, "(r)")

			'finally also remove all the entity codes like examples see link above
			' &AElig; or &#198; e.g. just an ampersand followed by none numbers and letters followed by a semicolon
			text = CCCHTMLRegExLibrary.GenericEntityCharacterRegEx.Replace(text, String.Empty)

			'now trim repeating vb crlfs & spaces that would results fromm all the other replacements

			'replace all vblfs with vbcrlfs
			text = text.Replace(vbLf, vbCrLf)

			'now replace all vblf then a random 2 or more spaces then vblf 
			'either with just 2 vbcrlfs.
			'in 2007 if you typed enters in word then it would have inserted brs and then 2 word would insert 
			'a 16 point of white96 font and this would have caused lots of blank lines.
			'so if the paragraph breaks are truely being used in word to create blank lines that should be shown in the output
			'then one needs to use the br tag instead, which can be injected by typing enter then shift enter.

			'but if we are wanting to reduce the white space then just replace it with one vbcrlf

			'replace vblf then a random 2 or more spaces then vblf  with just 2 vbcrlfs
			text = FENSALIXGeneralRegExLibrary.CRSpaceCRRegEx.Replace(text, vbCrLf + vbCrLf)

			' we give  tabs their own group of replacements.
			'replace a tab, a space, and then  a vblf instance with just 2 tabs
			text = FENSALIXGeneralRegExLibrary.TabSpaceTabRegEx.Replace(text, vbTab & vbTab)
			'replace 1 tab and 1 space and then 1 vblf instance with 1 tab and then an vbcrlf
			text = FENSALIXGeneralRegExLibrary.TabSpaceCRRegEx.Replace(text, vbTab + vbCrLf)

			'replace 1 vblf followed by a space followed by a tab with just 1 vblf followed by a tab
			text = FENSALIXGeneralRegExLibrary.CRSpaceTabRegEx.Replace(text, vbCrLf & vbTab)
			'replace 1 CRTabCR instance with 2 vbcrlfs

			text = FENSALIXGeneralRegExLibrary.CRTabCRRegEx.Replace(text, vbCrLf & vbCrLf)

			'replace 1 CRTab instance with 1 vbcrlf & 1 tab
			text = FENSALIXGeneralRegExLibrary.CRTabRegEx.Replace(text, vbCrLf & vbTab)

			'replace 3 or more vbcrlfs with 2 vbcrlfs
			text = FENSALIXGeneralRegExLibrary.ThreeOrMoreCRsRegEx.Replace(text, vbCrLf & vbCrLf)
			'replace 5 or more tabs with 4 tabs
			text = FENSALIXGeneralRegExLibrary.FiveOrMoreTabsRegEx.Replace(text, ControlChars.Tab & ControlChars.Tab & ControlChars.Tab & ControlChars.Tab)

			' The timing is traced only when conversion succeeds.
			watch.Stop()

			FENSALIXTrace.TraceMessage("HTML Text Converter complete", watch)
			Return text

		Catch ex As Exception
			ReThrowIfExceptionIsOperationCancelledException(ex)
			' Any failure not rethrown as a cancellation returns the input unchanged rather
			' than partial output.
			Return source
		End Try
	End Function

	''' <summary>
	''' Chooses the combined file name. It is the report name when all documents share one
	''' report, and a GUID otherwise.
	''' </summary>
	Private Shared Function GetReportNameFromDocumentList(ByVal lst As IEnumerable(Of FENSALIX_DocumentRow)) As String
		If lst Is Nothing Then Return Guid.NewGuid.ToString

		Dim ReportName As String = Nothing
		Dim ReportID As Guid? = Nothing

		For Each doc As FENSALIX_DocumentRow In lst
			' The first document sets the report. A later document from another report clears
			' the name.
			If (ReportID Is Nothing) OrElse Not (ReportID.HasValue) Then
				ReportID = doc.ReportID
				ReportName = doc.ReportName
			Else
				If ReportID <> doc.ReportID Then
					' Documents are not all() from the same report
					ReportName = Nothing
					Exit For
				End If
			End If
		Next

		' An empty or mixed list yields a new GUID, so the file name is still unique.
		If Len(ReportName) > 0 Then Return ReportName

		' ReportID is empty or documents are not from the same report
		Return Guid.NewGuid.ToString

	End Function


	''' <summary>
	''' This function will combine all documents and output to temp files
	''' </summary>
	''' <param name="docs"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function SaveDocumentsToFiles(ByVal docs As IEnumerable(Of FENSALIX_DocumentRow)) As String()
		' Nothing gives an empty array, not Nothing.
		If docs IsNot Nothing Then
			Dim datRich As New List(Of FENSALIX_DocumentRow)
			Dim datPlain As New List(Of FENSALIX_DocumentRow)
			Dim datXml As New List(Of FENSALIX_DocumentRow)

			Dim lstFiles As New List(Of String)

			For Each doc As FENSALIX_DocumentRow In docs
				' One timestamp per document is set before combining. The status update below
				' records the same PrintedDate.
				doc.PrintedDate = FENSALIXDateTimeLibrary.Now
				'Set the printed by user name
				If Len(doc.CreatedBy) = 0 Then
					doc.CreatedBy = doc.Table.GetCurrentUserName
				End If
				' Documents with no body format are treated as plain text. Any format other
				' than rich or plain goes to the XML combiner.
				If doc.BodyFormatID.HasValue Then
					Select Case doc.BodyFormatID.Value
						Case TextFormat.RichTextFile
							datRich.Add(doc)
						Case TextFormat.PlainTextFile
							datPlain.Add(doc)
						Case Else
							datXml.Add(doc)
					End Select
				Else
					datPlain.Add(doc)
				End If
			Next

			' At most one file per format is produced, in the order rich, plain, XML.
			If datRich.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datRich), TextFormat.RichTextFile)
				CreateDocumentCombiner(TextFormat.RichTextFile).CombineDocumentsToFile(datRich.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			If datPlain.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datPlain), TextFormat.PlainTextFile)
				CreateDocumentCombiner(TextFormat.PlainTextFile).CombineDocumentsToFile(datPlain.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			If datXml.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datXml), TextFormat.XML)
				CreateDocumentCombiner(TextFormat.XML).CombineDocumentsToFile(datXml.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			'Ensure the Printed Status is updated for the fax or printed document 
			'so that in the tooltip text newly printed and reprinted documents can be shown.
			For Each doc As FENSALIX_DocumentRow In docs
				' A document with no status or status 0 becomes Printed; any other becomes
				' Reprinted. docs is enumerated a second time here, so it must yield the same
				' rows again.
				doc.Table.TableAdapter.UpdateDocumentStatus(doc.DocumentID.Value, doc.PrintedDate, If(doc.DocumentStatusID.GetValueOrDefault(0) = 0, DocumentStatus.Printed, DocumentStatus.Reprinted), False)
			Next

			Return lstFiles.ToArray
		Else
			Return New String() {}
		End If

	End Function

	Private Shared Function GetReportNameFromDocumentList(ByVal lst As IEnumerable(Of FENSALIX_EnvelopeRow)) As String
		If lst Is Nothing Then Return Guid.NewGuid.ToString

		Dim ReportName As String = Nothing
		Dim ReportID As Guid? = Nothing

		For Each doc As FENSALIX_EnvelopeRow In lst
			If (ReportID Is Nothing) OrElse Not (ReportID.HasValue) Then
				ReportID = doc.ReportID
				ReportName = doc.ReportName
			Else
				If ReportID <> doc.ReportID Then
					' Documents are not all() from the same report
					ReportName = Nothing
					Exit For
				End If
			End If
		Next

		If Len(ReportName) > 0 Then Return ReportName

		' ReportID is empty or documents are not from the same report
		Return Guid.NewGuid.ToString

	End Function

	''' <summary>
	''' This function will combine all documents and output to temp files
	''' </summary>
	''' <param name="docs"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function SaveDocumentsToFiles(ByVal docs As IEnumerable(Of FENSALIX_EnvelopeRow)) As String()
		' Unlike the document overload, envelopes get no PrintedDate stamp and no status
		' update.
		If docs IsNot Nothing Then
			Dim datRich As New List(Of FENSALIX_EnvelopeRow)
			Dim datPlain As New List(Of FENSALIX_EnvelopeRow)
			Dim datXml As New List(Of FENSALIX_EnvelopeRow)

			Dim lstFiles As New List(Of String)

			For Each doc As FENSALIX_EnvelopeRow In docs
				'Set the printed by user name
				If Len(doc.CreatedBy) = 0 Then
					doc.CreatedBy = doc.Table.GetCurrentUserName
				End If
				If doc.BodyFormatID.HasValue Then
					Select Case doc.BodyFormatID.Value
						Case TextFormat.RichTextFile
							datRich.Add(doc)
						Case TextFormat.PlainTextFile
							datPlain.Add(doc)
						Case Else
							datXml.Add(doc)
					End Select
				Else
					datPlain.Add(doc)
				End If
			Next

			If datRich.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datRich), TextFormat.RichTextFile)
				CreateDocumentCombiner(TextFormat.RichTextFile).CombineEnvelopeDocumentsToFile(datRich.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			If datPlain.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datPlain), TextFormat.PlainTextFile)
				CreateDocumentCombiner(TextFormat.PlainTextFile).CombineEnvelopeDocumentsToFile(datPlain.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			If datXml.Count > 0 Then
				Dim strReportPath As String = GetTempFilePath(GetReportNameFromDocumentList(datXml), TextFormat.XML)
				CreateDocumentCombiner(TextFormat.XML).CombineEnvelopeDocumentsToFile(datXml.ToArray, strReportPath)
				lstFiles.Add(strReportPath)
			End If

			Return lstFiles.ToArray
		Else
			Return New String() {}
		End If

	End Function

	''' <summary>
	''' Combines the given documents
	''' </summary>
	''' <param name="DocumentDataTable"></param>
	''' <param name="OutputStream"></param>
	''' <param name="DocumentType"></param>
	''' <remarks></remarks>
	Public Shared Sub CombineDocs(ByVal DocumentDataTable As FENSALIX_DocumentDataTable, ByVal OutputStream As Stream, ByVal DocumentType As TextFormat)
		FENSALIXCheck.CheckNotNothing(DocumentDataTable, "DocumentDataTable")
		FENSALIXCheck.CheckNotNothing(OutputStream, "OutputStream")

		CreateDocumentCombiner(DocumentType).CombineDocuments(DocumentDataTable, OutputStream)
	End Sub


	''' <summary>
	''' Creates a new document combiner object for the given document type
	''' </summary>
	''' <param name="DocumentType"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function CreateDocumentCombiner(ByVal DocumentType As TextFormat) As FENSALIXBaseDocumentCombiner

		' Each call returns a new combiner instance.
		Select Case DocumentType
			Case TextFormat.RichTextFile
				Return New FENSALIXDocumentRichTextCombiner
			Case TextFormat.PlainTextFile
				Return New FENSALIXDocumentPlainTextCombiner
			Case TextFormat.XML
				Return New FENSALIXDocumentXMLTextCombiner
			Case Else
				' Only rich text, plain text and XML can be combined.
				Throw New FENSALIXTechnicalException("Document type not supported")
		End Select

	End Function


	''' <summary>
	''' This function will add the app data temporary files folder to the given report name
	''' </summary>
	''' <param name="ReportDefinition">Report Definition to obtain report name, and extension type</param>
	''' <returns>Returns the full path to the report</returns>
	''' <remarks></remarks>
	Public Shared Function GetTempFilePath(ByVal ReportDefinition As FENSALIXReportDataSet) As String
		Return GetTempFilePath(ReportDefinition, False)

	End Function

	''' <summary>
	''' This function will add the app data temporary files folder to the given report name
	''' </summary>
	''' <param name="ReportDefinition"></param>
	''' <param name="UseGuidAsName">Uses a GUID as the name.  If false then will use the report name.</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetTempFilePath(ByVal ReportDefinition As FENSALIXReportDataSet, ByVal UseGuidAsName As Boolean) As String
		Dim strFileName As String

		If UseGuidAsName Then
			' A GUID name avoids clashes when several files for the same report are written.
			strFileName = Guid.NewGuid.ToString
		Else
			strFileName = ReportDefinition.ReportRow.ReportName
		End If

		Dim strExtName As String = GetFileExtension(ReportDefinition)


		' make sure the report name doesn't include .txt or other file extension name already,
		'  .text has 3 characters
		Dim strReportFileName As String = strFileName.Trim
		' When the extension falls back to "txt" and the report name already has a
		' three-letter suffix, that suffix is used instead. For example, "Labels.csv" gives
		' "Labels" and "csv", while "Notes.draft" stays as the name.
		If (strExtName = "txt") AndAlso (strReportFileName.LastIndexOf(".") > 0) Then
			Dim strExtension As String = strReportFileName.Substring(strReportFileName.LastIndexOf("."))
			strExtension = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(strExtension, ".", "")

			If Len(strExtension) = 3 Then
				' Extract the extension set the report name without the extension
				strExtName = strExtension
				strReportFileName = strReportFileName.Substring(0, strReportFileName.LastIndexOf("."))
			End If
		End If

		' The path comes from GetDocumentOutputPath, so it lies in the override folder when
		' one is set. Otherwise it lies in the temp folder.
		Return GetDocumentOutputPath(strReportFileName, strExtName)

	End Function

	''' <summary>
	''' Obtains a temp file path
	''' </summary>
	''' <param name="Name"></param>
	''' <param name="DocumentType"></param>
	''' <returns></returns>
	''' <exception cref="FENSALIXTechnicalException"></exception>
	''' <remarks>Use this function to obtain a temp file path.</remarks>
	Public Shared Function GetTempFilePath(Name As String, DocumentType As TextFormat) As String
		Dim strExtName As String = GetFileExtension(DocumentType)
		Return GetDocumentOutputPath(Name, strExtName)
	End Function

	''' <summary>
	''' Strips everything in the given string before the first main body element
	''' </summary>
	''' <param name="RTFFile"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ExtractMainBodyText(ByVal RTFFile As String) As String
		Return ExtractMainBodyText(RTFFile, Nothing)
	End Function

	''' <summary>
	''' Strips the given string before the start of the main body of the report starting at the given
	''' start index.
	''' </summary>
	''' <param name="RTFFile"></param>
	''' <param name="intMainBodyStartIndexOverride"></param>
	''' <returns></returns>
	''' <remarks>
	''' What ever text is stripped is assumed to be the file header which contains the page layout and font
	''' information.
	''' </remarks>
	Public Shared Function ExtractMainBodyText(ByVal RTFFile As String, ByVal intMainBodyStartIndexOverride As Integer?) As String
		' Nothing is treated as empty, which returns "" below.
		If RTFFile Is Nothing Then RTFFile = ""

		Dim intMainBodyStartIndex As Integer = 0
		If intMainBodyStartIndexOverride.HasValue Then
			intMainBodyStartIndex = intMainBodyStartIndexOverride.Value
		Else
			' Ensure the first two tags are actually the font table and the color table
			' otherwise we don't know where the end of the file header section is.

			Dim iStartFileHeaderTag As Integer = FindNextLeftTag(RTFFile, 0, True)
			' The body starts at the second unescaped "{" after the header brace. For example,
			' in "{\rtf1{\f0}x}" the header brace is at 0 and the body starts at 6.
			Dim iStartColorTableTag As Integer = FindNextLeftTag(RTFFile, iStartFileHeaderTag + 1, True)

			' With no second brace, the body starts at the next CR, LF or space after the
			' header brace.
			If (iStartColorTableTag < 0) Then iStartColorTableTag = GetNextBreakCharacter(RTFFile, iStartFileHeaderTag + 1, True)

			If (iStartFileHeaderTag < 0) OrElse (iStartColorTableTag < 0) Then Return ""

			' Note we are setting the start index of the main body to be the same as
			' the start index of the color table
			' color table means that pageformat (which will follow font table and color table) will be included
			intMainBodyStartIndex = iStartColorTableTag
		End If

		' Now find the last right closing tag '}' to extract the body of the file
		Dim iEndOfFile As Integer = FindNextRightTag(RTFFile, RTFFile.Length - 1, False)

		If iEndOfFile < 0 Then Return ""
		iEndOfFile = iEndOfFile - 1

		' A start override beyond the closing brace gives an empty string, not an exception
		' from Substring.
		If iEndOfFile < intMainBodyStartIndex Then Return ""

		Return RTFFile.Substring(intMainBodyStartIndex, iEndOfFile - intMainBodyStartIndex + 1)
	End Function

	Private Shared Function GetNextBreakCharacter(ByVal body As String, ByVal iStart As Integer, ByVal SearchForward As Boolean) As Integer
		' A start outside the string returns -1. The break characters are CR (13), LF (10) and
		' space (32).
		If (iStart < 0) OrElse (iStart >= body.Length) Then
			Return -1
		End If

		If SearchForward Then
			For i As Integer = iStart To body.Length - 1
				If (Asc(body.Chars(i)) = 13) OrElse (Asc(body.Chars(i)) = 10) OrElse (Asc(body.Chars(i)) = 32) Then
					Return i
				End If
			Next
		Else
			For i As Integer = iStart To 0 Step -1
				If (Asc(body.Chars(i)) = 13) OrElse (Asc(body.Chars(i)) = 10) OrElse (Asc(body.Chars(i)) = 32) Then
					Return i
				End If
			Next
		End If

		Return -1
	End Function

	Private Shared Function IsEscaped(ByVal i As Integer, ByVal body As String) As Boolean
		' i must index into body.
		FENSALIXCheck.CheckCondition(i >= 0 AndAlso i < body.Length, "Index out of range")

		If i = 0 Then
			Return False
		End If

		Dim count As Integer = 0
		For j As Integer = i - 1 To 0 Step -1
			If body(j) <> "\" Then
				Exit For
			End If
			count = count + 1
		Next

		' An odd run of backslashes before the character means it is escaped. "\{" is escaped,
		' while "\\{" is an escaped backslash followed by a real brace.
		Return (count Mod 2 <> 0)
	End Function

	Private Shared Function FindNextLeftTag(ByVal body As String, ByVal iStart As Integer, ByVal SearchForward As Boolean) As Integer
		If (iStart < 0) OrElse (iStart >= body.Length) Then
			Return -1
		End If

		If SearchForward Then
			For i As Integer = iStart To body.Length - 1
				If body.Chars(i) = "{" Then
					If IsEscaped(i, body) Then Continue For
					Return i
				End If
			Next
		Else
			For i As Integer = iStart To 0 Step -1
				If body.Chars(i) = "{" Then
					If IsEscaped(i, body) Then Continue For
					Return i
				End If
			Next
		End If

		Return -1
	End Function

	Private Shared Function FindNextRightTag(ByVal body As String, ByVal iStart As Integer, ByVal SearchForward As Boolean) As Integer
		If (iStart < 0) OrElse (iStart >= body.Length) Then
			Return -1
		End If

		If SearchForward Then
			For i As Integer = iStart To body.Length - 1
				If body.Chars(i) = "}" Then
					If IsEscaped(i, body) Then Continue For
					Return i
				End If
			Next
		Else
			For i As Integer = iStart To 0 Step -1
				If body.Chars(i) = "}" Then
					If IsEscaped(i, body) Then Continue For
					Return i
				End If
			Next
		End If

		Return -1
	End Function

	Private Shared Function EnsureSystemValueHasFormatIfRequired(ByVal CustomFormat As String, ByVal CodeDataType As String, ByVal DefaultDateTimeFormat As String) As String
		'if we have a custom format then we default to using that
		If Len(CustomFormat) > 0 Then
			Return CustomFormat
		Else 'we don't have a custom format so we check whether the data type requires formatting and use the default format if it does
			' Only System.DateTime, compared case-insensitively, gets a default format.
			' Nothing tells callers to convert without formatting.
			If String.Compare(CodeDataType, "System.DateTime", True) = 0 Then
				Return DefaultDateTimeFormat
			End If
		End If

		' No format specified and the data type doesn't require default formatting either
		Return Nothing
	End Function

	Public Shared Function GetSystemValueTag(ByVal Tag As FENSALIXTagLocation, ByVal DocumentParser As FENSALIXDocumentParser, ByVal Report As FENSALIXReportDataSet, ByVal ReportDataView As FENSALIXDataViewDataSet, ByVal UserViewforReport As FENSALIXDataViewDataSet, ByVal UserViewforReportDataSource As FENSALIXDataViewDataSet, ByVal ProcessDocumentPrintedValues As Boolean) As String
		' Supported system values: <systemvalue:***>


		' 	Supported system values: <systemvalue:documentprinteddateandtime>, <systemvalue:documentprinteddate>, <systemvalue:documentprintedby>, <systemvalue:reportfiltertext>, <systemvalue:userfiltertext>, reporttitle,reportnotes

		Dim strTextAtLocation As String = Tag.GetTextAtLocationCleaned
		Dim strTagText As String = Tag.GetTagWithoutValueFormatSpecifier
		Dim strTagValueFormatSpecifier As String = Tag.GetValueFormatSpecifier
		' Tag text is lowercased so that the Case labels below, all lowercase, match whatever
		' case the template used.
		strTagText = strTagText.ToLower
		If strTagText.StartsWith("systemvalue/quotes:") Then
			' "systemvalue" is 11 characters, so Remove(11, 7) cuts "/quotes". For example,
			' "systemvalue/quotes:reporttitle" becomes "systemvalue:reporttitle". Remove(11,
			' 9) below cuts "/noquotes". Both modifiers therefore resolve to the same value
			' here.
			strTagText = strTagText.Remove(11, 7)
		ElseIf strTagText.StartsWith("systemvalue/noquotes:") Then
			strTagText = strTagText.Remove(11, 9)
		End If


		Select Case strTagText

			Case "cmd.newpage"
				Return DocumentParser.GetPageSeparator

			Case "cmd.newsection"
				Return DocumentParser.GetSectionSeparator

			Case "systemvalue:reportfiltertext"
				Dim strReportFilterDesc As String
				If (ReportDataView IsNot Nothing) AndAlso (ReportDataView.Filters.Count > 0) Then
					strReportFilterDesc = ReportDataView.GetFilterDescription(True)
				Else
					strReportFilterDesc = "(None)"
				End If
				Return strReportFilterDesc

			Case "systemvalue:userfiltertext"
				Dim strUserFilterDesc As String
				If (UserViewforReport IsNot Nothing) AndAlso (UserViewforReport.Filters.Count > 0) Then
					strUserFilterDesc = UserViewforReport.GetFilterDescription(True)
				Else
					strUserFilterDesc = "(None)"
				End If
				Return strUserFilterDesc

			Case "systemvalue:usercriteriatext"
				Dim userviews As New FENSALIXReportUserViews(Report, UserViewforReport, UserViewforReportDataSource)
				Dim criteria = userviews.GetCriteria()
				Dim separators = DocumentParser.GetNewLineSeparator
				Dim separator As String = vbNewLine
				If (separators IsNot Nothing) AndAlso (separators.Length > 0) Then separator = separators(0)
				Dim strUserCriteriaDesc = FENSALIXDataViewDataSet.BuildCriteriaDescription(criteria, separator)
				If Len(strUserCriteriaDesc) = 0 Then strUserCriteriaDesc = "(None)"
				Return strUserCriteriaDesc

			Case "systemvalue:userlinkedfiltertext"
				Dim strUserLinkedFilterDesc As String
				If (UserViewforReportDataSource IsNot Nothing) Then
					strUserLinkedFilterDesc = UserViewforReportDataSource.GetLinkedFilterText
				Else
					strUserLinkedFilterDesc = "(None)"
				End If
				Return strUserLinkedFilterDesc

			' Without a report, this case falls through to the end and the tag text is
			' returned unchanged.
			Case "systemvalue:reporttitle"
				'Not working for all fields.  e.g. inventory cards do not keep their report name.
				If Report IsNot Nothing Then
					Return Report.Report(0).ReportName
				End If

			Case "systemvalue:reportnotes"
				If Report IsNot Nothing Then
					Dim reportrow = Report.Report(0)
					Dim strReportFilterDesc As String
					If (ReportDataView IsNot Nothing) AndAlso (ReportDataView.Filters.Count > 0) Then
						strReportFilterDesc = ReportDataView.GetFilterDescription(True)
					Else
						strReportFilterDesc = "(None)"
					End If
					Dim strUserFilter As String
					If (UserViewforReport IsNot Nothing) AndAlso (UserViewforReport.Filters.Count > 0) Then
						strUserFilter = UserViewforReport.GetFilterDescription(True)
					Else
						strUserFilter = "(None)"
					End If
					Return Report.GetNotesText(reportrow.PaperLastPageNotes, strReportFilterDesc, strUserFilter)
				End If

			' If printed values are not processed, the tag text is returned as found so that
			' it can be filled at print time.
			Case "systemvalue:documentprinteddateandtime"
				If ProcessDocumentPrintedValues Then
					' Printed date and time defaults to a 24-hour "dd/MM/yyyy HH:mm" when the
					' tag has no format.
					strTagValueFormatSpecifier = EnsureSystemValueHasFormatIfRequired(strTagValueFormatSpecifier, "System.DateTime", "dd/MM/yyyy HH:mm")
					Return String.Format("{0:" & strTagValueFormatSpecifier & "}", FENSALIXDateTimeLibrary.Now)
				Else
					Return Tag.GetTextAtLocation
				End If

			Case "systemvalue:documentprinteddate"
				If ProcessDocumentPrintedValues Then
					strTagValueFormatSpecifier = EnsureSystemValueHasFormatIfRequired(strTagValueFormatSpecifier, "System.DateTime", "dd/MM/yyyy")
					Return String.Format("{0:" & strTagValueFormatSpecifier & "}", FENSALIXDateTimeLibrary.Now)
				Else
					Return Tag.GetTextAtLocation
				End If

			Case "systemvalue:documentprintedby"
				If ProcessDocumentPrintedValues Then
					Return Report.GetCurrentUserName
				Else
					Return Tag.GetTextAtLocation
				End If

			Case Else
				' Check for custom system values
				Dim SystemValueValue As Object = Nothing
				For Each dr As CCC_Reference_SystemValueRow In Report.SystemValues
					' A custom value matches by ID or by name, case-insensitively. The first
					' matching row wins.
					If String.Equals(strTagText, String.Format("systemvalue:{0}", dr.SystemValueID), StringComparison.OrdinalIgnoreCase) OrElse String.Equals(strTagText, String.Format("systemvalue:{0}", dr.SystemValueName), StringComparison.OrdinalIgnoreCase) Then
						' found a match - replace all SystemValueTagDisplayValues with actual value
						SystemValueValue = GetDataValue(dr.CodeDataType, dr.SystemValue)    ' convert from String to appropriate data type for conversion below
						' Custom system values of type System.DateTime without a format use
						' "dd/MM/yyyy HH:mm", a 24-hour clock.
						strTagValueFormatSpecifier = EnsureSystemValueHasFormatIfRequired(strTagValueFormatSpecifier, dr.CodeDataType, "dd/MM/yyyy HH:mm")

						'format the value if we have a format specifier otherwise return the original value
						If Len(strTagValueFormatSpecifier) > 0 Then
							Return String.Format("{0:" & strTagValueFormatSpecifier & "}", SystemValueValue)
						Else
							Return FENSALIXDataTypeConverter.Convert(Of String)(SystemValueValue)
						End If
					End If
				Next
		End Select

		' Unrecognised tags are returned as they appeared in the document.
		Return Tag.GetTextAtLocation

	End Function

	''' <summary>
	''' Processes system values including report name, filter hints, page breaks, section separators
	''' </summary>
	''' <param name="SourceDocumentText"></param>
	''' <param name="DocumentParser"></param>
	''' <param name="Report"></param>
	''' <param name="ReportDataView"></param>
	''' <param name="UserViewForReport"></param>
	''' <param name="UserViewForReportDataSource"></param>
	''' <param name="ProcessDocumentPrintedValues">Controls whether to process document printed values</param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ReplaceSingleValueTags(ByVal SourceDocumentText As String, ByVal DocumentParser As FENSALIXDocumentParser, ByVal Report As FENSALIXReportDataSet, ByVal ReportDataView As FENSALIXDataViewDataSet, ByVal UserViewForReport As FENSALIXDataViewDataSet, ByVal UserViewForReportDataSource As FENSALIXDataViewDataSet, ByVal ProcessDocumentPrintedValues As Boolean, ByVal UserProps As FENSALIXUserProps) As String
		' Supported system values: <systemvalue:***>

		Dim SystemValueTable As CCC_Reference_SystemValueDataTable = Nothing

		' Without a report, system values come from metadata for the given user.
		If Report IsNot Nothing Then
			SystemValueTable = Report.SystemValues
		Else
			SystemValueTable = FENSALIXMetaData.GetSystemValues(UserProps)
		End If

		For Each SystemValueValue As CCC_Reference_SystemValueRow In SystemValueTable
			' Custom system values are replaced before the built-in names. A custom value
			' whose name or ID equals a built-in name such as ReportTitle takes its place.
			SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, SystemValueValue, SystemValueValue.SystemValue, SystemValueValue.CodeDataType, DocumentParser)
		Next


		' When printed values are not processed, their tags stay in the text. The not-found
		' sweep further down skips them, so ReplaceDocumentPrintedValues can fill them at
		' print time.
		If ProcessDocumentPrintedValues Then
			SourceDocumentText = ReplaceDocumentPrintedValues(SourceDocumentText, DocumentParser, Nothing, Nothing)
		End If

		' Separators are parser markup, so they go in as given. FormatTag False keeps them out
		' of FixValueFormatting.
		SourceDocumentText = ReplaceTagValues(SourceDocumentText, "cmd.newpage", DocumentParser.GetPageSeparator, DocumentParser, False)
		SourceDocumentText = ReplaceTagValues(SourceDocumentText, "cmd.newsection", DocumentParser.GetSectionSeparator, DocumentParser, False)

		Dim strReportFilterDesc As String
		If (ReportDataView IsNot Nothing) AndAlso (ReportDataView.Filters.Count > 0) Then
			strReportFilterDesc = ReportDataView.GetFilterDescription(True)
		Else
			strReportFilterDesc = "(None)"
		End If
		Dim strUserFilterDesc As String
		If (UserViewForReport IsNot Nothing) AndAlso (UserViewForReport.Filters.Count > 0) Then
			strUserFilterDesc = UserViewForReport.GetFilterDescription(True)
		Else
			strUserFilterDesc = "(None)"
		End If

		Dim userviews As New FENSALIXReportUserViews(Report, UserViewForReport, UserViewForReportDataSource)
		Dim criteria = userviews.GetCriteria()
		Dim separator As String = vbNewLine
		Dim separators = DocumentParser.GetNewLineSeparator
		If (separators IsNot Nothing) AndAlso (separators.Length > 0) Then separator = separators(0)

		Dim strUserCriteriaDesc = FENSALIXDataViewDataSet.BuildCriteriaDescription(criteria, separator)
		If Len(strUserCriteriaDesc) = 0 Then strUserCriteriaDesc = "(None)"


		' "systemvalue:reportfiltertext"
		' "systemvalue:userfiltertext"
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "ReportFilterText", strReportFilterDesc, DocumentParser)
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "UserFilterText", strUserFilterDesc, DocumentParser)
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "UserCriteriaText", strUserCriteriaDesc, DocumentParser)

		If Report IsNot Nothing Then
			Dim reportrow = Report.Report(0)
			SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "ReportTitle", reportrow.ReportName, DocumentParser)
			Dim strNotes As String = Report.GetNotesText(reportrow.PaperLastPageNotes, strReportFilterDesc, strUserFilterDesc)
			SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "ReportNotes", strNotes, DocumentParser)
		End If


		' A trailing nextrecord with no data tag after it is dropped before the not-found
		' sweep.
		SourceDocumentText = RemoveExtraCmdNextRecord(SourceDocumentText, DocumentParser)
		' <systemvalue:***> left unreplaced from above lines of code
		' If there's no data for system value then replace it with FieldValueTagDisplayValues
		Dim tagLocation As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceDocumentText, "systemvalue", 0, True)
		While tagLocation IsNot Nothing
			Select Case tagLocation.GetDataFieldName.ToLower
				Case "documentprinteddate"
				Case "documentprinteddateandtime"
				Case "documentprintedby"
				Case Else
					SourceDocumentText = tagLocation.ReplaceValueOfTag("(Field '" & tagLocation.GetDataFieldName & "' not found)")
			End Select
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceDocumentText, "systemvalue", tagLocation.EndPosition, True)
		End While

		Return SourceDocumentText

	End Function

	''' <summary>
	''' Replaces printed values with the given parameters supplied
	''' This can be used from the printing software to replace printed values.
	''' </summary>
	''' <param name="SourceDocumentText"></param>
	''' <param name="DocumentParser"></param>
	''' <param name="PrintedDate"></param>
	''' <param name="PrintedBy"></param>
	Public Shared Function ReplaceDocumentPrintedValues(ByVal SourceDocumentText As String, ByVal DocumentParser As FENSALIXDocumentParser, ByVal PrintedDate As Date?, ByVal PrintedBy As String) As String
		If Not PrintedDate.HasValue Then PrintedDate = FENSALIXDateTimeLibrary.Now
		If Len(PrintedBy) = 0 Then PrintedBy = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)

		' DateAndTime must be replaced before DocumentPrintedDate. The typed ReplaceTagValues
		' replaces any tag with a format specifier whose text only starts with the searched
		' name. Done the other way round, a formatted DocumentPrintedDateAndTime tag would
		' receive the date-only value.
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "DocumentPrintedDateAndTime", String.Format("{0:dd/MM/yyyy HH:mm}", PrintedDate.Value), "System.DateTime", DocumentParser)
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "DocumentPrintedDate", String.Format("{0:dd/MM/yyyy}", PrintedDate.Value), "System.DateTime", DocumentParser)
		SourceDocumentText = ReplaceSystemValuesInExpression(SourceDocumentText, "DocumentPrintedBy", PrintedBy, DocumentParser)

		Return SourceDocumentText
	End Function

	Private Shared Function RemoveExtraCmdNextRecord(ByVal SourceDocumentText As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
		' Remove any last NextRecord() if it's without any code
		' after the last data tag
		Dim InitialStartIndex As Integer = 0
		Dim prevLoc As FENSALIXTagLocation
		Dim loc As FENSALIXTagLocation
		prevLoc = DocumentParser.GetLocationOfTagByStartText(SourceDocumentText, "cmd.nextrecord", InitialStartIndex, True)
		loc = prevLoc
		If Not loc Is Nothing Then
			While Not loc Is Nothing
				' Restarting one past the start avoids finding the same tag again. The loop
				' leaves prevLoc on the last nextrecord in the text.
				InitialStartIndex = loc.StartPosition + 1
				loc = DocumentParser.GetLocationOfTagByStartText(SourceDocumentText, "cmd.nextrecord", InitialStartIndex, True)
				If Not loc Is Nothing Then prevLoc = loc
			End While

			Dim locdata As FENSALIXTagLocation
			' The search for a data tag starts at the end of the last nextrecord. Only data
			' after it keeps the tag.
			locdata = DocumentParser.GetLocationOfTagByStartText(SourceDocumentText, "data", prevLoc.EndPosition, True)
			If locdata Is Nothing Then
				Return prevLoc.ReplaceValueOfTag("")
			End If
		End If

		Return SourceDocumentText
	End Function

	''' <summary>
	''' Selects which tag forms ReplaceSystemValuesInExpression replaces: plain "systemvalue:",
	''' "systemvalue/quotes:" or "systemvalue/noquotes:".
	''' </summary>
	Public Enum SystemValueModifierType
		NoModifier = 0
		QuotesModifier = 1
		NoQuotesModifier = 2
	End Enum

	Public Shared Function ReplaceSystemValuesInExpression(ByVal Expression As String, ByVal SystemValue As FENSALIX_Reference_SystemValueRow, ByVal Value As String, ByVal ProcessForModifier As SystemValueModifierType?) As String
		' Each tag form is replaced for both the ID and the name. A Nothing modifier processes
		' all three forms.
		If SystemValue Is Nothing OrElse Len(Expression) = 0 Then Return Expression

		If Not ProcessForModifier.HasValue OrElse ProcessForModifier = SystemValueModifierType.NoModifier Then
			Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValue.SystemValueID}", Value)
			Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValue.SystemValueName}", Value)
		End If
		If Not ProcessForModifier.HasValue OrElse ProcessForModifier = SystemValueModifierType.QuotesModifier Then
			Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValue.SystemValueID}", Value)
			Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValue.SystemValueName}", Value)
		End If
		If Not ProcessForModifier.HasValue OrElse ProcessForModifier = SystemValueModifierType.NoQuotesModifier Then
			Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValue.SystemValueID}", Value)
			Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValue.SystemValueName}", Value)
		End If

		Return Expression
	End Function


	Public Shared Function ReplaceSystemValuesInExpression(ByVal Expression As String, ByVal SystemValueNameOrID As String, ByVal Value As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
		If Len(SystemValueNameOrID) = 0 OrElse Len(Expression) = 0 Then Return Expression

		Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValueNameOrID}", Value, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValueNameOrID}", Value, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValueNameOrID}", Value, DocumentParser)

		Return Expression
	End Function

	Public Shared Function ReplaceSystemValuesInExpression(ByVal Expression As String, ByVal SystemValueNameOrID As String, ByVal Value As String, ByVal CodeDataType As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
		If Len(SystemValueNameOrID) = 0 OrElse Len(Expression) = 0 Then Return Expression

		Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValueNameOrID}", Value, CodeDataType, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValueNameOrID}", Value, CodeDataType, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValueNameOrID}", Value, CodeDataType, DocumentParser)

		Return Expression
	End Function

	Public Shared Function ReplaceSystemValuesInExpression(ByVal Expression As String, ByVal SystemValue As FENSALIX_Reference_SystemValueRow, ByVal Value As String, ByVal CodeDataType As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
		If SystemValue Is Nothing OrElse Len(Expression) = 0 Then Return Expression

		' The ID forms go through the typed overload, which honours format specifiers. The
		' name forms use the untyped exact-match replace.
		Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValue.SystemValueID}", Value, CodeDataType, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue:{SystemValue.SystemValueName}", Value, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValue.SystemValueID}", Value, CodeDataType, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/quotes:{SystemValue.SystemValueName}", Value, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValue.SystemValueID}", Value, CodeDataType, DocumentParser)
		Expression = ReplaceTagValues(Expression, $"systemvalue/noquotes:{SystemValue.SystemValueName}", Value, DocumentParser)

		Return Expression
	End Function

	Public Shared Function ReplaceTagValues(ByVal SourceText As String, ByVal TagInnerText As String, ByVal ValueOfTag As String) As String
		Return ReplaceTagValues(SourceText, TagInnerText, ValueOfTag, New FENSALIXDocumentPlainTextParser)
	End Function

	Public Shared Function ReplaceTagValues(ByVal SourceText As String, ByVal TagInnerText As String, ByVal ValueOfTag As String, DocumentParser As FENSALIXDocumentParser) As String
		Return ReplaceTagValues(SourceText, TagInnerText, ValueOfTag, DocumentParser, True)
	End Function

	Public Shared Function ReplaceTagValues(ByVal SourceText As String, ByVal TagInnerText As String, ByVal ValueOfTag As String, ByVal DocumentParser As FENSALIXDocumentParser, ByVal FormatTag As Boolean) As String
		Dim InitialStartIndex As Integer = 0
		Dim tagLocation As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, TagInnerText, InitialStartIndex, True)

		While tagLocation IsNot Nothing
			' GetLocationOfTagByStartText also finds longer tags that begin with TagInnerText.
			' Only an exact case-insensitive match is replaced; the rest are stepped over.
			If String.Compare(TagInnerText, tagLocation.GetTextAtLocationCleaned, StringComparison.OrdinalIgnoreCase) = 0 Then
				If FormatTag Then
					Dim ValueOfTag_Formated As String = DocumentParser.FixValueFormatting(ValueOfTag)
					SourceText = tagLocation.ReplaceValueOfTag(ValueOfTag_Formated)
				Else
					SourceText = tagLocation.ReplaceValueOfTag(ValueOfTag)
				End If
			End If
			InitialStartIndex = tagLocation.StartPosition + 1
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, TagInnerText, InitialStartIndex, True)
		End While

		Return SourceText
	End Function

	''' <summary>
	''' Replaces the given value. 
	''' If formatting is specified within the tag will use StringFormat to convert the value
	''' to its string representation
	''' </summary>
	''' <param name="SourceText"></param>
	''' <param name="TagInnerText"></param>
	''' <param name="ValueOfTag"></param>
	''' <param name="strCodeDataType">The data type of the value of the Tag.  Fields and System Values have the same data type as their column</param>
	''' <param name="DocumentParser"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function ReplaceTagValues(ByVal SourceText As String, ByVal TagInnerText As String, ByVal ValueOfTag As String, ByVal strCodeDataType As String, ByVal DocumentParser As FENSALIXDocumentParser) As String
		Dim InitialStartIndex As Integer = 0
		Dim currentTag As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, TagInnerText, InitialStartIndex, True)

		While currentTag IsNot Nothing
			Dim strTextAtLocation As String = currentTag.GetTextAtLocationCleaned
			Dim strTagValueFormatSpecifier As String = currentTag.GetValueFormatSpecifier
			' With a format specifier, the tag is replaced without the exact-name check below.
			' Any tag whose text starts with TagInnerText is taken, so callers must replace
			' longer names before their prefixes.
			If Len(strTagValueFormatSpecifier) > 0 Then
				'convert to the correct datatype
				Dim objValue As Object = GetDataValue(strCodeDataType, ValueOfTag)
				' The specifier is spliced into a composite format, e.g. "N2" gives "{0:N2}".
				' The value is first converted to strCodeDataType so that type-specific
				' specifiers apply.
				Dim strValue As String = String.Format("{0:" & strTagValueFormatSpecifier & "}", objValue)
				strValue = DocumentParser.FixValueFormatting(strValue)
				SourceText = currentTag.ReplaceValueOfTag(strValue)
			Else
				If String.Compare(TagInnerText, strTextAtLocation, StringComparison.OrdinalIgnoreCase) = 0 Then
					Dim ValueOfTag_Formated As String = DocumentParser.FixValueFormatting(ValueOfTag)
					SourceText = currentTag.ReplaceValueOfTag(ValueOfTag_Formated)
				End If
			End If

			InitialStartIndex = currentTag.StartPosition + 1
			currentTag = DocumentParser.GetLocationOfTagByStartText(SourceText, TagInnerText, InitialStartIndex, True)
		End While

		Return SourceText

	End Function

	''' <summary>
	''' Returns all tags starting with the given text
	''' </summary>
	''' <param name="SourceText"></param>
	''' <param name="StartOfTag"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetAllTags(ByVal SourceText As String, ByVal StartOfTag As String) As List(Of FENSALIXTagLocation)
		Return GetAllTags(SourceText, StartOfTag, New FENSALIXDocumentPlainTextParser)
	End Function

	''' <summary>
	''' Returns all tags starting with the given text
	''' </summary>
	''' <param name="SourceText"></param>
	''' <param name="StartOfTag"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Shared Function GetAllTags(ByVal SourceText As String, ByVal StartOfTag As String, ByVal DocumentParser As FENSALIXDocumentParser) As List(Of FENSALIXTagLocation)
		Dim ReturnValue As New List(Of FENSALIXTagLocation)

		Dim InitialStartIndex As Integer = 0
		Dim tagLocation As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, StartOfTag, InitialStartIndex, True)

		While tagLocation IsNot Nothing
			' The parser finds candidates. Only tags whose cleaned text starts with
			' StartOfTag, ignoring case, are kept.
			If tagLocation.GetTextAtLocationCleaned.StartsWith(StartOfTag, StringComparison.OrdinalIgnoreCase) Then
				ReturnValue.Add(tagLocation)
			End If
			InitialStartIndex = tagLocation.StartPosition + 1
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, StartOfTag, InitialStartIndex, True)
		End While

		Return ReturnValue
	End Function

	''' <summary>
	''' Returns the data tag value format specifier
	''' </summary>
	''' <param name="Tag"></param>
	''' <returns></returns>
	''' <remarks>This function should be used to obtain the data tag value format.</remarks>
	Public Shared Function GetDataTagValueFormatSpecifier(ByVal Tag As String) As String
		Dim fs As Match = FENSALIXGeneralDocumentRegExLibrary.FormatSpecifierRegEx.Match(Tag)
		If fs.Success Then
			' The specifier is everything after the regex match, trimmed. No match gives
			' Nothing.
			Return Tag.Substring(fs.Index + fs.Length).Trim
		Else
			Return Nothing
		End If

	End Function

	''' <summary>
	''' Returns the data value with the correct data type based on the data column passed to this function
	''' </summary>
	''' <param name="strCodeDataType"></param>
	''' <param name="strValue"></param>
	Public Shared Function GetDataValue(strCodeDataType As String, strValue As String) As Object
		Dim SystemValueValueDataType As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(strCodeDataType)
		Return FENSALIXDataTypeConverter.Convert(strValue, SystemValueValueDataType)    ' convert from String to appropriate data type for conversion below 
	End Function

	''' <summary>
	''' Produces the no-data form of a template. It clears data tags, strips removelineifnodata
	''' markers, cuts blankifnodata blocks and then removes every remaining cmd tag.
	''' </summary>
	Friend Shared Function ReplaceDataTagValuesWithBlanks(SourceText As String, DocumentParser As FENSALIXDocumentParser, Report As FENSALIXReportDataSet, ReportDataView As FENSALIXDataViewDataSet, UserViewforReport As FENSALIXDataViewDataSet, UserViewforReportDataSource As FENSALIXDataViewDataSet, ProcessDocumentPrintedValues As Boolean) As String
		Dim InitialStartIndex As Integer = 0
		Dim tagLocation As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "data", InitialStartIndex, True)
		'clear all data tags
		While tagLocation IsNot Nothing
			SourceText = tagLocation.ReplaceValueOfTag("")
			' The tag was removed, so the next tag may now begin at this same position. The
			' search restarts here rather than one further on.
			InitialStartIndex = tagLocation.StartPosition
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "data", InitialStartIndex, True)
		End While

		'Remove all cmd.removelineifnodata tags
		InitialStartIndex = 0
		tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.removelineifnodata", InitialStartIndex, True)
		While tagLocation IsNot Nothing
			SourceText = tagLocation.ReplaceValueOfTag("")
			InitialStartIndex = tagLocation.StartPosition
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.removelineifnodata", InitialStartIndex, True)
		End While

		'We now remove the text between the blankifnodataleft and blankifnodataright tags.
		InitialStartIndex = 0
		Dim tagEndLocation As FENSALIXTagLocation = Nothing
		tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.blankifnodatastart", InitialStartIndex, True)
		Dim endInitialTagStartIndex As Integer = 0
		' The first end tag is searched from the first start tag onward, so an end tag that
		' comes before every start tag is not paired.
		If tagLocation IsNot Nothing Then endInitialTagStartIndex = tagLocation.StartPosition
		tagEndLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.blankifnodataend", endInitialTagStartIndex, True)
		' Only an end tag with no start tag at all is marked invalid here. Unpaired start tags
		' are handled in the loop below.
		If tagLocation IsNot Nothing OrElse tagEndLocation Is Nothing Then
			'This line of code is intentionally blank
		Else
			'we have found an end location but no start location
			SourceText = SourceText.Substring(0, tagEndLocation.StartPosition) & "#Invalid tag: " & tagEndLocation.GetTextAtLocationCleaned & " ... blankifnodatastart must be present before blankifnodataend in the same section/record#" & SourceText.Substring(tagEndLocation.EndPosition + 1)
		End If
		While tagLocation IsNot Nothing
			If tagEndLocation IsNot Nothing Then
				'Check that the next start has not been reached
				Dim nextStartcmdPosition As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.blankifnodatastart", tagLocation.StartPosition + 1, True)
				' A second start before the end means nested blocks. The first start tag is
				' replaced with an error message and its block is left in place.
				If Not nextStartcmdPosition Is Nothing AndAlso nextStartcmdPosition.StartPosition < tagEndLocation.StartPosition Then
					SourceText = SourceText.Substring(0, tagLocation.StartPosition) & "#Invalid tag: " & tagLocation.GetTextAtLocationCleaned & " ... blankifnodatastart must be followed by a blankifnodataend before creating another blankifnodatastart#" & SourceText.Substring(tagLocation.EndPosition + 1)
				Else
					'we now check whether a nextrecord comes before the end tag
					Dim nextrecordPosition As FENSALIXTagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.nextrecord", tagLocation.StartPosition + 1, True)
					' A nextrecord inside the block would cut a record in two, so the start
					' tag is replaced with an error message instead.
					If Not nextrecordPosition Is Nothing AndAlso nextrecordPosition.StartPosition < tagEndLocation.StartPosition Then
						SourceText = SourceText.Substring(0, tagLocation.StartPosition) & "#Invalid tag: " & tagLocation.GetTextAtLocationCleaned & " ... nextrecord must be outside of a blankifnodatastart and blankifnodataend command#" & SourceText.Substring(tagLocation.EndPosition + 1)
					Else
						'we remove the blankifnodatastart and all the data inbetween
						SourceText = SourceText.Substring(0, tagLocation.StartPosition) & SourceText.Substring(tagEndLocation.EndPosition + 1)
					End If
				End If
			Else
				'We have found a blankifnodataleft with no blankifnodataright in the same section/record
				SourceText = SourceText.Substring(0, tagLocation.StartPosition) & "#Invalid tag: " & tagLocation.GetTextAtLocationCleaned & " ... blankifnodataend must be present after blankifnodatastart in the same section/record#" & SourceText.Substring(tagLocation.EndPosition + 1)
			End If
			InitialStartIndex = tagLocation.StartPosition + 1
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.blankifnodatastart", InitialStartIndex, True)
			' Each further start tag is paired with the first end tag at or after it.
			If Not tagLocation Is Nothing Then tagEndLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd.blankifnodataend", tagLocation.StartPosition, True)
		End While


		'Remove all other tags outside of the cmd.tag format
		InitialStartIndex = 0
		' This generic cmd sweep must run last. It would otherwise remove the blankifnodata
		' markers before their blocks were cut out.
		tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd", InitialStartIndex, True)
		While tagLocation IsNot Nothing
			SourceText = tagLocation.ReplaceValueOfTag("")
			InitialStartIndex = tagLocation.StartPosition
			tagLocation = DocumentParser.GetLocationOfTagByStartText(SourceText, "cmd", InitialStartIndex, True)
		End While

		Return SourceText
	End Function


End Class
