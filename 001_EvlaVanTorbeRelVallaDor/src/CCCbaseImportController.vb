''' --------------------------------------------------------------------------------------------------
''' <summary>
''' This class is a complete standalone 'unit of work' in that, when dealing with an *existing* file, all processing that is required
''' takes place inside one method (effectively <see cref="O:PerformImporting"/> in this class.
''' </summary>
''' --------------------------------------------------------------------------------------------------
Public MustInherit Class CCCbaseImportController

   ''' --------------------------------------------------------------------------------------------------
   ''' <summary>
   ''' This optional object should be set. It allows several import controllers to be working on a single import session
   ''' and thus interact with each other. No interaction is absolutely required.
   ''' </summary>
   ''' --------------------------------------------------------------------------------------------------
   Public Property ImportSession As FENSALIXImportSession
      Get
         Return m_importSession
      End Get
      Set(ByVal value As FENSALIXImportSession)
         m_importSession = value
      End Set
   End Property

#Region " Variables "
   ' Core variables used to record what is being imported, from where, and what processes are being used.
   Private m_Initialised As Boolean 'indicates that the Initialise method has been run (at some point)
   Private m_importSession As FENSALIXImportSession
   ' Variables used for adhoc importing as in the Business Logic Adaptors.
   Protected Property HasAtLeastOneRowBeenImported As Boolean = False
   Public Property MaxErrorsBeforeAbort As Integer = 5000
   Public Property ImportBatchSize As Integer = 1000
   Protected m_progress As FENSALIXProgressMonitor
#End Region

   ''' <summary>
   ''' Marks the controller initialised without building tables or parsers or resetting any state;
   ''' only the definition is swapped.
   ''' </summary>
   Public Sub UpdateImportDefinition(ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet)
      m_ImportDefinition = ImportDefinition
      m_Initialised = True
   End Sub

   Public Sub Initialise(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet)
      Initialise(Source, ImportDefinition, Nothing, Nothing, Nothing)
   End Sub

   Public Sub Initialise(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType)
      Initialise(Source, ImportDefinition, OLEDBConnectionType, Nothing, Nothing)
   End Sub

   Public Overridable Sub Initialise(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal OLEDBSourceOverride As String, ByVal blnISOLEDBQueryOverride As Boolean?)
      m_ImportDefinition = ImportDefinition
      m_strSource = Source
      m_OLEDBConnectionType = OLEDBConnectionType
      m_blnISOLEDBQueryOverride = blnISOLEDBQueryOverride
      m_OLEDBSourceOverride = OLEDBSourceOverride

      ' A connection type is built only when none was passed and the source type is an OLEDB type.
      ' Its DataSource is the Source string.
      If m_OLEDBConnectionType Is Nothing Then
         ' ImportDefinition(0) requires the definition to hold at least one row.
         If FENSALIXImportSession.CheckIsImportSourceTypeOLEDBType(ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault()) Then
            'parsing from DB, so initialise the connection type and set appropriate things
            m_OLEDBConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition)
            m_OLEDBConnectionType.DataSource = Source
         Else
            m_OLEDBConnectionType = Nothing
         End If
      End If

      Dim blnSourcesUseTempTables? As Boolean = ImportDefinition.ShouldUseTempTables()
      ' Nothing here means there is no data source, or temp and non-temp sources are mixed; either
      ' one stops initialisation.
      FENSALIXCheck.CheckCondition(blnSourcesUseTempTables IsNot Nothing, "Either the import contains no data source or some of the data sources it references are temporary tables while the rest are not")
      m_blnUsesTempTables = blnSourcesUseTempTables.Value

      'this is a fallback in case it's not set to anything else yet, e.g. ImportSession or BusinessLogicAdaptor
      ImportStage = ImportStage.NotStarted
      'Reset to a state where no validation or importing has happened.
      Reset()
      Initialise_ImportParsers()

      m_Initialised = True
   End Sub

   Public Overridable Sub Initialise_ImportParsers()

      ' A second Initialise builds the parsers afresh, not beside the earlier ones.
      ImportParsers.Clear()
      For Each lf As FENSALIX_FileImportDefinition_LineFormatRow In ImportDefinition.LineFormats.SelectOrdered
         Dim tbl As FENSALIXDataTable = Nothing

         ' Ignored lines get no table but still get a parser, which is initialised with Nothing as
         ' its table.
         If lf.IgnoreLine <> True Then
            'This table is where the data from this line will be inserted into
            tbl = AddTable(lf)
         End If

         ' This importParser is specific to the table so is given as its choice of parser a reference 
         ' to the table that it has been given above.
         AddImportParser(lf, tbl)

         ' Audit trails are switched off only for tables of non-ignored lines, because tbl is
         ' Nothing for ignored ones.
         If UsesTempTables Then
            If lf.IgnoreLine <> True Then
               'SystemAdministrator doesn't want Audittrails on the TempTable
               tbl.TableAdapter.AuditTrailLevel = AuditTrailLevel.NoData
            End If
         End If
      Next
   End Sub

   Public Overridable Function AddTable(ByVal lf As FENSALIX_FileImportDefinition_LineFormatRow) As FENSALIXDataTable
      Dim tbl As FENSALIXDataTable = Nothing
      ' Every non-ignored line format needs a DataSourceID.
      FENSALIXCheck.CheckCondition(lf.DataSourceID IsNot Nothing, "LineFormat.DataSourceID cannot be NULL")
      ' Line formats with the same DataSourceID share one table; it is created and added to the
      ' dataset only the first time.
      tbl = DataSet.FindTableByDataSourceID(lf.DataSourceID.Value)

      If tbl Is Nothing Then
         Dim up As FENSALIXUserProps = lf.Table.UserProps
         tbl = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.GetDataSource(lf.DataSourceID.Value, up), True)
         tbl.UserProps = up
         DataSet.Tables.Add(tbl)
      End If

      Return tbl
   End Function

   Public Overridable Sub AddImportParser(ByVal LineFormatDefinition As FENSALIX_FileImportDefinition_LineFormatRow, ByVal TableToImportDataInto As FENSALIXDataTable)
      Dim importParser As CCCbaseImportParser = CreateImportParser(LineFormatDefinition)
      importParser.Initialise(TableToImportDataInto, LineFormatDefinition, Me)
      ImportParsers.Add(importParser)
   End Sub

   Public Overridable Function CreateImportParser(ByVal lf As FENSALIX_FileImportDefinition_LineFormatRow) As CCCbaseImportParser
      Dim ip As CCCbaseImportParser
      'First check for a custom import parser:
      If Len(lf.CodeImportParserName) = 0 Then

         ' Any source type other than Delimited, FixedWidth or XML gets the OLEDB parser.
         If ImportDefinitionRow.ImportSourceType.GetValueOrDefault() = ImportSourceType.Delimited Then
            ip = FENSALIXObjectFactory.CreateObject(Of FENSALIXDelimitedFileImportParser)(Me)
         ElseIf ImportDefinitionRow.ImportSourceType.GetValueOrDefault() = ImportSourceType.FixedWidth Then
            ip = FENSALIXObjectFactory.CreateObject(Of FENSALIXFixedWidthFileImportParser)(Me)
         ElseIf ImportDefinitionRow.ImportSourceType.GetValueOrDefault() = ImportSourceType.XML Then
            ip = FENSALIXObjectFactory.CreateObject(Of CCCXMLImportParser)(Me)
         Else
            ip = FENSALIXObjectFactory.CreateObject(Of CCCOLEDBImportParser)(Me)
         End If

      Else
         'There is a custom import parser specified for this line format, so let's try to create it.
         Dim customIP As CCCbaseImportParser = Nothing
         Try
            ' Any failure to create the named parser other than cancellation is swallowed and
            ' reported below as unsupported; the original exception is not passed on.
            customIP = FindCustomImportParser(lf.CodeImportParserName)
         Catch ex As Exception
            customIP = Nothing
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
         End Try
         If customIP Is Nothing Then
            Throw New FENSALIXTechnicalException(lf.CodeImportParserName & " is not currently supported as an import parser", Nothing)
         End If
         ip = customIP
      End If

      Return ip
   End Function

   Protected Overridable Function FindCustomImportParser(ByVal strImportParserName As String) As CCCbaseImportParser
      If Len(strImportParserName) = 0 Then Return Nothing
      Return FENSALIXObjectFactory.CreateObject(Of CCCbaseImportParser)(strImportParserName, AssemblyType.Business, Me)
   End Function

   ''' <summary>
   ''' Initialise_ImportParsers clears the list and adds a parser for each line format; Reset
   ''' leaves the list alone.
   ''' </summary>
   Private m_lstImportParsers As New List(Of CCCbaseImportParser)
   Public ReadOnly Property ImportParsers() As List(Of CCCbaseImportParser)
      Get
         Return m_lstImportParsers
      End Get
   End Property
    
#Region " Constructor & Destructor "
   Protected Sub New()
      MyBase.New()
   End Sub

