Imports System.Text

Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports System.IO

''' <summary>
''' Represents a fully defined report (Main Report and Message)
''' </summary>
''' <remarks></remarks>
Public Class CCCReportDataSet
    Inherits CCCbaseAvailableColumnsDataSet
    Implements ICCCDataViewDataSet
    Implements ICCCAvailableColumnList

    ''' <summary>
    ''' Chooses the value ReplaceCriteriaValueTags uses: the criterion's own value, a random sample
    ''' value, or a sample value for required criteria only.
    ''' </summary>
    Public Enum ValuesToUse As Integer
        ValueFromCriteriaRow = 0
        SingleTestValue = 1
        BlankValueIfPossible = 2
    End Enum

    Public ReadOnly Property RDLUpdateDataSetsAndDataSources As Boolean
        Get
            ' Defaults to True when there is not exactly one report row or the column is null.
            If Me.ReportRow IsNot Nothing Then
                If Me.ReportRow.RDLUpdateDataSetsAndDataSources.HasValue Then
                    Return Me.ReportRow.RDLUpdateDataSetsAndDataSources.Value
                Else
                    Return True
                End If
            Else
                Return True
            End If
        End Get
    End Property

#Region " Trace Report Definition changes "

    Private m_TraceReportGeneration As Boolean = False
    Public Property TraceReportGeneration() As Boolean
        Get
            Return Me.m_TraceReportGeneration
        End Get
        Set(ByVal Value As Boolean)
            Me.m_TraceReportGeneration = Value

        End Set
    End Property

    Private m_TraceReportDate As Nullable(Of Date)
    Public ReadOnly Property TraceReportDate() As Date
        Get
            ' Stamped on the first read and fixed for the life of this instance.
            If Not Me.m_TraceReportDate.HasValue Then
                Me.m_TraceReportDate = CCCDateTimeLibrary.Now()
            End If
            Return Me.m_TraceReportDate.Value
        End Get

    End Property
#End Region

#Region "plugin developments"
    ''' <summary>
    ''' Ensure that the report can be executed just single time
    ''' Base on Caption name in plugins
    ''' In advance please add value and call this function in global class
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private m_IsExecutedAlready As Boolean = False
    Public Property IsExecutedAlready() As Boolean
        Get
            Return m_IsExecutedAlready
        End Get
        Set(ByVal value As Boolean)
            m_IsExecutedAlready = value
        End Set
    End Property

#End Region

#Region " Report Data Temp Session "
    Public Property ReportDataSessionID() As String

    ''' <summary>
    ''' Set by ValidateForMessageSenderEnvelopeClick and never cleared in this class.
    ''' </summary>
    Private Property m_IsEnvelopeFromSendingWizard As Boolean = False


    Private m_IsReportHasData As Boolean = False
    Public Property IsReportHasData() As Boolean
        Get
            Return m_IsReportHasData
        End Get

        Set(ByVal value As Boolean)
            m_IsReportHasData = value
        End Set
    End Property

#Region " Throw OperationCancelException if cancel flag is set from UI to End the processing.  Defined in [CCCReportViewerHelper] "
    Public Sub CheckCancelCurrentReportOrMessage()
        ' Throws when cancellation has been requested for the current thread, which is how the
        ' validation phases stop early.
        CCCOperationCanceller.CheckCancelCurrentThread()
    End Sub

#End Region

#End Region ' Report Data Temp Session

#Region " Constructor "

    Public Sub New()


        ' Prevent row from other select functions to be deleted by DeleteRowsMissingFromOriginalDataset
        Me.Columns.AllowCachingSelectedRows = True
        Me.Criteria.AllowCachingSelectedRows = True
        Me.Filters.AllowCachingSelectedRows = True
        Me.SortOrders.AllowCachingSelectedRows = True
    End Sub

#End Region

#Region " Compile-Safe Accessors "


    Protected Overrides Sub InitClass()

        ' Tables are added before any relation because the relations below reach columns through
        ' the name-based table accessors.
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_ColumnDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_Column_IndicatorIconDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataViewDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaExpressionDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_FilterExpressionDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_SortOrderExpressionDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_MessageAttachmentDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_AllocatedLinkDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_AllocatedSubReportDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_ConditionalFormattingExpressionDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_DataView_CriteriaLinkDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_Report_EnvelopeRecipientDataTable)(Me))
        Me.EnsureTableIsAdded(CCCObjectFactory.CreateObject(Of CCC_EnvelopeRecipientDataTable)(Me))

        ' Views relate to Filters, Formats and Report through two columns each, so each of those
        ' table pairs carries two relations.
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.Columns.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.Column_IndicatorIcon.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.MessageAttachments.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.AllocatedLinks.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.AllocatedSubReports.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Report.ReportIDColumn, Me.Report_EnvelopeRecipients.ReportIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Filters.DataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Filters.LinkedFilterDataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Criteria.DataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.SortOrders.DataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Formats.DataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Formats.FilterDataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Criteria.DataViewCriteriaExpressionIDColumn, Me.CriteriaLinks.DataViewCriteriaExpressionIDColumn, "")
        ' These two relations make the report row a child of its own views. GetRelations and
        ' GetRelationChildTableName tell them apart.
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Report.ReportDataViewIDColumn, "")
        Me.EnsureRelationIsAdded(Me.Views.DataViewIDColumn, Me.Report.DataSourceDataViewIDColumn, "")

    End Sub


    Public ReadOnly Property ReportID() As System.Nullable(Of Guid)
        Get
            ' Zero or more than one report row gives Nothing.
            If Me.Report.Count = 1 Then
                Return Me.Report.Item(0).ReportID
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ReportRow() As CCC_ReportRow
        Get
            If Me.Report.Count = 1 Then
                Return Me.Report(0)
            Else
                Return Nothing
            End If
        End Get
    End Property


    Public ReadOnly Property Report() As CCC_ReportDataTable
        Get
            Return Me.Tables("FENSALIX_Report")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property Columns() As CCC_Report_ColumnDataTable
        Get
            Return Me.Tables("CCC_Report_Column")   'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property Column_IndicatorIcon() As CCC_Report_Column_IndicatorIconDataTable
        Get
            Return Me.Tables("CCC_Report_Column_IndicatorIcon")
        End Get
    End Property

    Public ReadOnly Property Views() As CCC_DataViewDataTable
        Get
            Return Me.Tables("FENSALIX_DataView")        'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property

    Public ReadOnly Property Criteria() As CCC_DataView_CriteriaExpressionDataTable
        Get
            Return Me.Tables("CCC_DataView_CriteriaExpression")         'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property Filters() As CCC_DataView_FilterExpressionDataTable
        Get
            Return Me.Tables("FENSALIX_DataView_FilterExpression")          'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property SortOrders() As CCC_DataView_SortOrderExpressionDataTable
        Get
            Return Me.Tables("CCC_DataView_SortOrderExpression")        'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property Formats() As CCC_DataView_ConditionalFormattingExpressionDataTable
        Get
            Return Me.Tables("CCC_DataView_ConditionalFormattingExpression")
        End Get
    End Property
    Public ReadOnly Property CriteriaLinks() As CCC_DataView_CriteriaLinkDataTable
        Get
            Return Me.Tables("FENSALIX_DataView_CriteriaLink")
        End Get
    End Property
    Public ReadOnly Property MessageAttachments() As CCC_Report_MessageAttachmentDataTable
        Get
            Return Me.Tables("CCC_Report_MessageAttachment")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property AllocatedLinks() As CCC_Report_AllocatedLinkDataTable
        Get
            Return Me.Tables("CCC_Report_AllocatedLink")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property AllocatedSubReports() As CCC_Report_AllocatedSubReportDataTable
        Get
            Return Me.Tables("FENSALIX_Report_AllocatedSubReport")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property
    Public ReadOnly Property Report_EnvelopeRecipients() As CCC_Report_EnvelopeRecipientDataTable
        Get
            Return Me.Tables("CCC_Report_EnvelopeRecipient")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property

    Public ReadOnly Property EnvelopeRecipients() As CCC_EnvelopeRecipientDataTable
        Get
            Return Me.Tables("FENSALIX_EnvelopeRecipient")      'Do not use member variable as table instance may not be the same (due to loading)
        End Get
    End Property


#End Region

#Region " ImportData "

    ''' <summary>
    ''' Tables are imported parent-first with constraints off, so rows may arrive in any order
    ''' within a table. Tables missing from this set are skipped. ImportRow keeps each row's values
    ''' and row state.
    ''' </summary>
    Public Sub ImportData(ByVal r As CCCReportDataSetBasic)
        ' use it to skip up the procedure when data column name in both main and basic data table aren't same
        Me.EnforceConstraints = False

        For Each tblSource As DataTable In r.GetTablesInInsertOrder()
            Dim tblTarget As DataTable = Me.FindTableByTableName(tblSource.TableName)
            If tblTarget IsNot Nothing Then
                ' Select() leaves out rows in the Deleted state.
                For Each drBasic As DataRow In tblSource.Select()
                    tblTarget.ImportRow(drBasic)
                Next
            End If
        Next

        Try
            Me.EnforceConstraints = True
        Catch ex As Exception
        End Try

    End Sub

#End Region


#Region " Create Objects "

    ''' <summary>
    ''' Create the <see cref="CCCReportDataSet"/> from the JSON file. 
    ''' </summary>
    ''' <param name="file">path of the Marketplace file.</param>
    ''' <returns><see cref="CCCReportDataSet"/></returns>
    ''' <remarks></remarks>
    Public Shared Function GetReportFromJSONFile(ByVal file As String) As CCCReportDataSet

        ' ReadAllText throws if the file is missing or cannot be read, and nothing is caught here.
        Dim json As String = System.IO.File.ReadAllText(file)

        Dim _reportDataSetBasic As CCCReportDataSetBasic = CCCDataSerializationLibraryJSON.GetValueFromString(Of CCCReportDataSetBasic)(json, Nothing)

        Dim _report As CCCReportDataSet = CCCObjectFactory.CreateObject(Of CCCReportDataSet)()
        _report.ImportData(_reportDataSetBasic)

        Return _report
    End Function

    Public Shared Function CreateReportDataSetCopyForOriginalReportRow(ByVal OriginalRow As CCC_ReportRow) As CCC_ReportRow
        ' The clone takes its schema from the original row's data set and is then cleared, so it
        ' holds only the rows that CopyDataForOriginalReportRow copies in.
        Dim ds As CCCReportDataSet = CCCDataSet.CreateDataSetClone(OriginalRow.Table, New CCCReportDataSet())
        ds.Clear()

        Return ds.CopyDataForOriginalReportRow(OriginalRow)
    End Function


    Public Function CopyDataForOriginalReportRow(ByVal OriginalRow As CCC_ReportRow) As CCC_ReportRow
        Return CType(MyBase.CopyDataForOriginalRow(OriginalRow, False, Nothing), CCC_ReportRow)
    End Function

#End Region

#Region " IsDashboardOptionEnabled / IsDashboardOptionApplicable "

    Public ReadOnly Property IsDashboardOptionEnabled() As Boolean
        Get
            Dim ReportRow As CCC_ReportRow = Me.ReportRow
            If Me.IsDashboardOptionApplicable Then
                ' A null IsAvailableFromDashBoards counts as False.
                Return ReportRow.IsAvailableFromDashBoards.GetValueOrDefault()
            End If
            Return False

        End Get
    End Property

    ''' <summary>
    ''' Needs exactly one report row. Messages are never applicable. A chart is always applicable
    ''' while the feature is on, and a non-chart only when it is a grid.
    ''' </summary>
    Public ReadOnly Property IsDashboardOptionApplicable() As Boolean
        Get
            Dim ReportRow As CCC_ReportRow = Me.ReportRow

            If ReportRow.IsReport.GetValueOrDefault() AndAlso CCCFeatures.IsReportBuilderDashboardOptionEnabled Then
                If Not ReportRow.IsChart.HasValue OrElse ReportRow.IsChart.Value = False Then
                    Return ReportRow.IsGrid.GetValueOrDefault()
                End If
                Return True
            Else
                Return False
            End If

        End Get
    End Property

    ''' <summary>
    ''' Check paper report will display indicator icons or not
    ''' </summary>
    ''' <param name="ReportColumn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function AreIndicatorIconsApplicableOnPaperReport(ByVal ReportColumn As CCC_Report_ColumnRow) As Boolean
        ' The feature check comes before the null check, so a Nothing column is accepted while the
        ' feature is off. Only paper reports, and only columns that are not group-by, show icons.
        If CCCFeatures.AllowIndicatorIconsInReports = False Then Return False
        CCCCheck.CheckNotNothing(ReportColumn, "ReportColumn")

        ' consider only lineary Grid report. Ignore group by columns and single value columns (Average,Min,Max,Sum)
        Return Me.ReportRow.IsPaper.GetValueOrDefault() AndAlso Not (ReportColumn.ColumnAggregationTypeID.HasValue AndAlso CType(ReportColumn.ColumnAggregationTypeID.Value, AggregateFunction) = AggregateFunction.AsDimension)
    End Function

#End Region

#Region " CopyDataForOriginalRow "

    Public Overrides Function CopyDataForOriginalRow(ByVal OriginalRow As CCCDataRow, ByVal ForceReloadData As Boolean, ByVal v As CCCDataViewDataSet) As CCCDataRow

        Dim IsReportRow As Boolean = False

        Dim ReportType As Type = OriginalRow.GetType()
        ' Exact type checks are used, so subclasses of these row types take the non-report path.
        If ReportType Is GetType(CCC_ReportRow) Then
            IsReportRow = True
        ElseIf ReportType Is GetType(CCC_vReportsWithDataSourceLinksRow) Then
            IsReportRow = True
        Else
            IsReportRow = False
        End If

        ' Report rows ignore ForceReloadData and v. The full report is loaded by ReportID and
        ' copied, so the metadata instance is not changed, and the returned row belongs to that
        ' new set rather than to Me.
        If IsReportRow Then
            ' load report data
            Dim ds1 As CCCReportDataSet = CCCMetaData.GetReport(CType(OriginalRow(Report.ReportIDColumn.ColumnName), Guid)).Copy()
            CCCDataSetLibrary.MakeDataSetEditable(ds1)
            Return ds1.Report.Item(0)
        Else
            ' if it's not report row 
            ' copy row data.
            Dim CopiedRow As CCCDataRow = MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, v)

            ' For a column row the copy also receives every indicator icon row and every allocated
            ' sub report row of the source set, not only the ones for this column.
            If OriginalRow.GetType() Is GetType(CCC_Report_ColumnRow) Then
                'load data for column indicator icon rows as well that are related to this column

                Dim ds As CCCReportDataSet = TryCast(OriginalRow.Table.DataSet, CCCReportDataSet)
                Dim dsThis As CCCDataSet = CopiedRow.Table.DataSet

                If dsThis IsNot Nothing Then
                    If ds IsNot Nothing Then
                        If ds.Report.Count > 0 Then

                            If dsThis.Tables.Contains(ds.Column_IndicatorIcon.TableName) Then
                                Dim tblCopy As DataTable = dsThis.Tables(ds.Column_IndicatorIcon.TableName)
                                ' Icons are copied only into a table of exactly the same type.
                                If tblCopy.GetType() Is ds.Column_IndicatorIcon.GetType() Then
                                    For Each row As DataRow In ds.Column_IndicatorIcon.Select()
                                        CCCDataSetLibrary.LoadDataRow(tblCopy, row, True, Nothing)
                                    Next
                                    Dim tblCopyAsCCCDataTable As CCCDataTable = TryCast(tblCopy, CCCDataTable)
                                    Dim OriginalTable As CCCDataTable = TryCast(ds.Column_IndicatorIcon, CCCDataTable)
                                    If tblCopyAsCCCDataTable IsNot Nothing AndAlso OriginalTable IsNot Nothing Then
                                        ' HasLoadedData is set True only when at least one icon
                                        ' row was copied.
                                        tblCopyAsCCCDataTable.HasLoadedData = (tblCopyAsCCCDataTable.Rows.Count > 0)
                                    End If

                                End If
                            End If


                            Dim dsThisAsCCCReportDataSet As CCCReportDataSet = TryCast(dsThis, CCCReportDataSet)
                            If dsThisAsCCCReportDataSet IsNot Nothing Then
                                For Each row As CCC_Report_AllocatedSubReportRow In ds.AllocatedSubReports.Select()
                                    CCCDataSetLibrary.LoadDataRow(dsThisAsCCCReportDataSet.AllocatedSubReports, row, True, Nothing)
                                Next

                            End If

                        End If
                    End If
                End If
            End If

            Return CopiedRow
        End If

    End Function

#End Region

#Region "Get Object Tables"

    Public Overrides Function GetTables() As CCCDataTable()
        Return MyBase.GetTables
    End Function

    Public Overrides Function GetRelations() As List(Of DataRelation)

        '*************************
        ' Purpose : 
        '*************************
        ' DataBase TABLE Column has double relationships with the DataView(Report and DataSource) 
        ' there is no way to differentiate both relationships at run time.
        ' to rectify this error the relationship 'ChildTable' is set with Column table while creating the 
        ' report data set object
        ' but , in the Column table there is no relationship defined with column name ReportID,
        ' it has ReportDataViewID and DataSourceDataViewIDColumn
        ' Above both not being considered as primary keys for differentiate between relationship, 
        ' at the time of SQL generation for Column table ("DataViewID and ReportID is chosen between the relationship
        ' Which is expected for normal datatable)"
        ' Hence a SQL error will get encountered .
        ' as fix , to differentiate both relationship , based on the 'ParentTable', automatic name being allocated for the 
        ' 'RelationName'which resolve the similar relathionship issue for differenting the Report tbale when ChildTable
        ' is report table , hense PageSetup option is resolved 
        Dim lstRelations As List(Of DataRelation) = MyBase.GetRelations()

        Dim ArrRelations As DataRelation()
        ' The loop runs over a copy because relations are removed from and added to lstRelations
        ' inside it, and changing a List during For Each throws.
        ArrRelations = lstRelations.ToArray

        For Each r As DataRelation In ArrRelations

            Dim OldParentTable As Type = r.ParentTable.GetType()
            ' Set report with child table

            Dim OldChildTable As Type = r.ChildTable.GetType()

            ' __CCC_Report_ReportDataViewID or __CCC_Report_DataSourceDataViewID will be set as a child table, 
            ' name is differ for each relation which is link with respect to view, 
            ' hence both relationships are differ by name
            If OldParentTable Is GetType(CCC_DataViewDataTable) AndAlso OldChildTable Is GetType(CCC_ReportDataTable) Then

                ' Both view-to-report relations, ReportDataViewID and DataSourceDataViewID, are
                ' replaced. The new relation keeps the name but swaps the column sets: the
                ' report's view-ID column becomes the parent side and the view's DataViewID the
                ' child side. Replacements are appended at the end of the list.
                lstRelations.Remove(r)
                '  here Mapping value type CCC_ReportDataTable
                CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)()
                Dim NewRelation As New System.Data.DataRelation(r.RelationName, r.ChildColumns, r.ParentColumns)
                lstRelations.Add(NewRelation)
            End If
        Next
        Return lstRelations
    End Function

    ''' <summary>
    ''' When the GetRelation function is called then relation name will be renamed
    ''' returns Proper relation name for report and data source if we provided child table as Report 
    ''' returns relation with Report if we provided Child table as Data source 
    ''' </summary>
    ''' <param name="rel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetRelationChildTableName(ByVal rel As System.Data.DataRelation) As String
        Dim result As String
        Dim rName As String = MyBase.GetRelationChildTableName(rel)

        ' The two view/report relations share table types, so a name taken from the tables alone
        ' would be the same for both. Other relations keep the base name.
        If (rel.ParentTable.GetType() Is GetType(CCC_DataViewDataTable) AndAlso rel.ChildTable.GetType() Is GetType(CCC_ReportDataTable)) OrElse _
            (rel.ParentTable.GetType() Is GetType(CCC_ReportDataTable) AndAlso rel.ChildTable.GetType() Is GetType(CCC_DataViewDataTable)) Then

            Dim ChildColumn As DataColumn = rel.ChildColumns(0)
            Dim ParentColumn As DataColumn = rel.ParentColumns(0)

            ' Only the first key column on each side is read. Both sides are checked so that the
            ' swapped relations from GetRelations resolve too. Example: ReportDataViewID contains
            ' "Report" and maps to _CCC_Report_ReportDataViewID, while DataSourceDataViewID paired
            ' with DataViewID does not and maps to _CCC_Report_DataSourceDataViewID.
            If ChildColumn.ColumnName.IndexOf("Report", StringComparison.OrdinalIgnoreCase) >= 0 OrElse ParentColumn.ColumnName.IndexOf("Report", StringComparison.OrdinalIgnoreCase) >= 0 Then
                result = "_CCC_Report_ReportDataViewID"
            Else
                result = "_CCC_Report_DataSourceDataViewID"
            End If

        Else
            result = rName

        End If


        Return result
    End Function
#End Region

#Region " Broken Rules "

    ''' <summary>
    ''' Used in user messages. Assumes at most one report row: with two or more, ReportRow is
    ''' Nothing and reading IsMessage throws.
    ''' </summary>
    Public ReadOnly Property EntityName() As String
        Get
            If Me.Report.Count = 0 Then
                Return "Report/Message"
            ElseIf Me.ReportRow.IsMessage.GetValueOrDefault() Then
                Return "Message"
            Else
                Return "Report"
            End If
        End Get
    End Property


#End Region

#Region "Database Interactions"

#Region " Clone "

    ''' <summary>
    ''' Clone the report data set. 
    ''' Use this to make a copy of the report dataset so the original isn't manipulated and T-SQL isn't generated for the copy when changes are made to the copy.
    ''' </summary>
    Public Overrides Function Clone() As DataSet
        Dim ds As CCCReportDataSet = CType(MyBase.Clone(), CCCReportDataSet)
        ' Clone copies the schema only. The cached data source definition and default database are
        ' shared by reference, so the clone resolves the same source without another lookup.
        ds.m_dsDefinition = Me.m_dsDefinition
        ds.DBInfoDefaultDatabase = Me.DBInfoDefaultDatabase
        Return ds
    End Function

#End Region

#Region " Copy "


    Public Overloads Function Copy() As CCCReportDataSet
        Dim dst As CCCReportDataSet = CType(MyBase.Copy(), CCCReportDataSet)

        For Each objTable As Object In dst.Tables
            Dim tbl As CCCDataTable = TryCast(objTable, CCCDataTable)
            If tbl IsNot Nothing Then
                ' Every table of the copy is flagged as loaded.
                tbl.HasLoadedData = True
            End If
        Next

        ' Recomputed so that ColumntoCopyFrom refers to rows of the copy.
        dst.SetupColumnToCopyFrom()

        Return dst

    End Function

#End Region

#End Region

#Region " Transactions "

