' Imports data from database sources into the controller's data set, one OLEDB parser at a time.
' Each parser gets its own connection library from GetOLEDBConLib, which decides the source name
' and whether it is a query or a table. Validate and the import path both go through that method,
' so validation tests the same source the import would read. Rows are read one by one and passed
' to the parser. Errors are collected per row and the data is saved in batches when batching is
' on.
Imports System.Data.OleDb

Public Class CCCOLEDBImportController
    Inherits CCCbaseImportController

#Region " Constructor "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' The flag is OR-ed, so once any row passes (warnings allowed) it stays True for the rest of
    ''' the import.
    ''' </summary>
    Public Overridable Function ParseLineIntoDataTable(ByVal parser As CCCOLEDBImportParser, rdr As OleDbDataReader, OLEDBReaderColumnInfo As CCCOLEDBReaderColumnInfo, ByVal rowNumber As Integer) As CCCBrokenRulesList
        Dim rulesThis As CCCBrokenRulesList

        rulesThis = parser.ParseLineTextIntoDataTable(rdr, OLEDBReaderColumnInfo, rowNumber, Me.UniqueFileID)
        HasAtLeastOneRowBeenImported = HasAtLeastOneRowBeenImported Or rulesThis.IsAllValidAllowWarnings()
        Return rulesThis
    End Function

    ''' <summary>
    ''' Imports a database import source into the datatable
    ''' </summary>
    Protected Overrides Sub ImportFileIntoDataTable()
        CheckCancelCurrentImportForSession()

        Dim monProgressMonitor As CCCProgressMonitor = Nothing
        Dim intRowNumber As Integer = 0
        Dim OLEDBConInfo As CCCOLEDBBaseConnectionType

        OLEDBConInfo = Me.OLEDBConnectionType
        If OLEDBConInfo Is Nothing Then
            OLEDBConInfo = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition)
        End If

        Dim OLEDBConLib As CCCOLEDBConnectionLibrary = Nothing
        Dim OLEDBConnection As OleDbConnection = Nothing
        Dim OLEDBDataReader As OleDbDataReader = Nothing

        Try
            ' The 0–100 progress range is split evenly between parsers. For example, 3 parsers get
            ' 33 each.
            Dim intMultiplyValue As Integer = 100 \ ImportParsers.Count
            Dim intOffset As Integer = 0

            monProgressMonitor = ProgressMonitorList.Add("Parsing Database Source", True)

            For Each parserBase As CCCbaseImportParser In ImportParsers
                CheckCancelCurrentImportForSession()

                Dim parser As CCCOLEDBImportParser

                parser = TryCast(parserBase, CCCOLEDBImportParser)
                If parser Is Nothing Then
                    Throw New CCCTechnicalException("Import parser type specified does not support text files:" + parserBase.GetType().Name)
                End If

                ' Each parser opens its own connection and reader. The loop closes them at the end
                ' of the iteration, and Finally closes the ones from the current iteration if the
                ' loop is left early.
                OLEDBConLib = Me.GetOLEDBConLib(OLEDBConInfo, parser)
                OLEDBConnection = OLEDBConLib.CreateOLEDBConnection()
                OLEDBDataReader = OLEDBConLib.CreateOLEDBCommandForData(OLEDBConnection).ExecuteReader()

                Dim intRowCount As Integer? = OLEDBConLib.FindRowCount()

                Dim OLEDBReaderColumnInfo As CCCOLEDBReaderColumnInfo = OLEDBConLib.GetDataReaderColumns(OLEDBDataReader)

                CheckCancelCurrentImportForSession()

                intRowNumber = 0

                Do While OLEDBDataReader.Read()
                    CheckCancelCurrentImportForSession()
                    intRowNumber += 1
                    Dim rulesCurrent As CCCBrokenRulesList

                    rulesCurrent = ParseLineIntoDataTable(parser, OLEDBDataReader, OLEDBReaderColumnInfo, intRowNumber)
                    HasAtLeastOneRowBeenImported = HasAtLeastOneRowBeenImported Or rulesCurrent.IsAllValidAllowWarnings()

                    If intRowCount.HasValue Then
                        ' Progress is the completed parsers' share plus this parser's fraction.
                        ' For example, with 2 parsers (50 each), row 30 of 60 in the second parser
                        ' gives 25 + 50 = 75. Without a row count, progress stays at the parser's
                        ' starting offset.
                        monProgressMonitor.UpdateProgress(CByte(CByte((intRowNumber / intRowCount.Value) * intMultiplyValue) + (intOffset * intMultiplyValue)), "Parsing Database Source Data", 100)
                    Else
                        monProgressMonitor.UpdateProgress(CByte(intOffset * intMultiplyValue), "Parsing Database Source Data", 100)
                    End If

                    ' Only if there are errors, add this info to the ImportErrors list
                    If Not CCCBrokenRulesList.GetRulesAreAllValid(rulesCurrent) Then
                        ' Row text is only built for failing rows, and the error is recorded under
                        ' this parser's destination name.
                        Dim LineTextForRow As String = parser.GetLineTextForRow(OLEDBDataReader, OLEDBReaderColumnInfo, intRowNumber)
                        ImportErrorsIndividualLines.AddErrors(intRowNumber, LineTextForRow, parserBase.DestinationName, rulesCurrent)

                        If ImportErrorsIndividualLines.Count >= MaxErrorsBeforeAbort Then
                            ' This exception is caught by the outer Catch, which records it in
                            ' ImportErrorsSummary with the current row number.
                            Throw New CCCBusinessException("The Maximum number of errors was exceeded whilst parsing the Database Source Data.", Nothing)
                        End If
                    End If

                    ' Every 100 rows, check to see if the parse has been cancelled.
                    If intRowNumber Mod 100 = 0 AndAlso IsCancellationPending Then
                        ' Returning here skips the remaining batch save, but Finally still closes
                        ' the reader and connection and completes the progress task.
                        Return
                    End If

                    ' With a batch size of 1000 and 2500 rows, saves happen at rows 1000 and 2000.
                    ' The last 500 rows are saved after the loop.
                    If intRowNumber Mod ImportBatchSize = 0 AndAlso ImportDataInBatches Then
                        DataSet.Save()
                        ' By this point in time we should have cleared out all the ids and all references to this will have
                        ' been taken out so it is safe to clear down the following all rows in the database will be
                        ' stored to the database table.
                        DataSet.Clear()
                    End If
                Loop

                CheckCancelCurrentImportForSession()

                If ImportDataInBatches Then
                    DataSet.Save()
                    ' By this point in time we should have cleared out all the ids and all references to this will have
                    ' been taken out so it is safe to clear down the following all rows in the database will be
                    ' stored to the database table.
                    DataSet.Clear()
                End If

                intOffset += 1
                If monProgressMonitor.ProgressPercent <> intOffset * intMultiplyValue Then
                    monProgressMonitor.UpdateProgress(CByte(intOffset * intMultiplyValue), "Parsing Database Source Data", 100)
                End If

                OLEDBConLib.CloseDataReaderIfOpen(OLEDBDataReader)
                OLEDBConLib.CloseConnectionIfOpen(OLEDBConnection)

                CheckCancelCurrentImportForSession()
            Next

        Catch ex As Exception
            ' Any failure, including the error-limit exception, ends the import and is recorded
            ' here. Apart from what the canceller call does, the exception is not rethrown, so
            ' callers see the failure through ImportErrorsSummary.
            ImportErrorsSummary.Add(String.Format("Error occurred during import of row {0} of Database Source Data: {1}", intRowNumber, ex.Message), EnforcementLevel.StrictEnforcement)
            CCCTrace.TraceMessage("Error occurred during import of Database Source Data: {0}", ex)

            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
        Finally
            If OLEDBConLib IsNot Nothing Then
                OLEDBConLib.CloseDataReaderIfOpen(OLEDBDataReader)
                OLEDBConLib.CloseConnectionIfOpen(OLEDBConnection)
            End If
            If monProgressMonitor IsNot Nothing Then
                monProgressMonitor.SetTaskToComplete()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Controller-level overrides apply whenever ImportParsers holds at least one parser. An empty
    ''' override string falls back to the line format's OLEDBSource. The source type falls back to
    ''' Query only when OLEDBMethod is exactly "Query", and to TableName otherwise.
    ''' </summary>
    Protected Overridable Function GetOLEDBConLib(OLEDBConnectionInfo As CCCOLEDBBaseConnectionType, OLEDBParser As CCCOLEDBImportParser) As CCCOLEDBConnectionLibrary
        Dim OLEDBConLib As CCCOLEDBConnectionLibrary
        OLEDBConLib = New CCCOLEDBConnectionLibrary(OLEDBConnectionInfo)
        Dim blnAreMultipleOLEDBSources As Boolean = (Me.ImportParsers.Count > 0)

        If blnAreMultipleOLEDBSources AndAlso Len(Me.OLEDBSourceOverride) > 0 Then
            OLEDBConLib.Source = Me.OLEDBSourceOverride
        Else
            OLEDBConLib.Source = OLEDBParser.LineFormatDefinition.OLEDBSource
        End If

        If blnAreMultipleOLEDBSources AndAlso Me.IsOLEDBQueryOverride.HasValue Then
            If Me.IsOLEDBQueryOverride.Value Then
                OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query
            Else
                OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
            End If
        Else
            If OLEDBParser.LineFormatDefinition.OLEDBMethod IsNot Nothing AndAlso OLEDBParser.LineFormatDefinition.OLEDBMethod = "Query" Then
                OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.Query
            Else
                OLEDBConLib.SourceType = CCCOLEDBConnectionLibrary.ParameterTypeEnum.TableName
            End If
        End If

        Return OLEDBConLib
    End Function

    Public Overrides Function Validate() As CCCBrokenRulesList
        Dim rulesAll As New CCCBrokenRulesList

        CheckCancelCurrentImportForSession()

        ' If the parsers were not set up yet, Validate builds them only for this check and clears
        ' them in Finally, so the list is left as it was found.
        Dim blnImportParserInitialised As Boolean = (Me.ImportParsers.Count > 0)
        Try
            If Not blnImportParserInitialised Then
                Me.Initialise_ImportParsers()
            End If

            Dim OLEDBConInfo As CCCOLEDBBaseConnectionType
            OLEDBConInfo = Me.OLEDBConnectionType
            If OLEDBConInfo Is Nothing Then
                OLEDBConInfo = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition)
            End If

            For Each parser As CCCbaseImportParser In Me.ImportParsers
                rulesAll.AppendRules(ValidateParser(OLEDBConInfo, parser))

                CheckCancelCurrentImportForSession()
            Next
        Catch ex As Exception
            Throw
        Finally
            If Not blnImportParserInitialised Then
                Me.ImportParsers.Clear()
            End If
        End Try

        Return rulesAll
    End Function

    Protected Overridable Function ValidateParser(OLEDBConnectionInfo As CCCOLEDBBaseConnectionType, parser As CCCbaseImportParser) As CCCBrokenRulesList
        Dim OLEDBParser As CCCOLEDBImportParser

        OLEDBParser = TryCast(parser, CCCOLEDBImportParser)
        If OLEDBParser Is Nothing Then
            Throw New CCCTechnicalException("Import parser type specified does not support text files:" + parser.GetType().Name)
        End If

        Dim OLEDBConLib As CCCOLEDBConnectionLibrary
        OLEDBConLib = Me.GetOLEDBConLib(OLEDBConnectionInfo, OLEDBParser)
        ' Validation opens no reader here. It tests the connection type, source type and source
        ' chosen by GetOLEDBConLib.
        Return CCCOLEDBConnectionLibrary.TestQueryOrTable(OLEDBConLib.ConnectionType, OLEDBConLib.SourceType, OLEDBConLib.Source)
    End Function

    ''' <summary>
    ''' Nothing is cleared here whatever blnClearTempData says; the call only checks for
    ''' cancellation.
    ''' </summary>
    Public Overrides Sub CloseImport(blnClearTempData As Boolean)
        CheckCancelCurrentImportForSession()
    End Sub

#End Region

End Class
