Imports System.Xml.XPath
Imports System.IO
Imports System.Xml

''' <summary>
''' Imports data from an Xml file into a dataset 
''' </summary>
''' <remarks>
''' 
''' </remarks>
Public Class CCCXMLImportController
  Inherits CCCbaseImportController

  Private m_FileToImport As Stream
  Private m_NamespaceManager As XmlNamespaceManager

  Public Overrides Sub Initialise(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal OLEDBSourceOverride As String, ByVal blnISOLEDBQueryOverride? As Boolean)
    ' The connection type, source override and query override do not apply to a file source and
    ' are not passed on.
    MyBase.Initialise(Source, ImportDefinition, Nothing, Nothing, Nothing)

    'Set up the file for importing
    'Throws a caught exception if the file is not an Xml file.
    m_FileToImport = New FileStream(Source, FileMode.Open, FileAccess.Read)
  End Sub

  ''' <summary>
  ''' Returns the file to import, once it has been initialised
  ''' </summary>
  ''' <remarks></remarks>
  Public ReadOnly Property FileToImport() As Stream
    Get
      Return m_FileToImport
    End Get
  End Property

  ''' <summary>
  ''' Returns a XmlNamespaceManager that can be used to give prefixes and namespaces to Xpath references
  ''' </summary>
  ''' <value></value>
  ''' <remarks>
  ''' If you have a schema with a namespace, and xmlns for it, you add the xmlns to it in the namespace manager,
  ''' then:
  '''  1) Add the xmlns as the prefix (e.g. x or with two namespaces 1x and 2x)
  '''  2) Then add to the element names in the xpath expression, the prefix for each element from the correct xmlns.
  ''' 
  ''' If your namespace is blank, then it will be the default, and the prefix should be left blank.
  ''' </remarks>
  Public ReadOnly Property NamespaceManager() As XmlNamespaceManager
    Get
      'Ensure that the namespace manager is created
      If m_NamespaceManager Is Nothing Then
        ' Built once on first use, which is the only time AddNamespaces runs. The same manager
        ' serves the reader, record selection and every field lookup.
        m_NamespaceManager = New XmlNamespaceManager(New NameTable())

        'Add any namespaces to the namespace manager that are required
        AddNamespaces(m_NamespaceManager)
      End If
      Return m_NamespaceManager
    End Get
  End Property

  ''' <summary>
  ''' Add any namespaces to the namespace manager that are required.
  ''' </summary>
  ''' <param name="manager"></param>
  ''' <remarks>If a subclass overrides this, then it should also call the base class's method too</remarks>
  Protected Overridable Sub AddNamespaces(ByVal manager As XmlNamespaceManager)
  End Sub

  ''' <summary>
  ''' Checks whether the current import is valid
  ''' </summary>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Overrides Function Validate() As FENSALIXBrokenRulesList
    Dim rules As New FENSALIXBrokenRulesList
    rules.AppendRules(MyBase.Validate)

    'Check whether we need to stop the current import for some reason (set in the configuration flow)
    CheckCancelCurrentImportForSession()

    Return rules
  End Function

  ''' <summary>
  ''' Imports the file into the (previously initialised) dataset
  ''' </summary>
  ''' <remarks></remarks>
  Protected Overrides Sub ImportFileIntoDataTable()

    Dim fragment As XPathDocument
    Dim importProgress As FENSALIXProgressMonitor = Nothing
    Dim rowNumber As Integer = 0
    Dim XMLParser As CCCXMLImportParser
    Dim fullReader As XmlReader = Nothing

    Try
      ' Integer division: with 3 parsers each one adds 33, so progress ends at 99, not 100. With
      ' no parsers this divides by zero, and the Catch below records that as an import error.
      Dim intProgressPerParser As Integer = 100 \ ImportParsers.Count
      Dim intImportProgressCount As Integer = 0

      'Add and start the progress monitor
      importProgress = ProgressMonitorList.Add("Parsing file", True)

      'Loop through all import parsers...
      For Each Parser As CCCbaseImportParser In ImportParsers
        'Check if we've been cancelled
        CheckCancelCurrentImportForSession()

        ' Each parser rereads the whole file from the start with a fresh reader, so the stream
        ' must stay seekable and open between parsers.
        FileToImport.Position = 0 ' Reset the stream
        fullReader = CreateXMLReader(FileToImport)
        XMLParser = TryCast(Parser, CCCXMLImportParser)
        If XMLParser Is Nothing Then Throw New FENSALIXTechnicalException("Import parser type specified does not support Xml files:" & Parser.GetType.Name)

        Dim xpath As String = PrepareXPathExpression(XMLParser.LineFormatDefinition.XmlXpathForRecord)
        Dim topLevelElement As String = XMLParser.LineFormatDefinition.XmlTopParentElement

        ' Thanks to the Configuration code Top Level Element and XPATH should be set to represent the same thing by the time we get here.

        If Len(topLevelElement) = 0 Then
          'Here we just run the xpath over the whole doc.
          fragment = New XPathDocument(fullReader)
          'Import the data
          ImportXmlFragmentIntoDataTable(rowNumber, XMLParser, xpath, fragment)
          'Check if we've been cancelled
          CheckCancelCurrentImportForSession()
        Else
          'Here we extract parts of the Xml file based on the top level element tag
          'Then for each part (fragment) we run the xpath on it
          'This results in the Xpath getting run initially on a very small fragment, rather than the whole (possibly huge) document
          While fullReader.ReadToFollowing(topLevelElement)
            ' ReadSubtree limits each XPathDocument to one top-level element and its
            ' descendants. Once that subtree is read, fullReader sits on the element's end tag.
            ' ReadToFollowing then resumes after it, so a same-named element nested inside is
            ' not visited as a fragment of its own.
            fragment = New XPathDocument(fullReader.ReadSubtree())
            'Import the data
            ImportXmlFragmentIntoDataTable(rowNumber, XMLParser, xpath, fragment)
            'Check if we've been cancelled
            CheckCancelCurrentImportForSession()
          End While
        End If

        'If the parser imports the data in batches, then after the parser has finished, we can save the data
        If ImportDataInBatches Then
          'This will save the data if we have any...
          DataSet.Save()
          'Ensure that the current datatable is now cleared to free up some resources
          DataSet.Clear()
        End If

        'Update the progress
        intImportProgressCount += 1
        'Only update progress if the percent has changed (otherwise we risk putting too many updates onto the queue
        If importProgress.ProgressPercent <> intImportProgressCount * intProgressPerParser Then _
          importProgress.UpdateProgress(CByte(intImportProgressCount * intProgressPerParser), "Parsing XML File", CByte(100))

        'Check if we've been cancelled
        CheckCancelCurrentImportForSession()
      Next Parser

    Catch ex As Exception
      ' Every exception except cancellation stops here, including the error limit and a non-XML
      ' parser. It is recorded in the summary and trace but not rethrown, so ImportErrorsSummary
      ' is the only sign of failure to the caller.
      ImportErrorsSummary.Add(String.Format("Error occurred during import of file: {0}", ex.Message), EnforcementLevel.StrictEnforcement)
      FENSALIXTrace.TraceMessage("Error occurred during import of file: {0}", ex.ToString)
      'Rethrow if this is caused by the import being cancelled (to ensure that this isn't swallowed by any error handling...)
      FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
    Finally
      ' XmlReaderSettings leaves CloseInput False, so closing the reader does not close
      ' FileToImport; CloseImport closes it.
      If fullReader IsNot Nothing Then fullReader.Close()
      'No lock trying to release the File as it is disposed after the function has run.
      If importProgress IsNot Nothing Then importProgress.SetTaskToComplete()
    End Try

  End Sub

  ''' <summary>
  ''' Create an XML reader for the import file
  ''' </summary>
  ''' <param name="input"></param>
  ''' <returns>The reader</returns>
  ''' <remarks></remarks>
  Protected Overridable Function CreateXMLReader(ByVal input As Stream) As XmlReader
    'Create Xml reader settings
    ' - Ensures that the file is in Xml format
    Dim settings As New XmlReaderSettings()
    ' Document conformance requires a single root element, so a non-XML or multi-root file fails
    ' on the first read inside the parser loop.
    settings.ConformanceLevel = ConformanceLevel.Document

    'Create the Xml parser context
    Dim context As New XmlParserContext(Nothing, NamespaceManager, Nothing, XmlSpace.None)
    ' The context hands NamespaceManager to the reader, so prefixes registered in AddNamespaces
    ' resolve while parsing as well as in record and field paths.
    Return XmlReader.Create(input, settings, context)
  End Function

  ''' <remarks>
  ''' A line is merely a 'record' detected by the Xpath
  ''' </remarks>
  Protected Overridable Sub ImportXmlFragmentIntoDataTable(ByRef rowNumber As Integer, ByVal XMLParser As CCCXMLImportParser, ByVal XmlXpathForRecord As String, ByVal XmlFragment As XPathDocument)
    ' Shortened the non fragmented value in a move to faster import and less error if the file is large
    ' Instead of just returning a list of Lines (records) the new iterator will be looped through in sequence
    Dim Iterator As XPathNodeIterator = GetFragmentNodeIterator(XmlXpathForRecord, XmlFragment)

    While Iterator.MoveNext
      ' rowNumber is ByRef and is incremented inside this call, so it counts every record across
      ' fragments and parsers. The Mod checks below therefore see 1-based counts: with
      ' ImportBatchSize 500, saves follow records 500, 1000 and so on. ImportBatchSize must be
      ' non-zero even when batching is off, because the Mod is evaluated before
      ' ImportDataInBatches. Exit While on cancellation returns without throwing; the caller's
      ' next CheckCancelCurrentImportForSession raises it.
      Dim rules As FENSALIXBrokenRulesList = ParseLineIntoDataTable(rowNumber, XMLParser, Iterator)
      'Check for invalid records
      'Now correctly use GetRulesAreAllValid, as this function also checks that rules is not NOTHING, which may occur as the newly provided records
      'and also checks for IsValid, which also gets set to FALSE even if as still managed to import by use of defaults! (defect 12468)
      If Not FENSALIXBrokenRulesList.GetRulesAreAllValid(rules) Then
        ' Row numbers here are 1-based, so the first record is row 1. Reaching
        ' MaxErrorsBeforeAbort throws, which ends every remaining parser, not just this
        ' fragment.
        ImportErrorsIndividualLines.AddErrors(rowNumber, Nothing, XMLParser.DestinationName, rules)
        'Check if we've exceeded the limit in the number of errors, and abort the import if so...
        If ImportErrorsIndividualLines.Count >= MaxErrorsBeforeAbort Then _
          Throw New FENSALIXBusinessException("The Maximum number of errors was exceeded whilst parsing the file.", Nothing)
      End If

      'If we haven't yet checked the import status, then do so now (check every 100 rows only - to prevent this check slowing things down...)
      'Note: the check occurs on rowNumber %100 = 0 - so row 100,200 etc...
      'Note, it could be more efficient to put this check higher up in the function
      'However, the purpose of the check is to prevent lags in the UI when large parts of the current import are cancelled
      'By having the time interval be higher, more processing can occur before the cancellation is processed
      'Note: You only need to perform the check on say  row 100, 200 etc of the current loop and not for each single row.
      If rowNumber Mod 100 = 0 AndAlso IsCancellationPending Then Exit While

      'If the parser imports the data in batches, then perform the update if needed.
      If rowNumber Mod ImportBatchSize = 0 AndAlso ImportDataInBatches Then
        'This will save the data if we have any...
        DataSet.Save()
        'Ensure that the current datatable is now cleared to free up some resources
        DataSet.Clear()
      End If
    End While

  End Sub

  Protected Overridable Function GetFragmentNodeIterator(ByVal XmlXpathForRecord As String, ByVal XmlFragment As XPathDocument) As XPathNodeIterator
    Return XmlFragment.CreateNavigator.Select(XmlXpathForRecord, NamespaceManager)
  End Function

  Public Overridable Function ParseLineIntoDataTable(ByRef rowNumber As Integer, ByVal parser As CCCXMLImportParser, ByVal iterator As XPathNodeIterator) As FENSALIXBrokenRulesList
    'Parse the line
    Dim rules As FENSALIXBrokenRulesList = parser.ParseLineTextIntoDataTable(iterator, rowNumber, UniqueFileID)
    ' The parser is given the count before this record (0-based); everything after this line
    ' sees it incremented.
    rowNumber += 1

    ' Latches True after the first record that passes with at most warnings; later failing
    ' records do not reset it.
    HasAtLeastOneRowBeenImported = HasAtLeastOneRowBeenImported OrElse (rules IsNot Nothing AndAlso rules.IsAllValidAllowWarnings)

    Return rules
  End Function

  ''' <summary>
  ''' Adds a '//' to the front of the xpath expression, 
  ''' if the expression just contains a element name...
  ''' </summary>
  ''' <param name="XPathOrElementName"></param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function PrepareXPathExpression(ByVal XPathOrElementName As String) As String
    ' Empty or Nothing is returned unchanged.
    If Len(XPathOrElementName) = 0 Then Return XPathOrElementName

    'Check if the xpath expression consists solely of an element name (no xpath, and starts with a letter)
    If GetIsJustElementName(XPathOrElementName) Then
      'We'd better make the existing element an Xpath expression
      Return FENSALIXStringLibrary.EnsureStringIsEnclosed(XPathOrElementName, "//", "")
    Else
      Return XPathOrElementName
    End If
  End Function

  Public Shared Function GetIsJustElementName(ByVal Expression As String) As Boolean
    ' Only expressions passing both checks are altered by PrepareXPathExpression; anything else
    ' is used as written.
    Return FENSALIXGeneralRegExLibrary.StartsWithLetterRegEx.IsMatch(Expression) AndAlso Not FENSALIXGeneralRegExLibrary.NonStandardCharsRegEx.IsMatch(Expression)
  End Function

  Public Overrides Sub CloseImport(ByVal blnClearTempData As Boolean)
    ' The stream stays open through ImportFileIntoDataTable and is closed only here.
    If FileToImport IsNot Nothing Then FileToImport.Close()
    'Clear the temp data
    If blnClearTempData AndAlso ImportDefinitionRow IsNot Nothing AndAlso UsesTempTables Then
      'Clear the temp data
      ClearTempData()
      'Check if we needed to cancel the current Session
      CheckCancelCurrentImportForSession()
    End If
  End Sub

End Class