#Region " Validate "

    ''' <summary>
    ''' Report and criteria rows are always validated. The Snapshot ID checks only run when the
    ''' report builder screen is in the execution context.
    ''' </summary>
    Public Function ValidateCriteriaReportData(ByVal ValidateUnchangedRowsAlso As Boolean) As CCCBrokenRulesList
        Dim result As New CCCBrokenRulesList()

        result.AppendRules(Me.Report.Validate(ValidateUnchangedRowsAlso))
        result.AppendRules(Me.Criteria.Validate(ValidateUnchangedRowsAlso))

        'MB-1443 :Validate Snapshot ID criteria and Report Columns
        If CCCExecutionContext.ContainsScreen("CCCReportBuilder") Then
            For Each r As CCC_DataView_CriteriaExpressionRow In Me.Criteria.Select()
                If String.Equals(r.Expression1, CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
                    ' An online report does not read snapshots, so criteria on Snapshot ID only
                    ' raise a warning.
                    If Me.ReportRow.ReportDataToUse = ReportDataToUse.Online Then
                        Dim msg As String = "The Criteria '" & r.CriteriaName & "' is using the Snapshot ID but the Report is not set to use Snapshotted data." & vbNewLine &
                            "NOTE: Snapshot ID is a special column used to manage offline/snapshotted data."
                        result.Add(msg, EnforcementLevel.WarningEnforcement)
                    ElseIf Me.ReportRow.ReportDataToUse <> ReportDataToUse.Online Then
                        'this is just a warning
                        'Raise warning only if the snapshot can return more than 1 snapshot
                        Dim AllowsMultipleSnapShots As Boolean = (r.MaxValues IsNot Nothing AndAlso r.MaxValues > 1) OrElse r.MaxValues Is Nothing
                        ' Example: MaxValues 1 allows one snapshot and raises nothing. MaxValues
                        ' 3, or no limit, allows several and can warn.
                        Dim Snapshots As New List(Of String)
                        ' DataSourceDefinition throws when no data source can be found, so this
                        ' branch needs one.
                        If Me.DataSourceDefinition.DataSourceRow().DailySnapshot = True Then
                            Snapshots.Add("Daily")
                        End If
                        If Me.DataSourceDefinition.DataSourceRow().WeeklySnapshot = True Then
                            Snapshots.Add("Weekly")
                        End If
                        If Me.DataSourceDefinition.DataSourceRow().MonthlySnapshot = True Then
                            Snapshots.Add("Monthly")
                        End If
                        If AllowsMultipleSnapShots AndAlso Snapshots.Count > 0 Then
                            Dim SnapshotIDColumnIncludedInReport As Boolean = False
                            ' The Snapshot ID column counts as shown if any report column uses it
                            ' as its expression, compared case-insensitively.
                            SnapshotIDColumnIncludedInReport = (From r1 In Me.Columns.Select() Where String.Equals(r1.ColumnExpressionText, CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase)).Count > 0
                            If Not SnapshotIDColumnIncludedInReport Then
                                Dim SnapshotText As String = CCCStringLibrary.GetListAsUserFreindlyText(Snapshots)
                                Dim DataSourceName As String = Me.DataSourceDefinition.DataSourceRow.Caption
                                Dim msg As String = "The Criteria '" & r.CriteriaName & "' for Snapshot ID allows the user to pick more than one snapshot but the Snapshot ID column is not shown in the Report." & vbNewLine &
                                    "This could allow the user to make the Report show multiple copies of the data and not be able to distinguish between them." & vbNewLine &
                                    "NOTE: The Data Source '" & DataSourceName & "' allows " & SnapshotText & " snapshots."
                                result.Add(msg, EnforcementLevel.WarningEnforcement)

                            End If

                        End If
                    End If

                End If
            Next

        End If

        Return result
    End Function
    Public Function ValidateValidPaperSubReports() As CCCBrokenRulesList
        Dim result As New CCCBrokenRulesList()

        For Each AllocatedSubReport As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
            ' Report.Item(0) must exist, so this throws on a set with no report row.
            Me.ValidatePaperSubReportCompatible(Me.Report.Item(0), AllocatedSubReport, result)
        Next

        Return result
    End Function

    ''' <summary>
    ''' The sub report is first loaded through this report's default connection, which may be a
    ''' linked database. If that finds nothing, the load is tried again on the global default.
    ''' Missing in both gives a rule.
    ''' </summary>
    Protected Sub ValidatePaperSubReportCompatible(ByVal MainReportRow As CCC_ReportRow, ByVal AllocatedSubReport As CCC_Report_AllocatedSubReportRow, ByVal Rules As CCCBrokenRulesList)

        Dim dst As CCCReportDataSet
        Using Scope As New CCCTransactionScope(CCCDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(Me, True))
            'load data into [dst] using this connection (i.e. the current default connection!).
            dst = AllocatedSubReport.Report()
            Scope.Complete()
        End Using

        If dst Is Nothing Then
            Using Scope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                'load data into [dst] using the default connection! (Needed even though the line above tried the default connection, the default connection above may not have been the default connection!)  
                dst = AllocatedSubReport.Report()
                Scope.Complete()
            End Using
        End If

        If dst Is Nothing Then
            ' The message uses this report's EntityName, so a report calls its missing item
            ' "SubReport".
            Rules.Add("Sub" & Me.EntityName & " cannot be located, please check the Message/Report still exists")
        Else
            Dim SubReportRow As CCC_ReportRow = dst.Report.Item(0)

            ' sub paper reports can contain or be chats 
            ' when main report is paper
            If MainReportRow.IsPaper AndAlso Not (SubReportRow.IsPaper OrElse SubReportRow.IsChart) Then
                ' The flags are nullable and follow three-valued logic. A null IsPaper on the main
                ' row, or sub report flags that leave the test Nothing, add no rule, because If
                ' treats Nothing as False.
                Rules.Add("Sub" & Me.EntityName & " '" & SubReportRow.ReportName & "' is not of a compatible type with the main " & Me.EntityName & " (Only Paper and Chart reports can be sub reports of Paper reports)")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Base rules always run. Whole-report checks run only when MainRowToValidate is Nothing, and
    ''' the column and sort checks only while no rule has been found. Cancellation is checked
    ''' between phases and ends validation with an exception.
    ''' </summary>
    Public Overrides Function Validate(ByVal ValidateUnchangedRowsAlso As Boolean, ByVal MainRowToValidate As CCCDataRow) As CCCBrokenRulesList

        Dim result As New CCCBrokenRulesList()

        result.AppendRules(MyBase.Validate(ValidateUnchangedRowsAlso, MainRowToValidate))

        Me.CheckCancelCurrentReportOrMessage()

        ' ****************************************************
        ' Validated whole report only when mainrow is nothing 
        ' ****************************************************
        If MainRowToValidate Is Nothing Then

            If result.IsAllValid Then

                Dim dsDefinition As CCCDataSourceDataSet = Me.FindDataSourceDefinition()
                If dsDefinition Is Nothing Then
                    ' A missing data source is only a rule for Standard reports; other report
                    ' sources may have none.
                    If Me.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Standard Then
                        result.Add("The report must have a valid data source specified (The data source could not be located)")
                    End If
                Else
                    ' Starting column is (Currently) always 1.
                    ' StartingColumn can change (and does change) as the drill-through report is run so that each newly created drill through report has its starting column after the previous level's drill through column.
                    Dim intCurrentColumn As Integer = 1

                    ' get report columns
                    Dim ValidateColumn As CCC_Report_ColumnRow() = Me.Columns.SelectOrdered()

                    ' loop report columns
                    For Each rcRowToValidate As CCC_Report_ColumnRow In ValidateColumn
                        ' Columns are validated in SelectOrdered order and numbered from 1, so the
                        ' second column is checked as column 2.
                        result.AppendRules(Me.Columns.ValidateReportColumnFull(dsDefinition, rcRowToValidate, intCurrentColumn))
                        intCurrentColumn += 1
                    Next
                End If

            End If

            Me.CheckCancelCurrentReportOrMessage()

            ' Sort orders are checked only on a set that has no OriginalDataSet.
            If result.IsAllValid AndAlso Me.OriginalDataSet Is Nothing Then

                For Each sortRowToValidate As CCC_DataView_SortOrderExpressionRow In Me.SortOrders.Select
                    Dim SanitizeObject As EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET = CCCObjectFactory.CreateObject(Of EvlaVan.TorbeRel.VallaDor.DataAccess.CCCSQLLanguageFormatterADONET)()
                    ' A sort row must match exactly one column caption; no match and a duplicate
                    ' caption both give a Critical rule. The name goes through
                    ' SanitiseSQLValueString before it is placed inside the quoted
                    ' DataTable.Select filter.
                    If Me.Columns.Select("[Caption]='" & SanitizeObject.SanitiseSQLValueString(sortRowToValidate.DataSourceColumnName, True) & "'").Length <> 1 Then
                        result.Add(String.Format("Column '{0}' specified in the sort-order is not recognised as a valid column", sortRowToValidate.DataSourceColumnName), EnforcementLevel.StrictEnforcement)
                    End If
                Next

            End If

            Me.CheckCancelCurrentReportOrMessage()

            'NOTE: Sets IsOfflineReport flag in the current report row to the information needed by the offline report run statistics.
            'NOTE: Throws an exception if a user is trying to save an offline report with offline filters in the main report, just like validations do.
            'i.e. saving should never be allowed if the data is inconsistent - things must validate OK.  If it doesn't, don't even attempt to save (just as if server side validation detects validation errors before saving!).
            result.AppendRules(CCCOfflineDataLibrary.ValidateReportOrMessageDataToUseIsOK(Me))

            ' Message templates are only checked for messages.
            If Me.ReportRow.IsMessage.GetValueOrDefault() Then
                result.AppendRules(Me.ValidateMessageFields())
            End If

            Me.CheckCancelCurrentReportOrMessage()
        End If

        Return result

    End Function

    'This is the broken rule that is used whenever an attempt is made to save a message.
    Public Function ValidateForMessageSenderEnvelopeClick(ByVal ValidateUnchangedRowsAlso As Boolean) As CCCBrokenRulesList
        ' Changing the wizard step modifies the report row as a side effect of validating. The
        ' envelope flag stays set on this instance afterwards.
        Me.m_IsEnvelopeFromSendingWizard = True
        Me.ReportRow.MessageBuilderWizardArrivedStep = MessageWizardArrivedStep.PreviewEnvelope
        Return Me.Validate(ValidateUnchangedRowsAlso, Nothing)
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty list, when no message writer is available. A writer creation
    ''' failure other than cancellation is dropped and also gives Nothing.
    ''' </summary>
    Public Overridable Function ValidateMessageFields() As CCCBrokenRulesList
        Try
            'MessageWriter uses default db connection
            'ensure not to use the undefined transaction scope down the line
            Using DBScope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo(), DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)

                ' The Suppress scope keeps the writer's reads out of any ambient transaction and
                ' reads uncommitted data from the default database.
                Dim MessageWriter As CCCbaseMessageWriter = Nothing
                Try
                    MessageWriter = CCCMessageLibrary.CreateMessageWriter(Me)
                Catch ex As Exception
                    CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try

                If MessageWriter IsNot Nothing Then
                    MessageWriter.InitialiseForProcessing(Me, Nothing, Nothing)
                    ' The envelope flag is set but never cleared in this class, so after one
                    ' envelope click every later validation of this instance takes this branch.
                    If m_IsEnvelopeFromSendingWizard Then
                        'do not validate the template on envelope arrived step
                        'this flow happens before the sendwizard page "Send Message To Recipients" 
                        'any invalid syntax removed in the template will be removed eventually

                        If New System.Diagnostics.StackTrace().GetFrame(2).GetMethod().Name = "ValidateForMessageSenderEnvelopeClick" Then
                            ' Frame 0 is this method and frame 1 its caller, so frame 2 is
                            ' ValidateForMessageSenderEnvelopeClick only when that method called
                            ' Validate directly. Adding or removing a call level changes which
                            ' branch runs.
                            Return MessageWriter.ValidateMessageTemplateCallFromEnvelope()
                        Else
                            Return MessageWriter.ValidateMessageTemplate()
                        End If
                    Else
                        'validate the template for the remaining steps
                        Return MessageWriter.ValidateMessageTemplate()
                    End If
                End If

                Return Nothing
            End Using
        Catch ex As Exception
            Dim BrokenRules As New CCCBrokenRulesList()
            BrokenRules.Add("Error whilst validating message fields: " & ex.Message)
            ' The rule is built first, but a cancellation is still rethrown instead of being
            ' returned as a rule.
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            Return BrokenRules
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as ValidateMessageFields: Nothing when there is no writer, and any error other
    ''' than cancellation becomes a single rule whose text mentions message fields.
    ''' </summary>
    Public Overridable Function ValidateRepeatSection() As CCCBrokenRulesList
        Try
            'MessageWriter uses default db connection
            'ensure not to use the undefined transaction scope down the line
            Using DBScope As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo(), DataAccess.TransactionScopeOption.Suppress, DataAccess.IsolationLevel.ReadUncommitted)

                Dim MessageWriter As CCCbaseMessageWriter = Nothing
                Try
                    MessageWriter = CCCMessageLibrary.CreateMessageWriter(Me)
                Catch ex As Exception
                    CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
                End Try

                If MessageWriter IsNot Nothing Then
                    MessageWriter.InitialiseForProcessing(Me, Nothing, Nothing)
                    Return MessageWriter.ValidateRepeatSection()
                End If

                Return Nothing
            End Using
        Catch ex As Exception
            Dim BrokenRules As New CCCBrokenRulesList()
            BrokenRules.Add("Error whilst validating message fields: " & ex.Message)
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)
            Return BrokenRules
        End Try
    End Function


    ''' <summary>
    ''' Gauge value columns are those with a chart aggregation other than AsDimension; columns with
    ''' no chart aggregation are left out. The sort puts null orders at 0 and is stable, so ties
    ''' keep table order.
    ''' </summary>
    Private Shared Function GetAllGaugeReportColumnsInOrder(ByVal dstReport As CCCReportDataSet) As CCC_Report_ColumnRow()
        CCCCheck.CheckNotNothing(dstReport, "dstReport")
        CCCCheck.CheckCondition(dstReport.ReportRow.IsChart.GetValueOrDefault() AndAlso dstReport.ReportRow.ChartTypeID.GetValueOrDefault() = ChartType.Gauge, "Must be a chart of type gauge")

        ' Only include the columns that will appear on the report
        Dim dt As CCC_Report_ColumnDataTable = dstReport.Columns
        Dim ColumnsFiltered() As CCC_Report_ColumnRow = (From r As CCC_Report_ColumnRow In dt Where r.ChartAggregationTypeID.HasValue AndAlso CType(r.ChartAggregationTypeID.Value, AggregateFunction) <> AggregateFunction.AsDimension).ToArray

        Return (From r As CCC_Report_ColumnRow In ColumnsFiltered Order By r.ReportColumnOrder.GetValueOrDefault()).ToArray()
    End Function

    ''' <summary>
    ''' Applies the arrangement rules to one gauge column. It reads .Value of ChartColumnGaugeTypeID
    ''' and GaugeArrangement, so the caller must first fill every null type and confirm that no
    ''' arrangement is null.
    ''' </summary>
    Private Shared Sub ValidateGaugeArrangementSettingsForColumn(ByVal dstReport As CCCReportDataSet, ByVal ReportColumn As CCC_Report_ColumnRow, ByVal rules As CCCBrokenRulesList, ByVal AllGaugeColumns() As CCC_Report_ColumnRow)
        CCCCheck.CheckCondition(dstReport.ReportRow.IsChart.GetValueOrDefault() AndAlso CCCRDLLibrary.IsGauge(dstReport.ReportRow.ChartTypeID), "Must be a chart of type gauge")
        CCCCheck.CheckNotNothing(dstReport, "dstReport")
        CCCCheck.CheckNotNothing(ReportColumn, "ReportColumn")
        CCCCheck.CheckNotNothing(rules, "rules")
        CCCCheck.CheckNotNothing(AllGaugeColumns, "AllGaugeColumns")

        ' Find the index in the array of [ReportColumn]
        Dim iStartingColumnIndex As Integer = -1
        For iX As Integer = 0 To AllGaugeColumns.Length - 1
            ' Matching is by ReportColumnID, so every gauge column must have its ID set.
            If AllGaugeColumns(iX).ReportColumnID.Value = ReportColumn.ReportColumnID.Value Then
                iStartingColumnIndex = iX
                Exit For
            End If
        Next
        ' Passing a column that is not a gauge value column, such as a group-by column, fails this
        ' check rather than returning no rules.
        CCCCheck.CheckCondition(iStartingColumnIndex >= 0, "The specified StartingColumn does not exist in the report")

        ' Index 0 is the first value column in ReportColumnOrder. It has no earlier gauge to
        ' attach to, so it must be separate.
        If iStartingColumnIndex = 0 Then
            ' The first one has to be a separate gauge
            If ReportColumn.GaugeArrangement.Value <> GaugeArrangement.SeparateGauge Then
                rules.Add(String.Format("Report Column '{0}' can only be a separate gauge as it is the first gauge", ReportColumn.Caption), EnforcementLevel.StrictEnforcement)
            End If
        ElseIf AllGaugeColumns(iStartingColumnIndex).ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator Then
            ' This one is an indicator based gauge
            ' - must be a separate gauge or a sub gauge of a radial/linear gauge or sub gauge of the previous indicator gauge
            ' - cannot be an additional gauge of an indicator gauge
            If AllGaugeColumns(iStartingColumnIndex).GaugeArrangement.Value = GaugeArrangement.SubGauge Then

                ' Need to find the first one that is not an indicator gauge going backwards from the current gauge.  If the first non-indicator gauge has a GaugeArrangement of Separate then this one has to be a separate too.
                Dim bPreviousFutureGaugeBeforeRadialIsASubGauge As Boolean = False
                ' Walks back from the current indicator gauge. Example: [Radial, Indicator(Sub),
                ' Indicator(Sub)] passes. [Radial, Indicator(Separate), Indicator(Sub)] is
                ' rejected for the third column. [Indicator, Indicator(Sub)] is rejected because
                ' no non-indicator gauge precedes it.
                For iPreviousGaugeX As Integer = iStartingColumnIndex - 1 To 0 Step -1
                    Dim PreviousGauge As CCC_Report_ColumnRow = AllGaugeColumns(iPreviousGaugeX)
                    If PreviousGauge.ChartColumnGaugeTypeID.Value <> ChartColumnGaugeType.Indicator Then
                        bPreviousFutureGaugeBeforeRadialIsASubGauge = True
                        Exit For
                    ElseIf iPreviousGaugeX = 0 Then
                        ' Reaching index 0 in this branch means every earlier gauge is an
                        ' indicator, so this test always holds and the flag stays False.
                        If PreviousGauge.GaugeArrangement.Value <> GaugeArrangement.SeparateGauge OrElse PreviousGauge.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator Then
                            bPreviousFutureGaugeBeforeRadialIsASubGauge = False
                            Exit For
                        End If
                    ElseIf PreviousGauge.GaugeArrangement.Value <> GaugeArrangement.SubGauge Then
                        ' The flag is set to True here only to stop the second message below, so
                        ' one broken chain gives one rule.
                        bPreviousFutureGaugeBeforeRadialIsASubGauge = True
                        rules.Add(String.Format("Report Column '{0}' can only be a separate gauge as one of the previous indicator gauges between this gauge and the previous radial/linear gauge is not set as a sub gauge", AllGaugeColumns(iStartingColumnIndex).Caption), EnforcementLevel.StrictEnforcement)
                        Exit For
                    End If
                Next

                If Not bPreviousFutureGaugeBeforeRadialIsASubGauge Then
                    rules.Add(String.Format("Report Column '{0}' can only be a separate gauge as there is no previous gauge that is not an indicator gauge", AllGaugeColumns(iStartingColumnIndex).Caption), EnforcementLevel.StrictEnforcement)
                End If
            ElseIf AllGaugeColumns(iStartingColumnIndex).GaugeArrangement.Value = GaugeArrangement.AdditionalGaugeScale Then
                rules.Add(String.Format("Report Column '{0}' cannot be added to the previous gauge as an additional scale as it is an Indicator gauge", AllGaugeColumns(iStartingColumnIndex).Caption), EnforcementLevel.StrictEnforcement)
            End If
        ElseIf AllGaugeColumns(iStartingColumnIndex).GaugeArrangement.Value <> GaugeArrangement.SeparateGauge Then
            ' A gauge whose type must be different from the previous one
            If AllGaugeColumns(iStartingColumnIndex).ChartColumnGaugeTypeID.Value <> AllGaugeColumns(iStartingColumnIndex - 1).ChartColumnGaugeTypeID.Value Then
                ' A radial or linear gauge may only join the previous gauge when both have the
                ' same type, and a previous indicator counts as a different type. Example:
                ' [Radial, Indicator, Radial(Sub)] is rejected for the third column.
                rules.Add(String.Format("Report Column '{0}' can only be a separate gauge as the previous gauge is of a different type and this gauge is not an indicator gauge", AllGaugeColumns(iStartingColumnIndex).Caption), EnforcementLevel.StrictEnforcement)
            End If
        End If
    End Sub

    Private Shared Function CanGaugeBeASubGauge(ByVal ParentGauge As CCC_Report_ColumnRow, ByVal ChildGauge As CCC_Report_ColumnRow) As Boolean
        ' If the parent is an indicator gauge then only another indicator gauge can be a sub gauge
        ' If the parent is a radial/linear gauge then an indicator gauge or a radial/linear gauge can be a subgauge of it
        Return If(ParentGauge.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator, False, ChildGauge.ChartColumnGaugeTypeID.Value = ParentGauge.ChartColumnGaugeTypeID.Value OrElse ChildGauge.ChartColumnGaugeTypeID.Value = ChartColumnGaugeType.Indicator)
    End Function

    ''' <summary>
    ''' Checks the data set returned by GetMostOriginalDataSet, which need not be Me. Anything that
    ''' is not a gauge chart gets an empty list.
    ''' </summary>
    Public Function ValidateGaugeArrangementSettings() As CCCBrokenRulesList
        Dim rules As New CCCBrokenRulesList()

        Dim dstReport As CCCReportDataSet = CType(Me.GetMostOriginalDataSet(), CCCReportDataSet)
        If Not dstReport.ReportRow.IsChart.GetValueOrDefault() Then Return rules
        If Not CCCRDLLibrary.IsGauge(dstReport.ReportRow.ChartTypeID) Then Return rules

        Dim AllGaugeColumns() As CCC_Report_ColumnRow = GetAllGaugeReportColumnsInOrder(dstReport)

        ' First check none of them is null
        For Each rColumn As CCC_Report_ColumnRow In AllGaugeColumns
            ' A missing gauge type is written back as Radial, so running this validation can
            ' change rows.
            If Not rColumn.ChartColumnGaugeTypeID.HasValue Then rColumn.ChartColumnGaugeTypeID = ChartColumnGaugeType.Radial
            If Not rColumn.GaugeArrangement.HasValue Then rules.Add(String.Format("GaugeArrangement cannot be blank, Report Column: {0}", rColumn.Caption), EnforcementLevel.StrictEnforcement)
        Next

        ' Has to be in strict order [separate [sub]*] [additional scale]*
        '   One report column can contain more than one rules list item.
        If rules.IsAllValid Then
            ' Per-column checks run only when no arrangement is null, because they read
            ' GaugeArrangement.Value.
            For Each ReportColumn As CCC_Report_ColumnRow In AllGaugeColumns
                ValidateGaugeArrangementSettingsForColumn(dstReport, ReportColumn, rules, AllGaugeColumns)
            Next
        End If

        Return rules
    End Function

    ''' <summary>
    ''' Number charts may not have any group-by column. Every report column is checked, not only the
    ''' chart value columns.
    ''' </summary>
    Public Function ValidateNumberArrangementSettings() As CCCBrokenRulesList
        Dim rules As New CCCBrokenRulesList()

        Dim dstReport As CCCReportDataSet = CType(Me.GetMostOriginalDataSet(), CCCReportDataSet)
        CCCCheck.CheckNotNothing(dstReport, "dstReport")
        If Not CCCRDLLibrary.IsNumberChartType(dstReport.ReportRow.ChartTypeID) Then Return rules

        For Each ReportColumn As CCC_Report_ColumnRow In dstReport.Columns.ToArray()
            If ReportColumn.ChartAggregationTypeID.HasValue Then
                If CType(ReportColumn.ChartAggregationTypeID.Value, AggregateFunction) = AggregateFunction.AsDimension Then
                    rules.Add(String.Format("Column cannot be GroupBy or as X-axis for NumberType Report, Report Column: {0}", ReportColumn.Caption), EnforcementLevel.StrictEnforcement)
                End If
            End If
        Next

        Return rules
    End Function

#End Region ' Validate