#End Region

   ''' <summary>
   ''' UniqueFileID and the loaded data are kept; only the errors are cleared and the tables
   ''' revalidated.
   ''' </summary>
   Public Overridable Sub ResetToReImportAfterCorrectedData()
      'The user will call this method after changing data (in the Excel file), for example:
      m_ImportFileErrorStatus = ImportErrorStatus.Unknown
      ImportErrorsIndividualLines.Clear()
      ImportErrorsSummary.Clear()
      m_LinesSummaryItem = Nothing
      m_blnIsCancellationPending = False

      For Each dt As DataTable In m_dataSet.Tables
         Dim tbl As FENSALIXDataTable = TryCast(dt, FENSALIXDataTable)
         If tbl IsNot Nothing Then
            tbl.ClearValidationErrors(True)
            tbl.Validate(True) 'answers are in m_dataSet.HasChanges
         End If
      Next
   End Sub

   Public Overridable Sub Reset()
      'Zero all data:
      m_UniqueFileID = Guid.NewGuid
      ImportStage = ImportStage.NotStarted
      m_ImportFileErrorStatus = ImportErrorStatus.Unknown

      ImportErrorsIndividualLines.Clear()
      ImportErrorsSummary.Clear()
      m_LinesSummaryItem = Nothing
      m_blnIsCancellationPending = False

      'these variables are particular to controller instances (whereas the
      'behavioural stuff state is at the Business Object (Adaptor) level
      HasAtLeastOneRowBeenImported = False
      ValidationRules = Nothing
      'reset the dataset too:
      DataSet.Clear()
   End Sub

#Region " Query Var "
   Private m_blnISOLEDBQueryOverride As Boolean? = Nothing
   Public ReadOnly Property IsOLEDBQueryOverride() As Boolean?
      Get
         Return m_blnISOLEDBQueryOverride
      End Get
   End Property

   Private m_OLEDBSourceOverride As String = Nothing
   ''' <summary>
   ''' Gets the SQL or stored procedure name of where to get the data from an OLEDB data Source (as opposed to a File).
   ''' </summary>
   ''' <remarks></remarks>
   Public ReadOnly Property OLEDBSourceOverride() As String
      Get
         Return m_OLEDBSourceOverride
      End Get
   End Property

#End Region

   ''' <summary>
   ''' Indicates whether Importing occurs in batches or whether it occurs as one-off processing.
   ''' </summary>
   Public ReadOnly Property ImportDataInBatches As Boolean
      Get
         FENSALIXCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling this property")
         ' AndAlso binds tighter than OrElse. Batches are used when ImportDataInBatches is True,
         ' or whenever temp tables are in use regardless of that flag, so the single-batch path
         ' never runs with UsesTempTables True.
         Return ImportDefinitionRow.ImportDataInBatches IsNot Nothing AndAlso ImportDefinitionRow.ImportDataInBatches <> False OrElse UsesTempTables
      End Get
   End Property

   Private m_ProgressMonitorList As FENSALIXProgressMonitorList = New FENSALIXProgressMonitorList()
   Public Property ProgressMonitorList() As FENSALIXProgressMonitorList
      Get
         Return m_ProgressMonitorList
      End Get
      Set(ByVal Value As FENSALIXProgressMonitorList)
         m_ProgressMonitorList = Value
      End Set
   End Property

   ''' <summary>This is the property that the front ends should use to query the progress of this task.</summary>
   ''' <value>Always the sum of the percentages of each task under this one.</value>
   Public ReadOnly Property ProgressPercent() As Byte
      Get
         ' Once PerformImporting has created its task, progress comes from that task and its
         ' children rather than from the whole list.
         If m_progress IsNot Nothing Then
            Return m_progress.GetProgressPercentIncludingChildTasks
         Else
            Return m_ProgressMonitorList.GetCurrentProgress
         End If
      End Get
   End Property

   ' this field and the sub property below (for fatal errors)
   Private m_ImportErrorsIndividualLines As New FENSALIXImportRowErrorsList
   ''' <summary>Gets the collection of errors linked to a line of import data.</summary>
   ''' <value>A collection of errors.</value>
   Public Overridable ReadOnly Property ImportErrorsIndividualLines() As FENSALIXImportRowErrorsList
      Get
         Return m_ImportErrorsIndividualLines
      End Get
   End Property

   ''' <summary>
   ''' Returns a message whether there is any actual data that will not be imported if ImportStage is ReadyForPreviewInMemory
   ''' </summary>
   ''' <returns>A string if there is a fatal error (dataset won't be acquired), Nothing if its fine)</returns>
   Public Overridable Function GetDataThatWillNotBeImportedSummary() As String
      ' Only error lines count; warnings alone return Nothing.
      If ImportErrorsIndividualLines.CountOfErrors > 0 Then
         Return String.Format("{0}: {1} line(s) will not be imported due to errors", Source, ImportErrorsIndividualLines.CountOfErrors)
      End If
      Return Nothing
   End Function

   ' Property to switch off the weird logic in the sub properties below (which treats errors as warnings
   ' if *some* lines were imported and *then* encountered a fatality flagged as non-fatal file error.)
   ''' <summary>
   ''' A Page or Businesslogicadaptor can override this to set whether lines with errors abort a 
   ''' file import before completion (irrespective of how few lines have been imported)
   ''' <example>
   ''' Public OverRides ReadOnly Property TreatLineErrorsAsFatal() As Boolean
   '''	     Get
   '''		    Return MyBase.ImportDefinitionRow.Isxxx = False
   '''	     End Get
   ''' End Property
   ''' </example>
   ''' </summary>
   ''' <value></value>
   ''' <returns></returns>
   Public Overridable ReadOnly Property TreatLineErrorsAsFatal() As Boolean
      Get
         Return False
      End Get
   End Property

   ' this variable and the sub property below (for fatal errors)
   Private m_ImportErrorsSummary As New FENSALIXBrokenRulesList
   Private m_LinesSummaryItem As FENSALIXBrokenRule
   ''' <summary>Gets the list of import errors.</summary>
   ''' <remarks>This property is effectively the main one for the 'outside world' (e.g. the Files base page) as a
   ''' controller is more likely to be providing data to a system-level file parse error screen.</remarks>
   ''' <value>A list of errors.</value>
   Public Overridable ReadOnly Property ImportErrorsSummary() As FENSALIXBrokenRulesList
      Get
         'technically this need not be done so often. But low cost at the moment...
         Dim lineErrorsSumCnt As Integer = ImportErrorsIndividualLines.Count

         'if the number of lines with errors has changed, then ensure that the collated
         'errors property (everything) is up to date. 
         If m_LinesSummaryItem IsNot Nothing Then
            ' Reading this property rebuilds the lines summary: the previous item is removed and a
            ' fresh one added, so the list never holds more than one such item. Example: 3 error
            ' lines and 2 warning lines, not fatal, give one Warning-level item "3 lines have not
            ' been imported ... and 2 lines have been processed but have warnings ...".
            m_ImportErrorsSummary.Remove(m_LinesSummaryItem)
         End If

         If lineErrorsSumCnt > 0 Then
            Dim txt As New System.Text.StringBuilder
            If ImportErrorsIndividualLines.CountOfErrors > 0 Then
               txt.AppendFormat("{0} lines have not been imported from the file due to errors", ImportErrorsIndividualLines.CountOfErrors)
            End If

            If ImportErrorsIndividualLines.CountOfWarnings > 0 Then
               If txt.Length > 0 Then txt.Append(" and ")
               txt.AppendFormat("{0} lines have been processed but have warnings (Fields may be missing or the rows of data may already be in the database etc... see individual warning messages for details)", ImportErrorsIndividualLines.CountOfWarnings)
            End If

            ' Line errors are raised to StrictEnforcement only when TreatLineErrorsAsFatal is
            ' overridden to return True; otherwise they are reported at warning level.
            If ImportErrorsIndividualLines.CountOfErrors > 0 AndAlso TreatLineErrorsAsFatal Then
               txt.AppendLine()
               txt.AppendLine("Due to the error(s) above this file cannot be imported")
               m_LinesSummaryItem = New FENSALIXBrokenRule(txt.ToString, EnforcementLevel.StrictEnforcement)
            Else
               m_LinesSummaryItem = New FENSALIXBrokenRule(txt.ToString, EnforcementLevel.WarningEnforcement)
            End If
            m_ImportErrorsSummary.Add(m_LinesSummaryItem)
         End If

         Return m_ImportErrorsSummary
      End Get
   End Property

   Private m_ImportStage As ImportStage = ImportStage.NotStarted
   Public Property ImportStage() As ImportStage
      Get
         Return m_ImportStage
      End Get
      Set(ByVal Value As ImportStage)
         m_ImportStage = Value
      End Set

   End Property

   Private m_ImportFileErrorStatus As ImportErrorStatus = ImportErrorStatus.Unknown
   Public ReadOnly Property ImportErrorStatus() As ImportErrorStatus
      Get
         ' The status is worked out once from the summary and cached. It is recomputed only after
         ' Reset, ResetToReImportAfterCorrectedData or the end of PerformImporting set it back to
         ' Unknown, so rules added in between are not reflected.
         If m_ImportFileErrorStatus = EvlaVan.TorbeRel.VallaDor.ImportErrorStatus.Unknown Then
            Dim list As FENSALIXBrokenRulesList = ImportErrorsSummary
            If FENSALIXBrokenRulesList.GetRulesAreAllValid(list) Then
               m_ImportFileErrorStatus = EvlaVan.TorbeRel.VallaDor.ImportErrorStatus.Success
            ElseIf FENSALIXBrokenRulesList.GetRulesAreAllValidAllowWarnings(list) Then
               m_ImportFileErrorStatus = EvlaVan.TorbeRel.VallaDor.ImportErrorStatus.Warnings
            Else
               m_ImportFileErrorStatus = EvlaVan.TorbeRel.VallaDor.ImportErrorStatus.Errors
            End If
         End If
         Return m_ImportFileErrorStatus
      End Get
   End Property

   Private m_UniqueFileID As Guid
   Public ReadOnly Property UniqueFileID() As Guid
      Get
         Return m_UniqueFileID
      End Get
   End Property

   Private m_blnIsImportingInProgress As Boolean
   Public ReadOnly Property IsImportingInProgress() As Boolean
      Get
         Return m_blnIsImportingInProgress
      End Get
   End Property

   Private m_OLEDBConnectionType As CCCOLEDBBaseConnectionType = Nothing
   Public ReadOnly Property OLEDBConnectionType() As CCCOLEDBBaseConnectionType
      Get
         Return m_OLEDBConnectionType
      End Get
   End Property

   Private m_ImportDefinition As FENSALIXFileImportDefinitionDataSet
   Public ReadOnly Property ImportDefinition() As FENSALIXFileImportDefinitionDataSet
      Get
         Return m_ImportDefinition
      End Get
   End Property

   ''' <summary>Gets the single row from the table which contains the import definition metadata.</summary>
   ''' <remarks>This is a convenience property; it simply returns the first (and only) row of the 
   ''' <seealso cref="Controllers.CCCbaseImportController.ImportDefinition">ImportDefinition</seealso> dataset, 
   ''' where there will only be one row anyway.</remarks>
   ''' <value>A row containing metadata used to define the format of the data file.</value>
   Public ReadOnly Property ImportDefinitionRow() As FENSALIX_FileImportDefinitionRow
      Get
         ' Throws if no definition is set or it has no rows.
         Return m_ImportDefinition.ImportDefinition(0)
      End Get
   End Property

   Public ReadOnly Property ImportSourceType() As ImportSourceType
      Get
         If ImportDefinitionRow IsNot Nothing Then
            Return ImportDefinitionRow.ImportSourceType.GetValueOrDefault()
         Else
            Return EvlaVan.TorbeRel.VallaDor.ImportSourceType.Delimited
         End If
      End Get
   End Property

   Public Overridable ReadOnly Property ImportSourceTypeDescription() As String
      Get
         'There will be more sub-types eventually.
         If FENSALIXImportSession.CheckIsImportSourceFile(ImportSourceType) Then
            Return "File"
         ElseIf ImportSourceType = EvlaVan.TorbeRel.VallaDor.ImportSourceType.OLEDB Then
            Return "Database"
         Else
            Return "import Source"
         End If
      End Get
   End Property

#Region " Source "
   Private m_strFileImportDefinitionName As String
   Public ReadOnly Property FileImportDefinitionName() As String
      Get
         ' Read once and cached while non-empty; a later definition with another name is not
         ' picked up.
         If Len(m_strFileImportDefinitionName) = 0 Then
            m_strFileImportDefinitionName = ImportDefinitionRow.FileImportDefinitionName
         End If
         Return m_strFileImportDefinitionName
      End Get
   End Property

   Private m_blnIsCancellationPending As Boolean
   ''' <remarks></remarks>
   Public Property IsCancellationPending() As Boolean
      Get
         Return m_blnIsCancellationPending
      End Get
      Set(ByVal value As Boolean)
         m_blnIsCancellationPending = value
      End Set
   End Property

   Private m_dataSet As FENSALIXDataSet
   Public Property DataSet() As FENSALIXDataSet
      Get
         If m_dataSet Is Nothing Then m_dataSet = New FENSALIXDataSet
         Return m_dataSet
      End Get
      Set(ByVal Value As FENSALIXDataSet)
         m_dataSet = Value
      End Set
   End Property
