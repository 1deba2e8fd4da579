' Manages one import session: it picks candidate import definitions, tests a file against them,
' and holds one import controller per chosen source. GetInitialListOfImportDefinitions supplies
' the candidates. DoesFileMatchImportDefinition tests a file against each candidate by name, by
' source kind and by content, and GetSuggestionsForMatchingImportDefinition narrows the results
' with the category and type filter. AddFilesToImportSession or AddImportController then builds
' controllers that are bound to this session and its single ProgressMonitorList.
' ValidateImportSession checks them, and PerformImporting runs them in list order while reporting
' progress and checking for cancellation between files. The status properties read across the
' controller list, CloseSession clears temp data, and ResetSession also resets and drops every
' controller and clears the started flag.
#Region " FENSALIXImportSession "

Public Class FENSALIXImportSession
    ''' <summary>
    ''' Set to True at the start of PerformImporting and set back to False only by ResetSession, so
    ''' it stays True after a failed or cancelled import.
    ''' </summary>
    Private m_IsImportingStarted As Boolean
    ''' <summary>
    ''' An optional preloaded pool of definitions. When it has any entries,
    ''' GetInitialListOfImportDefinitions draws from it instead of loading every import from
    ''' FENSALIXMetaData. No method here adds to it; callers fill it through
    ''' AvailableImportDefinitions.
    ''' </summary>
    Private m_lstAvailableImportDefinitions As New List(Of FENSALIXFileImportDefinitionDataSet)
    ''' <summary>
    ''' Controllers are kept in the order they were added. PerformImporting runs them in this order
    ''' and the status properties scan it. AddFilesToImportSession and ResetSession empty it.
    ''' </summary>
    Private m_lstImportControllers As New FENSALIXImportControllersList