#Region " Save/Store "


    ''' <summary>
    ''' Saves by deleting the stored report data and inserting every child row again as new, all
    ''' inside one transaction scope. If any step throws, Scope.Complete is never reached and the
    ''' scope is disposed without completing.
    ''' </summary>
    Protected Overridable Sub SaveCore(ByVal IgnoreValidation As Boolean)

        ' remove the hidden columns which are linked fields
        Me.EnsureLinkedColumnsHaveExtraExpressionColumnsRemoved(True)

        ' Delete all results data
        Using Scope As New CCCTransactionScope()
            ' The stored data is deleted first because every child row below is inserted again as
            ' Added rather than updated.
            Me.Report.TableAdapter.DeleteReportData(Me.ReportRow.ReportID.Value, False, Me.Report(0))

            ' #### TEMPORARY FIX FOR #1368 - line of code here to mark all columns as loaded.
            Me.Report.MarkAllColumnsAsLoaded()

            ' make all tables are of Added status so that they will be inserted during the save
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Views)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Criteria)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Filters)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.SortOrders)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Formats)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.CriteriaLinks)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Columns)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Column_IndicatorIcon)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.MessageAttachments)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.AllocatedLinks)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.AllocatedSubReports)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.Report_EnvelopeRecipients)
            CCCDataSetLibrary.MarkRowsAsAdded(Me.EnvelopeRecipients)

            'MB-7109, recreate new guid for selected indicator column rows when gauge column type is changed
            For Each r As CCC_Report_Column_IndicatorIconRow In Me.Column_IndicatorIcon.Select()
                ' Icon rows are already Added at this point, so Delete removes them from the table
                ' outright instead of leaving a Deleted row. Select() returns an array, so
                ' deleting inside the loop is allowed.
                Dim rcdata As CCC_Report_ColumnRow = Me.Columns.FindByReportColumnID(r.ReportColumnID.Value)
                If rcdata IsNot Nothing Then
                    Dim gaugeType As ChartColumnGaugeType? = CCCRDLLibrary.GetChartColumnGaugeType(Me.ReportRow(), rcdata)
                    ' An on-chart icon survives only when its column resolves to an Indicator
                    ' gauge. Other icons survive only on paper reports where icons apply. Rows
                    ' whose column is missing are dropped.
                    If r.IsOnChart.GetValueOrDefault() AndAlso (Not gaugeType.HasValue OrElse gaugeType.Value <> ChartColumnGaugeType.Indicator) Then
                        r.Delete()
                    ElseIf (r.IsOnChart.GetValueOrDefault OrElse Me.AreIndicatorIconsApplicableOnPaperReport(rcdata)) Then
                        ' The caption is kept and the column ID cleared because column IDs are
                        ' regenerated a few lines below.
                        r.ReportColumnCaption = rcdata.Caption
                        r.ReportColumnID = Nothing
                    Else
                        r.Delete()
                    End If
                Else
                    r.Delete()
                End If
            Next

            ' change the ID value of all the primary keys (so that rows which came from a different database can be saved correctly even if the ID values for the rows don't exist in this database).
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Views)
            ' The Report table is in neither list. Its row keeps its ReportID and its own row
            ' state, which the fixed-report step below may change.
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Criteria)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Filters)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.SortOrders)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Formats)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.CriteriaLinks)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Columns)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Column_IndicatorIcon)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.MessageAttachments)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.AllocatedLinks)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.AllocatedSubReports)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.Report_EnvelopeRecipients)
            CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(Me.EnvelopeRecipients)


            For Each view As CCC_DataViewRow In Me.Views.Select()
                ' Update the view name (until users are allowed to control what their view is called)
                CCC_DataViewDataTable.SetSystemDataViewName(view, True)

                ' All views are made private and disallow filters, sort-order and columns for selected views (to prevent these two types of views appearing in the View selection box of the report builder/message sender wizards).
                view.IsSavedView = False
                view.IncludesColumns = False
                ' Views follow the report's fixed setting.
                view.IsFixed = Me.ReportRow.IsFixed
                ' Only the data source view, the one without a ReportID, loses its sort order. The
                ' report view keeps its sort order.
                If view.ReportID Is Nothing Then view.IncludesSortOrder = False
            Next view

            'These links are temporarily used for display only. they don't get persisted
            'reset it before save, otherwise it perist to database and show up in report/message sender list grid
            Me.ReportRow.DataSourceCaptionOverride = Nothing

            Try
                ' Len returns 0 for Nothing, so a null LinkedReportDatabase skips both branches
                ' and the override stays Nothing.
                If Me.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Standard AndAlso Len(Me.ReportRow.LinkedReportDatabase) > 0 Then
                    If Me.ReportRow.DataSourceID IsNot Nothing Then
                        Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me.ReportRow.LinkedReportDatabase)
                        Dim ds As CCCDataSourceDataSet = CCCMetaData.FindDataSource(Me.ReportRow.DataSourceID.Value, Me.ReportRow.LinkedReportDatabase, Nothing, Nothing)
                        If dbinfo IsNot Nothing AndAlso ds IsNot Nothing Then
                            Me.ReportRow.DataSourceCaptionOverride = String.Format("Linked Data Source ({0}, {1})", dbinfo.PhysicalDatabaseName, ds.DataSourceRow.Caption)
                        End If
                    End If
                ElseIf Me.ReportRow.ReportSourceID.GetValueOrDefault = ReportSource.Linked AndAlso Len(Me.ReportRow.LinkedReportDatabase) > 0 Then
                    If Me.ReportRow.LinkedReportID IsNot Nothing Then
                        Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me.ReportRow.LinkedReportDatabase)
                        If dbinfo IsNot Nothing Then
                            Dim LinkedReport As CCCReportDataSet = CCCMetaData.FindReport(Me.ReportRow.LinkedReportID.Value, dbinfo, Nothing)
                            If LinkedReport IsNot Nothing Then
                                Me.ReportRow.DataSourceCaptionOverride = String.Format("Linked Report ({0}, {1})", dbinfo.PhysicalDatabaseName, LinkedReport.ReportRow.ReportName)
                            End If
                        End If
                    End If
                End If
            Catch exCaptionOverride As Exception
                'don't throw exception here as the caption override is for display only
                '(we still need to save the message)
            End Try


            'The fixed report may already be stored in the report table and needs to be updated instead of inserted
            '(and vice versa when the report is not stored yet).

            If CCCFeatures.CanEmbedFixedReportsInJSON Then
                If Me.ReportRow.IsFixed = True Then
                    Dim TempJSONReport As CCC_ReportDataTable = CCCObjectFactory.CreateObject(Of CCC_ReportDataTable)(Me)
                    'check fixed record report already exist 

                    Dim ViewToFillFields As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewForSinglePrimaryKey(TempJSONReport, Me.ReportRow.ReportID)
                    TempJSONReport.Load(ViewToFillFields)

                    ' The stored row is read by ReportID to decide between insert and update.
                    Dim ReportExists As Boolean = (TempJSONReport.Rows.Count = 1)
                    If ReportExists AndAlso Me.ReportRow.RowState = DataRowState.Added Then
                        ' SetAdded and SetModified only work on Unchanged rows, so AcceptChanges
                        ' comes first. It also drops the row's original values.
                        Me.ReportRow.AcceptChanges()
                        Me.ReportRow.SetModified()
                    ElseIf Not ReportExists AndAlso Me.ReportRow.RowState <> DataRowState.Added Then
                        Me.ReportRow.AcceptChanges()
                        Me.ReportRow.SetAdded()
                    End If
                End If
            End If
            Try
                ' save everything in one go
                If IgnoreValidation Then
                    ' Every table in Tables must be a CCCDataTable here, or the loop throws
                    ' InvalidCastException.
                    For Each tbl As CCCDataTable In Me.Tables
                        tbl.SetValidationAsDone()
                    Next
                End If

                MyBase.Save()
            Catch rvuex As CCCDataValidationException
                'change verbiage for the common error of duplicate report name across servers

                If rvuex.Rules.Count > 0 AndAlso rvuex.Rules(0).Description.Contains("must be unique across") Then
                    ' Only the first rule is inspected, and only for the text "must be unique
                    ' across". Other validation failures are rethrown unchanged.
                    Throw New CCCBusinessException("The Name '" & Me.ReportRow.ReportName & "' already exists, please choose a different " & Me.EntityName & " name.", Nothing)
                Else
                    Throw
                End If

            Catch ex As Exception
                Throw
            End Try


            ' if exception thrown, this line will not run and the report will not be fully saved
            Scope.Complete()
        End Using


    End Sub

    ''' <summary>
    ''' Save without validating
    ''' </summary>
    ''' <param name="IgnoreValidation"></param>
    ''' <remarks></remarks>
    Public Overloads Sub Save(ByVal IgnoreValidation As Boolean)

        Me.SaveCore(IgnoreValidation)

    End Sub

    ''' <summary>
    ''' Save with the table validation marked as done.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Save()

        ' The parameterless Save never validates tables. Save(False) keeps validation.
        Me.Save(True)

    End Sub

    ''' <summary>
    ''' Save without running extra TSQL (e.g. GenerateReportTSQL etc)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Sub SaveBasic()

        ' Skips SaveCore, so there is no deletion of stored data, no re-keying and no link-column
        ' cleanup. Rows are saved with their current states.
        MyBase.Save()

    End Sub

#End Region

#Region " Receive Report/Message "

    Public Sub New(ByVal dsDefinition As CCCDataSourceDataSet)
        ' The parameterless constructor runs first, so its row caching settings also apply here.
        Me.New
        Me.InitialiseReport(dsDefinition, False)
    End Sub

    ''' <summary>
    ''' Creates the report row when none exists and always points it at dsDefinition's data source.
    ''' UserProps are taken from the definition only when none are set yet.
    ''' </summary>
    Public Sub InitialiseReport(ByVal dsDefinition As CCCDataSourceDataSet, ByVal KeepExistingReportData As Boolean)
        CCCCheck.CheckNotNothing(dsDefinition, "dsDefinition")

        Me.m_dsDefinition = dsDefinition

        If Me.UserProps Is Nothing Then
            Me.UserProps = dsDefinition.UserProps()
        End If

        Dim DataSourceRow As CCC_DataSourceRow = dsDefinition.DataSourceRow()

        Dim drRow As CCC_ReportRow
        If Me.Report.Count = 0 Then
            drRow = Report.NewRow()
            drRow.DataSourceID = DataSourceRow.DataSourceID
            Me.Report.AddRow(drRow)
        Else
            drRow = Me.Report(0)
        End If
        ' Set again for an existing row, so a reused row follows the new definition.
        drRow.DataSourceID = DataSourceRow.DataSourceID

        ' only clears report
        If Not KeepExistingReportData Then
            'erase any message data
            drRow.DocumentText = Nothing
            drRow.EmailBodyText = Nothing
            drRow.EmailSubject = Nothing
            drRow.EmailToAddressText = Nothing
            drRow.PaperLayoutCustom = Nothing
            drRow.SMSRecipientText = Nothing
            drRow.SMSText = Nothing

            ' Message texts and child data are cleared only when KeepExistingReportData is False.
            Me.ClearExistingReportData()
        End If

        'LOGIC: Use offline data if the data source has 100% of the data.

        If DataSourceRow.DataSourceAvailability = DataToUse.OfflineOnly Then
            ' Data use is recomputed every time, even when existing data is kept. Only an Offline
            ' data source gives an Offline report.
            drRow.ReportDataToUse = ReportDataToUse.Offline
        Else
            drRow.ReportDataToUse = ReportDataToUse.Online
        End If

        ' Runs last because it needs DataSourceID set on the report row.
        Me.EnsureDataViewDataIsPresent()
    End Sub

    ''' <summary>
    ''' Clear the Report data (all tables except for CCC_Report, the messages and data views).
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub ClearExistingReportData()

        Me.ClearExistingReportData(True, True, True)

    End Sub

    ''' <summary>
    ''' Clear the Report data before starting to configure and design
    ''' </summary>
    ''' <param name="ShouldClearViewExpressions"></param>
    ''' <param name="ShouldClearColumns"></param>
    ''' <remarks>
    ''' THis decision has been made to ensure that when newly created sub-attachment reports are editted, the existing items are not deleted.
    ''' </remarks>
    Protected Overridable Sub ClearExistingReportData(ByVal ShouldClearViewExpressions As Boolean, ByVal ShouldClearAllocatedAndAttachedData As Boolean, ByVal ShouldClearColumns As Boolean)

        ' CriteriaLinks are cleared before Criteria, their parent table. Column icons, envelope
        ' recipients and views are never cleared here.
        If ShouldClearViewExpressions Then
            Me.CriteriaLinks.Clear()
            Me.Criteria.Clear()
            Me.Filters.Clear()
            Me.SortOrders.Clear()
            Me.Formats.Clear()
        End If
        If ShouldClearColumns Then
            Me.Columns.Clear()
        End If
        If ShouldClearAllocatedAndAttachedData Then
            Me.AllocatedLinks.Clear()
            Me.MessageAttachments.Clear()
            Me.AllocatedSubReports.Clear()
        End If

    End Sub

#End Region


#Region " Views "


    ' Send to client application to inform the client that the report should be saved (to update modified date) because the data view has changed
    ' These will be checked from the [CCCDataViewDataSet] BEFORE and AFTER changes are merged into the original data set (and turned into Added/Modified datarows).
    Public Property ViewForReportDatasourceHasChanged As Boolean
        Get
            Return Me.m_blnViewForReportDatasourceHasChanged
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnViewForReportDatasourceHasChanged = value
        End Set
    End Property
    Private m_blnViewForReportDatasourceHasChanged As Boolean = False

    Public Property ViewForReportHasChanged As Boolean
        Get
            Return Me.m_blnViewForReportHasChanged
        End Get
        Set(ByVal value As Boolean)
            Me.m_blnViewForReportHasChanged = value
        End Set
    End Property
    Private m_blnViewForReportHasChanged As Boolean = False

    Public Property SystemValues As CCC_Reference_SystemValueDataTable
        Get
            ' Loaded once from UserProps on the first read; assigning replaces the cached table.
            If Me.m_SystemValues Is Nothing Then
                Me.m_SystemValues = CCCMetaData.GetSystemValues(Me.UserProps())
            End If

            Return Me.m_SystemValues
        End Get
        Set(ByVal value As CCC_Reference_SystemValueDataTable)
            Me.m_SystemValues = value
        End Set
    End Property
    Private m_SystemValues As CCC_Reference_SystemValueDataTable

#Region " GetGroupByExpressions "

    Public Function GetGroupByExpressions() As String

        ' Returns Nothing unless there is exactly one report row and the report is aggregated. An
        ' aggregated report with no group-by columns gives an empty string.
        If Me.Report.Count <> 1 OrElse Me.ReportRow.ReportTypeID.GetValueOrDefault() <> ReportType.Aggregated Then
            Return Nothing
        Else

            Dim sbGroupByExpression As New StringBuilder()

            For Each rColumn As CCC_Report_ColumnRow In Me.Columns

                If rColumn.ColumnAggregationTypeID.HasValue AndAlso CType(rColumn.ColumnAggregationTypeID.Value, AggregateFunction) = AggregateFunction.AsDimension Then
                    If sbGroupByExpression.Length > 0 Then sbGroupByExpression.Append(", ")
                    ' Example: a DB column Region and an expression column YEAR(OrderDate), both
                    ' group-by, give "[Region], YEAR(OrderDate)". Columns are taken in table
                    ' order, not in ReportColumnOrder.
                    If rColumn.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn OrElse rColumn.ColumnExpressionType = ColumnType.ExpressionColumn Then
                        sbGroupByExpression.Append(rColumn.ColumnExpressionText)
                    Else
                        'Brackets are added around column names
                        sbGroupByExpression.Append("[" & rColumn.ColumnExpressionText & "]")
                    End If
                End If

            Next rColumn

            Return sbGroupByExpression.ToString()

        End If

    End Function

#End Region

#End Region


#Region " OpenOffline "

    Public Property IsUnsavedTemporaryReport() As Boolean
        Get
            Return Me.m_IsUnsavedTemporaryReport
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsUnsavedTemporaryReport = Value

        End Set
    End Property
    Private m_IsUnsavedTemporaryReport As Boolean

#End Region

#Region " InitialiseAndSetupCriteria Functions "

    Public Property DBInfoDefaultDatabase() As CCCDatabaseConnectInfo
        Get
            Return m_DBInfoDefaultDatabase
        End Get
        Set(ByVal value As CCCDatabaseConnectInfo)
            m_DBInfoDefaultDatabase = value
        End Set
    End Property
    Private m_DBInfoDefaultDatabase As CCCDatabaseConnectInfo


    Public Function GetDBInfoQueryWillBeExecutedUsing() As CCCDatabaseConnectInfo
        'is linked report or not, we gonna taking database meta from data source definition row
        Dim dbinfo As CCCDatabaseConnectInfo

        ' FindDataSourceDefinition must return a definition here, or the call throws.
        dbinfo = Me.FindDataSourceDefinition().GetDBInfoQueryWillBeExecutedUsing()
        If dbinfo IsNot Nothing AndAlso Me.UserProps IsNot Nothing Then
            'get the db meta with proper customer prefix
            Return CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(dbinfo, Me.UserProps)
        Else
            Return dbinfo
        End If

    End Function
    Public Function GetDBInfoDataWillComeFrom() As CCCDatabaseConnectInfo
        'is linked report or not, we gonna taking database meta from data source definition row
        Dim dbinfo As CCCDatabaseConnectInfo

        dbinfo = Me.FindDataSourceDefinition().GetDBInfoDataWillComeFrom()
        If dbinfo IsNot Nothing AndAlso Me.UserProps IsNot Nothing Then
            'get the db meta with proper customer prefix
            Return CCCDatabaseConnectInfo.GetAPIDBInfoWithDBSuffix(dbinfo, Me.UserProps)
        Else
            Return dbinfo
        End If

    End Function
    Public Function CreateTransactionScope() As CCCTransactionScope
        'to created transaction scope with default connection of given report/message 
        Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfoDefault(Me, True)
        ' Suppress means the scope does not join an ambient transaction. The caller disposes it
        ' and calls Complete.
        Dim objScope As New CCCTransactionScope(dbinfo, DataAccess.TransactionScopeOption.Suppress)
        objScope.ReportBeingExecuted = Me

        Return objScope
    End Function

    Public ReadOnly Property ReportLinkType() As ReportLinkType
        Get

            ' DBInfoDefaultDatabase is set on a linked report loaded from another database (see
            ' InitialiseAndSetupCriteria), which makes the report linked whatever its row says.
            If Me.DBInfoDefaultDatabase IsNot Nothing Then
                Return EvlaVan.TorbeRel.VallaDor.ReportLinkType.LinkedReportAndDataSource
            Else

                ' Only reports become linked through ReportSource.Linked. A message with a linked
                ' database name counts as LinkedDataSource.
                If Me.ReportRow.IsReport.GetValueOrDefault AndAlso Me.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Linked Then
                    Return EvlaVan.TorbeRel.VallaDor.ReportLinkType.LinkedReportAndDataSource
                ElseIf Len(Me.ReportRow.LinkedReportDatabase) > 0 Then
                    Return EvlaVan.TorbeRel.VallaDor.ReportLinkType.LinkedDataSource
                Else
                    Return EvlaVan.TorbeRel.VallaDor.ReportLinkType.NotLinked
                End If
            End If

        End Get
    End Property

#End Region

#Region "SubReport"

    ''' <summary>
    ''' flag if the report/message is being loaded as a sub report/message. We can use it to turn on or off certain logic
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsBeingLoadedAsASubReport As Boolean

#End Region

#Region " Find Methods "

    Private m_dsDefinition As CCCDataSourceDataSet

    Public Property LastViewForFindOfflineAggregatedTableView() As CCCDataViewDataSet
        Get
            Return Me._LastViewForFindOfflineAggregatedTableView
        End Get
        Set(ByVal value As CCCDataViewDataSet)
            Me._LastViewForFindOfflineAggregatedTableView = value
        End Set
    End Property
    Dim _LastViewForFindOfflineAggregatedTableView As CCCDataViewDataSet

    Public Function FindDataSourceDefinition() As CCCDataSourceDataSet
        CCCCheck.CheckCondition(Me.Report.Count > 0, "Must have 1 main row in a Report/Message dataset")

        Dim rRow As CCC_ReportRow = Me.ReportRow
        ' ReportSourceID.Value throws when ReportSourceID is null, so it must be set. Standard
        ' reports also need a DataSourceID.
        CCCCheck.CheckCondition(rRow.ReportSourceID.Value <> ReportSource.Standard OrElse Not rRow.IsNull(Me.Report.DataSourceIDColumn.ColumnName), "Main row must have a DataSourceID set")

        If Not rRow.DataSourceID Is Nothing AndAlso Not rRow.ReportSourceID Is Nothing AndAlso rRow.ReportSourceID.Value = ReportSource.Standard Then
            'If the report is loaded from the database then a data source definition should/may be cached in the report data set.
            If Me.m_dsDefinition Is Nothing OrElse Me.m_dsDefinition.DataSourceRow.DataSourceID <> Me.ReportRow.DataSourceID.Value Then
                ' The cached definition is reused until DataSourceID changes. A reload runs in
                ' this report's suppressed scope.
                Using obScope As CCCTransactionScope = Me.CreateTransactionScope()
                    'The [using] block takes care of the database scope.
                    Me.m_dsDefinition = CCCMetaData.FindDataSource(Me.ReportRow.DataSourceID.Value, Me.UserProps, Nothing)
                    obScope.Complete()
                End Using
            End If
        ElseIf Not rRow.ReportSourceID Is Nothing AndAlso rRow.ReportSourceID.Value = ReportSource.Container Then
            Me.m_dsDefinition = Me.MergedContainerDataSourceDataSet
        Else
            ' Linked, merged and other sources have no definition here, and the cache is cleared.
            Me.m_dsDefinition = Nothing
        End If

        ' ************************************************
        ' + Assign loaded user props to current datasets
        ' ************************************************
        If Me.m_dsDefinition IsNot Nothing AndAlso Me.m_dsDefinition.UserProps Is Nothing AndAlso Me.UserProps IsNot Nothing Then
            ' User props are copied only when the definition has none, so a definition keeps its
            ' own props.
            Me.m_dsDefinition.UserProps = Me.UserProps
        End If

        Return Me.m_dsDefinition
    End Function
    Public Overrides Function GetDataSourceDefinition() As CCCDataSourceDataSet
        'still using this check, as we don't want to return Nothing 
        'for invalid reports
        Dim ds As CCCDataSourceDataSet = Me.FindDataSourceDefinition()
        ' Unlike FindDataSourceDefinition, this throws instead of returning Nothing.
        CCCCheck.CheckCondition(ds IsNot Nothing, "Data source for report column could not be located")

        Return ds
    End Function

    Public Function GetDataSourceColumnDefinition(ByVal rc As CCC_Report_ColumnRow) As CCC_DataSource_ColumnRow
        Dim dr As CCC_DataSource_ColumnRow = Me.FindDataSourceColumnDefinition(rc)
        ' Throws for columns that have no data source column, such as expression columns.
        CCCCheck.CheckCondition(dr IsNot Nothing, "Data source column for report column could not be located")

        Return dr
    End Function

    Public Function FindDataSourceColumnDefinition(ByVal row As CCC_Report_ColumnRow) As CCC_DataSource_ColumnRow
        CCCCheck.CheckNotNothing(row, "row")

        Select Case row.ColumnExpressionType.GetValueOrDefault
            Case ColumnType.DBColumn, ColumnType.ReadOnlyColumn, ColumnType.LinkedColumn
                'A datasource only contains columns referring to fields in the main DB table and linked fields.
                Dim dsDefinition As CCCDataSourceDataSet = Me.FindDataSourceDefinition()
                Dim drColumn As CCC_DataSource_ColumnRow = Nothing

                'First check if the column is in the column link data table
                If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(row.ColumnExpressionText) Then
                    ' Linked data source column names are resolved from this set's column links
                    ' first, even when no definition exists.
                    drColumn = Me.GetColumnLinkDataSourceColumn(row.ColumnExpressionText)
                ElseIf Not dsDefinition Is Nothing Then
                    drColumn = dsDefinition.Columns.FindByDataSourceColumnName(row.ColumnExpressionText)
                End If

                Return drColumn
            Case Else
                'Expression columns, columns linked to reports/lookups, standard aggregate columns, chart columns (e.g. sum of column) and Lookups-SQL cannot refer to fields in the main DB table from a datasource.
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Uses the main definition when the person data source is the main one, when there is no
    ''' person link (null counts as Guid.Empty), or when the person data source cannot be loaded.
    ''' </summary>
    Public Function FindPersonDataSourceDefinition() As CCCDataSourceDataSet
        Dim dsDefinition As CCCDataSourceDataSet = Nothing

        ' if the report's person data source is the same as its main data source
        ' but linked by some linkid, then use the main data source as the definition.  
        ' Hence all the columns of data source are available for selection/criteria etc for the report 
        If Me.ReportRow.PersonDataSourceID.GetValueOrDefault() = Me.ReportRow.DataSourceID.GetValueOrDefault() OrElse Me.ReportRow.PersonDataSourceLinkID.GetValueOrDefault() = Guid.Empty Then
            dsDefinition = Me.FindDataSourceDefinition()
        Else
            ' otherwise if it the report's person data source is dirrent to the main data source
            ' use the peson data source as the definition.  This means that only the columns of
            ' the person data source can be selected, sorted, grouped by and have criteria.
            dsDefinition = CCCMetaData.FindDataSource(Me.ReportRow.PersonDataSourceID.GetValueOrDefault(), Me.UserProps, Nothing)

            If dsDefinition Is Nothing Then
                ' if can't find the person data source definition, just use the main definition
                ' (this normally shouldn't happen)
                dsDefinition = Me.FindDataSourceDefinition()
            End If
        End If

        Return dsDefinition
    End Function