#End Region

#Region " Behaviour "
   Public ReadOnly Property ImportBehaviour() As ImportBehaviour
      Get
         FENSALIXCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling this method")
         ' .Value requires ImportBehaviour to be set in the definition.
         Return ImportDefinitionRow.ImportBehaviour.Value
      End Get
   End Property

   Public Overridable Sub UpdateImportBehaviour(ByVal Behaviour As ImportBehaviour)
      If m_ImportDefinition IsNot Nothing AndAlso m_ImportDefinition.ImportDefinition IsNot Nothing AndAlso _
      m_ImportDefinition.ImportDefinition.Rows.Count > 0 Then
         ' The definition is kept read-only and is opened only around this one assignment.
         FENSALIXDataSetLibrary.MakeDataSetEditable(m_ImportDefinition)
         m_ImportDefinition.ImportDefinition(0).ImportBehaviour = Behaviour
         FENSALIXDataSetLibrary.MakeDataSetReadOnly(m_ImportDefinition)
      End If
   End Sub
#End Region

   ' source of the definition of a non-fixed width file (including XML).
   Private m_strSource As String
   ''' <summary>Gets the source or location of the data to be imported.</summary>
   ''' <value>A string.</value>
   Public ReadOnly Property Source() As String
      Get
         Return m_strSource
      End Get
   End Property
   Private m_strFileNameWithoutPath As String

   ''' <summary>Gets the name of the file to be imported (without path) from <see cref="Controllers.CCCbaseImportController.Source">Source</see>.</summary>
   ''' <remarks>If importing from an OLEDB database, this will simply be the source of the imported data.
   ''' If a file is being imported, this will be the filename without the path</remarks>
   ''' <value>The filename</value>
   Public ReadOnly Property SourceCaption() As String
      Get
         'when this became a property, the code below appeared in different places with different checkings. So, I made a property
         If FENSALIXImportSession.CheckIsImportSourceFile(ImportSourceType) Then
            Dim strFilePath As String = m_strSource
            ' The file name is derived once and kept while non-empty.
            If Len(m_strFileNameWithoutPath) = 0 AndAlso Len(strFilePath) > 0 Then
               m_strFileNameWithoutPath = IO.Path.GetFileName(strFilePath)
            End If
            Return m_strFileNameWithoutPath
         Else
            Return Me.Source
         End If
      End Get
   End Property

   Public Overridable ReadOnly Property ImportDescription() As String
      Get
         Return ImportSourceTypeDescription & " '" & Source & "'"
      End Get
   End Property

   Public Overridable ReadOnly Property ImportShortDescription() As String
      Get
         Return ImportSourceTypeDescription & " '" & SourceCaption & "'"
      End Get
   End Property

   Public Property ImportData() As CCCbaseImportData

   Protected Overridable ReadOnly Property OrderedTableList() As FENSALIXDataTable()
      Get
         Dim lstAllTables As New List(Of FENSALIXDataTable)

         ' With no dataset, definition or line formats an empty array is returned, so every loop
         ' over this list does nothing.
         If DataSet Is Nothing OrElse ImportDefinition Is Nothing OrElse _
         ImportDefinition.LineFormats Is Nothing Then Return lstAllTables.ToArray

         For Each dt As DataTable In DataSet.Tables
            Dim tblFile As FENSALIXDataTable = TryCast(dt, FENSALIXDataTable)
            If tblFile IsNot Nothing Then
               lstAllTables.Add(tblFile)
            End If
         Next

         Dim lstTables As New List(Of FENSALIXDataTable)
         ' Tables follow the line formats' order. When several line formats share a data source,
         ' the table moves to the position of the last of them; e.g. formats A->T1, B->T2, C->T1
         ' give T2, T1.
         For Each lf As FENSALIX_FileImportDefinition_LineFormatRow In ImportDefinition.LineFormats.SelectOrdered
            If lf.IgnoreLine <> True Then
               Dim ID As Guid = lf.DataSourceID.GetValueOrDefault()
               Dim blnFound As Boolean = False
               For ii As Integer = 0 To lstAllTables.Count - 1
                  If lstAllTables(ii).DataSourceID = ID Then
                     blnFound = True
                     'Found a match:
                     If lstTables.Contains(lstAllTables(ii)) Then
                        lstTables.Remove(lstAllTables(ii))
                     End If
                     lstTables.Add(lstAllTables(ii))
                     Exit For
                  End If
               Next

               ' Every non-ignored line format must already have its table in the dataset,
               ' otherwise this throws.
               FENSALIXCheck.CheckCondition(blnFound, "Could not find table with data source ID '{0}' in the import dataset", ID.ToString)
            End If
         Next

         'add any that have been tacked on (ie not explicitly ordered because they *might* be hybrid lines)
         For Each tbl As FENSALIXDataTable In lstAllTables
            ' Tables in the dataset that no line format refers to are appended after the ordered
            ' ones, in dataset order.
            If lstTables.Contains(tbl) = False Then lstTables.Add(tbl)
         Next
         Return lstTables.ToArray
      End Get
   End Property

   'brought down from FENSALIXImportController, since the ImportSession will also implement this
   Protected Overridable Sub CheckCancelCurrentImportForSession()
      If ImportSession IsNot Nothing Then ImportSession.CheckCancelCurrentImport()
   End Sub