#Region " IsPickImportTypeFirstSelected "

    ''' <summary>
    ''' When True and a SelectedImportType is set, the initial candidates are narrowed to that
    ''' type's definitions, and a file name mismatch is recorded as a warning rule in
    ''' DoesFileMatchImportDefinition.
    ''' </summary>
    Private _IsPickImportTypeFirstSelected As Boolean

    Public Property IsPickImportTypeFirstSelected() As Boolean
        Get
            Return _IsPickImportTypeFirstSelected
        End Get
        Set(ByVal value As Boolean)
            _IsPickImportTypeFirstSelected = value
        End Set
    End Property
#End Region

#Region " SelectedImportType "

    ''' <summary>
    ''' Read only when IsPickImportTypeFirstSelected is True; when it is Nothing, no narrowing by
    ''' type happens.
    ''' </summary>
    Private _SelectedImportType As FENSALIX_FileImportTypeRow

    Public Property SelectedImportType() As FENSALIX_FileImportTypeRow
        Get
            Return _SelectedImportType
        End Get
        Set(ByVal value As FENSALIX_FileImportTypeRow)
            _SelectedImportType = value
        End Set
    End Property
#End Region

#Region " ShowNonFixedImportOnly "

    ''' <summary>
    ''' Passed only to FindFileImportDefinitionsFromImportType, so it has no effect unless an import
    ''' type is picked first.
    ''' </summary>
    Private _ShowNonFixedImportOnly As Boolean = False

    Public Property ShowNonFixedImportOnly() As Boolean
        Get
            Return _ShowNonFixedImportOnly
        End Get
        Set(ByVal value As Boolean)
            _ShowNonFixedImportOnly = value
        End Set
    End Property
#End Region

#Region " AvailableImportDefinitions "

    ''' <summary>
    ''' Returns the session's own list rather than a copy, so callers fill the pool by adding to it
    ''' directly.
    ''' </summary>
    Public ReadOnly Property AvailableImportDefinitions() As List(Of FENSALIXFileImportDefinitionDataSet)
        Get
            Return m_lstAvailableImportDefinitions
        End Get
    End Property
#End Region

#Region " FileImportControllers "

    ''' <summary>
    ''' The setter swaps the whole list; controllers in the replaced list are neither reset nor
    ''' closed here.
    ''' </summary>
    Public Property FileImportControllers() As FENSALIXImportControllersList
        Get
            Return m_lstImportControllers
        End Get
        Set(ByVal value As FENSALIXImportControllersList)
            m_lstImportControllers = value
        End Set
    End Property
#End Region

#Region " GetInitialListOfImportDefinitions "

    ''' <summary>
    ''' Always returns a new list. Example: with a type picked whose definitions have IDs {A, B} and
    ''' an available pool [A, C, B], the result is [A, B] in pool order. With an empty pool, every
    ''' import is loaded sorted by FileImportDefinitionName, and only A and B are kept, in name
    ''' order.
    ''' </summary>
    Public Overridable Function GetInitialListOfImportDefinitions() As List(Of FENSALIXFileImportDefinitionDataSet)
        Dim lstDefinitions As New List(Of FENSALIXFileImportDefinitionDataSet)
        Dim dicFileImportDefinitionIDs As Dictionary(Of Guid, Boolean) = Nothing
        ' The ID set stays Nothing, meaning no narrowing, unless a type is picked first and one is
        ' selected.
        If Me.IsPickImportTypeFirstSelected AndAlso Me.SelectedImportType IsNot Nothing Then
            Dim tblFileImportDefinitions As FENSALIX_FileImportDefinitionDataTable = FENSALIX_FileImportTypeDataTable.FindFileImportDefinitionsFromImportType(Me.SelectedImportType, Me.ShowNonFixedImportOnly)
            dicFileImportDefinitionIDs = New Dictionary(Of Guid, Boolean)
            For Each ifdRow As FENSALIX_FileImportDefinitionRow In tblFileImportDefinitions
                ' Only the keys are read. If the table returned the same ID twice, Dictionary.Add
                ' would throw an ArgumentException.
                dicFileImportDefinitionIDs.Add(ifdRow.FileImportDefinitionID.Value, True)
            Next
        End If
        If Me.AvailableImportDefinitions.Count > 0 Then
            '  Find the matching subset from the available importdefinitions list
            If dicFileImportDefinitionIDs Is Nothing Then
                ' A copy of the list, so a caller that removes items in place, as
                ' RemoveFilteredOutImportDefinitions does, leaves the session's list whole.
                Return New List(Of FENSALIXFileImportDefinitionDataSet)(Me.AvailableImportDefinitions)
            Else
                For Each ifdDataSet As FENSALIXFileImportDefinitionDataSet In Me.AvailableImportDefinitions
                    ' Each data set is matched by the ID of its first ImportDefinition row, so a
                    ' data set with no such row throws here.
                    If dicFileImportDefinitionIDs.ContainsKey(ifdDataSet.ImportDefinition.Item(0).FileImportDefinitionID.Value) Then
                        lstDefinitions.Add(ifdDataSet)
                    End If
                Next
                Return lstDefinitions
            End If
        Else
            '  Find all of the imports.  Go through and find the matching subset
            For Each dtrFileImportDefinition As FENSALIX_FileImportDefinitionRow In FENSALIXMetaData.GetImportList.Select("", "FileImportDefinitionName")
                Dim ifdDataSet As FENSALIXFileImportDefinitionDataSet = FENSALIXMetaData.GetImport(dtrFileImportDefinition.FileImportDefinitionID.Value, Nothing)
                ' With no type picked first, every loaded import is kept.
                If dicFileImportDefinitionIDs Is Nothing OrElse dicFileImportDefinitionIDs.ContainsKey(ifdDataSet.ImportDefinition.Item(0).FileImportDefinitionID.Value) Then
                    lstDefinitions.Add(ifdDataSet)
                End If
            Next
            Return lstDefinitions
        End If
    End Function
#End Region

#Region " FileNameFilter "

    ''' <summary> Gets a filter of the form
    ''' "*.XLS|*.XLS|*.XLSX|*.XLSX|*.CSV|*.CSV;*.TXT|All files (*.*)|*.*",
    ''' to select only file types that are
    ''' supported by the current set of import
    ''' definitions </summary>
    Public Function GetFileNameFilter() As String
        ' Passing Nothing for both lists makes RemoveFilteredOutImportDefinitions skip filtering,
        ' so the operator value 0 is never read.
        Return GetFileNameFilter(Nothing, Nothing, 0)
    End Function

    ''' <summary> Gets a filter of the form
    ''' "*.XLS|*.XLS|*.XLSX|*.XLSX|*.CSV|*.CSV;*.TXT|All files (*.*)|*.*",
    ''' to select only file types that are
    ''' supported by the current set of import
    ''' definitions </summary>
    ''' <param name="FilteredFileImportCategoryName">
    ''' Any imports or importdefinitions found to
    ''' belong to one of these categories will be
    ''' included in the filter, others will not be.</param>
    ''' <param name="FilteredFileImportTypeID">
    ''' Any imports or importdefinitions found to
    ''' belong to one of these import types will be
    ''' included in the filter, others will not be.</param>
    ''' <param name="FilteredFileImportOperator"> Defines
    ''' how the FilteredFileImportCategoryName and
    ''' FilteredFileImportTypeID lists are used.  Lists
    ''' can either be ANDed or ORed together.
    ''' </param>
    Public Function GetFileNameFilter(ByVal FilteredFileImportCategoryName As List(Of String), ByVal FilteredFileImportTypeID As List(Of Guid), ByVal FilteredFileImportOperator As LogicAndOr) As String
        ' GetInitialListOfImportDefinitions hands back a new list, so the in-place removal below
        ' leaves the session's pool untouched.
        Dim lstDefinitions As List(Of FENSALIXFileImportDefinitionDataSet) = Me.GetInitialListOfImportDefinitions()
        Me.RemoveFilteredOutImportDefinitions(lstDefinitions, FilteredFileImportCategoryName, FilteredFileImportTypeID, FilteredFileImportOperator)
        ' With no definitions left after filtering, the dialog offers only the catch-all entry.
        If lstDefinitions.Count = 0 Then
            Return "All files (*.*)|*.*"
        Else
            Dim sFileNameFilter As New System.Text.StringBuilder
            Dim sFileTypesOnly As New System.Text.StringBuilder
            For Each ifdDataSet As FENSALIXFileImportDefinitionDataSet In lstDefinitions
                ' Null entries, data sets without a definition row, and definitions with an empty
                ' FileNameFormat add nothing to the filter.
                If ifdDataSet IsNot Nothing AndAlso ifdDataSet.ImportDefinition.Count > 0 Then
                    Dim sFileNameMask As String = ifdDataSet.ImportDefinition(0).FileNameFormat
                    If Len(sFileNameMask) > 0 Then
                        If sFileNameFilter.Length > 0 Then
                            sFileNameFilter.Append("|")
                        End If
                        ' Each definition yields "Name (mask)|mask". Example: a definition named
                        ' Sales with mask "*.CSV;*.TXT" adds "Sales (*.CSV;*.TXT)|*.CSV;*.TXT".
                        sFileNameFilter.AppendFormat("{0} ({1})|{1}", ifdDataSet.ImportDefinition(0).FileImportDefinitionName, sFileNameMask)
                        If sFileTypesOnly.Length > 0 Then
                            sFileTypesOnly.Append(";")
                        End If
                        sFileTypesOnly.AppendFormat(sFileNameMask)
                    End If
                End If
            Next
            If sFileNameFilter.Length > 0 Then
                ' Example: Sales with "*.CSV" and Stock with "*.XLS" give "Any supported files
                ' (*.CSV;*.XLS)|*.CSV;*.XLS|Sales (*.CSV)|*.CSV|Stock (*.XLS)|*.XLS|All files
                ' (*.*)|*.*". Duplicate masks are not merged.
                Return String.Format("Any supported files ({0})|{0}|{1}|All files (*.*)|*.*", sFileTypesOnly.ToString, sFileNameFilter.ToString)
            Else
                Return "All files (*.*)|*.*"
            End If
        End If
    End Function