#End Region

    ''' <summary>
    ''' Keeps criteria, filters and columns, but clears allocated links, attachments and sub reports
    ''' before names are repaired. Select() returns an array, so columns can be removed inside the
    ''' loop.
    ''' </summary>
    Public Overridable Sub AttemptToFixReportForDataSource(ByVal Repairer As CCCColumnNameRepairer)

        'Remove all saved report data (i.e. row/images etc).
        Me.ClearExistingReportData(False, True, False)

        For Each colRow As CCC_Report_ColumnRow In Me.Columns.Select

            ' A hidden column is removed outright rather than repaired. A null IsHidden counts as
            ' not hidden.
            If colRow.IsHidden Then

                Me.Columns.RemoveRow(colRow)
            Else

                ' Columns with no expression type are treated as DB columns.
                If colRow.ColumnExpressionType.HasValue = False OrElse colRow.ColumnExpressionType.Value = ColumnType.DBColumn Then
                    Dim strNewColumnName As String = Repairer.RepairColumnName(colRow.ColumnExpressionText, colRow.CodeDataType)
                    If strNewColumnName = colRow.ColumnExpressionText Then
                        'The column name does not need to be changed.
                        Continue For
                    End If

                    'Update the column name to use the correct data type.
                    colRow.ColumnExpressionText = strNewColumnName
                ElseIf colRow.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn OrElse colRow.ColumnExpressionType = ColumnType.ExpressionColumn Then
                    Dim strNewExpression As String = Repairer.RepairExpression(colRow.ColumnExpressionText)
                    If String.Compare(colRow.ColumnExpressionText, strNewExpression, StringComparison.OrdinalIgnoreCase) <> 0 Then
                        colRow.ColumnExpressionText = strNewExpression
                    End If
                End If

            End If

        Next

        Dim r As CCC_ReportRow = Me.Report(0)

        If r.DataSourceDataViewID.HasValue Then
            Dim v As CCC_DataViewRow = Me.Views.FindByDataViewID(r.DataSourceDataViewID.Value)
            If Not v Is Nothing Then
                v.DataSourceID = r.DataSourceID

                For Each rowFilter As CCC_DataView_FilterExpressionRow In Me.Filters.SelectOrdered(v)
                    CCC_DataView_FilterExpressionDataTable.RepairColumnNames(rowFilter, Repairer)
                Next

                For Each rowCriteria As CCC_DataView_CriteriaExpressionRow In Me.Criteria.SelectOrdered(v)
                    Dim NewColumnName As String = Repairer.RepairColumnName(rowCriteria.Expression1, Nothing)
                    If String.Compare(rowCriteria.Expression1, NewColumnName, StringComparison.OrdinalIgnoreCase) <> 0 Then
                        rowCriteria.Expression1 = NewColumnName
                    End If
                Next
            End If
        End If

        ' Only DataSourceID is updated on the report view; its filters and criteria are not
        ' repaired.
        If r.ReportDataViewID.HasValue Then
            Dim v As CCC_DataViewRow = Me.Views.FindByDataViewID(r.ReportDataViewID.Value)
            If Not v Is Nothing Then
                v.DataSourceID = r.DataSourceID
            End If
        End If

    End Sub

#Region " Add New Column for back ward complaints "

    ''' <summary>
    ''' Purpose is to add a new fields in the table, for back ward compatibility when the db is outdated
    ''' isn't released yet. in this function add the new required columns in the table and 
    ''' defines a configuration to get the value from the layer of outer code with out handling the backwards 
    ''' compatibility of the new added field property value.
    ''' </summary>
    ''' <param name="AllowSavingOfOlderFields"></param>
    ''' <remarks></remarks>
    Public Overridable Sub AddFieldsForBackwardsCompatibility(ByVal AllowSavingOfOlderFields As Boolean)

        With Me
            AddFieldsForBackwardsCompatibility(.Criteria, "ExpressionDisplayText", GetType(String), AllowSavingOfOlderFields)
            AddFieldsForBackwardsCompatibility(.Columns, "GaugeFrameShape", GetType(Integer), AllowSavingOfOlderFields)
            AddFieldsForBackwardsCompatibility(.Columns, "ScaleRangeThresholdValue", GetType(Decimal), AllowSavingOfOlderFields)
            AddFieldsForBackwardsCompatibility(.Columns, "ScaleRangeThresholdColour", GetType(Integer), AllowSavingOfOlderFields)
            AddFieldsForBackwardsCompatibility(.Report, "ChartUse3DEffect", GetType(Boolean), AllowSavingOfOlderFields)
            AddFieldsForBackwardsCompatibility(.Report, "ValueShowAs", GetType(ReportColumnShowAs), AllowSavingOfOlderFields)

        End With

    End Sub
    Protected Sub AddFieldsForBackwardsCompatibility(ByVal Table As CCCDataTable, ByVal ColumnName As String, ByVal ColumnDataType As Type, ByVal AllowSavingOfField As Boolean)

        ' Legacy columns are added only when the loaded schema lacks them; the
        ' backwards-compatibility upgrade below reads them by name.
        If Not Table.Columns.Contains(ColumnName) Then
            Dim col As New CCCDataColumn(ColumnName, ColumnDataType)
            ' When saving is not allowed, the column exists in memory only.
            col.ForceColumnNotToBeSaved = Not AllowSavingOfField
            Table.Columns.Add(col)
            Table.InferMissingMetaData(AllowSavingOfField)
        End If
    End Sub

#End Region

#Region " Update Default Values "


    ''' <summary>
    ''' Upgrades a loaded definition in place. Each step reads legacy columns only when they exist,
    ''' and several apply only to charts.
    ''' </summary>
    Public Overridable Sub FixReportDefinitionForBackwardsCompatibility(ByVal OptionalDBInfo As CCCDatabaseConnectInfo)

        'Get the default reportrow
        With Me

            Dim row As CCC_ReportRow = .ReportRow()

            ' set the defaut reportview
            If row.ReportDataViewID.HasValue Then
                For Each viewrow As CCC_DataViewRow In .Views
                    If viewrow.DataViewID.HasValue AndAlso viewrow.DataViewID.Value = row.ReportDataViewID.Value AndAlso Not Nullable.Equals(viewrow.ReportID, row.ReportID) Then
                        viewrow.ReportID = row.ReportID
                    End If

                Next
            End If

            If .Criteria.Columns.Contains("ExpressionDisplayText") Then
                For Each Rowx As CCC_DataView_CriteriaExpressionRow In .Criteria
                    ' An existing Tooltip wins; the legacy text only fills an empty one.
                    If Len(Rowx.Tooltip) = 0 AndAlso Not Rowx.IsNull("ExpressionDisplayText") Then
                        Rowx.Tooltip = CCCDataTypeConverter.Convert(Of String)(Rowx.Item("ExpressionDisplayText"))
                    End If
                Next
            End If
            row = Nothing

            If .ReportRow.IsChart.GetValueOrDefault AndAlso .Columns.Columns.Contains("GaugeFrameShape") Then
                For Each rowx As CCC_Report_ColumnRow In .Columns()
                    Dim GaugeFrameShape As Integer? = CCCDataTypeConverter.Convert(Of Integer?)(rowx.Item("GaugeFrameShape"))

                    If GaugeFrameShape.HasValue Then
                        ' Every legacy value without its own Case, including 2 and negative
                        ' numbers, maps to the no-frame ID.
                        Select Case GaugeFrameShape.Value
                            Case 0
                                rowx.GaugeFrameShapeID = New Guid("4C1E8E8D-DF9D-4886-8789-0E0745AB7272")
                            Case 1
                                rowx.GaugeFrameShapeID = New Guid("6259BFE5-BAA0-4BD7-A1C7-9976755DF181")
                            Case 3
                                rowx.GaugeFrameShapeID = New Guid("DA384B68-45C8-4D0F-95CC-90D99461ABDF")
                            Case 4
                                rowx.GaugeFrameShapeID = New Guid("11D8729C-E4CD-4DFA-B008-CA951C2C8998")
                            Case 5
                                rowx.GaugeFrameShapeID = New Guid("6B131CCC-6168-46EA-9A6A-F14B2F3C6EFD")
                            Case 6
                                rowx.GaugeFrameShapeID = New Guid("389C0647-0266-45BC-A72A-4615BEE3DE27")
                            Case 7
                                rowx.GaugeFrameShapeID = New Guid("80CADDDC-FFFB-4835-96A0-15441418EB44")
                            Case 8
                                rowx.GaugeFrameShapeID = New Guid("FAB15D46-F9C3-4728-84DB-EAD84332DE49")
                            Case 9
                                rowx.GaugeFrameShapeID = New Guid("6EFAE82E-2C18-4F79-A9FC-BF983562A902")
                            Case 10
                                rowx.GaugeFrameShapeID = New Guid("7FA5EFEC-8E6A-4B70-87FD-DE6F59E1EBC1")
                            Case 11
                                rowx.GaugeFrameShapeID = New Guid("6E56EDBA-CE92-42C1-A141-B8052E2E7184")
                            Case 12
                                rowx.GaugeFrameShapeID = New Guid("1D18957D-3E72-4150-A19B-7C46459C0A87")
                            Case 13
                                rowx.GaugeFrameShapeID = New Guid("B186B989-D2B2-42F0-B68E-124FC6937504")
                            Case 14
                                rowx.GaugeFrameShapeID = New Guid("730e9615-efab-4254-b8ab-3efc3e697d91")
                            Case 15
                                rowx.GaugeFrameShapeID = New Guid("18ad6940-27f9-4ead-93cf-29713f6d0d71")
                            Case 16
                                rowx.GaugeFrameShapeID = New Guid("42052b48-c406-4f57-8cf9-3e9b32781634")
                            Case Else
                                rowx.GaugeFrameShapeID = New Guid("32F6F2A1-B077-4E06-AB1C-8FF139E85218") '"NoFrame"
                        End Select
                    End If
                Next

            End If

            If .ReportRow.IsChart.GetValueOrDefault AndAlso .Columns.Columns.Contains("ScaleRangeThresholdValue") AndAlso .Columns.Columns.Contains("ScaleRangeThresholdColour") Then

                For Each rowx As CCC_Report_ColumnRow In .Columns()
                    Dim ScaleRangeThresholdValue As Decimal? = CCCDataTypeConverter.Convert(Of Decimal?)(rowx.Item("ScaleRangeThresholdValue"))
                    Dim ScaleRangeThresholdColour As Integer? = CCCDataTypeConverter.Convert(Of Integer?)(rowx.Item("ScaleRangeThresholdColour"))

                    ' Both legacy values must be present. Example: threshold 80 with maximum 100
                    ' gives range 1 from 80 to 100 in the legacy colour.
                    If ScaleRangeThresholdValue.HasValue AndAlso ScaleRangeThresholdColour.HasValue Then
                        rowx.ScaleRange1StartValue = ScaleRangeThresholdValue
                        rowx.ScaleRange1EndValue = rowx.ScaleRangeMaximumValue
                        rowx.ScaleRange1Colour = ScaleRangeThresholdColour
                    End If
                Next
            End If
            ' Applies only when OptionalDBInfo is given and its database version is below 17.3. A
            ' null version skips this step.
            If OptionalDBInfo IsNot Nothing _
                AndAlso OptionalDBInfo.DatabaseCAFVersion IsNot Nothing AndAlso OptionalDBInfo.DatabaseCAFVersion < New CCCVersion(17, 3, 0, 0) Then

                For Each Rowx As CCC_DataView_CriteriaExpressionRow In .Criteria
                    If Not Rowx.DataViewReportID.HasValue AndAlso Rowx.DataViewID.HasValue Then
                        Dim ViewRowx As CCC_DataViewRow = Me.Views.FindByDataViewID(Rowx.DataViewID.Value)
                        If ViewRowx IsNot Nothing Then
                            Rowx.DataViewReportID = ViewRowx.ReportID
                        End If
                    End If
                Next
            End If

            If .ReportRow.IsChart.GetValueOrDefault AndAlso .Report.Columns.Contains("ChartUse3DEffect") Then
                Dim Use3DEffect As Boolean? = CCCDataTypeConverter.Convert(Of Boolean?)(.ReportRow.Item("ChartUse3DEffect"))

                If Use3DEffect.HasValue Then
                    If Use3DEffect.Value Then
                        .ReportRow.Chart3DOptions = Chart3DOptions.Obvious3D
                    Else
                        .ReportRow.Chart3DOptions = Chart3DOptions.None

                    End If
                End If

            End If

            'update the missed default values from backward conditions
            CCCDataSetLibrary.FixMissingDefaultValues(Me)

            'update view risk ends
            If .ReportRow.DataSourceDataViewID.HasValue() Then

                ' After this loop every view carries the report's ReportID, the data source view
                ' included.
                For Each Rowx As CCC_DataViewRow In .Views()

                    If Rowx.ReportID <> .ReportRow.ReportID Then
                        Rowx.ReportID = .ReportRow.ReportID
                    End If

                Next
            End If

            'remove the signal id column from report if it is present 
            'on off line report as for online report create will fix the 
            'missing default values
            CCCOfflineDataLibrary.EnsureSnapshotIDColumnRemoved(Me)

            If OptionalDBInfo IsNot Nothing _
                AndAlso OptionalDBInfo.DatabaseCAFVersion IsNot Nothing AndAlso OptionalDBInfo.DatabaseCAFVersion < New CCCVersion(18, 3, 0, 0) Then

                ' Copied only for databases below 18.3.
                .ReportRow.ChartShowLegendDashBoard = .ReportRow.ChartShowLegend
            End If

            'Following is mandatory for report call back for paper report.
            For Each row1 As CCC_Report_ColumnRow In .Columns.Select()

                Dim ValueShowAs As ReportColumnShowAs? = row1.ValueShowAs
                If ValueShowAs Is Nothing Then

                    row1.ValueShowAs = ReportColumnShowAs.Text
                End If

                If String.Equals(row1.ColumnExpressionText, CCCMetaData.SnapshotIDVirtualDataSourceColumnName, StringComparison.OrdinalIgnoreCase) Then
                    'Remove the "_CCC_DataSource_Snapshot." prefix that some gauge columns had stored on earlier CAF versions
                    If Len(row1.ReportColumnExpressionText) > 0 AndAlso row1.ReportColumnExpressionText.IndexOf("_CCC_DataSource_Snapshot", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        ' The whole stored expression is cleared, not just the prefix, when the
                        ' snapshot table name appears anywhere in it.
                        row1.ReportColumnExpressionText = Nothing
                    End If
                    If Len(row1.ReportColumnExpressionTextChart) > 0 AndAlso row1.ReportColumnExpressionTextChart.IndexOf("_CCC_DataSource_Snapshot", StringComparison.OrdinalIgnoreCase) >= 0 Then
                        row1.ReportColumnExpressionTextChart = Nothing
                    End If
                End If

            Next

            For Each rowx As CCC_Report_ColumnRow In .Columns()
                If Len(rowx.TextFieldFormat) > 0 Then
                    ' Example: 12 shows as "12%" with any of the three patterns. The percent sign
                    ' is a literal in each, so the value is not multiplied by 100.
                    If rowx.TextFieldFormat = "#0'%'" OrElse rowx.TextFieldFormat = "#0\%" Then
                        rowx.TextFieldFormat = "#0""%"""
                    End If
                End If
            Next

            ' Runs last so standard values are computed from the upgraded row.
            .Report.UpdateStandardValues(.ReportRow())

        End With

    End Sub


    'Mark [IsCopied()] property to True for columns which formating to be copied along 

    Public Overridable Sub SetupColumnToCopyFrom()

        ' get max heading levl from paper reports
        Dim headingLevels As New List(Of Integer)

        ' Null and 0 heading levels form one section.
        For Each column As CCC_Report_ColumnRow In Me.Columns
            If column.ReportHeadingLevel.HasValue AndAlso Not headingLevels.Contains(column.ReportHeadingLevel.Value) Then
                headingLevels.Add(column.ReportHeadingLevel.Value)
            ElseIf Not column.ReportHeadingLevel.HasValue AndAlso Not headingLevels.Contains(0) Then 'Null ReportHeadingLevel is same as 0
                headingLevels.Add(0) 'To avoid null ReportHeadingLevel error

            End If


        Next

        ' Within each section, in column order, a column copies from the nearest earlier column
        ' with CopyFormatToNextColumns True, or from itself if it has the flag. Example: A(flag),
        ' B, C(flag), D gives A→A, B→A, C→C, D→C. Columns before the first flagged one get
        ' Nothing.
        For Each x As Integer In headingLevels
            ' get last column with CopyFormatToNextColumns = true, in each section
            Dim dr1 As CCC_Report_ColumnRow = Nothing

            For Each rowx As CCC_Report_ColumnRow In Me.Columns.SelectOrdered().Where(Function(r As CCC_Report_ColumnRow) r.ReportHeadingLevel.GetValueOrDefault = x)


                ' if no column found with CopyFormatToNextColumns = true the dr1 is nothing
                ' so all colums will use thr formatsetting of itself
                rowx.ColumntoCopyFrom = dr1

                If rowx.CopyFormatToNextColumns.HasValue Then
                    If rowx.CopyFormatToNextColumns.Value Then
                        ' get the last column with CopyFormatToNextColumns = true 

                        rowx.ColumntoCopyFrom = rowx
                        dr1 = rowx

                    End If
                End If


            Next

        Next

    End Sub
#End Region

#Region "Ensure Data View Data Is Present"

    ''' <summary>
    ''' A report has two views told apart only by ReportID: the data source view has none, and the
    ''' report view has the report's ID. Missing views are created and linked. Nothing happens
    ''' without a report row that has a DataSourceID.
    ''' </summary>
    Public Sub EnsureDataViewDataIsPresent()

        If Me.Report.Count > 0 AndAlso Not Me.ReportRow.IsNull(Me.Report.DataSourceIDColumn) Then

            Dim rRow As CCC_DataViewRow
            If Me.Views.Where(Function(r As CCC_DataViewRow) Not r.ReportID.HasValue).Count() = 0 Then
                rRow = Me.Views.NewRow()

                rRow.DataSourceID = Me.ReportRow.DataSourceID
                rRow.DataViewID = Guid.NewGuid
                rRow.IsFixed = False
                rRow.IsSavedView = False
                CCC_DataViewDataTable.SetSystemDataViewName(rRow, True)
                Me.Views.AddRow(rRow)

                Me.ReportRow.DataSourceDataViewID = rRow.DataViewID
            ElseIf Not Me.ReportRow.DataSourceDataViewID.HasValue Then
                ' SingleOrDefault throws if more than one view lacks a ReportID.
                Dim drReportDataSourceDataView = Me.Views.SingleOrDefault(Function(r) Not r.ReportID.HasValue)
                CCC_DataViewDataTable.SetSystemDataViewName(drReportDataSourceDataView, True)
                Me.ReportRow.DataSourceDataViewID = drReportDataSourceDataView.DataViewID
            End If

            If Me.Views.Where(Function(r As CCC_DataViewRow) r.ReportID.HasValue).Count() = 0 Then
                rRow = Me.Views.NewRow()

                rRow.DataSourceID = Me.ReportRow.DataSourceID
                ' When the report row's ReportID is null, this view gets no ReportID either and
                ' will later count as a data source view.
                rRow.ReportID = Me.ReportRow.ReportID
                rRow.DataViewID = Guid.NewGuid
                rRow.IsFixed = False
                rRow.IsSavedView = False
                CCC_DataViewDataTable.SetSystemDataViewName(rRow, True)
                Me.Views.AddRow(rRow)

                Me.ReportRow.ReportDataViewID = rRow.DataViewID
            ElseIf Not Me.ReportRow.ReportDataViewID.HasValue Then
                ' Throws if more than one view has a ReportID.
                Dim drReportDataView = Me.Views.SingleOrDefault(Function(r) r.ReportID.HasValue)
                CCC_DataViewDataTable.SetSystemDataViewName(drReportDataView, True)
                Me.ReportRow.ReportDataViewID = drReportDataView.DataViewID
            End If

            ' DataSourceID is forced onto every view, imported ones included.
            For Each r As CCC_DataViewRow In Me.Views
                'MB-7991
                r.DataSourceID = Me.ReportRow.DataSourceID
            Next

        End If

    End Sub

#End Region

#Region " Form View Manipulation Functions "


    Public Sub ImportViewForReport(ByVal ViewDefinition As CCCDataViewDataSet, ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal IncludeSort As Boolean, ByVal IncludeConditionalFormatting As Boolean, ByVal GenerateNewPKValues As Boolean)
        CCCCheck.CheckNotNothing(ViewDefinition, "ViewDefinition")

        ViewDefinition.RunChecks()

        ' Null data source IDs on both sides compare as Guid.Empty and pass.
        CCCCheck.CheckEquals(Me.ReportRow.DataSourceID.GetValueOrDefault(), ViewDefinition.GetMainDataViewRow().DataSourceID.GetValueOrDefault(), "ViewDefinition.DataSourceID")

        'Clear existing data for the given view BEFORE importing the rows.
        Me.RemoveViewForReport(IncludeFilter, IncludeCriteria, IncludeSort, IncludeConditionalFormatting)

        ' Removing all four parts drops the report view and clears ReportDataViewID, so the view
        ' is recreated here before rows are imported against that ID.
        Me.EnsureDataViewDataIsPresent()

        If IncludeFilter Then
            ' Filters come from the main view row only. Criteria, sort orders and formats take
            ' every row of ViewDefinition.
            Me.Filters.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow()), False, GenerateNewPKValues, False, Me.ReportRow.ReportDataViewID)
        End If

        If IncludeCriteria Then
            ' Removing criteria above also cleared the data source view's criteria, and they are
            ' not restored here.
            Me.Criteria.ImportCriteriaRows(ViewDefinition.Criteria.SelectOrdered(), GenerateNewPKValues, False, Me.ReportRow.ReportDataViewID)

        End If

        If IncludeSort Then
            Me.SortOrders.ImportSortOrderRows(ViewDefinition.SortOrders.SelectOrdered(), GenerateNewPKValues, Me.ReportRow.ReportDataViewID)
        End If

        If IncludeConditionalFormatting Then
            Me.Formats.ImportConditionalFormatRows(ViewDefinition.Formats.SelectOrdered(), ViewDefinition, GenerateNewPKValues, Me.ReportRow.ReportDataViewID)

        End If

    End Sub

    ''' <summary>
    ''' Replaces the filter/criteria for the data source view with the rows from the given data view (copy the filters and criteria over).
    ''' </summary>
    ''' <param name="ViewDefinition"></param>
    ''' <param name="IncludeFilter"></param>
    ''' <param name="IncludeCriteria"></param>   
    ''' <remarks></remarks>
    Public Sub ImportViewForReportDataSource(ByVal ViewDefinition As CCCDataViewDataSet, ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal GenerateNewPKValues As Boolean)
        CCCCheck.CheckNotNothing(ViewDefinition, "ViewDefinition")

        ViewDefinition.RunChecks()

        CCCCheck.CheckEquals(Me.ReportRow.DataSourceID.GetValueOrDefault(), ViewDefinition.GetMainDataViewRow().DataSourceID.GetValueOrDefault(), "ViewDefinition.DataSourceID")

        'Clear existing data for the given view BEFORE importing the rows.
        Me.RemoveViewForReportDataSource(IncludeFilter, IncludeCriteria)

        ' Removing both filters and criteria drops the data source view, so it is recreated here
        ' before the import.
        Me.EnsureDataViewDataIsPresent()


        If IncludeFilter Then
            Me.Filters.ImportFilterRows(ViewDefinition.Filters.SelectOrdered(ViewDefinition.GetMainDataViewRow()), False, GenerateNewPKValues, False, Me.ReportRow.DataSourceDataViewID)
        End If

        If IncludeCriteria Then
            Me.Criteria.ImportCriteriaRows(ViewDefinition.Criteria.SelectOrdered(), GenerateNewPKValues, False, Me.ReportRow.DataSourceDataViewID)
        End If

    End Sub


#End Region

#Region "SQL"
    'MB-7204. Subreport criteria was not included when running RDLC report due to this code running before a sub report's dimension SQL query (always) or aggregated SQL query (only when there are no to-many joins).
    'Add columns to datasource for subreport criteria if not already added
    Private Sub EnsureColumnsAreAddedFromCriteria(ByVal ds As CCCDataSourceDataSet, ByVal rpt As CCCReportDataSet)
        CCCCheck.CheckNotNothing(ds, "CCCDataSourceDataSet")
        CCCCheck.CheckNotNothing(rpt, "rpt")

        'Criteria is from the subreport, whereas the new column must be of the RDLC's datasource.
        Dim dsRDLDataSource As CCCDataSourceDataSet = rpt.GetDataSourceDefinition()
        Dim drCurrentDataSource As CCC_DataSourceRow = ds.DataSourceRow
        'Iterate all criteria which are not in ds and add them if they exist in the latest saved SubReport DataSource
        Dim col As List(Of ICCCAvailableColumn) = New List(Of ICCCAvailableColumn)
        ' Only criteria of the sub report's data source view are looked at.
        For Each c As CCC_DataView_CriteriaExpressionRow In rpt.Criteria.SelectOrdered(rpt.ReportRow.DataSourceDataViewID.GetValueOrDefault())

            ' Looked up by report column caption first, then in the sub report's data source
            ' definition.
            Dim drNewColumn As ICCCAvailableColumn = rpt.FindByColumnName(c.Expression1)

            If drNewColumn Is Nothing Then
                'Criteria is defined in the subreport data view, whereas the column may exist in the RDLC's datasource.
                drNewColumn = dsRDLDataSource.FindByColumnName(c.Expression1)
            End If
            If drNewColumn IsNot Nothing Then
                col.Add(drNewColumn)
            End If
        Next
        For Each drCol As ICCCAvailableColumn In col

            ' A name listed twice is added once, since the second pass finds the row added by the
            ' first.
            Dim drNewColToAdd As CCC_DataSource_ColumnRow = ds.Columns.FindByDataSourceColumnName(drCol.ColumnName)

            If drNewColToAdd Is Nothing Then
                'Add new column to datasource
                Dim drNewColumn As CCC_DataSource_ColumnRow = dsRDLDataSource.Columns.FindByDataSourceColumnName(drCol.ColumnName)
                ' Only columns present in the sub report's data source definition are added. A
                ' match found only among report columns adds nothing.
                If drNewColumn IsNot Nothing Then
                    drNewColToAdd = ds.Columns.NewRow()
                    Try
                        'for columns with no data type we're getting FormulaEvaluatorException because of the Invalid cast
                        'to avoid that we're setting the values manually.
                        drNewColToAdd.ItemArray = drNewColumn.ItemArray
                    Catch ex As Exception
                        ' Values that cannot be assigned are skipped one column at a time.
                        For Each dc As DataColumn In drNewColToAdd.Table.Columns
                            Try
                                drNewColToAdd.Item(dc) = drNewColumn.Item(dc.ColumnName)
                            Catch ex2 As Exception
                            End Try
                        Next
                    End Try
                    ' Moved to the merged data source with a fresh ID, so it does not clash with
                    ' the row it was copied from.
                    drNewColToAdd.DataSourceID = drCurrentDataSource.DataSourceID
                    drNewColToAdd.DataSourceColumnID = Guid.NewGuid()
                    ds.Columns.AddRow(drNewColToAdd)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' MB-6539: this is to combine all the datasources from the container report when execute SQL,
    ''' it contains also the merged DataSourceDefinition
    ''' </summary>
    ''' <remarks></remarks>
    Private m_dstMergedContainerDataSourceDataSet As CCCDataSourceDataSet = Nothing
    Private ReadOnly Property MergedContainerDataSourceDataSet() As CCCDataSourceDataSet
        Get
            ' Only for Container reports. Built on first access and cached for the life of this
            ' instance, so sub reports changed later are not reflected.
            If Me.ReportRow.ReportSourceID IsNot Nothing AndAlso Me.ReportRow.ReportSourceID = ReportSource.Container Then
                If m_dstMergedContainerDataSourceDataSet Is Nothing Then

                    'create the realse datasource from the people picked for criteria
                    m_dstMergedContainerDataSourceDataSet = CCCObjectFactory.CreateObject(Of CCCDataSourceDataSet)()

                    ' The placeholder row only gives the merged columns a DataSourceID.
                    Dim drSourceToDataSourceDefinition As CCC_DataSourceRow = m_dstMergedContainerDataSourceDataSet.DataSource.New_CCC_DataSourceRow("Dummy Datasource")
                    m_dstMergedContainerDataSourceDataSet.DataSource.Add_CCC_DataSourceRow(drSourceToDataSourceDefinition)

                    For Each drSub As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports

                        'EXCLUDE ATTACHMENTS!
                        If drSub.IsAttachment.Value = True Then Continue For

                        ' Attachments were skipped above. IsAttachment must be non-null on every
                        ' row because .Value is read.
                        Dim rptSub As CCCReportDataSet = drSub.ReportOrReplacement()
                        If rptSub IsNot Nothing Then
                            EnsureColumnsAreAddedFromCriteria(m_dstMergedContainerDataSourceDataSet, rptSub)
                        End If

                    Next

                End If
                Return m_dstMergedContainerDataSourceDataSet
            End If

            Return Nothing

        End Get

    End Property