#Region " Validate "
   Public ReadOnly Property HasBeenValidated() As Boolean
      Get
         Return Me.ValidationRules IsNot Nothing
      End Get
   End Property

   Private _ValidationRules As FENSALIXBrokenRulesList
   Protected Property ValidationRules() As FENSALIXBrokenRulesList
      Get
         Return _ValidationRules
      End Get
      Set(ByVal value As FENSALIXBrokenRulesList)
         _ValidationRules = value
      End Set
   End Property

   Public Function EnsureValidated() As FENSALIXBrokenRulesList
      ' The first non-Nothing result is kept until Reset (which Initialise calls) clears it. The
      ' base Validate returns Nothing, so without an override Validate runs again on every call.
      If ValidationRules Is Nothing Then
         ValidationRules = Validate()
      End If
      Return ValidationRules
   End Function

   Public Overridable Function Validate() As FENSALIXBrokenRulesList
      FENSALIXCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling the Validate method")
      CheckCancelCurrentImportForSession()
      Return Nothing
   End Function

   ''' <summary>
   ''' Checks if the specified file is a match for importing with the specified import definition.
   ''' </summary>
   ''' <param name="FileFullPath">The file.</param>
   ''' <param name="ImportDefinition">The import definition.</param>
   ''' <returns>Describes whether the file can be imported (i.e. matches the definition)</returns>
   ''' <remarks>As this looks at the first row only in most cases it is not always 100% accurate, but its pretty darn close.</remarks>
   Public Overridable Function GetIsMatchingImport(ByVal FileFullPath As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet) As FENSALIXBrokenRulesList
      'NOTE: this Initialise CAN'T CHECK FOR OLEDB DB SOURCE OVERRIDES!!!
      Me.Initialise(FileFullPath, ImportDefinition)
      ' Initialise resets this controller, its cached validation result too, and builds new parsers.
      Return EnsureValidated() 'the derived classes will be validating and validation that does not involve importering data
   End Function
#End Region

#Region " PerformImporting "
   Public Overridable Sub PerformImporting()
      FENSALIXCheck.CheckCondition(m_Initialised, "Initialise must have been run successfully before calling the Import method")
      ' ReadyToValidateData means an earlier run stopped after loading into temp tables. Errors
      ' and the summary are cleared and the in-memory tables revalidated before the run continues
      ' with the corrected data.
      If ImportStage = ImportStage.ReadyToValidateData Then ResetToReImportAfterCorrectedData()
      ' determine if this is being called to resume a  file
      m_blnIsImportingInProgress = True
      ' The progress task is created on the first call and reused by later calls on the same
      ' controller.
      If m_progress Is Nothing Then
         m_progress = m_ProgressMonitorList.Add("Parsing " & ImportDescription)
      End If
      m_progress.IgnoreMessageForThisTaskIfChildTasksPresent = True

      'Try-Catch needed to trap for more general errors so that the user gets informed of problems.
      Try
         CheckCancelCurrentImportForSession()
         m_ImportErrorsSummary.AppendRules(EnsureValidated())

         If ImportDataInBatches Then
            PerformImportingInBatches()
         Else
            PerformImportingAsSingleBatch()
         End If

         ' Rules recorded against the definition row, such as failures in ClearTempData, reach the
         ' summary only here.
         If ImportDefinitionRow.BrokenRules.IsAllValid = False Then m_ImportErrorsSummary.AddRange(Me.ImportDefinitionRow.BrokenRules)

         If ImportStage = ImportStage.Completed Then m_progress.SetTaskToComplete()
         CheckCancelCurrentImportForSession()
      Catch ex As Exception
         ' Any failure becomes a Critical summary item and is swallowed. Only cancellation reaches
         ' the caller, and only after the Finally block has run.
         m_ImportErrorsSummary.Add(String.Format("Error occurred during import of file: {0}", ex.Message), EnforcementLevel.StrictEnforcement)
         FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
      Finally
         ' This runs whether or not the import succeeded. False is passed for blnClearTempData, so
         ' closing here does not ask for temp data to be cleared.
         CloseImport(False)
         m_blnIsImportingInProgress = False
         m_ImportFileErrorStatus = ImportErrorStatus.Unknown 'reset as maybe new errors &/or warnings after this import
      End Try
   End Sub

   Private Sub PerformImportingAsSingleBatch()
      Dim blnCanDisplayPreview As Boolean = True
      ' Parsing runs only from NotStarted or ReadyToValidateData. If an earlier call stopped at a
      ' preview stage, this block is skipped and blnCanDisplayPreview keeps its True default, so
      ' the call goes straight on to saving. A second call after a preview is what completes the
      ' import.
      If ImportStage = ImportStage.NotStarted OrElse ImportStage = ImportStage.ReadyToValidateData Then
         ' if we are Previewing Data then User should see Errors which have occured during read.
         If m_ImportErrorsIndividualLines.IsAllValidAllowWarnings Then
            If ImportStage <> ImportStage.ReadyToValidateData Then
               m_progress.UpdateProgress(5, "Parsing " & ImportDescription, 50)
            End If
            Import_MoveFileTextIntoDataTable(m_progress) 'the onus is now with MoveFile to keep the progress uptodate

            ' Note: If Errors were generated in Parsing and we are not allowing User to see theses errors . . .
            blnCanDisplayPreview = (ImportDefinitionRow.AllowUserToPreviewData Is Nothing OrElse ImportDefinitionRow.AllowUserToPreviewData = False)
            ' Data is saved in this same call only when AllowUserToPreviewData is unset or False
            ' and no line has a problem. This path uses IsAllValid, so warnings block the save
            ' here; the batch path uses IsAllValidAllowWarnings instead.
            blnCanDisplayPreview = blnCanDisplayPreview AndAlso m_ImportErrorsIndividualLines.IsAllValid
            If HasAtLeastOneRowBeenImported = False Then m_ImportErrorsSummary.Add("No rows have been imported", EnforcementLevel.WarningEnforcement)

            If ImportStage <> ImportStage.ReadyToValidateData Then m_progress.UpdateProgress(50)
         End If
      End If

      ' Checked after parsing, so a cancellation requested during parsing skips the saving stage
      ' entirely.
      If IsCancellationPending = False Then 'No need to keep Validating - it potentially wasted a minute or so just now
         CheckCancelCurrentImportForSession()

         If blnCanDisplayPreview Then
            If ImportStage = ImportStage.ReadyForPreviewInMemory OrElse ImportStage = ImportStage.ReadyForPreviewInTempTables Then

               'Remove all data and errors which were possibly generated in a previous preview . . .
               If m_ImportErrorsIndividualLines.IsAllValidAllowWarnings = False Then RemoveAnyInvalidData()

               m_progress.UpdateProgress(60, "Saving data from " & ImportDescription, 100)
               Import_SaveDataTableToDatabase(m_progress)
               m_progress.UpdateProgress(100, "Import complete")
            End If
         End If
      End If
   End Sub

   Private Sub PerformImportingInBatches()

      Dim blnCanDisplayPreview As Boolean = True
      If ImportStage = ImportStage.NotStarted OrElse ImportStage = ImportStage.ReadyToValidateData Then
         ' if we are Previewing Data then User should see Errors which have occured during read.
         If m_ImportErrorsIndividualLines.IsAllValidAllowWarnings Then
            Dim intHalfProgress As Byte = 100
            ' With temp tables, parsing covers the first half of the progress range and the stored
            ' procedures the second; without them parsing spans the whole 100.
            If UsesTempTables Then intHalfProgress = 50

            If ImportStage <> ImportStage.ReadyToValidateData Then
               m_progress.UpdateProgress(5, "Parsing " & ImportDescription, intHalfProgress)
            End If
            ' In batch mode live data is cleared once, before parsing. This is skipped on a rerun
            ' from ReadyToValidateData and whenever temp tables are used.
            If ImportBehaviour = ImportBehaviour.ClearAllAndInsert AndAlso UsesTempTables = False AndAlso ImportStage <> ImportStage.ReadyToValidateData Then
               m_progress.UpdateProgress(10, "Clearing out old data before importing from " & ImportDescription, intHalfProgress)
               ClearOutLiveData()
            End If
            Import_MoveFileTextIntoDataTable(m_progress) 'the onus is now with MoveFile to keep the progress uptodate

            ' Note: If Errors were generated in Parsing and we are not allowing User to see theses errors . . .
            blnCanDisplayPreview = (ImportDefinitionRow.AllowUserToPreviewData Is Nothing OrElse ImportDefinitionRow.AllowUserToPreviewData = False)
            blnCanDisplayPreview = blnCanDisplayPreview AndAlso m_ImportErrorsIndividualLines.IsAllValidAllowWarnings
            If HasAtLeastOneRowBeenImported = False Then m_ImportErrorsSummary.Add("No rows have been imported", EnforcementLevel.WarningEnforcement)
         End If
      End If
      ' Without temp tables this block always runs, so the import is logged and marked Completed
      ' even when lines had errors. With temp tables it needs the preview flag unset or False and
      ' no line errors; otherwise the stage stays at a preview stage until a later call. On that
      ' later call the parse block is skipped and the flag keeps its True default.
      If blnCanDisplayPreview OrElse UsesTempTables = False Then
         'Here we want to cater for people typing in overrides for proc names.
         '  Assume imports to Temp Tables are 50% of the job.
         '  Imports to live tables without temp tables are more or less the whole job which has to be bettered when people add temp tables.
         If UsesTempTables Then
            m_progress.UpdateProgress(50, "Saving data from " & ImportDescription, 100)
            ' Save and after-save are attempted independently. A failed save procedure is recorded
            ' and the after-save procedures still run.
            Try
               SaveTempDataProcedure()
            Catch ex As Exception
               ImportErrorsSummary.Add("Error while executing 'save temp data' procedure: " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
               FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try
            Try
               AfterSaveProcedure()
            Catch ex As Exception
               ImportErrorsSummary.Add("Error while executing 'after save temp data' procedure: " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
               FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try
         End If

         RecordImportFileLog() 'Records who imported which file
         m_progress.UpdateProgress(100, "Import complete")
         Me.ImportStage = ImportStage.Completed
      End If
   End Sub

   Private Sub Import_MoveFileTextIntoDataTable(ByVal task As FENSALIXProgressMonitor)
      ' Parsing happens only from NotStarted. On a rerun from ReadyToValidateData the data already
      ' loaded is kept and only temp-table validation is repeated.
      If ImportStage = ImportStage.NotStarted Then
         ImportFileIntoDataTable()

         For Each tbl As FENSALIXDataTable In OrderedTableList
            ' Each table is marked as loaded before FinaliseParse, which does nothing in this
            ' class.
            If tbl IsNot Nothing Then tbl.HasLoadedData = True
         Next
         FinaliseParse()
      End If

      CheckCancelCurrentImportForSession()
      ImportStage = ImportStage.ReadyForPreviewInMemory
      ' Re-sends the task's own final percent and message so the current message is published
      ' again.
      task.UpdateProgress(task.FinalProgressPercent, task.ProgressMessage)
      ' With temp tables and no pending cancellation the stage moves on to ReadyToValidateData,
      ' then to ReadyForPreviewInTempTables after the validation procedures. A cancelled run stays
      ' at ReadyForPreviewInMemory.
      If UsesTempTables AndAlso IsCancellationPending = False Then
         'UPLOAD & VALIDATE OK. Now run the proc which validates the raw data - or is it code in FENSALIXFileImportMetaDataTable or a DataTable code for each import type
         'If the progress monitor was not set to complete then call an UpdateProgress so the message gets seen by the user.
         If ImportStage <> ImportStage.ReadyToValidateData Then
            task.UpdateProgress(50, "Processing data from " & ImportDescription)
         End If
         ImportStage = ImportStage.ReadyToValidateData
         If IsCancellationPending = False Then
            ValidateTempData()
            CheckCancelCurrentImportForSession()
            ' Progress should be normally done by the Validator, the sproc is actually being done here so update progress here or check if ValidateTempData
            ' Has a progress monitor property
            ImportStage = ImportStage.ReadyForPreviewInTempTables
         End If
      End If
   End Sub
   Private Sub Import_SaveDataTableToDatabase(ByVal task As FENSALIXProgressMonitor)
      CheckCancelCurrentImportForSession()
      If UsesTempTables Then
         task.UpdateProgress(63, "Saving data from " & ImportDescription, 100)
         Try
            SaveTempDataProcedure()
         Catch ex As Exception
            ImportErrorsSummary.Add("Error while executing 'Save temp data' procedure: " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
         End Try
         Try
            AfterSaveProcedure()
         Catch ex As Exception
            ImportErrorsSummary.Add("Error while executing 'after save temp data' procedure: " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
         End Try
      Else
         ' In single-batch mode live data is cleared here, after parsing and any preview and
         ' directly before SaveData; the batch path clears before parsing instead.
         If ImportBehaviour = ImportBehaviour.ClearAllAndInsert AndAlso UsesTempTables = False Then
            'ClearOutLiveData has already been done with one-off importing
            task.UpdateProgress(60, "Clearing out old data before saving new data from " & ImportDescription, 100)
            ClearOutLiveData()
         End If

         task.UpdateProgress(63, "Saving data from " & ImportDescription, 100)
         CheckCancelCurrentImportForSession()
         SaveData()
      End If

      ' Completed is set and the log written even when SaveData recorded errors, since SaveData
      ' only rethrows cancellation.
      ImportStage = ImportStage.Completed
      RecordImportFileLog()
   End Sub

#End Region

   Public Function GetUserProps() As FENSALIXUserProps
      Dim up As FENSALIXUserProps = Nothing
      ' UserProps come from the first table in OrderedTableList order that has them, otherwise
      ' from the definition.
      For Each tble As FENSALIXDataTable In OrderedTableList
         up = tble.UserProps
         If up IsNot Nothing Then Exit For
      Next
      If up Is Nothing AndAlso ImportDefinition IsNot Nothing Then
         up = ImportDefinition.UserProps
      End If
      Return up
   End Function

   Public Function GetCurrentUserName() As String
      Return FENSALIXAuthenticationLibrary.GetCurrentUserName(GetUserProps)
   End Function

   Protected Overridable Sub RecordImportFileLog()
      'IMPORTANT: There should exist stored procedures to save this table automatically
      Dim tbl As FENSALIX_FileImportLogDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_FileImportLogDataTable)(Me)
      tbl.UserProps() = GetUserProps()
      Dim dr As FENSALIX_FileImportLogRow = tbl.NewRow
      ' Ad hoc imports are logged with no definition ID and under a fixed name.
      If Me.ImportDefinition.IsAdHocImport Then
         dr.FileImportDefinitionID = Nothing
         dr.FileImportDefinitionName = "AdHoc Import"
      Else
         dr.FileImportDefinitionID = Me.ImportDefinitionRow.FileImportDefinitionID
         dr.FileImportDefinitionName = Me.ImportDefinitionRow.FileImportDefinitionName
      End If

      dr.ImportedBy = GetCurrentUserName()
      dr.ImportedDate = FENSALIXDateTimeLibrary.Now()

      If Source IsNot Nothing Then
         dr.OriginalSource = Source.ToString
      Else
         dr.OriginalSource = Nothing
      End If

      tbl.AddRow(dr)
      ' The log row is saved through its own table adapter, independently of m_dataSet.
      tbl.TableAdapter.Save(tbl)
   End Sub

   Protected Overridable Sub FinaliseParse()
   End Sub

   Private Sub RemoveAnyInvalidData()
      If m_ImportErrorsIndividualLines.IsAllValid Then Exit Sub

      ' Rows whose own rules are valid or carry only warnings stay; the rest are removed before
      ' saving. Walking the array from Select rather than Rows lets rows be removed inside the
      ' loop.
      For Each dt As FENSALIXDataTable In OrderedTableList
         For Each dr As FENSALIXDataRow In dt.Select
            If dr.BrokenRules.IsAllValidAllowWarnings Then Continue For

            dt.Rows.Remove(dr)
         Next
      Next
      ' The whole summary, including validation rules appended earlier, is replaced by one
      ' Information item. Its count covers the lines in error; warning-only lines were kept.
      ImportErrorsSummary.Clear()
      ImportErrorsSummary.Add("WARNING: " & m_ImportErrorsIndividualLines.CountOfErrors & " rows have not been imported due to the previously reported errors.", EnforcementLevel.WarningEnforcement)
      For Each rErr As FENSALIXImportRowErrorsList.FENSALIXImportRowError In m_ImportErrorsIndividualLines.Values
         ' Every line in error has its rules replaced by a single Information-level message
         ' that carries the original text.
         If rErr.LineBrokenRules.IsAllValidAllowWarnings Then Continue For

         Dim ErrMsg As String = rErr.LineBrokenRulesText
         rErr.LineBrokenRules.Clear()
         rErr.LineBrokenRules.Add("WARNING: Row not imported due to the following errors: " & ErrMsg, EnforcementLevel.WarningEnforcement)
      Next
   End Sub

   Protected Overridable Sub SaveData()
      Try
         ' m_dataSet is used directly; it exists once Initialise has run, because Reset reaches it
         ' through DataSet.
         m_dataSet.Save()
         CheckCancelCurrentImportForSession()
      Catch ex As FENSALIXDataValidationException
         Dim strExtra As String = ""
         Dim sqlE As SqlClient.SqlException = TryCast(ex.InnerException, SqlClient.SqlException)
         If sqlE IsNot Nothing Then
            ' SQL Server error 2627 is a unique or primary key constraint violation and 2601 a
            ' duplicate key in a unique index; only 2627 gets the extra hint.
            Select Case sqlE.Number
               Case 2601
                  strExtra = "" 'this one DOES happen within the DB microtransactions, but doesn't matter because 2627 comes first
               Case 2627
                  strExtra = "Please Preview the Data to see duplicates of field(s) which must be unique across all data."
            End Select
         End If
         ImportErrorsSummary.AppendRules(ex.Rules)
         'attempt to standardise the 'validation rows' with import rows:
         Dim Tables() As FENSALIXDataTable = m_dataSet.GetTables
         ' Row errors set by the failed save are copied into the @HasError@ column, where the
         ' table has one, so they can be shown beside the imported rows.
         For Each tbl As FENSALIXDataTable In Tables
            Dim cl As FENSALIXDataColumn = tbl.FindColumn("@HasError@", True)
            If cl IsNot Nothing Then
               For Each dr As DataRow In tbl.Select.Where(Function(r) Len(r.RowError) > 0)
                  dr(cl) = dr.RowError
               Next
            End If
         Next
         If Len(strExtra) > 0 Then m_ImportErrorsSummary.Add(strExtra)
      Catch ex As Exception
         ' Any other failure is recorded as a summary error and swallowed; only cancellation
         ' propagates.
         ImportErrorsSummary.Add("Error encountered whilst saving data to database: " & ex.Message)
         FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
      End Try
   End Sub

#Region " Temp Tables "
#Region " General temp table helpers "
   ''' <summary>"Finds" the specified column in the specified temp table <em>if</em> it exists, else returns Nothing</summary>
   ''' <param name="Table">The table in which the column is expected to be present.</param>
   ''' <param name="ColumnName">The name of the column sought.</param>
   ''' <param name="IgnoreTempTableStatus">Indicates whether column errors to do with whether the column is expected to be present (i.e. whether we expect to be working with a temp table.)</param>
   ''' <returns>A column object if it was found, else Nothing.</returns>
   ''' <remarks>This function is repeated in CCCbaseSender</remarks>
   Protected Function FindTempTableColumn(ByVal Table As FENSALIXDataTable, ByVal ColumnName As String, ByVal IgnoreTempTableStatus As Boolean) As FENSALIXDataColumn
      ' Every Find helper below passes True, so they return the column from any table that has it,
      ' temp or not; the IsTempTable check applies only when False is passed.
      If IgnoreTempTableStatus Then
         Return TryCast(FENSALIXDataSetLibrary.FindColumn(Table, ColumnName, True), FENSALIXDataColumn)
      End If

      If Table.IsTempTable = False Then Return Nothing

      Return TryCast(FENSALIXDataSetLibrary.FindColumn(Table, ColumnName, True), FENSALIXDataColumn)
   End Function

   ''' <summary>Finds the UniqueFileID column for the specified table if the table is temporary and if the column is present.</summary>
   ''' <param name="Table">The table to examine.</param>
   ''' <returns>The column if found, Nothing (or Null in VB) otherwise.</returns>
   Public Overridable Function FindUniqueFileIDColumn(ByVal Table As FENSALIXDataTable) As FENSALIXDataColumn
      Return FindTempTableColumn(Table, "UniqueFileID", True)
   End Function

   ''' <summary>Finds the LineErrors column for the specified table if the table is temporary and if the column is present.</summary>
   ''' <param name="Table">The table to examine.</param>
   ''' <returns>The column if found, Nothing (or Null in VB) otherwise.</returns>
   Public Overridable Function FindLineErrorsColumn(ByVal Table As FENSALIXDataTable) As FENSALIXDataColumn
      Return FindTempTableColumn(Table, "LineErrors", True)
   End Function

   ''' <summary>Finds the LineWarnings column for the specified table if the table is temporary and if the column is present.</summary>
   ''' <param name="Table">The table to examine.</param>
   ''' <returns>The column if found, Nothing (or Null in VB) otherwise.</returns>
   Public Overridable Function FindLineWarningsColumn(ByVal Table As FENSALIXDataTable) As FENSALIXDataColumn
      Return FindTempTableColumn(Table, "LineWarnings", True)
   End Function

   ''' <summary>Finds the LineNumber column for the specified table if the table is temporary and if the column is present.</summary>
   ''' <param name="Table">The table to examine.</param>
   ''' <returns>The column if found, Nothing (or Null in VB) otherwise.</returns>
   Public Overridable Function FindLineNumberColumn(ByVal Table As FENSALIXDataTable) As FENSALIXDataColumn
      Return FindTempTableColumn(Table, "LineNumber", True)
   End Function

   ''' <summary>Finds the LineText column for the specified table if the table is temporary and if the column is present.</summary>
   ''' <param name="Table">The table to examine.</param>
   ''' <returns>The column if found, Nothing (or Null in VB) otherwise.</returns>
   Public Overridable Function FindLineTextColumn(ByVal Table As FENSALIXDataTable) As FENSALIXDataColumn
      Return FindTempTableColumn(Table, "LineText", True)
   End Function
   ''' <remarks></remarks>
   Public ReadOnly Property UsesTempTables() As Boolean
      Get
         Return m_blnUsesTempTables
      End Get
   End Property
   Private m_blnUsesTempTables As Boolean = False
#End Region

   Public Overridable Sub ClearTempDataAfterImport()
      ' Only rows tagged with this controller's UniqueFileID are deleted, and nothing happens
      ' until Reset has assigned an ID.
      If m_UniqueFileID <> Guid.Empty Then
         For Each tbl As FENSALIXDataTable In OrderedTableList
            ' Non-temp tables and tables without a UniqueFileID column are skipped.
            If tbl IsNot Nothing AndAlso tbl.DataSourceDefinition IsNot Nothing AndAlso tbl.IsTempTable Then
               Dim cl As FENSALIXDataColumn = FindUniqueFileIDColumn(tbl)
               If cl IsNot Nothing Then
                  Dim df As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
                  df.Filters.AddRow(LogicAndOr.[And], _
                        cl, FilterOperator.OperatorEquals, Me.UniqueFileID, False)
                  tbl.TableAdapter.Delete(tbl, df)
               End If
            End If
         Next
      End If
   End Sub

#Region " ValidateTempData "
   ''' <summary>Runs through the processing to validate the current data held in a temporary table.</summary>
   Protected Overridable Sub ValidateTempData()
      Try
         RunValidateTempDataProcedure()
      Catch ex As Exception
         ' A failed procedure is recorded, and errors and warnings are still loaded from the temp
         ' tables afterwards.
         ImportErrorsSummary.Add("Error while executing 'validate temp data' procedure: " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
         FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
      End Try
      'whether or not the 'proc' succeeded, validation errors can be set
      SetValidationErrorsAndWarnings()
   End Sub

   Protected Overridable Sub ClearTempTableErrorsAndWarnings(ByVal tbl As FENSALIXDataTable)
      Dim clLineErrors As DataColumn = FindLineErrorsColumn(tbl)
      Dim clLineWarnings As DataColumn = FindLineWarningsColumn(tbl)
      Dim clUniqueFileID As FENSALIXDataColumn = FindUniqueFileIDColumn(tbl)
      Dim blnLineErrors As Boolean = clLineErrors IsNot Nothing
      Dim blnLineWarnings As Boolean = clLineWarnings IsNot Nothing
      ' Nothing is cleared unless the table has a UniqueFileID column and at least one of the
      ' LineErrors and LineWarnings columns.
      If clUniqueFileID IsNot Nothing Then
         If blnLineErrors OrElse blnLineWarnings Then
            ' Only this file's rows that have errors or warnings are loaded. Both columns are set
            ' to Nothing and saved back, so the validation procedure starts from empty columns.
            Dim tblErrWarn As FENSALIXDataTable = LoadErrorsAndWarnings(tbl)
            For Each drErrWarn As FENSALIXDataRow In tblErrWarn.Select
               If blnLineErrors Then
                  Dim clErr As DataColumn = FindLineErrorsColumn(tblErrWarn)
                  If clErr IsNot Nothing Then drErrWarn(clErr) = Nothing
               End If
               If blnLineWarnings Then
                  Dim clWarn As DataColumn = FindLineWarningsColumn(tblErrWarn)
                  If clWarn IsNot Nothing Then drErrWarn(clWarn) = Nothing
               End If
            Next
            tblErrWarn.TableAdapter.Save(tblErrWarn)
            tblErrWarn.Clear()
            ' The loaded copy is discarded after saving; the caller's table is not touched.
            tblErrWarn.Dispose()
         End If
      End If
   End Sub

   ''' <summary>Re-runs the stored procedure which is used to validate temporary data. (The procedure defined against the
   ''' datasource in which the table is actually listed.)</summary>
   ''' <param name="tbl">The table for which the data should be revalidated.</param>
   ''' <remarks></remarks>
   Public Overridable Sub ReValidateTempTableData(ByVal tbl As FENSALIXDataTable)
      FENSALIXCheck.CheckNotNothing(tbl, "tbl")
      ' Unlike the full validation run, failures here are logged and rethrown, and neither the
      ' summary nor the lines list is updated.
      FENSALIXCheck.CheckCondition(tbl.IsTempTable, "The specified table is not a temporary table")
      Dim ds As FENSALIXDataSourceDataSet = tbl.DataSourceDefinition
      ' Nothing happens when the data source has no validate procedure.
      If Len(ds.DataSourceRow.ImportStoredProcedureName_Validate) > 0 Then
         Dim strStoredProc As String = ds.DataSourceRow.ImportStoredProcedureName_Validate
         Try
            'Clear existing errors & warnings for this table
            ClearTempTableErrorsAndWarnings(tbl)
            'Run validation proc
            RunValidateTempDataProcedure_SingleTable(strStoredProc)
         Catch ex As Exception
            Dim strMsg As String = "Error while re-executing 'validate temp data' procedure (" & strStoredProc & ")"
            FENSALIXApplicationLoggingLibrary.WriteException(ex, strMsg)
            Throw
         End Try
      End If
   End Sub

   Protected Overridable Sub RunValidateTempDataProcedure()
      ' Tables are validated in OrderedTableList order, and a failure on one is recorded and
      ' logged while the next is still processed. Tables that are not temp, have no definition or
      ' have no validate procedure are skipped without a message.
      For Each tbl As FENSALIXDataTable In OrderedTableList
         CheckCancelCurrentImportForSession()
         Dim ds As FENSALIXDataSourceDataSet = tbl.DataSourceDefinition
         If ds IsNot Nothing AndAlso tbl.IsTempTable Then
            If Len(ds.DataSourceRow.ImportStoredProcedureName_Validate) > 0 Then
               Dim strStoredProc As String = ds.DataSourceRow.ImportStoredProcedureName_Validate

               Try
                  ClearTempTableErrorsAndWarnings(tbl)
                  RunValidateTempDataProcedure_SingleTable(strStoredProc)
               Catch ex As Exception
                  Dim strMsg As String = "Error while executing 'validate temp data' procedure (" & strStoredProc & ")"
                  ImportErrorsSummary.Add(strMsg & ": " & FENSALIXApplicationLoggingLibrary.GetUserFriendlyErrorMessage(ex))
                  FENSALIXApplicationLoggingLibrary.WriteException(ex, strMsg)
                  FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
               End Try
            End If
         End If
      Next
      CheckCancelCurrentImportForSession()
   End Sub

   Protected Overridable Sub RunValidateTempDataProcedure_SingleTable(ByVal strStoredProcedureName As String)
      Dim oParams As New DataAccess.FENSALIXDataCommandParameters(strStoredProcedureName, DataAccess.CommandType.StoredProcedure, "", Nothing)
      oParams.TimeoutType() = TimeOutType.LongOperations
      ' The definition must have a FileImportDefinitionID; .Value throws otherwise. UniqueFileID
      ' tells the procedure which rows belong to this file.
      oParams.AddParameter("@FileImportDefinitionID", Me.ImportDefinitionRow.FileImportDefinitionID.Value)
      oParams.AddParameter("@UniqueFileID", Me.UniqueFileID)

      ' STOP this DB connection because the proc goes off and runs other stuff that may use seperate connections
      ' into the DB. LoadErrorsAndWarnings has its separate conn
      CommandExecute(oParams)
   End Sub

   ''' <summary>Loads errors and warnings which have been set for lines in a temporary table into the import
   ''' controller's error summary.</summary>
   ''' <remarks>This procedure should be run after a temp table has been validated.</remarks>
   Protected Overridable Sub SetValidationErrorsAndWarnings()
      For Each tbl As FENSALIXDataTable In OrderedTableList
         ' Runs for every table in order, temp or not, and adds to the lines list without clearing
         ' it first.
         Dim tblErrorsAndWarnings As FENSALIXDataTable = LoadErrorsAndWarnings(tbl)
         LogLineWarningsAndErrorsFromTable(tblErrorsAndWarnings, Me.ImportErrorsIndividualLines)
         tblErrorsAndWarnings.Clear()
         tblErrorsAndWarnings.Dispose()
      Next
   End Sub

   ''' <summary>Loads a copy of the specified table from the database, filtered according to whether the import
   ''' has been saved and/or whether there are any errors or warnings to report.</summary>
   ''' <param name="Table">The table to refresh from the database.</param>
   ''' <returns>A refreshed table containing only errors or warnings for this file.</returns>
   ''' <remarks>This functionality ought to be migrateable to FENSALIXClientServerlibrary, where it may be useful elsewhere.</remarks>
   Protected Overridable Function LoadErrorsAndWarnings(ByVal Table As FENSALIXDataTable) As FENSALIXDataTable
      ' Clone copies the schema only; the rows are loaded fresh from the database using the
      ' filters below.
      Dim tbl As FENSALIXDataTable = Table.Clone
      'add filters:
      Dim df As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
      df.Columns.AddAllColumns(False, False)

      'Filter by UniqueFileID:
      Dim cl As FENSALIXDataColumn = FindUniqueFileIDColumn(tbl)
      If Not cl Is Nothing Then
         ' Without a UniqueFileID column the load is not limited to this file.
         df.Filters.SetColumnFilter(cl, UniqueFileID)
      End If
      AddFilterForLoadingValidationErrorsAndWarnings(df, tbl)

      tbl.TableAdapter.Load(tbl, df)

      Return tbl
   End Function