#End Region

#Region " DoesFileNameMatchImportDefinition "

    ''' <summary>
    ''' Judges by file name alone, without opening the file. An empty file name or a Nothing
    ''' definition gives False. For OLEDB-family sources, the connection type's FileNameMask
    ''' decides. Otherwise the semicolon-separated FileNameFormat masks are tried in turn, and the
    ''' first hit returns True.
    ''' </summary>
    Public Shared Function DoesFileNameMatchImportDefinition(ByVal FileFullPath As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet) As Boolean
        ' Path.GetFileName returns an empty string for a path ending in a directory separator, and
        ' Len treats that and Nothing alike as 0.
        Dim sFileName As String = System.IO.Path.GetFileName(FileFullPath)
        If Len(sFileName) = 0 Then
            Return False
        Else
            If ImportDefinition IsNot Nothing Then
                ' (FileNameOrConnectionMode <> CannotModifyConnection) is a nullable Boolean here. An
                ' OLEDB-family definition in CannotModifyConnection mode, or with no mode set, never
                ' matches by file name. Only other modes go on to the mask checks.
                If CheckIsImportSourceTypeOLEDBType(ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault) AndAlso
                   Not (ImportDefinition.ImportDefinition(0).FileNameOrConnectionMode <> ImportFileNameOrConnectionMode.CannotModifyConnection).GetValueOrDefault Then
                    Return False
                End If

                ' A connection type is made only for OLEDB-family source types. For text and XML
                ' sources it stays Nothing, and the FileNameFormat masks below decide.
                Dim oOLEDBBaseConnectionType As CCCOLEDBBaseConnectionType = Nothing
                If CheckIsImportSourceTypeOLEDBType(ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault) Then
                    oOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition)
                End If

                If oOLEDBBaseConnectionType IsNot Nothing Then
                    ' Once a connection type exists, FileNameFormat is not consulted, and an empty
                    ' FileNameMask on the connection type accepts any name.
                    Return (Len(oOLEDBBaseConnectionType.FileNameMask) = 0 OrElse FENSALIXStringLibrary.DoesTextMatchPattern(sFileName, oOLEDBBaseConnectionType.FileNameMask))
                End If

                Dim sFileNameMask As String = ImportDefinition.ImportDefinition(0).FileNameFormat
                If Len(sFileNameMask) > 0 Then
                    ' RemoveEmptyEntries makes "*.CSV;;" behave like "*.CSV". A format made only
                    ' of semicolons yields no masks at all, so it returns False.
                    For Each sMask As String In sFileNameMask.Split(New Char() {";"}, System.StringSplitOptions.RemoveEmptyEntries)
                        If FENSALIXStringLibrary.DoesTextMatchPattern(sFileName, sMask) Then Return True
                    Next
                    Return False
                End If
                ' An empty FileNameFormat places no restriction on the name.
                Return True
            End If

            Return False
        End If
    End Function
#End Region

#Region " DoesFileMatchImportController "

    ''' <summary>
    ''' Asks a controller built for the definition whether the file's content fits it, and returns
    ''' the broken rules collected, which are empty on success. If CreateImportController returns
    ''' Nothing, an empty list comes back. Exceptions thrown by CreateImportController itself are
    ''' not caught here.
    ''' </summary>
    Protected Overridable Function DoesFileMatchImportController(ByVal FileFullPath As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet) As FENSALIXBrokenRulesList
        Dim rules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList
        Dim oImportController As CCCbaseImportController = Me.CreateImportController(ImportDefinition.ImportDefinition(0))
        If oImportController IsNot Nothing Then
            Try
                Dim CurrentRules As FENSALIXBrokenRulesList = oImportController.GetIsMatchingImport(FileFullPath, ImportDefinition)
                If CurrentRules IsNot Nothing Then
                    rules.AddRange(CurrentRules)
                End If
            Catch ex As Exception
                ' Only the sharing-violation message of .NET file IO is kept as a rule, and the
                ' Contains check keeps it from being listed twice. Any other exception adds
                ' nothing to rules.
                If ex.Message.ToString.StartsWith("The process cannot access the file", StringComparison.OrdinalIgnoreCase) _
                AndAlso ex.Message.ToString.EndsWith("because it is being used by another process.", StringComparison.OrdinalIgnoreCase) Then
                    If Not rules.GetBrokenRulesText.Contains(ex.Message.ToString) Then
                        rules.Add(ex.Message.ToString)
                    End If
                End If
                ' The exception then goes to the canceller. If that call does not throw, the
                ' method carries on through Finally and returns rules.
                FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            Finally
                Try
                    ' The controller is closed whether or not the check threw. A failure while
                    ' closing goes through the same canceller call, so on its own it does not stop
                    ' the match.
                    oImportController.CloseImport(False)
                Catch ex As Exception
                    FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try
            End Try
        End If
        Return rules
    End Function
#End Region