#End Region

#Region " Create Default User DataView "

    ''' <summary>
    ''' Builds the view a user starts with: report criteria with fresh IDs and every visible
    ''' auto-added column. Container reports also get their sub reports' report-view criteria.
    ''' </summary>
    Public Function CreateDefaultUserViewForReport(Optional ByVal ShouldSetupViewFromReport As Boolean = False) As CCCDataViewDataSet
        'Create the default view definition (all visible columns and criteria defined for the report).

        Dim dsDefaultView As CCCDataViewDataSet = Me.ExportViewForReport(False, True, False, False, True)

        If dsDefaultView Is Nothing Then
            Return Nothing
        End If

        'Ensure the default read is also enabled and all visible columns are auto-added to the view.
        For Each col As ICCCAvailableColumn In dsDefaultView.Columns.GetColumnsThatShouldBeAutoAdded(dsDefaultView)
            If col.IsVisible Then
                Dim rowColView As CCC_DataView_ColumnRow = dsDefaultView.Columns.EnsureColumnIsSelected(True, False, col)             ' select (and show) the column on the view.
                ' Selected but hidden, so the user can show the column without adding it.
                If Not col.ShouldShowByDefault Then rowColView.IsVisible = False       ' but don't show the column when the report is first loaded
                Dim ReportCol As CCC_Report_ColumnRow = TryCast(col, CCC_Report_ColumnRow)
                If ReportCol IsNot Nothing Then
                    ' Heading-level columns on paper reports get AsDimension as their total, so no
                    ' total is calculated for them.
                    If ReportCol.ReportHeadingLevel IsNot Nothing Then
                        ' reset column total and force it not be recalculated 
                        ' if the option don't to show default chart is selected on report. 
                        rowColView.ColumnTotalAggregationTypeID = AggregateFunction.AsDimension

                        ' assign the paper report heading level to show auto aggregation and 
                        ' when switching between heading/total
                        rowColView.ViewHeadingLevel = ReportCol.ReportHeadingLevel

                    End If
                End If

            Else
                ' Invisible columns are only pulled into the SQL when they ask for it.
                If col.ShouldIncludeInSQLByDefault Then dsDefaultView.Columns.EnsureColumnIsSelected(False, False, col).SetColumnAsHiddenButIncludeInSQLByDefault(False)
            End If
        Next

        'MB-7744: Add default criteria values from sub reports too
        If Me.ReportRow.ReportSourceID = ReportSource.Container Then
            ' A null ReportSourceID makes the test Nothing, which If treats as False.
            For Each rSubReportRow As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports
                'EXCLUDE ATTACHMENTS!
                If rSubReportRow.IsAttachment.Value Then Continue For

                Dim dstSubReport As CCCReportDataSet = rSubReportRow.ReportOrReplacement()
                If dstSubReport IsNot Nothing Then
                    dsDefaultView.Criteria.ImportCriteriaRows(dstSubReport.Criteria.SelectOrdered(dstSubReport.ReportRow.ReportDataViewID.GetValueOrDefault()), True, True, Nothing)
                End If
            Next
        End If

        Dim MainView As CCC_DataViewRow = dsDefaultView.GetMainDataViewRow()
        MainView.IncludesColumns = True
        MainView.IncludesFilter = True
        MainView.IncludesCriteria = True
        MainView.IncludesSortOrder = True
        MainView.IncludesConditionalFormatting = True
        ' Mark any hidden columns on the view (when the corresponding report column is not visible).
        dsDefaultView.MarkAnyHiddenReportColumnsAsNotVisible(Me)

        ' Applies the report's column totals last, over the values set above.
        If ShouldSetupViewFromReport Then
            Me.SetupViewFromReport(Me, dsDefaultView)
        End If
        Return dsDefaultView

    End Function

    Public Sub SetupViewFromReport(ByVal report As CCCReportDataSet, ByVal ViewReport As CCCDataViewDataSet)
        For Each rc As CCC_Report_ColumnRow In report.Columns
            Dim vrc As CCC_DataView_ColumnRow = ViewReport.Columns.FindByDataViewColumnName(rc.Caption)
            If vrc IsNot Nothing Then
                ' Only a real total aggregation is copied; AsDimension or null leaves the view
                ' column as it is. Matching is by caption.
                If rc.ColumnTotalAggregationTypeID.HasValue AndAlso rc.ColumnTotalAggregationTypeID <> AggregateFunction.AsDimension Then
                    vrc.ColumnTotalAggregationTypeID = rc.ColumnTotalAggregationTypeID

                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Holds filters and criteria only. Container reports add their sub reports' data source
    ''' criteria.
    ''' </summary>
    Public Function CreateDefaultUserViewForReportDataSource() As CCCDataViewDataSet
        'Create the default view definition (all visible criteria defined for the data source).
        Dim dsCriteriaView As CCCDataViewDataSet = Me.ExportViewForReportDataSource(False, True, True)

        If dsCriteriaView Is Nothing Then
            Return Nothing
        End If

        If Me.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Container Then
            For Each rSubReportRow As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports
                'EXCLUDE ATTACHMENTS!
                If rSubReportRow.IsAttachment.Value = True Then Continue For

                Dim dstSubReport As CCCReportDataSet = rSubReportRow.ReportOrReplacement()
                If dstSubReport IsNot Nothing Then
                    dsCriteriaView.Criteria.ImportCriteriaRows(dstSubReport.Criteria.SelectOrdered(dstSubReport.ReportRow.DataSourceDataViewID.GetValueOrDefault()), True, True, Nothing)
                End If
            Next
        End If


        Dim MainView As CCC_DataViewRow

        MainView = dsCriteriaView.GetMainDataViewRow()
        MainView.IncludesColumns = False
        MainView.IncludesFilter = True
        MainView.IncludesCriteria = True
        MainView.IncludesSortOrder = False
        MainView.IncludesConditionalFormatting = False

        Return dsCriteriaView
    End Function


#End Region

#Region " Export "
    'Export data from [ctCriteria] into the new view from the given existing view.

    Public Function ExportViewForReport(ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal IncludeSort As Boolean, ByVal IncludeConditionalFormat As Boolean, ByVal GenerateNewPKValues As Boolean) As CCCDataViewDataSet
        Dim dsView As CCCDataViewDataSet

        dsView = CCCDataViewDataSet.CreateDataView(Me)

        ' Create the main data view row.
        Dim drViewMain As CCC_DataViewRow = dsView.GetMainDataViewRow()
        With drViewMain
            ' The new view reuses the report view's ID, so criteria and links stay attached to the
            ' same view ID.
            If Me.ReportRow.ReportDataViewID.HasValue Then .DataViewID = Me.ReportRow.ReportDataViewID
            .IncludesColumns = False
            .IncludesCriteria = IncludeCriteria
            .IncludesFilter = IncludeFilter
            .IncludesSortOrder = IncludeSort
            .IncludesConditionalFormatting = IncludeConditionalFormat
            .IsSavedView = False
            .IsFixed = False
            CCC_DataViewDataTable.SetSystemDataViewName(drViewMain, True)
        End With

        Dim drCurrentView As CCC_DataViewRow = Me.FindDataViewRowForReport()
        ' Without a report view the result has only the main row.
        If drCurrentView IsNot Nothing Then
            If IncludeCriteria Then
                ' Criteria keep their own IDs so the links imported next still match them. New
                ' IDs, when asked for, are assigned only afterwards.
                dsView.Criteria.ImportCriteriaRows(Me.Criteria.SelectOrdered(drCurrentView), False, False, drViewMain.DataViewID)

                'Import the linked filters (e.g. between then between filters for start/end dates).

                dsView.CriteriaLinks.ImportCriterialinkRows(Me.CriteriaLinks.SelectOrdered(drCurrentView), GenerateNewPKValues, drViewMain.DataViewID)

                If GenerateNewPKValues Then
                    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(dsView.Criteria)
                End If
            End If
            If IncludeFilter Then
                dsView.Filters.ImportFilterRows(Me.Filters.SelectOrdered(drCurrentView), False, GenerateNewPKValues, False, drViewMain.DataViewID)
            End If
            If IncludeSort Then
                dsView.SortOrders.ImportSortOrderRows(Me.SortOrders.SelectOrdered(drCurrentView), GenerateNewPKValues, drViewMain.DataViewID)
            End If
            If IncludeConditionalFormat Then
                dsView.Formats.ImportConditionalFormatRows(Me.Formats.SelectOrdered(drCurrentView), Me, GenerateNewPKValues, drViewMain.DataViewID)
            End If
        End If

        ' Accepted so the exported view starts with no pending changes.
        dsView.AcceptChanges()
        Return dsView
    End Function
    'Export data from [ctCriteria] into the new view from the given existing view.

    Public Function ExportViewForReportDataSource(ByVal IncludeFilter As Boolean, ByVal IncludeCriteria As Boolean, ByVal GenerateNewPKValues As Boolean) As CCCDataViewDataSet
        Dim dsView As CCCDataViewDataSet = Nothing


        Dim dsDefinition As CCCDataSourceDataSet = Me.FindDataSourceDefinition()
        ' No definition, as for linked and other non-standard sources, means no view.
        If dsDefinition Is Nothing Then
            Return Nothing
        End If
        dsView = CCCDataViewDataSet.CreateDataView(dsDefinition, Nothing)

        ' Create the main data view row.
        Dim drViewMain As CCC_DataViewRow = dsView.GetMainDataViewRow()
        With drViewMain
            If Me.ReportRow.DataSourceDataViewID.HasValue Then .DataViewID = Me.ReportRow.DataSourceDataViewID
            .IncludesColumns = False
            .IncludesCriteria = IncludeCriteria
            .IncludesFilter = IncludeFilter
            .IncludesSortOrder = False
            .IncludesConditionalFormatting = False
            .IsSavedView = False
            .IsFixed = False
            CCC_DataViewDataTable.SetSystemDataViewName(drViewMain, True)
        End With


        Dim drCurrentView As CCC_DataViewRow = Me.FindDataViewRowForReportDataSource()
        If drCurrentView IsNot Nothing Then
            If IncludeCriteria Then
                dsView.Criteria.ImportCriteriaRows(Me.Criteria.SelectOrdered(drCurrentView), False, False, drViewMain.DataViewID)

                'Import the linked filters (e.g. between then between filters for start/end dates).

                dsView.CriteriaLinks.ImportCriterialinkRows(Me.CriteriaLinks.SelectOrdered(drCurrentView), GenerateNewPKValues, drViewMain.DataViewID)

                If GenerateNewPKValues Then
                    CCCDataSetLibrary.ChangeRowsGUIDPrimaryKey(dsView.Criteria)
                End If
            End If
            If IncludeFilter Then
                dsView.Filters.ImportFilterRows(Me.Filters.SelectOrdered(drCurrentView), False, GenerateNewPKValues, False, drViewMain.DataViewID)
            End If
        End If

        dsView.AcceptChanges()
        Return dsView
    End Function

#End Region

#Region " Generate Merged View "

    ''' <summary>
    ''' Starts from the report's filters, sort orders and formats, with no criteria, then lays the
    ''' user view over them.
    ''' </summary>
    Public Function GenerateMergedDataViewForReport(ByVal UserViewForReport As CCCDataViewDataSet, ByVal GenerateChartSQL As Boolean) As CCCDataViewDataSet

        'Create the outer view definition
        Dim dsOrigViewForReport As CCCDataViewDataSet = Me.ExportViewForReport(True, False, True, True, False)

        'Add brackets for right click filter
        dsOrigViewForReport.Filters.AddBracketsForRightClickFilter()

        'Remove hidden snapshot filter if present
        'hidden filter again replacing the existing filter which cannot be consumed by user 
        'from all snapshots available on data source.
        CCCOfflineDataLibrary.RemoveHiddenSnapshotIDFilter(dsOrigViewForReport)

        'If a user view is defined then copy it into the original view.  
        'NOTE: Currently the copy only includes columns and order-by (not filters, criteria or condigional-formatting!)
        If UserViewForReport IsNot Nothing Then
            dsOrigViewForReport.ImportDataViewDefinition(UserViewForReport, True, True, True, True, True, False)
            dsOrigViewForReport.SortOrders.RecalculateExpressionOrder()
        Else
            dsOrigViewForReport.Columns.AddDefaultColumns()
        End If

        'MB-4249: Add default sort-order for offline reports so offline paging can be used if the user hasn't specified any sort-order yet.
        'If the user hasn't specified a sort-order, add a default sort-order on the visible non-expression columns.
        'Do NOT add a sort-order if the user has specifically removed all sort-order columns (in this case the original SQL had no sort order associated with the paged SQL).
        If Not GenerateChartSQL AndAlso dsOrigViewForReport.SortOrders.Count = 0 AndAlso UserViewForReport IsNot Nothing AndAlso UserViewForReport.SortOrders.DoNotAddSortOrder = False Then
            ' A default ascending sort is added only for non-chart SQL, and only when the user
            ' view exists, has no sort order and does not forbid one. With no user view, no
            ' default sort is added.
            For Each rvcr As CCC_DataView_ColumnRow In dsOrigViewForReport.Columns.SelectVisibleColumns()
                Dim rc As CCC_Report_ColumnRow = Me.Columns.FindByCaption(rvcr.Caption)
                'Do NOT allow pre-defined sort orders for expression columns or columns with no code data type or binary fields.
                If Not (rc Is Nothing OrElse CCCBlankLibrary.IsBlank(rc.CodeDataType) OrElse String.Equals(rc.CodeDataType, "System.Byte()", StringComparison.OrdinalIgnoreCase)) AndAlso rc.ColumnExpressionType <> ColumnType.ExpressionColumn AndAlso rc.ColumnExpressionType <> ColumnType.SQLOnlyExpressionColumn Then
                    ' Only plain columns with a known, non-binary data type get a default sort.
                    dsOrigViewForReport.SortOrders.SetColumnSortOrder(SortDirection.Ascending, rvcr.Caption)
                End If
            Next
        End If

        'MB-5827: Remove any hidden or non-existing order by columns from the first page SQL.
        'MB-7372: Do not remove group by columns from paged SQL queries for aggregated reports because they cannot be seen by the user.
        If Me.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated Then
            ' Aggregated reports drop sort rows whose column is missing or hidden in the merged
            ' view.
            For Each rSortOrder As CCC_DataView_SortOrderExpressionRow In dsOrigViewForReport.SortOrders.SelectOrdered()
                Dim drOrigViewColumn As CCC_DataView_ColumnRow = dsOrigViewForReport.Columns.FindByCaption(rSortOrder.DataSourceColumnName)
                If drOrigViewColumn Is Nothing Then
                    dsOrigViewForReport.SortOrders.RemoveRow(rSortOrder)
                ElseIf drOrigViewColumn.IsVisible = False Then
                    dsOrigViewForReport.SortOrders.RemoveRow(rSortOrder)
                End If
            Next
        End If


        Return dsOrigViewForReport

    End Function

    ''' <summary>
    ''' Builds the inner data source view: only the source columns the report needs, with the
    ''' report's data source filters and then the user's data source view on top.
    ''' GetDataSourceDefinition throws when no definition exists.
    ''' </summary>
    Public Function GenerateMergedDataViewForReportDataSource(ByVal MergedViewForReport As CCCDataViewDataSet, ByVal UserViewForReportDataSource As CCCDataViewDataSet) As CCCDataViewDataSet


        'Create the inner view definition (select all fields in this datasource which is referred to in the report and use the user-defined criteria and filters).
        Dim dsInnerView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(Me.GetDataSourceDefinition(), Nothing)
        If UserViewForReportDataSource IsNot Nothing Then
            dsInnerView.UseLocalCopiesOfValues = UserViewForReportDataSource.UseLocalCopiesOfValues
        End If

        For Each rc As CCC_Report_ColumnRow In Me.Columns
            ' Report columns missing from the merged report view are left out of the inner view
            ' too. With no merged view, every column counts.
            If MergedViewForReport IsNot Nothing AndAlso MergedViewForReport.Columns.FindByCaption(rc.Caption) Is Nothing Then
                'If the column is not in the merged view for report then don't add it to the view for report data source either
                Continue For
            End If
            Select Case rc.ColumnExpressionType.GetValueOrDefault()
                Case ColumnType.DBColumn, ColumnType.LinkedColumn, ColumnType.ReadOnlyColumn

                    ' DB, linked and read-only columns are selected as visible, along with every
                    ' column their link expression refers to.
                    dsInnerView.Columns.EnsureColumnIsSelected(True, False, rc.ColumnExpressionText)

                    If CCCBlankLibrary.IsBlank(rc.LinkExpression) Then
                        'No links are involved, S the code above is enough for the inner data view export.
                        Continue For
                    End If

                    'If there are links involved then deconstruct the link and ensure that all columns referred by it are also exported (i.e. the column names in the link should be included in the inner datasource view.)

                    For Each strColumnName As String In CCCFieldLibrary.GetColumnNamesFromExpression(rc.LinkExpression, Me.GetDataSourceDefinition())
                        dsInnerView.Columns.EnsureColumnIsSelected(True, False, strColumnName)
                    Next

                Case ColumnType.ExpressionColumn, ColumnType.SQLOnlyExpressionColumn

                    'Expression columns refer not to columns in the main table for the report but to linked columns or other expression columns, hence mark the DB columns they refer to as being a db column (visible on the Datasource view) but do NOT add the expression column name (see check for identical columns added twice above (because there are multiple links to the same thing).
                    For Each strColumnName As String In CCCFieldLibrary.GetColumnNamesFromExpression(rc.ColumnExpressionText, Me.GetDataSourceDefinition())
                        ' Columns used by expression columns are selected but not visible, and the
                        ' expression column itself is not added.
                        dsInnerView.Columns.EnsureColumnIsSelected(False, False, strColumnName)
                    Next

                    If CCCBlankLibrary.IsBlank(rc.LinkExpression) Then
                        'No links are involved, S the code above is enough for the inner data view export.
                        Continue For
                    End If

                    'If there are links involved then deconstruct the link and ensure that all columns referred by it are also exported (i.e. the column names in the link should be included in the inner datasource view.)
                    For Each strColumnName As String In CCCFieldLibrary.GetColumnNamesFromExpression(rc.LinkExpression, Me.GetDataSourceDefinition())
                        dsInnerView.Columns.EnsureColumnIsSelected(False, False, strColumnName)
                    Next

                Case ColumnType.Percentage
                    ' Percentage columns need both the numerator and the denominator column.
                    dsInnerView.Columns.EnsureColumnIsSelected(False, False, rc.ColumnExpressionText)
                    dsInnerView.Columns.EnsureColumnIsSelected(False, False, rc.DenominatorColumnExpressionText)

                Case Else
                    'Do nothing - other fields don't refer to fields in the main DB table.
            End Select
        Next

        'Create the outer view definition (select all columns and the same criteria as for the inner view but apply the original filters/sort orders for the report).
        Dim dsOuterViewForReport As CCCDataViewDataSet = Me.ExportViewForReportDataSource(True, False, False)

        'Add the filters from the outer view to the inner datasource view.
        If dsOuterViewForReport IsNot Nothing Then
            ' Exported with filters only, so just the report's data source filters come in here.
            dsInnerView.ImportDataViewDefinition(dsOuterViewForReport, True, False, False, False, False, False)
        End If


        If UserViewForReportDataSource IsNot Nothing Then
            dsInnerView.ImportDataViewDefinition(UserViewForReportDataSource, True, True, False, False, False, False)
        End If

        Return dsInnerView
    End Function

#End Region

#Region " DataView Find / Import / Removal Methods "

    Public Sub RemoveViewForReportDataSource(ByVal RemoveFilter As Boolean, ByVal RemoveCriteria As Boolean)

        ' A null view ID becomes Guid.Empty.
        Dim gViewID As Guid = Me.ReportRow.DataSourceDataViewID.GetValueOrDefault

        If RemoveFilter Then
            Me.Filters.RemoveRows(Me.Filters.SelectOrdered(gViewID))
        End If

        If RemoveCriteria Then
            Me.Criteria.RemoveRows(Me.Criteria.SelectOrdered(gViewID))
        End If

        If RemoveFilter AndAlso RemoveCriteria Then

            ' The view row is dropped only when both filters and criteria are removed, and
            ' DataSourceDataViewID is cleared with it.
            Dim drView As CCC_DataViewRow = Me.Views.FindByDataViewID(gViewID)
            Me.Views.Rows.Remove(drView)
            Me.ReportRow.DataSourceDataViewID = Nothing

        End If

    End Sub
    Public Overloads Sub RemoveViewForReport(ByVal RemoveFilter As Boolean, ByVal RemoveCriteria As Boolean, ByVal RemoveSort As Boolean, ByVal RemoveConditionalFormatting As Boolean)

        Dim gViewID As Guid = Me.ReportRow.ReportDataViewID.GetValueOrDefault
        Dim gSourceViewID As Guid = Me.ReportRow.DataSourceDataViewID.GetValueOrDefault

        If RemoveFilter Then
            Me.Filters.RemoveRows(Me.Filters.SelectOrdered(gViewID))
        End If

        If RemoveCriteria Then
            Me.Criteria.RemoveRows(Me.Criteria.SelectOrdered(gViewID))
            ' Criteria removal also clears the data source view's criteria, not only the report
            ' view's.
            Me.Criteria.RemoveRows(Me.Criteria.SelectOrdered(gSourceViewID))
        End If

        If RemoveSort Then
            Me.SortOrders.RemoveRows(Me.SortOrders.SelectOrdered(gViewID))
        End If

        If RemoveConditionalFormatting Then
            Me.Formats.RemoveRows(Me.Formats.SelectOrdered(gViewID))
        End If

        If RemoveFilter AndAlso RemoveCriteria AndAlso RemoveSort AndAlso RemoveConditionalFormatting Then
            ' The report view goes only when all four parts are removed and the view exists.
            Dim drView As CCC_DataViewRow = Me.Views.FindByDataViewID(gViewID)
            If Not drView Is Nothing Then
                Me.Views.Rows.Remove(drView)
                Me.ReportRow.ReportDataViewID = Nothing
            End If
        End If

    End Sub

    Public Function FindDataViewRowForReport() As CCC_DataViewRow
        Return Me.Views.FindByDataViewID(Me.ReportRow.ReportDataViewID.GetValueOrDefault())
    End Function
    Public Function FindDataViewRowForReportDataSource() As CCC_DataViewRow
        Return Me.Views.FindByDataViewID(Me.ReportRow.DataSourceDataViewID.GetValueOrDefault())
    End Function

    Public Overrides Sub MergeChangesToOriginalDataSet()

        MyBase.MergeChangesToOriginalDataSet()

        ' OriginalDataSet must be a CCCReportDataSet. Only ViewForReportHasChanged is passed back;
        ' ViewForReportDatasourceHasChanged is not.
        Dim dsOriginal As CCCReportDataSet = CType(Me.OriginalDataSet, CCCReportDataSet)

        dsOriginal.ViewForReportHasChanged = Me.ViewForReportHasChanged


    End Sub

    ''' <summary>
    ''' Builds the user's report and data source views with their criteria values. The report set
    ''' itself is left with no pending changes.
    ''' </summary>
    Public Function InitialiseAndSetupCriteria(ByVal PreviouslyEnteredValuesForCriteria As CCCCriteriaValues, ByRef CurrentCriteriaValues As List(Of CCCCriteriaValue), ByVal ValidateReportBeforeRunning As Boolean) As CCCReportUserViews


        Dim dsUserViewForReport As CCCDataViewDataSet = Nothing
        Dim dsUserViewForReportDataSource As CCCDataViewDataSet = Nothing

        Dim dsDefinition As CCCDataSourceDataSet = Me.FindDataSourceDefinition()
        ' Container reports may have no definition and carry on below with their sub reports'
        ' criteria.
        If dsDefinition Is Nothing AndAlso Me.ReportRow.ReportSourceID.GetValueOrDefault() <> ReportSource.Container Then

            ' ************************************************************
            ' The data source is not available here: a linked report
            ' sets up its criteria from the linked database, any other
            ' report returns without user views.
            ' ************************************************************
            If Me.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Linked Then
                Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(Me.ReportRow.LinkedReportDatabase)
                If dbinfo IsNot Nothing Then
                    Dim LinkedUserViews As CCCReportUserViews
                    Using dbScope As CCCTransactionScope = Me.CreateTransactionScope()
                        ' Loaded inside this report's scope. The linked database info is attached
                        ' afterwards, so the loaded report counts as linked.
                        Dim dstLinkedReport As CCCReportDataSet = CCCMetaData.FindReport(Me.ReportRow.LinkedReportID.GetValueOrDefault())
                        If dstLinkedReport Is Nothing Then
                            Throw New CCCBusinessException("Report '" & Me.ReportRow.ReportName & "' in '" & dbinfo.DatabaseDescription & "' could not be found.")
                        End If
                        dstLinkedReport.DBInfoDefaultDatabase = dbinfo
                        ' The name is changed while the set is editable and then accepted, so the
                        ' rename is not a pending change.
                        CCCDataSetLibrary.MakeDataSetEditable(dstLinkedReport)
                        dstLinkedReport.ReportRow.ReportName = Me.ReportRow.ReportName
                        CCCDataSetLibrary.MakeDataSetReadOnly(dstLinkedReport)
                        dstLinkedReport.AcceptChanges()
                        Dim LinkedCriteriaValues As List(Of CCCCriteriaValue) = Nothing
                        ' The caller's CurrentCriteriaValues are not passed on. The linked report
                        ' gets an empty list and uses previously entered values only.
                        LinkedUserViews = dstLinkedReport.InitialiseAndSetupCriteria(PreviouslyEnteredValuesForCriteria, LinkedCriteriaValues, ValidateReportBeforeRunning)
                        LinkedUserViews.OriginalReport = Me
                        dbScope.Complete()
                    End Using
                    Return LinkedUserViews
                Else
                    Throw New CCCBusinessException("Report could not be loaded from database '" & Me.ReportRow.LinkedReportDatabase & "' (No connection details could be found for the database)")
                End If
            Else
                ' A non-linked report with no data source gets a result with no views.
                Return New CCCReportUserViews(Me, Nothing, Nothing)
            End If

        Else

            Dim rules As CCCBrokenRulesList = Nothing
            If ValidateReportBeforeRunning Then
                rules = Me.ValidateCriteriaReportData(True)
            End If
            ' Invalid criteria leave both views Nothing; changes are still accepted and the result
            ' is returned.
            If CCCBrokenRulesList.GetRulesAreAllValidAllowWarnings(rules) Then

                ' Create default view for report criteria and use the current default db connection info.
                Using dbScope As CCCTransactionScope = Me.CreateTransactionScope()
                    dsUserViewForReport = Me.CreateDefaultUserViewForReport(False)
                    dbScope.Complete()
                End Using

                If dsUserViewForReport IsNot Nothing Then

                    ' Assign the criteria values based on the previously used values
                    If CurrentCriteriaValues Is Nothing OrElse CurrentCriteriaValues.Count = 0 Then

                    Else
                        'Update any required criteria values on the data view for report 
                        'from [CurrentCriteriaValues] which come as user proper values for this report from client side
                        CCCCriteriaValue.UpdateCriteriaWithValues(dsUserViewForReport.Criteria, CurrentCriteriaValues)
                    End If

                    'Any criteria which were not provided via [CurrentCriteriaValues] 
                    'but were left blank by the user will be set from [PreviouslyEnteredValuesForCriteria]
                    'a. Report runs on different server from login server - user props from client application are not provied to report
                    'b. Report does not handover user props to first page of report on page selector
                    For Each row As CCC_DataView_CriteriaExpressionRow In dsUserViewForReport.Criteria.SelectOrdered()
                        'Set the values for any criteria which have not been assigned a value. 
                        If Len(row.Expression2DisplayValues) <= 0 Then
                            ' A criterion counts as unset when it has no display text, whatever
                            ' Expression2 holds.
                            ApplyPreviouslyEnteredValuesToCriteriaRow(row, dsUserViewForReport, PreviouslyEnteredValuesForCriteria, Me.ReportRow.ReportID.GetValueOrDefault)
                        End If
                    Next
                Else
                    'Use the report definition if a default view for report cannot be created
                    'This scenario happens when a report has no criteria and UserProps.UserID's user View for report could not be found
                    'But UserProps.NonUserID contains other user's view containing criteria and that needs to be filtered 
                    dsUserViewForReport = CCCDataViewDataSet.CreateDataView(Me)
                End If

                ' *********************************************
                ' Add user view (from data source) to the report
                ' *********************************************
                dsUserViewForReportDataSource = Me.CreateDefaultUserViewForReportDataSource()

                If dsUserViewForReportDataSource IsNot Nothing Then

                    ' Assign the criteria values based on the previously used values
                    If CurrentCriteriaValues Is Nothing OrElse CurrentCriteriaValues.Count = 0 Then

                    Else
                        'Update any required criteria values on the data view for report 
                        'from [CurrentCriteriaValues] which come as user proper values for this report from client side
                        CCCCriteriaValue.UpdateCriteriaWithValues(dsUserViewForReportDataSource.Criteria, CurrentCriteriaValues)
                    End If

                    'Any criteria which were not provided via [CurrentCriteriaValues] 
                    'but were left blank by the user will be set from [PreviouslyEnteredValuesForCriteria]
                    'a. Report runs on different server from login server - user props from client application are not provied to report
                    'b. Report does not handover user props to first page of report on page selector

                    For Each Row As CCC_DataView_CriteriaExpressionRow In dsUserViewForReportDataSource.Criteria.SelectOrdered()
                        'Set the values for any criteria which have not been assigned a value. 
                        If Len(Row.Expression2DisplayValues) <= 0 Then
                            ApplyPreviouslyEnteredValuesToCriteriaRow(Row, dsUserViewForReportDataSource, PreviouslyEnteredValuesForCriteria, Me.ReportRow.ReportID.GetValueOrDefault())
                        End If
                    Next


                ElseIf dsDefinition IsNot Nothing Then

                    dsUserViewForReportDataSource = CCCDataViewDataSet.CreateDataView(dsDefinition, Nothing)

                End If

                'Exclude duplicate criteria from the container
                If Me.ReportRow.ReportSourceID.GetValueOrDefault() = ReportSource.Container Then
                    If dsUserViewForReportDataSource IsNot Nothing AndAlso dsUserViewForReport IsNot Nothing Then
                        If dsUserViewForReport.Criteria.Count > 0 AndAlso dsUserViewForReport.Criteria.Count > 0 Then
                            For Each rCriteriaReport As CCC_DataView_CriteriaExpressionRow In dsUserViewForReport.Criteria
                                ' Duplicates are removed from the data source view, so the report
                                ' view's copy is the one kept.
                                Dim rCriteriaReportDataSource As CCC_DataView_CriteriaExpressionRow = dsUserViewForReportDataSource.Criteria.FindDuplicateRow(rCriteriaReport)
                                If rCriteriaReportDataSource IsNot Nothing Then
                                    dsUserViewForReportDataSource.Criteria.RemoveRow(rCriteriaReportDataSource)
                                End If
                            Next
                        End If
                    End If
                End If

            End If

        End If


        If dsUserViewForReport IsNot Nothing Then
            dsUserViewForReport.AcceptChanges()
        End If
        If dsUserViewForReportDataSource IsNot Nothing Then
            dsUserViewForReportDataSource.AcceptChanges()
        End If

        ' Every pending change on this report set is accepted, so any unsaved edits lose their row
        ' state.
        Me.AcceptChanges()

        Return New CCCReportUserViews(Me, dsUserViewForReport, dsUserViewForReportDataSource)


    End Function

    Public Shared Sub ApplyPreviouslyEnteredValuesToCriteriaRow(ByVal row As CCC_DataView_CriteriaExpressionRow, ByVal View As CCCDataViewDataSet, ByVal PreviouslyEnteredValuesForCriteria As CCCCriteriaValues, ByVal ReportID As Guid)

        ' Without stored values the criteria are left untouched.
        If PreviouslyEnteredValuesForCriteria Is Nothing Then Exit Sub

        Dim RowKey As String = GetCriteriaKey(ReportID, row)

        If PreviouslyEnteredValuesForCriteria.ContainsKey(RowKey) Then

            Dim PreviousValue As CCCCriteriaValue = PreviouslyEnteredValuesForCriteria.Item(RowKey)

            ' Copies the value, the display text, the operator, the editable flag and both
            ' additional expressions.
            row.Expression2 = PreviousValue.Value
            row.Expression2DisplayValues = PreviousValue.ValueDisplay
            row._Operator = PreviousValue.Operator
            row.IsUserEditable = PreviousValue.IsUserEditable
            row.AdditionalExpression1 = PreviousValue.AdditionExpression1
            row.AdditionalExpression2 = PreviousValue.AdditionExpression2

            ' EndEdit then AcceptChanges, so values applied here do not show as user edits.
            row.EndEdit()
            ' clean up browser session data because they got assign to criteria 
            ' and no longer needed.   Only when there are saved values
            row.AcceptChanges()

        End If

    End Sub


    Public Shared Function GetCriteriaKey(ByVal ReportID As Guid, ByVal row As CCC_DataView_CriteriaExpressionRow) As String
        Return GetCriteriaKey(ReportID, row.CriteriaName)
    End Function


    ''' <summary>
    ''' Example: a ReportID of 12345678-9abc-def0-1234-56789abcdef0 with "Start Date" gives
    ''' "12345678-9abc-def0-1234-56789abcdef0_start date". Names that differ only in case share a
    ''' key. ToLower uses the current culture, and a Nothing name throws.
    ''' </summary>
    Public Shared Function GetCriteriaKey(ByVal ReportID As Guid, ByVal CriteriaName As String) As String
        ' Join multiple criterias used by this report
        Return ReportID.ToString() & "_" & CriteriaName.ToLower()
    End Function

    ''' <summary>
    ''' CriteriaValues must not be Nothing, and an existing key is overwritten. IsUserEditable is
    ''' not stored here. A Nothing view does nothing.
    ''' </summary>
    Public Shared Sub StoreCriteria(ByVal CriteriaValues As CCCCriteriaValues, ByVal Criteria As CCCDataViewDataSet, ByVal ReportID As Guid)

        If Criteria IsNot Nothing Then

            For Each row As CCC_DataView_CriteriaExpressionRow In Criteria.Criteria.SelectOrdered()
                Dim RowKey As String = CCCReportDataSet.GetCriteriaKey(ReportID, row)

                Dim CurrentValue As New CCCCriteriaValue()

                CurrentValue.Value = row.Expression2
                CurrentValue.ValueDisplay = row.Expression2DisplayValues
                ' A null operator is stored as the enum's default value.
                CurrentValue.Operator = row._Operator.GetValueOrDefault()
                CurrentValue.AdditionExpression1 = row.AdditionalExpression1
                CurrentValue.AdditionExpression2 = row.AdditionalExpression2

                CriteriaValues.Item(RowKey) = CurrentValue

            Next

        End If

    End Sub

