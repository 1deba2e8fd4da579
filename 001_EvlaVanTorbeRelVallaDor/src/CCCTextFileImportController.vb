' Imports a text file, either delimited or fixed width, into the base controller's dataset line by
' line. Initialise opens the source path as a read-only stream, and that stream is shared by every
' later step. Validate reads the first line and rewinds, then checks that line against the
' definition's header pattern or against the expected field count. ImportFileIntoDataTable reads
' each row with ReadLine and picks a parser per line with FindImportParser. ParseLineIntoDataTable
' then parses the line, per-line errors are collected, and data is saved in batches. CloseImport
' closes the stream and can clear temp data. Cancellation is checked between most steps so a long
' import can be stopped.
Imports EvlaVan.Runtime.BusinessLogic._LiveListBase
Imports System.Text
Public Class CCCTextFileImportController
    Inherits CCCbaseImportController
    Private m_FileToImport As System.IO.Stream
    Public Sub New()
        MyBase.New()
    End Sub

    Public ReadOnly Property FileToImport() As System.IO.Stream
        Get
            Return (m_FileToImport)
        End Get
    End Property
    ''' <summary>
    ''' The OLEDB arguments are ignored and passed to the base as Nothing, since the source is a
    ''' file path. The opened stream stays open until the import reader or CloseImport closes it.
    ''' </summary>
    Public Overrides Sub Initialise(ByVal Source As String, ByVal ImportDefinition As CCCFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal OLEDBSourceOverride As String, ByVal blnISOLEDBQueryOverride As Boolean?)
        MyBase.Initialise(Source, ImportDefinition, Nothing, Nothing, Nothing)
        m_FileToImport = New System.IO.FileStream(Source, System.IO.FileMode.Open, System.IO.FileAccess.Read)
        ' Validate reads the first line and then rewinds, so a stream that cannot seek is rejected
        ' here, before any work starts.
        CCCCheck.CheckCondition(FileToImport.CanSeek, "Import Stream must support seeking (This is so importer can check file is valid before importing)")
    End Sub
    Public Overrides Function Validate() As CCCBrokenRulesList
        ' Rewind first because an earlier read may have moved the position.
        FileToImport.Position = 0
        Dim strRowDelimiter As String = ImportDefinitionRow.RowDelimiter
        ' An empty row delimiter falls back to CRLF, because ReadLine rejects an empty delimiter.
        If Len(strRowDelimiter) = 0 Then strRowDelimiter = vbCrLf
        ' The file's encoding is determined from the source path and passed to the reader, so the
        ' first line is decoded the same way as in ImportFileIntoDataTable.
        Dim FirstLineOfFile As String = ReadLine(New System.IO.StreamReader(FileToImport, CCCFileEncodingLibrary.GetFileEncoding(Source)), strRowDelimiter, ImportDefinitionRow.TextQualifier)
        ' must re-set, as importer might serialize during validation and expect to pick ip here
        FileToImport.Position = 0
        ' The rules from the base validation and the rules from the first-line check are merged
        ' into one list for the caller.
        Dim objBrokenRulesList As CCCBrokenRulesList = New CCCBrokenRulesList(GetUserProps)
        objBrokenRulesList.AppendRules(MyBase.Validate)
        objBrokenRulesList.AppendRules(ValidateFirstLineOfFile(FirstLineOfFile, ImportDefinition))
        Return objBrokenRulesList
    End Function
    ''' <summary>
    ''' Check that the firstline of the file is correct (IE is expected type of file to import)
    ''' </summary>
    ''' <param name="FirstLineOfFile"></param>
    ''' <param name="dst">The current import definition</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ValidateFirstLineOfFile(ByVal FirstLineOfFile As String, ByVal dst As CCCFileImportDefinitionDataSet) As CCCBrokenRulesList
        Dim objBrokenRulesList As CCCBrokenRulesList = New CCCBrokenRulesList(GetUserProps)
        ' Only the first import definition row is consulted; a non-empty FirstLineFormat takes
        ' priority over the field-count check below.
        Dim strHeaderFormat As String = dst.ImportDefinition.Item(0).FirstLineFormat
        If Len(strHeaderFormat) > 0 Then
            If Not CCCStringLibrary.DoesTextMatchPattern(FirstLineOfFile, strHeaderFormat) Then
                objBrokenRulesList.Add("The file does not appear to be of the correct format (The first line of the file is not formatted as expected for a '" & dst.ImportDefinition(0).FileImportDefinitionName & "' file)")
            End If
        Else
            'We just need to now check that every field in the connector is mapped
            If dst.LineFormats.Count = 1 Then
                Dim dllLineFormat As CCC_FileImportDefinition_LineFormatRow = dst.LineFormats(0)
                If IsLineFormatDelimitedFile(dllLineFormat) Then
                    Dim intNumFields As Integer = dst.Fields.Count
                    'We use a dummy BrokenRulesList here as we just want to get a count of the number of fields, and don't really care about errors
                    Dim objNumFieldsBrokenRulesList As New CCCBrokenRulesList
                    Dim TextQualifierString As String = dst.ImportDefinition(0).TextQualifier
                    ' A double quote is used as the text qualifier when none is configured.
                    If Len(TextQualifierString) = 0 Then TextQualifierString = """"
                    Dim strFields() As String = CCCDelimitedFileImportParser.ParseDelimited(FirstLineOfFile, dst.ImportDefinition(0).FieldDelimiter, TextQualifierString, objNumFieldsBrokenRulesList, intNumFields)
                    ' For example, if five fields are defined and the first line is a,b,c, three
                    ' values come back and the rule reads "Expected:5, Actual: 3".
                    If strFields.Length <> intNumFields Then
                        objBrokenRulesList.Add("File type cannot import the selected file type as it does not have the correct number of fields (Expected:" & intNumFields.ToString & ", Actual: " & strFields.Length.ToString & ")")
                    End If
                End If
            End If
        End If
        CheckCancelCurrentImportForSession()
        Return objBrokenRulesList
    End Function
    Public Function IsLineFormatDelimitedFile(ByVal lfRow As CCC_FileImportDefinition_LineFormatRow) As Boolean
        ' A parser is built from the line format only to test its type; parsers derived from the
        ' delimited parser also count, and a Nothing parser gives False.
        Dim objImportParser As CCCbaseImportParser = CreateImportParser(lfRow)
        'Rev 1.0.117 - Added support for Delimited Importers
        If objImportParser IsNot Nothing AndAlso
                (
                    objImportParser.GetType Is GetType(CCCDelimitedFileImportParser) OrElse objImportParser.GetType.IsSubclassOf(GetType(CCCDelimitedFileImportParser))
                ) Then

            Return True
        Else
            Return False
        End If
    End Function
    Public Function IsLineFormatFixedWidthFile(ByVal lfRow As CCC_FileImportDefinition_LineFormatRow) As Boolean
        ' Same type test as IsLineFormatDelimitedFile, but for the fixed-width parser and its
        ' subclasses.
        Dim objImportParser As CCCbaseImportParser = CreateImportParser(lfRow)
        If objImportParser IsNot Nothing AndAlso (
                                                  (objImportParser.GetType Is GetType(CCCFixedWidthFileImportParser) OrElse objImportParser.GetType.IsSubclassOf(GetType(CCCFixedWidthFileImportParser))
                                                   )
                                                 ) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Parses the whole stream from its current position, which Validate leaves at zero. Errors on
    ''' individual lines are collected until MaxErrorsBeforeAbort is reached. A failure ends parsing
    ''' and is recorded in ImportErrorsSummary.
    ''' </summary>
    Protected Overrides Sub ImportFileIntoDataTable()
        Dim objParseProgress As CCCProgressMonitor = Nothing
        Dim r As System.IO.StreamReader = Nothing
        Dim intCurrentLine As Integer = 0
        Dim strRowDelimiter As String = ImportDefinitionRow.RowDelimiter
        Dim strTextQualifier As String = ImportDefinitionRow.TextQualifier
        If Len(strRowDelimiter) = 0 Then
            strRowDelimiter = vbCrLf
        End If
        Try
            Dim brkLine As CCCBrokenRulesList
            CheckCancelCurrentImportForSession()
            r = New System.IO.StreamReader(FileToImport, CCCFileEncodingLibrary.GetFileEncoding(Source))
            'Rev 1.0.5 - Changed to progress task so it shows percent complete
            objParseProgress = ProgressMonitorList.Add("Parsing file", True)
            ' Peek returns -1 at end of stream, which ends the loop.
            While r.Peek() >= 0
                CheckCancelCurrentImportForSession()
                intCurrentLine += 1
                Dim strLineText As String = ReadLine(r, strRowDelimiter, strTextQualifier)
                CheckCancelCurrentImportForSession()
                Dim objImportParser As CCCbaseTextFileImportParser = FindImportParser(strLineText)
                'Rev 1.0.107 - Added destination to Error reporting
                Dim strDestination As String
                ' The destination is kept only for error reporting; it is Nothing when no parser
                ' matched the line.
                If objImportParser Is Nothing Then strDestination = Nothing Else strDestination = objImportParser.DestinationName
                brkLine = ParseLineIntoDataTable(objImportParser, strLineText, intCurrentLine)
                'Rev 1.0.5 - Changed to progress task so it shows percent complete
                objParseProgress.UpdateProgress(CByte((r.BaseStream.Position / r.BaseStream.Length) * 100), "Parsing file", 100)
                If Not CCCBrokenRulesList.GetRulesAreAllValid(brkLine) Then
                    'Line was invalid
                    ImportErrorsIndividualLines.AddErrors(intCurrentLine, strLineText, strDestination, brkLine)
                    ' The thrown exception is caught below, so reaching the error limit ends
                    ' parsing with a summary entry naming the current line.
                    If ImportErrorsIndividualLines.Count >= MaxErrorsBeforeAbort Then
                        Throw New CCCBusinessException("The Maximum number of errors was exceeded whilst parsing the file.", Nothing)
                    End If
                End If
                ' Cancellation is only polled every 100 lines. Exit Sub still runs the Finally
                ' block, but skips the final batch save below.
                If intCurrentLine Mod 100 = 0 AndAlso Me.IsCancellationPending Then
                    Exit Sub
                Else
                    ' Every ImportBatchSize lines the dataset is saved and cleared, so memory
                    ' holds at most one batch of rows.
                    If (intCurrentLine Mod ImportBatchSize = 0) AndAlso ImportDataInBatches Then
                        Me.DataSet.Save()
                        Me.DataSet.Clear()
                    End If
                End If
                CheckCancelCurrentImportForSession()
            End While

            If ImportDataInBatches Then
                Me.DataSet.Save()
                Me.DataSet.Clear()
            End If

            'Rev 1.0.53 - Do another cancel check here incase some records haven't been saved yet (with ImportDataInBatches)
            CheckCancelCurrentImportForSession()
        Catch ex As Exception
            'Rev 1.0.40 - Give Importer the error details
            ImportErrorsSummary.Add(String.Format("Error occurred during import of line {0} of file: {1}", intCurrentLine, ex.Message), EnforcementLevel.StrictEnforcement)
            'Rev 1.0.107 - Add full error detail to trace
            CCCTrace.TraceMessage("Error occurred during import of file: {0}", ex)

            ' Only cancellation exceptions propagate. Any other exception stops here, and the
            ' summary entry and trace message are what report it.
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        Finally
            If r IsNot Nothing Then
                ' Closing the reader also closes FileToImport, so the stream cannot be read again
                ' after an import.
                r.Close()
            End If
            If objParseProgress IsNot Nothing Then
                objParseProgress.SetTaskToComplete()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reads one logical row. With CRLF and no qualifier it uses StreamReader.ReadLine, which also
    ''' splits on a lone CR or LF. Otherwise it reads char by char, and a qualifier toggles a quoted
    ''' state in which delimiters are kept as data. With delimiter | and qualifier ", the input
    ''' "a|b"|c yields "a|b" with its quotes, and the next call yields c.
    ''' </summary>
    Public Shared Function ReadLine(ByVal r As System.IO.StreamReader, ByVal RowDelimiter As String, ByVal TextQualifier As String) As String
        CCCCheck.CheckCondition(Len(RowDelimiter) > 0, "RowDelimiter.Length > 0")
        If RowDelimiter = vbCrLf AndAlso Len(TextQualifier) = 0 Then
            'This is the most common case, so simple one-liner for maximum speed
            Return r.ReadLine
        Else
            Dim DelimiterChars() As Char = RowDelimiter.ToCharArray
            Dim TextQualifierChars() As Char = TextQualifier.ToCharArray
            Dim blnIsTextQualified As Boolean = False
            Dim sbRowBuilder As New StringBuilder()
            While r.Peek >= 0
                Dim chrNext As Char = ChrW(r.Read)
                sbRowBuilder.Append(chrNext)
                ' Without a qualifier, the row ends at the first place the built text ends with
                ' the delimiter.
                If TextQualifierChars.Length = 0 Then
                    'No text qualifier is set
                    If IsEndOfCharsMatching(sbRowBuilder, DelimiterChars) Then
                        'There is a delimiter set, and we've now found it!
                        sbRowBuilder.Length = sbRowBuilder.Length - DelimiterChars.Length 'Remove delimiter
                        Exit While
                    Else
                        Continue While
                    End If
                Else
                    'If text qualifier is set
                    If IsEndOfCharsMatching(sbRowBuilder, TextQualifierChars) Then
                        ' A qualifier match flips the quoted state and skips the delimiter check
                        ' for that character; a doubled qualifier toggles twice and leaves the
                        ' state unchanged.
                        blnIsTextQualified = Not blnIsTextQualified
                    Else
                        ' The delimiter only ends the row outside quotes; at end of stream
                        ' whatever has been collected is returned without a delimiter.
                        If Not blnIsTextQualified AndAlso IsEndOfCharsMatching(sbRowBuilder, DelimiterChars) Then
                            sbRowBuilder.Length = sbRowBuilder.Length - DelimiterChars.Length 'Remove delimiter
                            Exit While
                        End If
                    End If
                End If
            End While
            Return sbRowBuilder.ToString
        End If
    End Function
    ''' <summary>
    ''' Compares the last characters of the builder with the given chars. For a builder holding abc
    ''' followed by CR LF, and the delimiter CR LF, positions 3 and 4 are compared.
    ''' </summary>
    Protected Friend Shared Function IsEndOfCharsMatching(ByVal sb As StringBuilder, ByVal EndCharsToMatch() As Char) As Boolean
        CCCCheck.CheckCondition(EndCharsToMatch.Length > 0, "Must be at least one char to match on for row delimiter")
        ' A builder shorter than the pattern cannot end with it.
        If EndCharsToMatch.Length > sb.Length Then
            'Not enough chars in stringbuilder to match - so cant be end chars yet
            Return False
        Else
            'Check each char matches
            For intIndex = 0 To EndCharsToMatch.Length - 1
                Dim chrSbToCheck As Char = sb.Chars((sb.Length - EndCharsToMatch.Length) + intIndex)
                Dim chrEndCharsToMatch As Char = EndCharsToMatch(intIndex)
                If chrSbToCheck <> chrEndCharsToMatch Then
                    Return False
                End If
            Next
            Return True
        End If
    End Function
    Protected Overridable Function ParseLineIntoDataTable(ByVal parser As CCCbaseTextFileImportParser, ByVal lineText As String, ByVal lineNumber As Integer) As CCCBrokenRulesList
        If lineNumber = 1 AndAlso Me.ImportDefinitionRow.IncludesRowHeader Then
            'Skip the header line for now
            Return Nothing
        End If
        If parser Is Nothing Then
            Dim brlTemp As New CCCBrokenRulesList(GetUserProps)
            brlTemp.Add("Line not imported (Ignored due to not matching a specified line format)", EnforcementLevel.WarningEnforcement)
            Return brlTemp
        Else
            If parser.LineFormatDefinition.IgnoreLine Then
                Return Nothing
            Else
                Dim brkLine As CCCBrokenRulesList = parser.ParseLineTextIntoDataTable(lineText, lineNumber, UniqueFileID)
                ' Once any line parses valid (warnings allowed), the flag stays True for the rest
                ' of the import.
                HasAtLeastOneRowBeenImported = HasAtLeastOneRowBeenImported OrElse brkLine.IsAllValidAllowWarnings
                Return brkLine
            End If
        End If
    End Function

    Protected Overridable Function FindImportParser(ByVal lineText As String) As CCCbaseTextFileImportParser
        ' With a single parser the line format is optional; if it is set and the line does not
        ' match, Nothing is returned so the line is reported as unmatched.
        If ImportParsers.Count = 1 Then
            Dim parser As CCCbaseImportParser = ImportParsers(0)
            Dim textFileParser As CCCbaseTextFileImportParser = TryCast(parser, CCCbaseTextFileImportParser)
            If textFileParser Is Nothing Then
                ' A parser that is not a text-file parser cannot handle lines, so this is treated
                ' as a configuration error.
                Throw New CCCTechnicalException("Import parser type specified does not support text files:" & parser.GetType.Name)
            End If
            If Len(textFileParser.LineFormatDefinition.LineFormat) > 0 Then
                'line format is set in table - so check it
                If Not CCCStringLibrary.DoesTextMatchPattern(lineText, textFileParser.LineFormatDefinition.LineFormat) Then
                    'no import parser required as line format not matched (ignore line - leave textFileParser as Nothing - for backwards compatibility)
                    textFileParser = Nothing
                End If
            Else
                'if line format is not in table, then it is not supported for multiple import parsers
            End If
            Return textFileParser
        Else
            'Find line format that matches the lineText
            For Each parser As CCCbaseImportParser In ImportParsers
                If Len(parser.LineFormatDefinition.LineFormat) <> 0 Then
                    If CCCStringLibrary.DoesTextMatchPattern(lineText, parser.LineFormatDefinition.LineFormat) Then
                        'Rev 1.0.112 - Add Delimited import
                        Dim textFileParser As CCCbaseTextFileImportParser = TryCast(parser, CCCbaseTextFileImportParser)
                        If TypeOf parser Is CCCbaseTextFileImportParser Then
                            Return textFileParser
                        Else
                            Throw New CCCTechnicalException("Import parser type specified does not support text files:" & parser.GetType.Name)
                        End If
                    Else
                        parser = Nothing
                    End If
                Else
                    Throw New CCCTechnicalException("LineFormatDefinition.LineFormat cannot be blank if more than one Import Destination is defined")
                End If
            Next
            ' No pattern matched, so the caller treats the line as unmatched.
            Return Nothing
        End If
    End Function
    Public Overrides Sub CloseImport(ByVal blnClearTempData As Boolean)
        ' The stream may already be closed by the import reader; closing it again is allowed for
        ' file streams.
        If FileToImport IsNot Nothing Then
            FileToImport.Close()
        End If
        CheckCancelCurrentImportForSession()
        ' Temp data is cleared only when requested, a definition row is loaded and the import uses
        ' temp tables.
        If blnClearTempData Then
            If ImportDefinitionRow IsNot Nothing Then
                If Me.UsesTempTables Then
                    'Rev 1.0.63 - Always delete temp data for this import once it is closed
                    ClearTempData()
                    CheckCancelCurrentImportForSession()
                End If
            End If
        End If
    End Sub
End Class