#Region " DoesFileMatchImportDefinition "

    ''' <summary>
    ''' Checks run in order, and the first failure returns False: the file name unless
    ''' IgnoreFileName is set, then whether an OLEDB connection type points at a file, then the
    ''' content through a controller, then, for OLEDB-family sources, that every line format names
    ''' an OLEDBSource. Only name mismatches in pick-first mode and content failures add to rules. A
    ''' Nothing definition or a blank path throws from the FENSALIXCheck calls.
    ''' </summary>
    Public Overridable Function DoesFileMatchImportDefinition(ByVal FileFullPath As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal IgnoreFileName As Boolean, ByVal rules As FENSALIXBrokenRulesList) As Boolean
        FENSALIXCheck.CheckNotNothing(ImportDefinition, "ImportDefinition")
        FENSALIXCheck.CheckNotBlank(FileFullPath, "FileFullPath")
        If rules Is Nothing Then
            rules = New FENSALIXBrokenRulesList
        End If
        ' Check the filename matches based on the definition
        If Not IgnoreFileName AndAlso Not FENSALIXImportSession.DoesFileNameMatchImportDefinition(FileFullPath, ImportDefinition) Then
            If rules IsNot Nothing AndAlso IsPickImportTypeFirstSelected Then
                'do not need to set rule when user is not fixed as there may be lots of failed rules later on. 
                If Not FENSALIXBlankLibrary.IsBlank(ImportDefinition.ImportDefinition(0).FileNameFormat) Then
                    ' Added at warning level, and only when FileNameFormat is set, since a blank
                    ' format reaches here only through an OLEDB connection type mask.
                    rules.Add(String.Format("The selected file {0} does not match the file name format {1} specified in the import {2}.", System.IO.Path.GetFileName(FileFullPath), ImportDefinition.ImportDefinition(0).FileNameFormat, ImportDefinition.ImportDefinition(0).FileImportDefinitionName), EnforcementLevel.WarningEnforcement)
                End If
            End If
            Return False
        End If
        ' The second argument, False, is passed to the factory as is. A connection type whose data
        ' source is not a file makes the definition unmatchable for files, with no rule recorded.
        Dim oOLEDBBaseConnectionType As CCCOLEDBBaseConnectionType = CCCOLEDBConnectionTypeFactory.CreateConnectionType(ImportDefinition, False)
        If oOLEDBBaseConnectionType IsNot Nothing AndAlso Not oOLEDBBaseConnectionType.IsDataSourceAFile Then
            Return False
        End If

        ' Check the header matches based on the definition

        ' for each sub query sheet in the excel file, the first column will be matched since multiple sub query sheet
        ' will be treated as one query, and the first column is the header while the rest are data. 
        Dim IsMatchRules As New FENSALIXBrokenRulesList
        ' Content rules are gathered in a separate list so that they reach the caller's rules only
        ' when the content check fails.
        IsMatchRules.AppendRules(Me.DoesFileMatchImportController(FileFullPath, ImportDefinition))
        If IsMatchRules.IsAllValid Then
            If CheckIsImportSourceTypeOLEDBType(ImportDefinition.ImportDefinition(0).ImportSourceType.GetValueOrDefault) Then
                'excel, access or plugin
                'the previous check only check first column, it may miss sub query sheets
                For Each lineformatrow As FENSALIX_FileImportDefinition_LineFormatRow In ImportDefinition.LineFormats.Rows
                    ' One blank OLEDBSource makes the definition a non-match without adding a
                    ' rule. A definition with no line formats passes.
                    If Len(lineformatrow.OLEDBSource) <= 0 Then
                        Return False
                    End If
                Next
                Return True
            Else
                Return True
            End If
        Else
            rules.AppendRules(IsMatchRules)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Passing Nothing means the broken rules are built on a local list and discarded, so the
    ''' caller gets only the Boolean.
    ''' </summary>
    Public Function DoesFileMatchImportDefinition(ByVal FileFullPath As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal IgnoreFileName As Boolean) As Boolean
        Return DoesFileMatchImportDefinition(FileFullPath, ImportDefinition, IgnoreFileName, Nothing)
    End Function
#End Region

#Region " GetSuggestionsForMatchingImportDefinition "

    ''' <summary>
    ''' Compares by Name, using ordinal case-sensitive String.Equals, the definition's first
    ''' ImportType row against every row of tblImportTypes. A definition with no ImportType row
    ''' never matches, so it is always removed while filtering is active.
    ''' </summary>
    Private Function DoesImportDefinitionMatchImportTypeAndCategoryFilters(ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal tblImportTypes As FENSALIX_FileImportTypeDataTable) As Boolean
        For Each ImportTypeRow As FENSALIX_FileImportTypeRow In tblImportTypes.Rows
            If ImportDefinition.ImportType.Count > 0 Then
                If ImportDefinition.ImportType(0).Name.Equals(ImportTypeRow.Name) Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Filters the list in place and does nothing when both lists are Nothing or empty, so the
    ''' operator is read only when there is something to filter. The index moves on only past kept
    ''' items, because RemoveAt shifts the later items down. Example: for [A, B, C] where B fails, A
    ''' is kept and i becomes 1, B is removed so C moves to index 1, C is kept and i becomes 2, and
    ''' the loop ends.
    ''' </summary>
    Private Sub RemoveFilteredOutImportDefinitions(ByVal lstMatchingImportDefinitions As List(Of FENSALIXFileImportDefinitionDataSet), ByVal FilteredFileImportCategoryName As List(Of String), ByVal FilteredFileImportTypeID As List(Of Guid), ByVal FilteredFileImportOperator As LogicAndOr)
        If (FilteredFileImportCategoryName IsNot Nothing AndAlso FilteredFileImportCategoryName.Count > 0) OrElse
                                   (FilteredFileImportTypeID IsNot Nothing AndAlso FilteredFileImportTypeID.Count > 0) Then
            ' How the category and type lists combine under the operator is decided inside
            ' GetImportTypes.
            Dim tblImportTypes As FENSALIX_FileImportTypeDataTable = FENSALIX_FileImportTypeDataTable.GetImportTypes(FilteredFileImportCategoryName, FilteredFileImportTypeID, FilteredFileImportOperator)
            Dim lstStillMatchingImportDefinitions As New List(Of FENSALIXFileImportDefinitionDataSet)
            Dim i As Integer = 0
            While i < lstMatchingImportDefinitions.Count
                If Not Me.DoesImportDefinitionMatchImportTypeAndCategoryFilters(lstMatchingImportDefinitions(i), tblImportTypes) Then
                    lstMatchingImportDefinitions.RemoveAt(i)
                Else
                    i += 1
                End If
            End While
        End If
    End Sub

    ''' <summary> Given a file, tries to find import definitions
    ''' that match, and returns these as a list.  If no import
    ''' definitions match, tries to find import definitons that
    ''' would match if the file name was ignored, and retuns 
    ''' these as a list.  The list also specifies which import
    ''' definition may be chosen is a domain dropdown, in order
    ''' to help the user make the correct selection</summary>
    Public Function GetSuggestionsForMatchingImportDefinition(ByVal FileFullPath As String, ByVal rules As FENSALIXBrokenRulesList) As MatchingImportDefinitionCollection
        ' The operator value 0 is never read, because both filter lists are Nothing.
        Return GetSuggestionsForMatchingImportDefinition(FileFullPath, rules, Nothing, Nothing, 0)
    End Function

    ''' <summary> Given a file, tries to find import definitions
    ''' that match, and returns these as a list.  If no import
    ''' definitions match, tries to find import definitons that
    ''' would match if the file name was ignored, and retuns 
    ''' these as a list.  The list also specifies which import
    ''' definition may be chosen is a domain dropdown, in order
    ''' to help the user make the correct selection
    ''' <param name="FilteredFileImportCategoryName">
    ''' Any imports or importdefinitions found to
    ''' belong to one of these categories will be
    ''' included in the filter, others will not be.</param>
    ''' <param name="FilteredFileImportTypeID">
    ''' Any imports or importdefinitions found to
    ''' belong to one of these import types will be
    ''' included in the filter, others will not be.</param>
    ''' <param name="FilteredFileImportOperator"> Defines
    ''' how the FilteredFileImportCategoryName and
    ''' FilteredFileImportTypeID lists are used.  Lists
    ''' can either be ANDed or ORed together.</param></summary>
    Public Overridable Function GetSuggestionsForMatchingImportDefinition(ByVal FileFullPath As String, ByVal rules As FENSALIXBrokenRulesList, ByVal FilteredFileImportCategoryName As List(Of String), ByVal FilteredFileImportTypeID As List(Of Guid), ByVal FilteredFileImportOperator As LogicAndOr) As MatchingImportDefinitionCollection
        ' The first pass tests every candidate with its file name. A second pass that ignores the
        ' name runs only when the first pass found nothing and left rules valid by IsAllValid. The
        ' category and type filter is applied last, and the default entry's position is found
        ' again after it.
        Dim lstMatchingImportDefinitions As New List(Of FENSALIXFileImportDefinitionDataSet)
        Dim lstImportDefinitions As List(Of FENSALIXFileImportDefinitionDataSet) = Me.GetInitialListOfImportDefinitions()
        If rules Is Nothing Then
            rules = New FENSALIXBrokenRulesList
        End If
        ' The default index marks the match when exactly one matching definition has a
        ' FirstLineFormat. Example: for matches D1 without one, then D2 and D3 with one, D2 sets
        ' the index to 1, D3 clears it and sets blnMultipleTypesMatch, and no default is returned.
        Dim iCurrentTypeIndex As Integer? = Nothing
        Dim blnMultipleTypesMatch As Boolean = False
        For Each ifdDataSet As FENSALIXFileImportDefinitionDataSet In lstImportDefinitions
            ' Check the header matches based on the definition
            If Me.DoesFileMatchImportDefinition(FileFullPath, ifdDataSet, False, rules) Then
                lstMatchingImportDefinitions.Add(ifdDataSet)
                If Len(ifdDataSet.ImportDefinition.Item(0).FirstLineFormat) > 0 Then
                    If iCurrentTypeIndex IsNot Nothing Then
                        iCurrentTypeIndex = Nothing
                        blnMultipleTypesMatch = True
                    ElseIf Not blnMultipleTypesMatch Then
                        iCurrentTypeIndex = lstMatchingImportDefinitions.Count - 1
                    End If
                End If
            End If
            ' Once anything has matched, rules are cleared after every later definition as well.
            ' The rules returned to the caller therefore carry failures only when the first pass
            ' matched nothing.
            If lstMatchingImportDefinitions.Count > 0 Then
                ' If one or more import definition matched then there is no use checking other DL's
                rules.Clear()
            End If
        Next
        ' The second pass still checks source kind and content for every candidate; it only skips
        ' the file name test.
        If rules.IsAllValid AndAlso lstMatchingImportDefinitions.Count = 0 Then
            For Each ifdDataSet As FENSALIXFileImportDefinitionDataSet In lstImportDefinitions
                ' Now see if any definition matches when we ignore the file name
                If Me.DoesFileMatchImportDefinition(FileFullPath, ifdDataSet, True, rules) Then
                    lstMatchingImportDefinitions.Add(ifdDataSet)
                End If
            Next
        End If
        ' iCurrentTypeIndex was taken from positions before this removal, so it is found again
        ' afterwards by its definition, and cleared if that was removed. Definitions added by the
        ' ignore-file-name pass never set it.
        Dim DefaultImportDefinition As FENSALIXFileImportDefinitionDataSet = Nothing
        ' The default is held as an object, so that it can be looked up again by reference once
        ' the list has been filtered.
        If iCurrentTypeIndex.HasValue Then DefaultImportDefinition = lstMatchingImportDefinitions(iCurrentTypeIndex.Value)
        Me.RemoveFilteredOutImportDefinitions(lstMatchingImportDefinitions, FilteredFileImportCategoryName, FilteredFileImportTypeID, FilteredFileImportOperator)
        If DefaultImportDefinition IsNot Nothing Then
            iCurrentTypeIndex = lstMatchingImportDefinitions.IndexOf(DefaultImportDefinition)
            If iCurrentTypeIndex.Value < 0 Then iCurrentTypeIndex = Nothing
        End If
        ' The collection receives the default's position in the filtered array, or Nothing when
        ' there is no default.
        Dim MatchingImportDefinitions As New MatchingImportDefinitionCollection(iCurrentTypeIndex, lstMatchingImportDefinitions.ToArray)
        Return MatchingImportDefinitions
    End Function

    ''' <summary> Given a file, tries to find import definitions
    ''' that match, and returns these as a list.  If no import
    ''' definitions match, tries to find import definitons that
    ''' would match if the file name was ignored, and retuns 
    ''' these as a list.  The list also specifies which import
    ''' definition may be chosen is a domain dropdown, in order
    ''' to help the user make the correct selection </summary>
    Public Function GetSuggestionsForMatchingImportDefinition(ByVal FileFullPath As String) As MatchingImportDefinitionCollection
        ' Because rules is Nothing, the broken rules are created inside the call and never
        ' returned.
        Return Me.GetSuggestionsForMatchingImportDefinition(FileFullPath, Nothing)
    End Function