#End Region

#Region " Validation for given criteria in report data sets "

    Public Shared Function ValidateCriteria(ByVal UserDataViewDataSource As CCCDataViewDataSet, ByVal UserDataViewReport As CCCDataViewDataSet) As CCCBrokenRulesList

        Dim allValidationRules As New CCCBrokenRulesList

        ' Both views are needed; if either is Nothing, no rule is raised.
        If UserDataViewDataSource IsNot Nothing AndAlso UserDataViewReport IsNot Nothing Then

            For Each row As CCC_DataView_CriteriaExpressionRow In UserDataViewDataSource.Criteria.SelectOrdered()
                ValidateCriteriaRow(row, allValidationRules)
            Next

            For Each row As CCC_DataView_CriteriaExpressionRow In UserDataViewReport.Criteria.SelectOrdered()
                ValidateCriteriaRow(row, allValidationRules)
            Next
        End If

        Return allValidationRules

    End Function

    Public Shared Sub ValidateCriteriaRow(ByVal rowCriteria As CCC_DataView_CriteriaExpressionRow, ByVal AllValidationRules As CCCBrokenRulesList)

        Dim rules As New CCCBrokenRulesList

        Dim CanBeBlank As Boolean? = rowCriteria._Operator = FilterOperator.OperatorIsBlank

        ' Counts are checked when MaxValues is set, or when MinValues is set and the operator is
        ' not IsNull. IsNull criteria have no values, so MinValues on its own is not checked.
        If (Not CanBeBlank.GetValueOrDefault() AndAlso rowCriteria.MinValues IsNot Nothing) OrElse rowCriteria.MaxValues IsNot Nothing Then
            Dim aValues() As String
            ' Len treats Nothing as 0, so a blank or null value counts as zero values. Example:
            ' MinValues 2 with one value gives the "at least 2" rule.
            If Len(rowCriteria.Expression2) = 0 Then
                ReDim aValues(-1)
            Else
                aValues = CCCStringEscapingLibrary.SplitString(rowCriteria.Expression2)
            End If

            ' Check validity for minimum values
            If rowCriteria.MinValues IsNot Nothing Then
                If aValues.Length < CInt(rowCriteria.MinValues) Then
                    rules.Add("Criteria '" & rowCriteria.CriteriaName & "' must have at least " & rowCriteria.MinValues.Value.ToString() & " values specified")
                End If
            End If

            ' Check validity for maximum values
            If rowCriteria.MaxValues IsNot Nothing Then
                If aValues.Length > CInt(rowCriteria.MaxValues) Then
                    rules.Add("Criteria '" & rowCriteria.CriteriaName & "' must have at most " & rowCriteria.MaxValues.Value.ToString() & " values specified")
                End If
            End If

        End If

        If rules.IsAllValid Then
            ' Required is checked only when the counts passed. IsRequired.Value throws when it is
            ' null.
            If rowCriteria.IsRequired.Value AndAlso Len(rowCriteria.Expression2) = 0 Then
                rules.Add("Criteria '" & rowCriteria.CriteriaName & "' cannot be left blank")
            End If
        End If

        AllValidationRules.AppendRules(rules)
    End Sub


#End Region