#Region " Temp Table import error functions "
   ''' <summary>Adds the errors and warnings from a datatable (ideally a temporary datatable) to the main error/warning lists
   ''' in an import controller. The column used for the 'key' which is shown in the errors data table is probably the displayname
   ''' of the table, but this should work for temp tables too as the LineText column will always exist also.</summary>
   Protected Overridable Sub LogLineWarningsAndErrorsFromTable(ByVal t As FENSALIXDataTable, _
                     ByVal ImportErrorsIndividualLines As FENSALIXImportRowErrorsList)

      ' LineNumber and LineErrors columns must exist. LineText and LineWarnings are optional, and
      ' placeholder text is used when LineText is missing or blank.
      Dim clLineNumber As DataColumn = FindLineNumberColumn(t)
      Dim clLineErrors As DataColumn = FindLineErrorsColumn(t)
      Dim clLineWarnings As DataColumn = FindLineWarningsColumn(t)
      Dim clLineText As DataColumn = FindLineTextColumn(t)

      'Where an error needs to be reported the line errored will be identified by the 
      'filename of a datatable and more precisely the linetext. The importance
      'is that the user can see which file and line has a problem, which is helped if you give
      'either the line number or the Line Text (so that you are specific about which line glitched),
      'or both.
      Dim strKey As String = t.DataSourceDefinitionRow.Caption
      For Each dr As FENSALIXDataRow In t.Rows
         Dim Text As String = "(Line text not available)"
         If clLineText IsNot Nothing AndAlso Not FENSALIXBlankLibrary.IsBlank(dr(clLineText)) Then
            Text = dr(clLineText).ToString()
         End If

         If Not FENSALIXBlankLibrary.IsBlank(dr(clLineErrors)) Then
            ' LineNumber must convert to an Integer.
            ImportErrorsIndividualLines.AddError(CInt(dr(clLineNumber)), Text, strKey, dr(clLineErrors).ToString)
         End If

         If clLineWarnings IsNot Nothing AndAlso Not FENSALIXBlankLibrary.IsBlank(dr(clLineWarnings)) Then
            'Add to errors summary
            ImportErrorsIndividualLines.AddWarning(CInt(dr(clLineNumber)), Text, strKey, dr(clLineWarnings).ToString)
         End If
      Next
   End Sub

   ''' <summary>Override this procedure to insert filters into the LoadErrorsAndWarnings code so that you filter by
   ''' relevant fields in your application.</summary>
   ''' <param name="Filter">A filtered dataset or dataview to which filters can be added.</param>
   ''' <param name="Table">The datatable being referred to. Probably not needed for anything.</param>
   Protected Overridable Sub AddFilterForLoadingValidationErrorsAndWarnings(ByVal Filter As FENSALIXDataViewDataSet, ByVal Table As FENSALIXDataTable)
      Dim clLineErrors As DataColumn = FindLineErrorsColumn(Table)
      Dim clLineWarnings As DataColumn = FindLineWarningsColumn(Table)
      ' When both columns exist they go into one bracketed OR group so that a row with either is
      ' loaded; otherwise the filter uses whichever column exists, and none is added when neither
      ' does.
      If clLineWarnings IsNot Nothing AndAlso clLineErrors IsNot Nothing Then
         Filter.Filters.StartBracketBlock()
         Filter.Filters.AddRow(LogicAndOr.[And], clLineWarnings, FilterOperator.OperatorNone, Nothing, False)
         Filter.Filters.AddRow(LogicAndOr.[Or], clLineErrors, FilterOperator.OperatorNone, Nothing, False)
         Filter.Filters.EndBracketBlock()
      ElseIf clLineWarnings IsNot Nothing AndAlso clLineErrors Is Nothing Then
         Filter.Filters.SetColumnFilter(clLineWarnings, Nothing, FilterOperator.OperatorNone)
      ElseIf clLineWarnings Is Nothing AndAlso clLineErrors IsNot Nothing Then
         Filter.Filters.SetColumnFilter(clLineErrors, Nothing, FilterOperator.OperatorNone)
      End If
   End Sub
#End Region

#End Region


   Protected Overridable Sub SaveTempDataProcedure()
      For Each tbl As FENSALIXDataTable In OrderedTableList
         CheckCancelCurrentImportForSession()
         Dim ds As FENSALIXDataSourceDataSet = tbl.DataSourceDefinition
         If ds IsNot Nothing AndAlso tbl.IsTempTable Then
            If Len(ds.DataSourceRow.ImportStoredProcedureName_Save) > 0 Then
               Dim strStoredProc As String = ds.DataSourceRow.ImportStoredProcedureName_Save
               Try
                  SaveTempDataProcedure_SingleTable(strStoredProc)
               Catch ex As Exception
                  Dim strMsg As String = "Error while executing 'save temp data' procedure (" & strStoredProc & ")"
                  ImportErrorsSummary.Add(strMsg & ": " & FENSALIXApplicationLoggingLibrary.GetUserFriendlyErrorMessage(ex))
                  FENSALIXApplicationLoggingLibrary.WriteException(ex, strMsg)
                  FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
               End Try
            Else
               ' Unlike the validate and after-save steps, a temp table with no save procedure is
               ' a Critical error rather than skipped.
               ImportErrorsSummary.Add("Could not attempt to save data in temporary table: No Save Stored Procedure specified for datasource: " & ds.DataSourceRow.DataSourceName, EnforcementLevel.StrictEnforcement)
            End If
         End If
      Next
      CheckCancelCurrentImportForSession()
   End Sub

   Protected Overridable Sub SaveTempDataProcedure_SingleTable(ByVal strStoredProcedureName As String)
      Dim oParams As New DataAccess.FENSALIXDataCommandParameters(strStoredProcedureName, DataAccess.CommandType.StoredProcedure, "", Nothing)
      oParams.TimeoutType() = TimeOutType.LongOperations
      oParams.AddParameter("@FileImportDefinitionID", Me.ImportDefinitionRow.FileImportDefinitionID.Value)
      oParams.AddParameter("@UniqueFileID", Me.UniqueFileID)
      ' @ModifiedBy passes Nothing for UserProps, whereas the import log uses GetUserProps.
      oParams.AddParameter("@ModifiedBy", FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
      CommandExecute(oParams)
   End Sub

   Protected Overridable Sub AfterSaveProcedure()
      ' After-save procedures run for each temp table even when its save procedure failed, because
      ' save failures are caught per table.
      For Each tbl As FENSALIXDataTable In OrderedTableList
         CheckCancelCurrentImportForSession()
         Dim ds As FENSALIXDataSourceDataSet = tbl.DataSourceDefinition
         If ds IsNot Nothing AndAlso tbl.IsTempTable Then
            If Len(ds.DataSourceRow.ImportStoredProcedureName_AfterSave) > 0 Then
               Dim strStoredProc As String = ds.DataSourceRow.ImportStoredProcedureName_AfterSave
               Try
                  AfterSaveProcedure_SingleTable(strStoredProc)
               Catch ex As Exception
                  ImportErrorsSummary.Add("Error while executing 'after save temp data' procedure (" & strStoredProc & "): " & FENSALIXApplicationLoggingLibrary.GetMessagesFromException(ex))
                  FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
               End Try
            End If
         End If
      Next
      CheckCancelCurrentImportForSession()
   End Sub

   Protected Overridable Sub AfterSaveProcedure_SingleTable(ByVal strStoredProcedureName As String)
      Dim oParams As New DataAccess.FENSALIXDataCommandParameters(strStoredProcedureName, DataAccess.CommandType.StoredProcedure, "", Nothing)
      oParams.TimeoutType() = TimeOutType.LongOperations
      oParams.AddParameter("@FileImportDefinitionID", Me.ImportDefinitionRow.FileImportDefinitionID.Value)
      oParams.AddParameter("@UniqueFileID", Me.UniqueFileID)
      CommandExecute(oParams)
   End Sub

   Protected Overridable Sub ClearTempData()
      ' Unlike ClearTempDataAfterImport, every table in the list is processed and one without a
      ' UniqueFileID column counts as a failure. Failures go to the definition row's rules at
      ' Information level, where PerformImporting later collects them.
      For Each dt As FENSALIXDataTable In OrderedTableList
         Try
            Dim df As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dt)

            Dim cl As FENSALIXDataColumn = FindUniqueFileIDColumn(dt)
            If cl IsNot Nothing Then
               df.Filters.SetColumnFilter(cl, Me.UniqueFileID, Nothing)
            Else
               Throw New Exception("Temp table doesn't contain UniqueFileID column.")
            End If

            dt.TableAdapter.Delete(dt, df)
            CheckCancelCurrentImportForSession()
         Catch ex As Exception
            ImportDefinitionRow.BrokenRules.Add("Error encountered whilst deleting temporary data: " & ex.Message, EnforcementLevel.WarningEnforcement)
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
         End Try
      Next
   End Sub

   Protected Overridable Sub ClearOutLiveData()
      For Each tbl As FENSALIXDataTable In OrderedTableList
         Try
            CheckCancelCurrentImportForSession()
            Dim df As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tbl)
            AddFilterForClearingOutData(df, tbl)

            ' The audit trail is switched off on the table's adapter before deleting and is not
            ' switched back on.
            tbl.TableAdapter.AuditTrailLevel = AuditTrailLevel.NoData
            tbl.TableAdapter.Delete(tbl, df)

         Catch ex As Exception
            ' Failures are Information-level, so they do not turn the status to Errors, and the
            ' remaining tables are still cleared.
            ImportErrorsSummary.Add("Error encountered whilst deleting live data: " & ex.Message, EnforcementLevel.WarningEnforcement)
            FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
         End Try
      Next
   End Sub

   ''' <summary>Override this procedure to insert filters into the 'delete live data' code before a subsystem dataset 'live'
   ''' tables are cleared. Without defined filters, the ENTIRE contents of the table will be deleted.</summary>
   ''' <param name="Filter">A filtered dataset or dataview to which filters can be added.</param>
   ''' <param name="Table">The datatable being referred to. Probably not needed for anything.</param>
   ''' <remarks></remarks>
   Protected Overridable Sub AddFilterForClearingOutData(ByVal Filter As FENSALIXDataViewDataSet, ByVal Table As FENSALIXDataTable)
      'Override to add filtering for ValidityDateTime presence for views or customer_contact tables, or just exclude these tables.
   End Sub

   ''' <summary>
   ''' Shared commandExecute function that encapsulates the logic behind having two parallel database libraries.
   ''' </summary>
   ''' <param name="params">The <see cref="DataAccess.FENSALIXDataCommandParameters"/> used for this command execute call.</param>
   Protected Shared Sub CommandExecute(ByVal params As DataAccess.FENSALIXDataCommandParameters)
      ' Every temp-table procedure call goes through the one shared instance of the private
      ' library below.
      CCCbaseSharedReplaceableLibrary(Of FENSALIXImportDataAccessLibrary).GetInstance.CommandExecute(params)
   End Sub

   Private Class FENSALIXImportDataAccessLibrary
      Inherits DataAccess.CCCbaseDataLibrary(Of FENSALIXImportDataAccessLibrary)

      Public Sub New()
         MyBase.New(False)
      End Sub

      Protected Friend Sub CommandExecute(ByVal params As DataAccess.FENSALIXDataCommandParameters)
         DataCommandLibrary.CommandExecute(params)
      End Sub
   End Class
#End Region

#Region " Abstract functions "
   Protected MustOverride Sub ImportFileIntoDataTable()
   Public MustOverride Sub CloseImport(ByVal blnClearTempData As Boolean)
#End Region

End Class