#End Region

#Region " IsSOurceAlreadyAddedToSession "

    ''' <summary>
    ''' Case-insensitive test by lowering both sides under the current culture. The controller's
    ''' Source is compared through ToString, and controllers whose Source is Nothing are skipped.
    ''' </summary>
    Public Overridable Function IsSourceAlreadyAddedToSession(ByVal Source As String) As Boolean
        For Each oImportController As CCCbaseImportController In Me.FileImportControllers
            If oImportController.Source IsNot Nothing AndAlso
               oImportController.Source.ToString.ToLower = Source.ToLower Then
                Return True
            End If
        Next
        Return False
    End Function
#End Region

#Region " AddImportController "

    Public Function AddImportController(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet) As CCCbaseImportController
        Return Me.AddImportController(Source, ImportDefinition, Nothing)
    End Function

    ''' <summary>
    ''' A duplicate source is rejected with FENSALIXTechnicalException before any controller is
    ''' built. The controller type follows the definition's source type. If Initialise throws, the
    ''' controller is never added to the session.
    ''' </summary>
    Public Overridable Function AddImportController(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType, ByVal OLEDBSourceOverride As String, ByVal blnISOLEDBQueryOverride As Boolean?) As CCCbaseImportController
        If Me.IsSourceAlreadyAddedToSession(Source) Then
            Throw New FENSALIXTechnicalException("Source '" & Source & "' has already been added to the session", Nothing)
        End If
        ' Create an ImportController object
        Dim oController As CCCbaseImportController = Me.CreateImportController(ImportDefinition.ImportDefinition(0))
        oController.Initialise(Source, ImportDefinition, OLEDBConnectionType, OLEDBSourceOverride, blnISOLEDBQueryOverride)
        oController.ProgressMonitorList = Me.ProgressMonitorList  'just want when import file, it's process monitor list and control monitor list can be same one.
        oController.ImportSession = Me
        FileImportControllers.Add(oController)
        Return oController
    End Function

    Public Function AddImportController(ByVal Source As String, ByVal ImportDefinition As FENSALIXFileImportDefinitionDataSet, ByVal OLEDBConnectionType As CCCOLEDBBaseConnectionType) As CCCbaseImportController
        Return AddImportController(Source, ImportDefinition, OLEDBConnectionType, Nothing, Nothing)
    End Function
#End Region

#Region " AddFilesToImportSession "

    ''' <summary>
    ''' Clears the current controllers without resetting them, unlike ResetSession, then adds one
    ''' per item. Items with no definition, or whose AddImportController call throws (for example a
    ''' source listed twice), become strict rules and are skipped while the rest are still added, so
    ''' the session can end up holding only part of the list.
    ''' </summary>
    Public Overridable Function AddFilesToImportSession(ByVal ImportList As FENSALIXImportList) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(ImportList, "ImportList")
        Dim rules As New FENSALIXBrokenRulesList
        Me.FileImportControllers.Clear()
        For Each ImportListItem As FENSALIXImportListItem In ImportList
            If ImportListItem.ImportDefinition Is Nothing Then
                rules.Add(String.Format("Import source '{0}' has no Import definition specified", ImportListItem.Source), EnforcementLevel.StrictEnforcement)
            Else
                Try
                    Me.AddImportController(ImportListItem.Source, ImportListItem.ImportDefinition, ImportListItem.ConnectionType, ImportListItem.OLEDBSourceOverride, ImportListItem.OLEDBSourceIsQueryOverride)
                Catch ex As Exception
                    rules.Add(ex.Message, EnforcementLevel.StrictEnforcement)
                    FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try
            End If
        Next
        Return rules
    End Function
#End Region

#Region " ValidateFileSelection "

    ''' <summary>
    ''' Collects each controller's EnsureValidated rules, then, when there is more than one
    ''' controller, applies the single-file rule. Each pair is checked from both sides. Example: two
    ''' controllers sharing a FileImportTypeID, neither allowing multiple files, add the message
    ''' twice, once for each controller.
    ''' </summary>
    Public Overridable Function ValidateFileSelection() As FENSALIXBrokenRulesList
        Dim rules = New FENSALIXBrokenRulesList
        For Each oFileImportController As CCCbaseImportController In Me.FileImportControllers
            rules.AppendRules(oFileImportController.EnsureValidated)
            ' Import only one of the file which duplicate in the same session.
            ' if critical business logic, should be done in validation
            If Me.FileImportControllers.Count > 1 Then
                If Not oFileImportController.ImportDefinitionRow.AllowMultipleFilesPerSession.GetValueOrDefault Then
                    ' When a type ID is set, controllers with different definitions still conflict
                    ' if they share an import type.
                    If oFileImportController.ImportDefinitionRow.FileImportTypeID IsNot Nothing Then
                        For Each ciThisImportController As CCCbaseImportController In Me.FileImportControllers
                            If oFileImportController IsNot ciThisImportController Then
                                If oFileImportController.ImportDefinitionRow.FileImportTypeID.Value = ciThisImportController.ImportDefinitionRow.FileImportTypeID.GetValueOrDefault Then
                                    rules.Add("Only a single file of this type is allowed to be imported at any one time. (" & oFileImportController.ImportShortDescription & ")")
                                End If
                            End If
                        Next
                    Else
                        ' Without a type ID, the check falls back to comparing definition IDs.
                        For Each ciThisImportController As CCCbaseImportController In Me.FileImportControllers
                            If oFileImportController IsNot ciThisImportController Then
                                If oFileImportController.ImportDefinitionRow.FileImportDefinitionID.GetValueOrDefault = ciThisImportController.ImportDefinitionRow.FileImportDefinitionID.GetValueOrDefault Then
                                    rules.Add("Only a single file of this type is allowed to be imported at any one time. (" & oFileImportController.ImportShortDescription & ")")
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
        Return rules
    End Function
#End Region

#Region " ValidateImportSession "

    ''' <summary>
    ''' For now this returns only the file selection rules; as the method is Overridable, subclasses
    ''' can append their own.
    ''' </summary>
    Public Overridable Function ValidateImportSession() As FENSALIXBrokenRulesList
        Dim rules As New FENSALIXBrokenRulesList
        rules.AppendRules(Me.ValidateFileSelection())
        Return rules
    End Function
#End Region

#Region " CreateImportController"

    ''' <summary>
    ''' An empty name gives Nothing. Otherwise the object factory builds the named type from the
    ''' business assembly and passes this session to it.
    ''' </summary>
    Protected Overridable Function FindCustomImportController(ByVal strImportControllerName As String) As CCCbaseImportController
        If Len(strImportControllerName) = 0 Then
            Return Nothing
        Else
            Return FENSALIXObjectFactory.CreateObject(Of CCCbaseImportController)(strImportControllerName, AssemblyType.Business, Me)
        End If
    End Function

    ''' <summary>
    ''' Without a custom name, the source type picks the built-in controller: Delimited and
    ''' FixedWidth give the text controller, XML gives the XML controller, and every other value,
    ''' including an unset type read through GetValueOrDefault, gives the OLEDB controller.
    ''' </summary>
    Public Overridable Function CreateImportController(ByVal iRow As FENSALIX_FileImportDefinitionRow) As CCCbaseImportController
        If Len(iRow.CodeImportControllerName) = 0 Then
            Select Case iRow.ImportSourceType.GetValueOrDefault
                Case ImportSourceType.Delimited, ImportSourceType.FixedWidth
                    Return FENSALIXObjectFactory.CreateObject(Of FENSALIXTextFileImportController)(Me)
                Case ImportSourceType.XML
                    Return FENSALIXObjectFactory.CreateObject(Of CCCXMLImportController)(Me)
                Case Else
                    Return FENSALIXObjectFactory.CreateObject(Of CCCOLEDBImportController)(Me)
            End Select
        Else
            Dim oController As CCCbaseImportController = Nothing
            Try
                ' An exception from the factory is turned into Nothing, unless the canceller
                ' throws, so it surfaces as the "Unknown CodeImportControllerName" check failure
                ' below.
                oController = Me.FindCustomImportController(iRow.CodeImportControllerName)
            Catch ex As Exception
                oController = Nothing
                FENSALIXOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            End Try
            FENSALIXCheck.CheckCondition(oController IsNot Nothing, "Unknown CodeImportControllerName, {0}", iRow.CodeImportControllerName)
            ' A custom controller must derive from the built-in controller that would serve the
            ' same source type.
            If Not GetIsCustomImportControllerTypeValid(oController, iRow.ImportSourceType.GetValueOrDefault) Then
                Throw New FENSALIXTechnicalException(
                    String.Format("The type of the customised import controller does not match the import source type.{0} The import controller is expected to be FENSALIXTextFileImportController but actual controller is a different type.", vbCrLf))
            End If
            Return oController
        End If
    End Function

    ''' <summary>
    ''' Uses the same source-type mapping as CreateImportController: text types need
    ''' FENSALIXTextFileImportController, XML needs CCCXMLImportController, and every other type
    ''' needs CCCOLEDBImportController.
    ''' </summary>
    Public Shared Function GetIsCustomImportControllerTypeValid(ByVal ImportController As CCCbaseImportController, ByVal ImportSourceType As ImportSourceType) As Boolean
        Select Case ImportSourceType
            Case Global.EvlaVan.TorbeRel.VallaDor.ImportSourceType.Delimited, Global.EvlaVan.TorbeRel.VallaDor.ImportSourceType.FixedWidth
                If Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(ImportController, GetType(FENSALIXTextFileImportController)) Then
                    Return False
                End If
            Case Global.EvlaVan.TorbeRel.VallaDor.ImportSourceType.XML
                If Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(ImportController, GetType(CCCXMLImportController)) Then
                    Return False
                End If
            Case Else
                If Not FENSALIXTypeLibrary.IsSameOrInheritedFrom(ImportController, GetType(CCCOLEDBImportController)) Then
                    Return False
                End If
        End Select
        Return True
    End Function
#End Region

#Region " ProgressMonitor"
    ''' <summary>
    ''' There is one list per session. AddImportController hands it to each controller, and
    ''' PerformImporting adds its "Importing files" task to it.
    ''' </summary>
    Public ReadOnly Property ProgressMonitorList() As FENSALIXProgressMonitorList
        Get
            Return m_ProgressMonitorList
        End Get
    End Property
    Private m_ProgressMonitorList As New FENSALIXProgressMonitorList

#End Region

#Region " CheckCancelCurrentImport "

    ''' <summary>
    ''' Lets controllers and callers check for cancellation through the session; it checks the
    ''' current thread only.
    ''' </summary>
    Public Sub CheckCancelCurrentImport()
        FENSALIXOperationCanceller.CheckCancelCurrentThread()
    End Sub
#End Region

#Region " PerformImporting "

    ''' <summary>
    ''' The started flag is set before the first cancellation check, so cancelling at once still
    ''' leaves IsImportingStarted True. Controllers whose ImportErrorsSummary fails
    ''' IsAllValidAllowWarnings are skipped, but they still count toward progress. The check after
    ''' each controller lets a cancel stop the loop between files.
    ''' </summary>
    Public Overridable Sub PerformImporting()
        Me.m_IsImportingStarted = True
        Me.CheckCancelCurrentImport()
        Using oContext As New FENSALIXExecutionContext("Importing")
            Using oMonitor As FENSALIXProgressMonitor = Me.ProgressMonitorList.Add("Importing files")
                Dim oController As CCCbaseImportController
                For i As Integer = 0 To Me.FileImportControllers.Count - 1
                    Me.CheckCancelCurrentImport()
                    oController = Me.FileImportControllers(i)
                    Dim sMessage As String = String.Format("Importing {0} ({1} of {2})", oController.ImportDescription, i + 1, Me.FileImportControllers.Count)
                    ' Integer division yields a Double and CByte rounds it. Example: with three
                    ' controllers, at i = 1 the progress reads 33 with a target of 67, and it
                    ' reads 67 once that controller finishes.
                    oMonitor.UpdateProgress(CByte(i / Me.FileImportControllers.Count * 100.0), sMessage, CByte((i + 1) / Me.FileImportControllers.Count * 100.0))
                    If oController.ImportErrorsSummary.IsAllValidAllowWarnings Then
                        oController.PerformImporting()
                    End If
                    sMessage = String.Format("Imported {0} ({1} of {2})", oController.ImportDescription, i + 1, Me.FileImportControllers.Count)
                    oMonitor.UpdateProgress(CByte((i + 1) / Me.FileImportControllers.Count * 100.0), sMessage)
                    ' Allow the importing buffer to be forced to close immediately
                    Me.CheckCancelCurrentImport()
                Next
            End Using
        End Using
    End Sub
#End Region

#Region " IsImportingComplete "

    ''' <summary>
    ''' True only when every controller is Completed, and also True when there are no controllers.
    ''' </summary>
    Public ReadOnly Property IsImportingComplete() As Boolean
        Get
            For i As Integer = 0 To Me.FileImportControllers.Count - 1
                If Me.FileImportControllers(i).ImportStage <> ImportStage.Completed Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property
#End Region

#Region " IsImportingInProgress "

    ''' <summary>
    ''' False when there are no controllers; otherwise True as soon as any one controller reports
    ''' that it is importing.
    ''' </summary>
    Public ReadOnly Property IsImportingInProgress() As Boolean
        Get
            For i As Integer = 0 To Me.FileImportControllers.Count - 1
                If Me.FileImportControllers(i).IsImportingInProgress Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property
#End Region

#Region " IsImportingWorkStillToDo "

    ''' <summary>
    ''' True while any controller is NotStarted, ReadyToValidateData or in one of the two preview
    ''' stages. Completed and any other stage count as no work left, and an empty list gives False.
    ''' </summary>
    Public ReadOnly Property IsImportingWorkStillToDo() As Boolean
        Get
            For i As Integer = 0 To Me.FileImportControllers.Count - 1
                Select Case Me.FileImportControllers(i).ImportStage
                    Case ImportStage.Completed
                    Case ImportStage.NotStarted, ImportStage.ReadyToValidateData
                        Return True
                    Case ImportStage.ReadyForPreviewInMemory, ImportStage.ReadyForPreviewInTempTables
                        Return True
                End Select
            Next
            Return False
        End Get
    End Property
#End Region

#Region " IsImportingStarted "

    Public ReadOnly Property IsImportingStarted() As Boolean
        Get
            Return Me.m_IsImportingStarted
        End Get
    End Property
#End Region

#Region " CloseSession "

    ''' <summary>
    ''' Clears each controller's temp data only; the controllers stay in the list and the started
    ''' flag is unchanged.
    ''' </summary>
    Public Overridable Sub CloseSession()
        For Each oFileImportController As CCCbaseImportController In Me.FileImportControllers
            oFileImportController.ClearTempDataAfterImport()
        Next
    End Sub
#End Region

#Region " ResetSession "

    ''' <summary>
    ''' Steps in order: clear temp data, clear the started flag, reset the monitor tasks, reset each
    ''' controller, then empty the list so that the session can take new files.
    ''' </summary>
    Public Overridable Sub ResetSession()
        Me.CloseSession()
        Me.m_IsImportingStarted = False
        Me.ProgressMonitorList.ResetAllTasks()
        For Each oFileImportController As CCCbaseImportController In Me.FileImportControllers
            oFileImportController.Reset()
        Next
        Me.FileImportControllers.Clear()
    End Sub
#End Region

#Region " ImportSourceType checks "

    ''' <summary>
    ''' The OLEDB family includes Custom. Name matching and content checks use this test to choose
    ''' the connection-type path.
    ''' </summary>
    Public Shared Function CheckIsImportSourceTypeOLEDBType(ByVal Type As ImportSourceType) As Boolean
        Select Case Type
            Case ImportSourceType.OLEDB, ImportSourceType.Excel, ImportSourceType.Access, ImportSourceType.Custom
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function CheckIsImportSourceTypeXmlType(ByVal Type As ImportSourceType) As Boolean
        Select Case Type
            Case ImportSourceType.XML
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Shared Function CheckIsImportSourceTypeTextType(ByVal Type As ImportSourceType) As Boolean
        Select Case Type
            Case ImportSourceType.Delimited, ImportSourceType.FixedWidth
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Lists the file-based source types: Excel, Access, Delimited, FixedWidth and XML. OLEDB and
    ''' Custom are excluded, even though they belong to the OLEDB family above.
    ''' </summary>
    Public Shared Function CheckIsImportSourceFile(ByVal Type As ImportSourceType) As Boolean
        Select Case Type
            Case ImportSourceType.Excel, ImportSourceType.Access, ImportSourceType.Delimited, ImportSourceType.FixedWidth, ImportSourceType.XML
                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

End Class
#End Region