#Region "  Import/Export Auxiliary Functions "


    Public Function ExportFilter(ByVal DataViewID As Guid) As CCCDataViewDataSet Implements ICCCDataViewDataSet.ExportFilter

        Return CCCDataViewDataSet.ExportFilter(DataViewID, Me, Me.Views, Me.Filters)

    End Function

    Public Function ImportFilter(ByVal FilterDataView As CCCDataViewDataSet, ByVal IsUserEditable As Boolean) As CCC_DataViewRow Implements ICCCDataViewDataSet.ImportFilter

        Return CCCDataViewDataSet.ImportFilter(FilterDataView, Me.Views, Me.Filters, IsUserEditable)

    End Function

    Public Sub RemoveFilter(ByVal DataViewID As Guid) Implements ICCCDataViewDataSet.RemoveFilter

        CCCDataViewDataSet.RemoveFilter(DataViewID, Me.Views, Me.Filters)

    End Sub

    Public Function GetNotesText(ByVal NotesText As String, ByVal ReportFilterText As String, ByVal UserFilterText As String) As String
        ' Passes empty criteria and linked filter text, so criteria read "User Criteria: (None)"
        ' and the linked filter tag becomes empty.
        Return GetNotesText(NotesText, ReportFilterText, UserFilterText, "", "")
    End Function

    Public Function GetNotesText(ByVal NotesText As String, ByVal ReportFilterText As String, ByVal UserFilterText As String, ByVal UserCriteriaText As String, ByVal UserLinkedFilterText As String) As String
        ' Nothing and "" are returned as given.
        If Len(NotesText) = 0 Then
            Return NotesText
        End If

        Dim parser As New CCCDocumentPlainTextParser()

        'Replace the system values
        For Each rValue As CCC_Reference_SystemValueRow In Me.SystemValues()
            ' System values are replaced before the filter tags. SystemValues is loaded once from
            ' UserProps.
            NotesText = CCCDocumentLibrary.ReplaceSystemValuesInExpression(NotesText, rValue, rValue.SystemValue, rValue.CodeDataType, parser)
        Next

        'Replace report/user filter and user criteria text
        If Len(ReportFilterText) = 0 Then
            ReportFilterText = "Report Filter: (None)"
        End If
        If Len(UserFilterText) = 0 Then
            UserFilterText = "User Filter: (None)"
        End If
        If Len(UserCriteriaText) = 0 Then
            UserCriteriaText = "User Criteria: (None)"
        End If

        NotesText = CCCDocumentLibrary.ReplaceSystemValuesInExpression(NotesText, "reportfiltertext", ReportFilterText, parser)
        NotesText = CCCDocumentLibrary.ReplaceSystemValuesInExpression(NotesText, "userfiltertext", UserFilterText, parser)
        NotesText = CCCDocumentLibrary.ReplaceSystemValuesInExpression(NotesText, "usercriteriatext", UserCriteriaText, parser)
        ' Unlike the other three, a blank linked filter text is put in as empty.
        NotesText = CCCDocumentLibrary.ReplaceSystemValuesInExpression(NotesText, "userlinkedfiltertext", UserLinkedFilterText, parser)

        Return NotesText

    End Function

    ''' <summary>
    ''' Checks for invalid system values defined in the text.  
    ''' </summary>
    ''' <param name="NotesText"></param>
    ''' <returns>A broken rule if any system values included in the report map are not valid.</returns>
    ''' <remarks></remarks>
    Public Function ValidateNotesText(ByVal NotesText As String) As CCCBrokenRule

        Try
            ' After substitution, any "<SystemValue:" tag still present had no matching system
            ' value. Example: "<SystemValue:Foo>" with no value named Foo is listed in the rule.
            Dim FullNoteText As String = Me.GetNotesText(NotesText, "(None)", "(None)", "(None)", "(None)")

            'MB-3466
            If Len(FullNoteText) > 0 Then
                Dim intSearchStartPos As Integer = -1
                Dim intTagStartPos As Integer
                Dim intTagEndPos As Integer
                Dim lstInvalidSystemValues As New List(Of String)
                intTagStartPos = FullNoteText.IndexOf("<SystemValue:", StringComparison.OrdinalIgnoreCase)
                While intTagStartPos >= 0 AndAlso intTagStartPos <= Len(FullNoteText) ' IndexOf(<text>) will return -1 if the text is not found.
                    intTagEndPos = FullNoteText.IndexOf(">", intTagStartPos)
                    ' Tags 255 characters or longer are skipped. A tag with no '>' gives an end of
                    ' -1; Substring then throws and the catch returns an error rule.
                    If intTagEndPos - intTagStartPos < 255 Then 'DO NOT support values containing a > sign.
                        lstInvalidSystemValues.Add(FullNoteText.Substring(intTagStartPos, intTagEndPos - intTagStartPos + 1))
                    End If
                    intTagStartPos = FullNoteText.IndexOf("<SystemValue:", intTagEndPos, StringComparison.OrdinalIgnoreCase)
                End While

                If lstInvalidSystemValues.Count > 0 Then
                    Return New CCCBrokenRule("The following system values from the report notes are invalid: " & String.Join(",", lstInvalidSystemValues.ToArray), EnforcementLevel.StrictEnforcement)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing 'MB-7199: Don't raise a broken rule for empty notes text
            End If


        Catch ex As Exception
            CCCOperationCanceller.ReThrowIfExceptionIsOperationCancelledException(ex)

            Return New CCCBrokenRule("Error whilst generating notes text: " & ex.Message, EnforcementLevel.StrictEnforcement)
        End Try

    End Function

    ''' <summary>
    ''' Returns the filter text (as mow shown on the report header - no authentication information included).
    ''' </summary>
    ''' <returns></returns>   
    ''' <remarks></remarks>
    Public Function GetFilterDescriptionForReport() As String
        'MB-3031, MB-4236

        Dim viewDataSource As CCCDataViewDataSet = Me.ExportViewForReportDataSource(True, False, False)
        ' Only filters are described; criteria are left out of both views.
        Dim DataSourceFilter As String = ""
        If viewDataSource IsNot Nothing Then
            DataSourceFilter = viewDataSource.GetFilterDescription(True)
        End If

        Dim viewReport As CCCDataViewDataSet = Me.ExportViewForReport(True, False, False, False, False)

        Dim ReportFilter As String = ""
        If viewReport IsNot Nothing Then
            ReportFilter = viewReport.GetFilterDescription(True)
        End If

        Return Me.GetFormattedFilterDescriptionForReportFooter(DataSourceFilter, ReportFilter)

    End Function

    Public Function GetFormattedFilterDescriptionForReportFooter(ByVal DataSourceFilter As String, ByVal ReportFilter As String) As String

        Dim sText As New System.Text.StringBuilder()


        'The output is organised as follows:
        'If there are BOTH report and datasource filter then show the filters as follows
        'Report Filter (Datasource):
        '<datasource filter>
        '
        'Report Filter (Report):
        '<report filter>

        'If there are only Report filters the only show the filter as
        'Report Filter (Report):
        '<report filter>


        'DataSourceFilter
        If Len(DataSourceFilter) > 0 Then
            ' Example: data source filter "A" and report filter "B" give "Report Filter
            ' (Datasource):", "A", a line break, "Report Filter (Report):", "B". With neither
            ' filter the text is "Report Filter: (None)".
            sText.AppendLine("Report Filter (Datasource):")
            sText.Append(DataSourceFilter)
        End If

        'ReportFilter. Add a break line in between if Report and Datasource filters exist
        If Len(ReportFilter) > 0 AndAlso Len(DataSourceFilter) > 0 Then
            sText.Append(vbNewLine)
            sText.AppendLine("Report Filter (Report):")
            sText.Append(ReportFilter)
        ElseIf Len(ReportFilter) > 0 Then
            sText.AppendLine("Report Filter (Report):")
            sText.Append(ReportFilter)


        End If

        'No Filter
        If sText.Length = 0 Then
            sText.Append("Report Filter: (None)")
        End If

        Return sText.ToString()
    End Function

#End Region

#Region " ICCCColumnList "

    Public Function FindByColumnName(ByVal ColumnName As String) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByColumnName
        ' Matches report column captions, not data source column names.
        Return Me.Columns.FindByCaption(ColumnName)
    End Function

    Public Function FindByDataSourceColumnID(ByVal DataSourceColumnID As System.Guid) As ICCCAvailableColumn Implements ICCCAvailableColumnList.FindByDataSourceColumnID
        ' Report columns are not looked up by data source column ID, so this always returns
        ' Nothing.
        Return Nothing
    End Function

    Public Function GetAllColumns() As IEnumerable(Of ICCCAvailableColumn) Implements ICCCAvailableColumnList.GetAllColumns
        Return Me.Columns.SelectOrdered()
    End Function

#End Region

#Region " ICCCDataViewDataSet "

    Public Function GetColumnsAsTable(ByVal IncludeHiddenColumns As Boolean, ByVal OriginalView As CCCDataViewDataSet) As CCC_DataView_ColumnDataTable Implements ICCCAvailableColumnList.GetColumnsAsTable
        ' Get the available columns from the ReportColumns
        If IncludeHiddenColumns Then
            ' OriginalView is not used. A null IsHidden counts as visible.
            Return GetAvailableColumnsFromReport(Me.Columns.SelectOrdered())
        Else
            Return GetAvailableColumnsFromReport((From r As CCC_Report_ColumnRow In Me.Columns.SelectOrdered() Where Not r.IsHidden.GetValueOrDefault()))
        End If

    End Function

    Public Shared Function GetAvailableColumnsFromReport(ByVal ReportColumns As IEnumerable(Of CCC_Report_ColumnRow)) As CCC_DataView_ColumnDataTable
        Dim dtAvailableColumn As CCC_DataView_ColumnDataTable = CCCObjectFactory.CreateObject(Of CCC_DataView_ColumnDataTable)()
        ' BeginLoadData turns off notifications, index upkeep and constraints until EndLoadData.
        dtAvailableColumn.BeginLoadData()
        For Each rColumn As CCC_Report_ColumnRow In ReportColumns
            dtAvailableColumn.AddRow(dtAvailableColumn.NewRow(rColumn))
        Next rColumn
        dtAvailableColumn.EndLoadData()

        Return dtAvailableColumn
    End Function

    Public ReadOnly Property DataSourceDefinition() As CCCDataSourceDataSet Implements ICCCAvailableColumnList.DataSourceDefinition
        Get
            Return Me.GetDataSourceDefinition
        End Get
    End Property

    Public ReadOnly Property IncludeSortOrderWhenColumnIsNotVisible As Boolean Implements ICCCAvailableColumnList.IncludeSortOrderWhenColumnIsNotVisible
        Get

            'When a column in a report is NOT visible then the column should be in the dimension/aggregate sql queries - normally
            'however an exception is made for sort order as the sort order is applied to the final report data. (this is the case
            'for group by columns aswell, however a group by column cannot be USED in the sort order if it is not visible!)
            If Me.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated Then
                'If the column is not visible in the report and the report is aggregated then do NOT include the column in the aggregate SQL.
                Return False
            Else
                'If the column is not visible in the report and the report is listing then include the column in the aggregate SQL.
                Return True
            End If

        End Get
    End Property

#End Region

#Region " AddDefaultColumnsForSelectedMessageFormat "

    ''' <summary>
    ''' Adds the person's email column for email messages or the mobile number column for SMS; other
    ''' formats add nothing. GetDataSourceDefinition throws when no data source exists.
    ''' </summary>
    Public Sub AddDefaultColumnsForSelectedMessageFormat()

        Dim tblPerson As CCCDataTable = Nothing

        Dim dsDataSource As CCCDataSourceDataSet = Me.GetDataSourceDefinition()
        Dim dsPersonDataSource As CCCDataSourceDataSet = Me.FindPersonDataSourceDefinition()
        If dsPersonDataSource IsNot Nothing Then
            tblPerson = CCCDataTableFactory.CreateDataTable(dsPersonDataSource)
        End If

        If tblPerson IsNot Nothing Then

            ' try to find the mobile no in the data sources's person columns
            ' add it straight away if it's in the main data table as there is 
            ' no link to worry about
            Dim colPerson As CCCDataColumn = Nothing
            If Me.ReportRow.IsEmail Then
                colPerson = tblPerson.FindColumnContainingPersonEmailAddress()
            ElseIf Me.ReportRow.IsSMS Then
                colPerson = tblPerson.FindColumnContainingPersonMobileNumber()
            End If

            If Not colPerson Is Nothing Then

                ' From the same data source the column is added directly. Otherwise it goes
                ' through the person link, and without that link nothing is added.
                If dsDataSource.DataSourceRow().DataSourceID = dsPersonDataSource.DataSourceRow().DataSourceID Then
                    Me.Columns.EnsureColumnIsAdded(colPerson.DataSourceColumnInfo)
                Else
                    Dim drPLink As CCC_DataSource_LinkRow = dsDataSource.Links.FindByDataSourceLinkID(Me.ReportRow.PersonDataSourceLinkID.GetValueOrDefault())
                    If Not drPLink Is Nothing Then
                        Dim col As New CCCDataSourceLinkedAvailableColumn(dsDataSource.DataSourceRow.DataSourceID.GetValueOrDefault(), drPLink, colPerson.DataSourceColumnInfo())
                        Me.Columns.EnsureColumnIsAdded(col)
                    End If
                End If
            End If
        End If

    End Sub


#End Region

#Region "Extra columns in message"

    ''' <summary>
    ''' Adds the columns that need to included when referring to the data in the person data source (i.e. the primary key columns of data row/recepient) in the
    ''' datasource's unique key (i.e. the columns will be used to identify a single person).
    ''' </summary>
    ''' <returns>A list of stringts - each string is the caption of the person column added)</returns>
    ''' <remarks></remarks>
    Public Function AddExtraColumnsToMessage(ByVal MessageDefinition As CCCReportDataSet, ByVal UserViewDataSource As CCCDataViewDataSet, ByVal UserViewReport As CCCDataViewDataSet, ByRef SentFromDataSourceID As Guid) As List(Of String)

        ' Returns the captions of the key columns added (message data keys and sent-from keys),
        ' not the internal key, description and sent-from columns. SentFromDataSourceID stays
        ' Guid.Empty unless messages are logged against a separate sent-from data source.
        Dim colNames As New List(Of String)

        Dim aggregate As Boolean = (MessageDefinition.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated)

        'Add in the extra columns needed for processing the message data including: 
        '1. The primary key of the subreport (row of datasource) that the email data refers to.
        '2. The primary key of the person that the email data refers to.
        '3. The primary key of the datasource that the email should be logged against (if the email is sent from a different row of a different datasource to the one referred to by the email).
        '4. The primary key of the datasource row that the email is sent from 
        '5. A description of the datasource that the message is being logged against.

        '1. Calculate the ID value for the data being logged in the email from the columns that make up the data source's unique key.
        Dim personLink As CCCMessageLinkInfo = CCCMessageLibrary.GetPersonMessageLinkInfo(MessageDefinition)


        For Each uniqueKeyColumnName As String In personLink.KeyColumnNamesOfMessageData
            ' Each key column name must exist in the message data source. A missing one leaves
            ' colDS Nothing and the next line throws.
            Dim colDS As CCC_DataSource_ColumnRow = personLink.DataSourceOfMessageData.Columns.FindByDataSourceColumnName(uniqueKeyColumnName)

            Dim RowKeyColumn As CCC_Report_ColumnRow = MessageDefinition.Columns.FindByDataSourceColumnName(colDS.DataSourceColumnName)
            If RowKeyColumn Is Nothing Then
                RowKeyColumn = MessageDefinition.Columns.EnsureColumnIsAdded(colDS, False, False)
            End If

            If MessageDefinition.ReportRow.ReportTypeID.GetValueOrDefault() = ReportType.Aggregated Then
                'Default the column aggregation type to GroupBy
                'Hide the data row description column if the primary key columns are added
                'Do Not Default to any specific aggregate function message can have other aggregate functions also bases on the primary key
                RowKeyColumn.ColumnAggregationTypeID = AggregateFunction.AsDimension
                ' In aggregated messages the key columns group the data but stay hidden.
                RowKeyColumn.SetColumnAsHiddenButIncludeInSQLByDefault()
            End If

            colNames.Add(RowKeyColumn.Caption)

        Next

        ' Checked after the loop. With no key columns the loop simply did nothing first.
        If personLink.KeyColumnNamesOfMessageData.Count = 0 Then
            Throw New CCCBusinessException("The data source for the person data source for the message does not have any unique columns specified." & vbNewLine & "(This could be due to the data source having no Primary Key column)")
        End If


        'A column linked from datasource to personrow giving acces to person primary key 
        'that is needed on client side of the application and to create the data view of the report/message

        'Column name CCCMessageLibrary.PersonKeyValueColumnName is used to access the person key "internally" by the CCC code

        Dim PersonKeyColumn As CCC_Report_ColumnRow = MessageDefinition.Columns.FindByCaption(CCCMessageLibrary.PersonKeyValueColumnName)
        If PersonKeyColumn Is Nothing Then
            PersonKeyColumn = MessageDefinition.Columns.NewRowExpressionColumn(CCCMessageLibrary.PersonKeyValueColumnName, True)
            MessageDefinition.Columns.AddRow(PersonKeyColumn)
        End If
        PersonKeyColumn.SetColumnAsHiddenButIncludeInSQLByDefault()
        ' Set before the description SQL below, which embeds this expression.
        PersonKeyColumn.ColumnExpressionText = CCCMessageLibrary.BuildKeyValueSQL(personLink.DataSourceOfMessageData, personLink.KeyColumnNameOfMessageData)


        'Column name CCCMessageLibrary.DataKeyValueColumnName is used to access the row key "internally" by the CCC code

        Dim DataKeyColumn As CCC_Report_ColumnRow = MessageDefinition.Columns.FindByCaption(CCCMessageLibrary.DataKeyValueColumnName)
        If DataKeyColumn Is Nothing Then
            DataKeyColumn = MessageDefinition.Columns.NewRowExpressionColumn(CCCMessageLibrary.DataKeyValueColumnName, True)
            MessageDefinition.Columns.AddRow(DataKeyColumn)
        End If
        DataKeyColumn.SetColumnAsHiddenButIncludeInSQLByDefault()

        Dim sSingleKeyColumnName As String = personLink.DataSourceOfMessageData.Columns.FindSinglePrimaryKeyColumnName()
        ' Only a single-column key on a non-aggregated message gives a per-row data key. Compound
        ' keys and aggregated messages store NULL.
        If Len(sSingleKeyColumnName) > 0 AndAlso aggregate = False Then
            'The message (email) has a single value for the unique key of the person data source, hence the individual key value
            'will be added into the message if a message should be sent to the person/subreport (row of the parent datasource)
            DataKeyColumn.ColumnExpressionText = CCCMessageLibrary.BuildKeyValueSQL(personLink.DataSourceOfMessageData, sSingleKeyColumnName)
        Else
            'The message data has multiple values for the key and hence when a message is sent to parent datasource all of the
            'child datasource rows will be in the message.  In this case don't set the row key in the message and link the rows
            'in each message back to the row key referred to in the parent data row - when viewing the message data rows link to
            'rows in the datasource that the parent datasource is linked to in order to find associated rows in the datasource
            'that the message was logged against.
            DataKeyColumn.ColumnExpressionText = "NULL"

            'MB-2889
            'To prevent crashing after saving as "text", the expression to be Null and the Column_aggregateFunction set to something different than Group by,
            'otherwise the generated query fails as you cannot GRP an expression containin Null.
            DataKeyColumn.ColumnAggregationTypeID = AggregateFunction.Maximum
        End If

        'MB-7812 Add the sentFrom columns when the user view for the data source is linked to a different data source.
        SentFromDataSourceID = Guid.Empty
        Dim sentFromLink As CCCMessageLinkInfo = Nothing
        Dim iSentFromDataSourceLinkID As Guid = Guid.Empty
        If UserViewDataSource IsNot Nothing Then
            iSentFromDataSourceLinkID = UserViewDataSource.GetMainDataSourceLinkID
        End If

        ' Only a user view linked through a data source link produces a sent-from source.
        If iSentFromDataSourceLinkID <> Guid.Empty Then
            sentFromLink = CCCMessageLibrary.GetSentFromMessageLinkInfo(MessageDefinition.GetDataSourceDefinition(), iSentFromDataSourceLinkID)

            ' .Value throws when the logged-against data source has no ID.
            SentFromDataSourceID = sentFromLink.DataSourceToLogMessagesAgainst.DataSourceRow.DataSourceID.Value
            If SentFromDataSourceID = MessageDefinition.ReportRow.DataSourceID.GetValueOrDefault() _
                OrElse SentFromDataSourceID = MessageDefinition.ReportRow.PersonDataSourceID.GetValueOrDefault() Then
                'If the report works on a single row of a data source (i.e. the DS row that Provides the criteria for the report has no links to many fields) 
                'then the criteria also selects the datasource row that the data works on, hence the report/message is to be only be able to be 
                'logged against this single row.
                'Follow logic from the standard messages - log the message against the PERSON datasource if both the criteria/report datasources are the same.
                SentFromDataSourceID = Guid.Empty
            Else
                For Each uniqueKeyColumnName1 As String In sentFromLink.KeyColumnNamesOfMessageData
                    Dim colDS As CCC_DataSource_ColumnRow = sentFromLink.DataSourceOfMessageData.Columns.FindByDataSourceColumnName(uniqueKeyColumnName1)
                    Dim colRpt As CCC_Report_ColumnRow = MessageDefinition.Columns.EnsureColumnIsAdded(colDS, False, False)
                    ' Sent-from key columns are added but not shown by default.
                    colRpt.ShowByDefault = False
                    colNames.Add(colRpt.Caption)
                Next

                Dim SentFromColumn As CCC_Report_ColumnRow
                SentFromColumn = MessageDefinition.Columns.FindByCaption(CCCMessageLibrary.SentFromColumnName)
                If SentFromColumn Is Nothing Then
                    SentFromColumn = MessageDefinition.Columns.NewRowExpressionColumn(CCCMessageLibrary.SentFromColumnName, True)
                    MessageDefinition.Columns.AddRow(SentFromColumn)
                End If
                SentFromColumn.SetColumnAsHiddenButIncludeInSQLByDefault()
                SentFromColumn.ColumnExpressionText = CCCMessageLibrary.BuildKeyValueSQL(sentFromLink.DataSourceOfMessageData, sentFromLink.KeyColumnNameOfMessageData)
            End If
        End If


        'MB-2762 CCC25 NightlyOnly.ccc failure
        'Add rowDescription  as data source description declared except the message datasource
        Dim rowDescriptionColumn As CCC_Report_ColumnRow
        rowDescriptionColumn = MessageDefinition.Columns.FindByCaption(CCCMessageLibrary.RowDescriptionColumnName)
        If rowDescriptionColumn Is Nothing Then
            rowDescriptionColumn = MessageDefinition.Columns.NewRowExpressionColumn(CCCMessageLibrary.RowDescriptionColumnName, True)
            MessageDefinition.Columns.AddRow(rowDescriptionColumn)
        End If
        rowDescriptionColumn.SetColumnAsHiddenButIncludeInSQLByDefault()
        Dim DescriptionSQL As String = CCCMessageLibrary.BuildDataRowDescriptionSQL(personLink.DataSourceToLogMessagesAgainst, personLink.DataSourceOfMessageData, PersonKeyColumn.ColumnExpressionText, personLink.KeyColumnNameToLogMessagesAgainst)
        rowDescriptionColumn.ColumnExpressionText = DescriptionSQL
        If personLink.DataSourceToLogMessagesAgainst.DataSourceRow.DataSourceID <> personLink.DataSourceOfMessageData.DataSourceRow.DataSourceID Then
            ' set the row description column to an aggregate when the message is logged against a different datasource (MB-7537)
            rowDescriptionColumn.ColumnAggregationTypeID = AggregateFunction.Maximum
        End If

        'MB-2762 Moving message attachments to end of message test due to CCC25 NightlyOnly.ccc failure
        If UserViewReport IsNot Nothing Then

            ' re-select the columns before update the database to ensure all columns referred 
            ' in view are in the report definition
            UserViewReport.UpdateDataViewForReport(MessageDefinition)

            For Each colName In colNames
                Me.AddHiddenColumnToView(UserViewReport, colName)
            Next

            ' Add Qry column for mandatory columns
            AddHiddenColumnToView(UserViewReport, CCCMessageLibrary.RowDescriptionColumnName)
            AddHiddenColumnToView(UserViewReport, CCCMessageLibrary.PersonKeyValueColumnName)
            ' The data key joins the view only for non-aggregated messages, matching the per-row
            ' key above.
            If Not aggregate Then
                AddHiddenColumnToView(UserViewReport, CCCMessageLibrary.DataKeyValueColumnName)
            End If

            ' Checks the definition, so a sent-from column left from an earlier call is still
            ' added even when this call found no sent-from source.
            If MessageDefinition.Columns.FindByCaption(CCCMessageLibrary.SentFromColumnName) IsNot Nothing Then
                AddHiddenColumnToView(UserViewReport, CCCMessageLibrary.SentFromColumnName)
            End If
        End If


        Return colNames
    End Function

    Public Sub AddHiddenColumnToView(ByVal UserViewReport As CCCDataViewDataSet, ByVal ColumnName As String)
        ' Columns already in the view are left untouched, their visibility included. Only missing
        ' columns are selected, hidden and kept in the SQL.
        Dim added As Boolean = False

        'MB-2801: Do NOT check if an aggregate function has been applied or not (i.e. check the data view column only, not the corresponding report column).
        If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(ColumnName) Then
            Dim drExistingColumn As CCC_DataView_ColumnRow = UserViewReport.Columns.FindByDataViewColumnName(ColumnName)
            added = (drExistingColumn IsNot Nothing)
        Else
            ' A name not in the available list is still selected by that name below.
            Dim col As ICCCAvailableColumn = UserViewReport.Columns.GetAvailableColumnList.FindByColumnName(ColumnName)
            If col IsNot Nothing Then
                Dim drexist As CCC_DataView_ColumnRow = UserViewReport.Columns.FindByDataViewColumnName(col.ColumnName)

                added = drexist IsNot Nothing
            End If

        End If
        If added = False Then
            UserViewReport.Columns.EnsureColumnIsSelected(True, False, ColumnName).SetColumnAsHiddenButIncludeInSQLByDefault(added)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Always True, whatever the report type.
    ''' </summary>
    Public Function ShouldSplitChartAndPaperSQL() As Boolean
        ' Always split the chart and paper sql now and suppress it in chart sql code

        Return True
    End Function

    ''' <summary>
    ''' True only for a Standard report that is a chart and nothing else, with no custom chart
    ''' aggregation. Null flags count as False.
    ''' </summary>
    Public Function IsChartOnlyReport() As Boolean
        If Me.Report IsNot Nothing AndAlso Me.Report.Rows.Count > 0 Then

            With Me.ReportRow

                If .ReportSourceID.GetValueOrDefault() = ReportSource.Standard AndAlso .IsChart.GetValueOrDefault AndAlso
                    Not .IsDocument.GetValueOrDefault AndAlso
                    Not .IsEmail.GetValueOrDefault AndAlso
                    Not .IsEnvelope.GetValueOrDefault AndAlso
                    Not .IsExport.GetValueOrDefault AndAlso
                    Not .IsGrid.GetValueOrDefault AndAlso
                    Not .IsMessage.GetValueOrDefault AndAlso
                    Not .IsPaper.GetValueOrDefault AndAlso
                    Not .IsSMS.GetValueOrDefault Then
                    Return Not Me.HasAtLeastOneChartColumnUsingCustomAggregation()
                Else
                    Return False
                End If

            End With

        Else
            Return False
        End If

    End Function

    Public Function HasAtLeastOneChartColumnUsingCustomAggregation() As Boolean
        If Me.Report IsNot Nothing AndAlso Me.Report.Rows.Count > 0 Then

            If (From r As CCC_Report_ColumnRow In Me.Columns Where r.ChartAggregationTypeID.HasValue AndAlso r.ChartAggregationTypeID.GetValueOrDefault() = AggregateFunction.Custom).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Else
            Return False
        End If

    End Function

#Region " FindDataSourceDatabaseConnectInfo "

    ''' <summary>
    ''' The data source's own connection wins over the table's when the two differ.
    ''' DataSourceDefinition throws when no definition is found.
    ''' </summary>
    Public Function FindDataSourceDatabaseConnectInfo(ByVal tblData As CCCReportDataTable) As CCCDatabaseConnectInfo

        Dim dbinfo As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(tblData, False)

        If Not DataSourceDefinition Is Nothing AndAlso Not DataSourceDefinition.DataSourceRow Is Nothing Then
            Dim DsDefinition As CCCDataSourceDataSet = CCCMetaData.FindDataSource(DataSourceDefinition.DataSourceRow.DataSourceID.GetValueOrDefault, Me.UserProps, Nothing)
            If DsDefinition IsNot Nothing Then
                Dim dbinfoDataSource As CCCDatabaseConnectInfo = CCCDatabaseConnectInfoList.FindDatabaseConnectInfo(DsDefinition, False)
                If dbinfoDataSource IsNot Nothing AndAlso dbinfoDataSource.Equals(dbinfo) = False Then
                    dbinfo = dbinfoDataSource
                End If
            End If
        End If

        Return dbinfo

    End Function

#End Region

    Public Sub UpdateIncludesSubreport()
        ' Counts every allocated row, attachments included.
        Me.ReportRow.IncludesSubreport = Me.AllocatedSubReports.Count > 0
    End Sub

#Region " GetAllReportDataSources, GetAllReportDataSourceIDs "

    Public Overridable Function GetAllReportDataSources(ByVal CheckSubReports As Boolean, ByVal ReportViewerHelper As CCCbaseReportViewerHelper) As CCCDataSourceDataSet()

        Dim ids As List(Of Guid) = Me.GetAllReportDataSourceIDs(CheckSubReports, ReportViewerHelper)
        Dim DSList As New List(Of CCCDataSourceDataSet)
        For Each id As Guid In ids
            ' IDs that cannot be loaded are skipped. Duplicate IDs give duplicate entries.
            Dim d As CCCDataSourceDataSet = CCCMetaData.FindDataSource(id, Me.UserProps, Nothing)
            If d IsNot Nothing Then
                DSList.Add(d)

            End If
        Next
        Return DSList.ToArray()
    End Function

    Public Overridable Function GetAllReportDataSourceIDs(ByVal CheckSubReports As Boolean, ByVal ReportViewerHelper As CCCbaseReportViewerHelper) As List(Of Guid)

        Dim lstIds As New List(Of Guid)

        'main report or a subreport based on a data source
        If Me.ReportRow.ReportSourceID = ReportSource.Standard Then
            ' A null DataSourceID adds Guid.Empty.
            lstIds.Add(Me.ReportRow.DataSourceID.GetValueOrDefault)
        End If

        'only standard and merged reports include the data sources of their sub reports
        If Me.ReportRow.ReportSourceID = ReportSource.Standard OrElse Me.ReportRow.ReportSourceID = ReportSource.Container Then
            ' A replacement from ReportViewerHelper wins over the stored sub report. IDs are not
            ' deduplicated.
            If CheckSubReports AndAlso Me.AllocatedSubReports.Count > 0 Then
                For Each sr As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports.SelectOrdered(CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReport)
                    Dim Subr As CCCReportDataSet = Nothing
                    If ReportViewerHelper IsNot Nothing Then
                        Subr = ReportViewerHelper.FindReplacementSubReport(sr.SubReportID.Value)
                    End If
                    If Subr Is Nothing Then
                        Subr = sr.Report()
                    End If
                    If Subr IsNot Nothing Then
                        Dim lstIdsSub As List(Of Guid) = Subr.GetAllReportDataSourceIDs(CheckSubReports, ReportViewerHelper)
                        lstIds.AddRange(lstIdsSub)
                    End If

                Next
            End If
        End If

        Return lstIds

    End Function

#End Region

#Region " DoAllOLEDBSourceFilesExist "

    Public Function DoAllOLEDBSourceFilesExist() As Boolean

        ' With OLEDB off, the check always passes.
        If CCCFeatures.AllowOLEDBDataSources = False Then
            Return True
        End If

        Dim dss() As CCCDataSourceDataSet = Me.GetAllReportDataSources(True, Nothing)

        For Each ds As CCCDataSourceDataSet In dss
            ' Data sources that cannot be loaded are skipped and do not make this False.
            If ds.IsOLEDB AndAlso Not ds.DoesOLEDBSourceFileExist() Then
                Return False

            End If
        Next

        Return True

    End Function

#End Region


    ''' <summary>
    ''' Check if showsystemdata source by default is true and the report data source is a CAF or now.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShouldShowSystemDataSourcesByDefaultMainDataSource() As Boolean
        Get
            ' Throws when the hide feature is off. A data source that cannot be found is treated
            ' as not CAF.
            CCCCheck.CheckCondition(CCCFeatures.AllowHideSystemDataSourcesInReportMessageBuilder, "AllowHideAdvancedDataSourcesInReportMessageBuilder is false")

            Dim IsCAF As Boolean = False
            If Me.ReportRow.DataSourceID IsNot Nothing Then
                Dim ds1 As CCCDataSourceDataSet = CCCMetaData.FindDataSource(Me.ReportRow.DataSourceID.Value, Me.UserProps, Nothing)
                If ds1 IsNot Nothing Then
                    IsCAF = ds1.IsCAF
                End If
            End If

            If IsCAF Then
                'always show system data sources for a CAF data source
                Return True
            Else
                Return CCCFeatures.ShowSystemDataSourcesInReportMessageBuilderByDefault
            End If
        End Get
    End Property

    Public Sub RemoveNonApplicableSubReports()

        If Me.AllocatedSubReports Is Nothing OrElse Me.ReportRow Is Nothing OrElse Not Me.ReportRow.ReportSourceID.HasValue Then
            Exit Sub
        End If

        ' Standard reports keep attachments and sub reports that have a location. Container
        ' reports keep attachments and NoSelection sub reports. Other sources lose every row,
        ' attachments included. IsAttachment must be non-null.
        If Me.ReportRow.ReportSourceID.Value = ReportSource.Standard Then
            For Each rAllocatedSubReport As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports.Select()
                If Not rAllocatedSubReport.IsAttachment.Value AndAlso (rAllocatedSubReport.SubReportLocation Is Nothing OrElse rAllocatedSubReport.SubReportLocation.Value = SubReportLocation.Container) Then
                    ' Delete leaves existing rows marked Deleted for the next save. Clear at the
                    ' end removes rows without that state.
                    rAllocatedSubReport.Delete()
                End If
            Next
        ElseIf Me.ReportRow.ReportSourceID.Value = ReportSource.Container Then
            For Each rAllocatedSubReport As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports.Select()
                'don't remove any attachments allocated
                If Not rAllocatedSubReport.IsAttachment.Value AndAlso (rAllocatedSubReport.SubReportLocation Is Nothing OrElse rAllocatedSubReport.SubReportLocation.Value <> SubReportLocation.Container) Then
                    rAllocatedSubReport.Delete()
                End If
            Next
        Else
            'remove all appicable subrepots
            Me.AllocatedSubReports.Clear()
        End If

    End Sub

    Public Sub UpdatePaperHasHeading()
        'it sets the headinng
        'for standard report when we are assigning report row 
        'it sets true or false in all case and for container report 
        'it gets false so we need to update this value when container report is loaded 
        Dim blnHasHeading As Boolean = (From r As CCC_Report_ColumnRow In Me.Columns.Select() Where r.ReportHeadingLevel.HasValue).Count > 0

        ' Any heading level, 0 included, counts as a heading.
        Me.ReportRow.PaperHasHeading = blnHasHeading

    End Sub


    Public Sub UpdateOriginalDataSetAllocatedSubReportColumns()
        For Each Rowx As CCC_Report_ColumnRow In Me.Columns.Select()
            ' Each column links to the first allocated row whose DrillthroughColumnName equals its
            ' caption. Columns with no match are unlinked.
            Dim AllocatedSubReportRow As CCC_Report_AllocatedSubReportRow = (From row As CCC_Report_AllocatedSubReportRow In Me.AllocatedSubReports.Select()
                                                                   Where row.DrillthroughColumnName = Rowx.Caption).FirstOrDefault()

            If AllocatedSubReportRow Is Nothing Then
                Rowx.ReportAllocatedSubReportID = Nothing
            Else
                Rowx.ReportAllocatedSubReportID = AllocatedSubReportRow.ReportAllocatedSubReportID
            End If
        Next
    End Sub

    Public Function FindDataSourceLink(ByVal row As CCC_Report_AllocatedSubReportRow, ByVal IncludeUidDEFAULTSYSTEMLink As Boolean) As CCC_DataSource_LinkRow
        If row.DataSourceLinkID.HasValue Then
            ' A custom link is rebuilt from the fields on the allocated row itself.
            If row.DataSourceLinkID.Value = CCCDataViewDataSet.uidCUSTOM Then
                Dim PLinkTable As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()
                Dim drPLink As CCC_DataSource_LinkRow = PLinkTable.NewRow()
                drPLink.DataSourceLinkID = row.DataSourceLinkID
                drPLink.ParentDataSourceID = row.ParentDataSourceID
                drPLink.ParentKeyFields = row.ParentKeyFields
                drPLink.ChildDataSourceID = row.ChildDataSourceID
                drPLink.ChildKeyFields = row.ChildKeyFields
                PLinkTable.AddRow(drPLink)
                ' Accepted so the built link row is Unchanged.
                PLinkTable.AcceptChanges()
                Return drPLink
            End If
        End If

        ' The default system link is a self-link on the data source's primary key. Example: key
        ' columns OrderID and LineNo give "OrderID,LineNo" for both the parent and child fields.
        If IncludeUidDEFAULTSYSTEMLink AndAlso row.DataSourceLinkID.HasValue() AndAlso row.DataSourceLinkID.Value = CCCDataViewDataSet.uidDEFAULTSYSTEM Then

            'This is only possible for report first subreports 
            Dim dsDs As CCCDataSourceDataSet = Me.DataSourceDefinition
            Dim KeyFieldString As String = ""

            For Each r As CCC_DataSource_ColumnRow In dsDs.Columns.GetPrimaryKeyColumns()
                If Len(KeyFieldString) > 0 Then
                    KeyFieldString &= ","
                End If
                KeyFieldString &= r.DataSourceColumnName
            Next

            Dim PLinkTable As CCC_DataSource_LinkDataTable = CCCObjectFactory.CreateObject(Of CCC_DataSource_LinkDataTable)()
            Dim drPLink As CCC_DataSource_LinkRow = PLinkTable.NewRow()
            drPLink.DataSourceLinkID = row.DataSourceLinkID
            drPLink.ParentDataSourceID = dsDs.DataSourceRow.DataSourceID
            drPLink.ParentKeyFields = KeyFieldString
            drPLink.ChildDataSourceID = dsDs.DataSourceRow.DataSourceID
            drPLink.ChildKeyFields = KeyFieldString
            PLinkTable.AddRow(drPLink)
            PLinkTable.AcceptChanges()

            Return drPLink
        End If
        ' A null link ID is looked up as Guid.Empty.
        Return Me.DataSourceDefinition.Links.FindByDataSourceLinkID(row.DataSourceLinkID.GetValueOrDefault())
    End Function


    Public Shared Function GetDefaultReportFormat(ByVal ReportRow As CCC_ReportRow) As ReportFormat
        CCCCheck.CheckNotNothing(ReportRow, "ReportRow")

        ' Reports check paper or chart first, then document, then export. Messages check envelope
        ' (by wizard step), then document, SMS, email, notification and Teams. Anything else
        ' throws.
        With ReportRow
            If .IsReport = True Then
                Dim IsPaper As Boolean = .IsPaper.GetValueOrDefault OrElse .IsChart.GetValueOrDefault
                Dim IsExport As Boolean = .IsExport.GetValueOrDefault
                Dim IsDocument As Boolean = .IsDocument.GetValueOrDefault

                If IsPaper Then
                    Return ReportFormat.Paper
                ElseIf IsDocument Then
                    Return ReportFormat.Document
                ElseIf IsExport Then
                    Return ReportFormat.Export
                Else
                    Throw New Exception("Could not determine the report format")
                End If

            ElseIf .IsMessage = True Then
                If .IsEnvelope = True Then
                    If .MessageBuilderWizardArrivedStep IsNot Nothing Then

                        If .MessageBuilderWizardArrivedStep = MessageWizardArrivedStep.DocumentLayout Then
                            Return ReportFormat.Document
                        ElseIf .MessageBuilderWizardArrivedStep = MessageWizardArrivedStep.EmailLayout Then
                            Return ReportFormat.Email
                        Else
                            Return ReportFormat.Envelope
                        End If
                    Else
                        Return ReportFormat.Envelope
                    End If
                ElseIf .IsDocument = True Then
                    'Note: assuming it's a document if the code uses this function - the document oprion is not enabled yet
                    Return ReportFormat.Document
                ElseIf .IsSMS = True Then
                    Return ReportFormat.SMS
                ElseIf .IsEmail = True Then
                    Return ReportFormat.Email
                ElseIf .IsNotification Then
                    Return ReportFormat.Notification
                ElseIf .IsTeams Then
                    Return ReportFormat.Teams
                Else
                    Throw New Exception("Could not determine message format")
                End If
            Else
                Throw New Exception("Could not determine report/message format")
            End If
        End With
    End Function

    Public Function GetActualReportFormat(ByVal RequestedFormat As Nullable(Of ReportFormat)) As ReportFormat
        'to avoid to reload the report row in case of sub/attachment we can use the requested format for sub/attachment instead of the row.
        'the method should returns the format of the row that we are loading into the system.

        Dim rptRow As CCC_ReportRow = Me.ReportRow

        If RequestedFormat Is Nothing Then
            Return GetDefaultReportFormat(Me.ReportRow)
        ElseIf rptRow.IsReport = True Then

            Dim IsPaper As Boolean = rptRow.IsPaper.GetValueOrDefault OrElse rptRow.IsChart.GetValueOrDefault
            Dim IsExport As Boolean = rptRow.IsExport.GetValueOrDefault
            Dim IsDocument As Boolean = rptRow.IsDocument.GetValueOrDefault

            ' A Chart request resolves to Paper. Each request must match a flag on the row.
            If IsPaper AndAlso (RequestedFormat.Value = ReportFormat.Chart OrElse RequestedFormat.Value = ReportFormat.Paper) Then
                Return ReportFormat.Paper
            ElseIf IsExport AndAlso RequestedFormat.Value = ReportFormat.Export Then
                Return ReportFormat.Export
            ElseIf IsDocument AndAlso RequestedFormat.Value = ReportFormat.Document Then
                Return ReportFormat.Document
            Else
                ' & turns the enum into its number, so the message shows the numeric format.
                Throw New CCCBusinessException("The following format is not valid, " & RequestedFormat.Value)
            End If


        ElseIf rptRow.IsMessage = True Then

            ' Only Document, SMS and Email can be requested for messages here; envelope,
            ' notification and Teams requests throw.
            If RequestedFormat.Value = ReportFormat.Document AndAlso rptRow.IsDocument.GetValueOrDefault Then
                Return ReportFormat.Document
            ElseIf RequestedFormat.Value = ReportFormat.SMS AndAlso rptRow.IsSMS.GetValueOrDefault Then
                Return ReportFormat.SMS
            ElseIf RequestedFormat.Value = ReportFormat.Email AndAlso rptRow.IsEmail.GetValueOrDefault Then
                Return ReportFormat.Email
            Else
                Throw New CCCBusinessException("Could Not determine message format")
            End If


        Else
            Throw New CCCBusinessException("Could Not determine report/message format")
        End If

    End Function

    Public Function GetTempPathForSubAttachmentReport(ByVal RequestedReportFormat As ReportFormat) As String
        Try
            Dim ActualFormat As ReportFormat = Me.GetActualReportFormat(RequestedReportFormat)
            Dim strOutputPath As String = Nothing
            ' whether its export or document report 
            ' based on format assign extension file
            Select Case ActualFormat

                Case ReportFormat.Document
                    ' document report path
                    'Use the file extension defined against this specific document type, instead of using the default file extention, .RDLX
                    strOutputPath = CCCDocumentLibrary.GetTempFilePath(Me, True)

                Case ReportFormat.Export
                    ' export report path
                    'ExportTypeEnum should be defined in the ReportRow, not the message row
                    strOutputPath = CCCExportLibrary.GetTempFilePath(Me, True)

                Case ReportFormat.Paper, ReportFormat.Chart
                    ' Paper and chart sub attachments get a random GUID name with a pdf extension.
                    Dim AttachmentFileName As String = System.Guid.NewGuid().ToString()
                    Dim AttachmentFileExtension As String = "pdf"
                    strOutputPath = CCCTempFilesLibrary.GetTempFilePath(AttachmentFileName, AttachmentFileExtension)

                Case ReportFormat.SMS
                    Throw New CCCBusinessException("Error getting temporary file path for sub attachment '" & ReportRow.ReportName & "' - SMS messages are not valid as sub attachments")

                Case ReportFormat.Email
                    Throw New CCCBusinessException("Error getting temporary file path for sub attachment '" & ReportRow.ReportName & "' - Email messages are not valid as sub attachments")

                Case Else
                    Throw New CCCBusinessException("Error getting temporary file path for sub attachment '" & ReportRow.ReportName & "' - Unknown report format")
            End Select

            If Len(strOutputPath) = 0 Then
                Throw New CCCBusinessException("Error getting temporary file path for sub attachment '" & ReportRow.ReportName & "' - Unknown path")

            Else
                Return strOutputPath
            End If

        Catch ex As Exception
            ' Every exception is wrapped again, including the ones thrown above, so their text
            ' follows a second copy of the prefix.
            Throw New CCCBusinessException("Error getting temporary file path for sub attachment '" & ReportRow.ReportName & "' - " & ex.Message, ex)
        End Try

    End Function

#Region " Replace criteria values tags  "

    ''' <summary>
    ''' Replaces each criteriavalue tag in Expression with the formatted value of the named
    ''' criterion. Views passed as Nothing are built on the first lookup and kept in these
    ''' parameters, so later tags in the same call reuse them.
    ''' </summary>
    Public Overridable Function ReplaceCriteriaValueTags(ByVal Expression As String, ByVal dstMergedViewForReport As CCCDataViewDataSet, ByVal dstMergedViewForReportDataSource As CCCDataViewDataSet, ByVal CriteriaValuesToUse As ValuesToUse) As String

        ' i.e. <criteriavalue>criterianame</criteriavalue>

        Dim sReturnExpression As String = Expression
        Dim FullTextParser As New CCCDocumentPlainTextParser()
        Dim StartLookupAt As Integer = 0

        Dim FoundTag As CCCTagLocation = FullTextParser.GetLocationOfTagByStartText(sReturnExpression, "criteriavalue", StartLookupAt, True)

        While FoundTag IsNot Nothing

            'FoundTag contains 3 items
            '1. Criteria name
            '2. Criteria replace value Format (based on datatype)
            '3. Default criteria value

            'these are separately by ',' (test) and ':' (txssetvalue), Verbose text is not escaped by the system user value.
            Dim CriteriaElement As String = FoundTag.GetTextAtLocationCleaned()

            'now see if we have a default value from the tag
            Dim DefaultCriteriaValue As String = ""
            ' The tag text is read as [/quoting:]name[,default]. Example: "/noquotes:Region,North"
            ' has '/' at 0, ':' at 9 and ',' at 16, so the quoting word is "noquotes", the name
            ' "Region" and the default "North".
            Dim TagStart As Integer = CriteriaElement.IndexOf(":", StringComparison.OrdinalIgnoreCase)
            Dim TestTag As Integer = CriteriaElement.IndexOf(",", StringComparison.OrdinalIgnoreCase)
            Dim TagValueSettype As Integer = CriteriaElement.IndexOf("/", StringComparison.OrdinalIgnoreCase)

            ' A default is only taken when ':' sits after position 0. ":Region,North" and
            ' "Region,North" both resolve the name "Region" but leave the default empty.
            If TagStart > 0 Then
                'there's a default value which we can use if there's no criteria value available
                If TestTag > TagStart Then
                    DefaultCriteriaValue = CriteriaElement.Substring(TestTag + 1)
                End If
            End If

            Dim CriteriaName As String
            ' With no ':' TagStart is -1, so Substring(TagStart + 1) starts at 0 and the whole
            ' element, for example "Region", becomes the name.
            If TestTag > 0 AndAlso TestTag > TagStart Then
                'the format contains also the default criteria value
                CriteriaName = CriteriaElement.Substring(TagStart + 1, TestTag - 1 - TagStart)
            Else
                CriteriaName = CriteriaElement.Substring(TagStart + 1)
            End If

            ' A tag whose criteria name matches nothing stays in the text unchanged, and the
            ' search moves past it.
            Dim rowCriteria As CCC_DataView_CriteriaExpressionRow = Me.FindCriteriaForTag(CriteriaName, dstMergedViewForReport, dstMergedViewForReportDataSource)
            If rowCriteria IsNot Nothing Then

                Dim Value As String = ""
                If rowCriteria IsNot Nothing Then
                    Value = rowCriteria.Expression2
                End If

                'MB-4086: Code range check is done in the SQL generation verbs 
                'before the tag is replaced with an actual value.
                If Len(Value) = 0 AndAlso Len(DefaultCriteriaValue) > 0 Then
                    Value = DefaultCriteriaValue
                End If

                'get the columnDefinition from datasource or report (dataview) 
                Dim Dbhelper As CCCSQLLanguageFormatter = CType(Me.Report.TableAdapter, CCCDataTableAdapter).SQLLanguageWriter.SQLLanguageFormatter
                ' String is kept when neither a column nor a custom criteria type supplies a type.
                Dim tCriteriaValue As Type = GetType(String)
                Dim datasourceColumn As ICCCAvailableColumn = Nothing
                If Len(rowCriteria.Expression1) > 0 Then
                    ' Criteria on the report view take their data type from the report column with
                    ' that caption. All other criteria look the column up in the data source
                    ' definition.
                    If rowCriteria.DataViewReportID.HasValue Then
                        datasourceColumn = Me.FindByColumnName(rowCriteria.Expression1)
                    Else
                        datasourceColumn = Me.DataSourceDefinition.Columns.FindByDataSourceColumnName(rowCriteria.Expression1)
                    End If
                End If

                'get the datatype associated with the column 
                If datasourceColumn IsNot Nothing Then
                    tCriteriaValue = CCCFieldLibrary.FENSALIXConvertDataTypeFromString(datasourceColumn.CodeDataType)
                ElseIf rowCriteria.CustomCriteriaType IsNot Nothing Then
                    Select Case rowCriteria.CustomCriteriaType
                        Case CustomCriteriaDataType.Boolean
                            tCriteriaValue = GetType(Boolean)
                        Case CustomCriteriaDataType.Date
                            tCriteriaValue = GetType(Date)
                        Case CustomCriteriaDataType.DateTime
                            tCriteriaValue = GetType(Date)
                        Case CustomCriteriaDataType.DateTimeSeconds
                            tCriteriaValue = GetType(Date)
                        Case CustomCriteriaDataType.DecimalNumber
                            tCriteriaValue = GetType(Decimal)
                        Case CustomCriteriaDataType.IntegerNumber
                            tCriteriaValue = GetType(Integer)
                    End Select

                End If

                'By default, run the value through the Dbhelper.FormatCriteriaValue
                Dim bblnEscapeQuotation As Boolean = True
                Dim sblnGetFilterValue As String = ""
                ' The quoting word is only read when '/' comes before ':'. Any word other than
                ' "quotes" or "noquotes", or no word at all, falls back to whether the data type
                ' needs quotes.
                If TagValueSettype < TagStart Then
                    sblnGetFilterValue = CriteriaElement.Substring(TagValueSettype + 1, TagStart - (TagValueSettype + 1))
                    If sblnGetFilterValue.ToLower() = "quotes" Then
                        bblnEscapeQuotation = True
                    ElseIf sblnGetFilterValue.ToLower() = "noquotes" Then
                        bblnEscapeQuotation = False
                    Else
                        ' check escape flag based on datatype
                        bblnEscapeQuotation = Dbhelper.DoesDataTypeNeedEnclosingInQuotes(tCriteriaValue)
                    End If
                Else
                    bblnEscapeQuotation = Dbhelper.DoesDataTypeNeedEnclosingInQuotes(tCriteriaValue)
                End If
                ' SingleTestValue always puts a random sample value in. BlankValueIfPossible does
                ' so only for required criteria and keeps the real, possibly blank, value for the
                ' others. ValueFromCriteriaRow never uses sample values.
                If CriteriaValuesToUse = ValuesToUse.SingleTestValue OrElse (CriteriaValuesToUse = ValuesToUse.BlankValueIfPossible AndAlso rowCriteria.IsRequired.GetValueOrDefault()) Then
                    If datasourceColumn IsNot Nothing Then
                        Value = CCCDataTypeConverter.Convert(Of String)(CCCSampleDataGenerator.GetRandomValue(datasourceColumn, Nothing, Nothing))
                    Else
                        Value = CCCDataTypeConverter.Convert(Of String)(CCCSampleDataGenerator.GetRandomValue(Nothing, rowCriteria.CriteriaName, tCriteriaValue))
                    End If
                Else
                    'default the formatted criteria value back to the raw textual value
                    If Len(Value) = 0 AndAlso Len(DefaultCriteriaValue) > 0 Then
                        Value = DefaultCriteriaValue
                    End If
                End If
                Dim FormattedCriteriaValue As String = Nothing
                Try
                    ' format value based on the datatype
                    If rowCriteria.NeedToSelectJustASingleValue.GetValueOrDefault() OrElse rowCriteria.MaxValues.GetValueOrDefault = 1 Then

                        FormattedCriteriaValue = Dbhelper.FormatFilterValue(tCriteriaValue, Value, 0, False)
                    Else
                        FormattedCriteriaValue = Dbhelper.FormatFilterValue(tCriteriaValue, Value, 8, False)
                    End If
                Catch ex As Exception
                    ' The raw tag text goes into the message so the user can see which tag could
                    ' not be formatted.
                    Throw New CCCBusinessException("Error parsing the tag <" & CriteriaElement & ">: " & ex.Message, ex)
                End Try

                ' Quotes are added here, after FormatFilterValue, and only when the quoting rule
                ' above asks for them.
                If bblnEscapeQuotation Then
                    FormattedCriteriaValue = "'" & FormattedCriteriaValue & "'"
                End If

                sReturnExpression = FoundTag.ReplaceValueOfTag(FormattedCriteriaValue)

            End If

            'Try for another tag
            StartLookupAt = FoundTag.StartPosition + 1
            ' Searching resumes one character after the start of the tag just handled, in the text
            ' as it stands after replacement.
            FoundTag = FullTextParser.GetLocationOfTagByStartText(sReturnExpression, "criteriavalue", StartLookupAt, True)

        End While

        Return sReturnExpression
    End Function

    Public Overridable Function GetCriteriaValueTags(ByVal Expression As String, ByVal dstMergedViewForReport As CCCDataViewDataSet, ByVal dstMergedViewForReportDataSource As CCCDataViewDataSet) As List(Of CCCTagLocation)
        Dim FullTextParser As New CCCDocumentPlainTextParser()
        ' Both views are ignored; only the tag positions in Expression are returned.
        Return FullTextParser.GetLocationsOfTags(Expression, "criteriavalue")
    End Function

    ''' <summary>
    ''' Views passed as Nothing are exported from this report and assigned back through ByRef. The
    ''' data source view is searched first, so a name found in both views resolves to the data
    ''' source criterion.
    ''' </summary>
    Public Overridable Function FindCriteriaForTag(ByVal TagName As String, ByRef dstMergedViewForReport As CCCDataViewDataSet, ByRef dstMergedViewForReportDataSource As CCCDataViewDataSet) As CCC_DataView_CriteriaExpressionRow

        If dstMergedViewForReport Is Nothing Then
            dstMergedViewForReport = Me.ExportViewForReport(False, True, False, False, False)
        End If

        If dstMergedViewForReportDataSource Is Nothing Then
            dstMergedViewForReportDataSource = Me.ExportViewForReportDataSource(False, True, False)
        End If

        Dim rowCriteria As CCC_DataView_CriteriaExpressionRow = dstMergedViewForReportDataSource.Criteria.FindByCriteriaName(TagName)
        If rowCriteria Is Nothing Then
            rowCriteria = dstMergedViewForReport.Criteria.FindByCriteriaName(TagName)
        End If

        Return rowCriteria

    End Function

#End Region

    ''' <summary>
    ''' When report executes then HyperLink value shows on UI
    ''' So we need to remove HyperLink and add the relevant link to the UI
    ''' Note: we need to make sure that we never show hyperlinkcolumn on UI 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnsureLinkedColumnsHaveExtraExpressionColumnsRemoved(ByVal RemoveAll As Boolean)
        ' Targets the hidden helper columns of link columns. ToList takes a snapshot, so rows can
        ' be removed inside the loop.
        For Each rRemove As CCC_Report_ColumnRow In (From r As CCC_Report_ColumnRow In Me.Columns Where r.ValueShowAs.GetValueOrDefault = ReportColumnShowAs.Link AndAlso r.IsHidden.GetValueOrDefault).ToList
            If RemoveAll Then
                Me.Columns.RemoveRow(rRemove)
            Else
                'only remove the hidden HYPERLINK column when there is no visible link column
                'that it belongs to any more

                Dim OrigColumnName As String = rRemove.Caption.Substring(0, rRemove.Caption.Length - Len(CCC_Report_ColumnRow.LinkPostFix))

                ' The helper's caption minus LinkPostFix is compared with the cleaned caption of
                ' each visible link column, and the helper stays while one matches. Its caption
                ' must be at least as long as LinkPostFix.
                If Me.Columns.FirstOrDefault(Function(r As CCC_Report_ColumnRow) r.ValueShowAs.GetValueOrDefault = ReportColumnShowAs.Link AndAlso Not r.IsHidden.GetValueOrDefault AndAlso CCCRDLLibrary.CleanColumnName(r.Caption) = OrigColumnName) Is Nothing Then
                    Me.Columns.RemoveRow(rRemove)
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' When report pre executes then HyperLink column which is hidden 
    ''' gets added to the report through which the link can be accessed by 
    ''' adding "HYPERLINK" as suffix to the origin column name to which the Hyperlink is given.
    ''' </summary>
    Public Function EnsureLinkedColumnsHaveExtraExpressionColumnsAdded() As List(Of CCC_Report_ColumnRow)

        ' Orphaned helpers are removed first, so only current link columns end up with one.
        EnsureLinkedColumnsHaveExtraExpressionColumnsRemoved(False)


        Dim changedColumns As List(Of CCC_Report_ColumnRow) = (From r As CCC_Report_ColumnRow In Me.Columns
                                                                Where r.ValueShowAs.GetValueOrDefault = ReportColumnShowAs.Link AndAlso Not r.IsHidden.GetValueOrDefault AndAlso Not r.Caption.EndsWith(CCC_Report_ColumnRow.LinkPostFix)).ToList

        For Each rLink As CCC_Report_ColumnRow In changedColumns

            Dim LinkColumnName As String = rLink.GetColumnNameForLink()

            ' A helper is added only when no column has that name yet.
            If (From r As CCC_Report_ColumnRow In Me.Columns Where r.Caption = LinkColumnName).Count() = 0 Then
                Dim rRpt As CCC_Report_ColumnRow = Me.Columns.NewRow()
                rRpt.AutoAdjustFieldWidth = True
                rRpt.Caption = LinkColumnName

                Dim sFormula As String
                If Not CCCBlankLibrary.IsBlankIgnoreSpaces(rLink.LinkExpression) Then
                    sFormula = rLink.LinkExpression
                Else
                    sFormula = rLink.ColumnExpressionText
                End If

                sFormula = String.Format(" CASE WHEN CHARINDEX('://', {0}) > 0 OR CHARINDEX('http', {0}) <> 0 THEN {0} ELSE 'http://' + {0} END ", sFormula)
                rRpt.ColumnExpressionText = sFormula
                rRpt.ColumnExpressionType = ColumnType.ExpressionColumn
                rRpt.CodeDataType = "System.String"
                ' Count + 1 places the helper after every existing column.
                rRpt.ReportColumnOrder = CShort(Me.Columns.Count + 1)
                rRpt.ValueShowAs = ReportColumnShowAs.Link
                rRpt.IsHidden = True
                Me.Columns.Rows.Add(rRpt)
            End If

        Next

        ' Returns every visible link column, including those whose helper already existed.
        Return changedColumns
    End Function

#End Region

End Class
