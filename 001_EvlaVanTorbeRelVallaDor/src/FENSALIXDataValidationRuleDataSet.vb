' Holds validation rules together with the data views and filter expressions they point to, with
' both rule and filter rows tied to a view's DataViewID through the relations added in InitClass.
' Rules are loaded by ID or all at once, and their views and filters are pulled in afterwards.
' EnsureValidationRuleHasDataView gives a rule a fresh view when it has none or its view belongs
' to another data source. Filters move between this set and standalone data view sets through the
' shared ExportFilter, ImportFilter and RemoveFilter helpers, which StoreChanges uses to merge one
' edited rule back into its parent set. Save clears child data of original rules and re-saves
' views and filters as added rows inside one transaction.
Imports System.ComponentModel
Public Class FENSALIXDataValidationRuleDataSet
    Inherits FENSALIXDataSet
    Implements ICCCDataViewDataSet

    ''' <summary>
    ''' Cached data source definition; GetDataSourceDefinition reloads it only when it is empty or
    ''' its DataSourceID no longer matches the first rule's.
    ''' </summary>
    Private m_dstDataSourceDefinition As FENSALIXDataSourceDataSet

    ''' <summary>
    ''' Display views cached per rule, keyed by the row object itself; nothing in this class removes
    ''' an entry, so a rule row keeps the view built on its first request.
    ''' </summary>
    Private m_DataViewForValidationRule As New Dictionary(Of FENSALIX_DataValidationRuleRow, FENSALIXDataViewDataSet)

    ''' <summary>
    ''' Tables are added before the relations, because the relations reach their columns through the
    ''' View, ValidationRule and Filters properties, which look tables up by name.
    ''' </summary>
    Protected Overrides Sub InitClass()
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataViewDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)(Me))
        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataView_FilterExpressionDataTable)(Me))

        ' The view table is the parent in both relations, so rule and filter rows hang off a view
        ' through its DataViewID.
        EnsureRelationIsAdded(Me.View.DataViewIDColumn, ValidationRule.DataviewIDColumn, "")
        EnsureRelationIsAdded(Me.View.DataViewIDColumn, Me.Filters.DataViewIDColumn, "")
    End Sub

    Public ReadOnly Property View() As FENSALIX_DataViewDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_DataView"), FENSALIX_DataViewDataTable)
        End Get
    End Property

    Public ReadOnly Property ValidationRule() As FENSALIX_DataValidationRuleDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_DataValidationRule"), FENSALIX_DataValidationRuleDataTable)
        End Get
    End Property

    Public ReadOnly Property Filters() As FENSALIX_DataView_FilterExpressionDataTable
        Get
            Return DirectCast(Me.Tables("FENSALIX_DataView_FilterExpression"), FENSALIX_DataView_FilterExpressionDataTable)
        End Get
    End Property

    Public ReadOnly Property FENSALIX_DataView_parentof_FENSALIX_DataView_FilterExpression_DataViewID_Relation() As System.Data.DataRelation
        Get
            Return Me.Relations("FK_FENSALIX_DataView_parentof_FENSALIX_DataView_FilterExpression_DataViewID")
        End Get
    End Property

    Public ReadOnly Property FENSALIX_DataView_parentof_FENSALIX_DataValidationRule_DataviewID_Relation() As System.Data.DataRelation
        Get
            Return Me.Relations("FK_FENSALIX_DataView_parentof_FENSALIX_DataValidationRule_DataviewID")
        End Get
    End Property

    Public Overrides Function CopyDataForOriginalRow(ByVal OriginalRow As FENSALIXDataRow, ByVal ForceReloadData As Boolean, ByVal v As FENSALIXDataViewDataSet) As FENSALIXDataRow
        ' The base copy runs first. When there is no original set, CType of Nothing yields Nothing
        ' and related data is loaded instead; otherwise the copied rule's filter rows are imported
        ' in their ordered sequence from the original set.
        Dim NewRow As FENSALIXDataRow = MyBase.CopyDataForOriginalRow(OriginalRow, ForceReloadData, v)

        Dim RuleRow As FENSALIX_DataValidationRuleRow = TryCast(NewRow, FENSALIX_DataValidationRuleRow)
        Dim SourceDataSet As FENSALIXDataValidationRuleDataSet = CType(OriginalDataSet, FENSALIXDataValidationRuleDataSet)
        If SourceDataSet Is Nothing Then
            LoadRelatedDataForValidationRules()
        Else
            For Each FilterRow As FENSALIX_DataView_FilterExpressionRow In SourceDataSet.Filters.SelectOrdered(RuleRow.DataviewID.GetValueOrDefault())
                Filters.ImportRow(FilterRow)
            Next
        End If

        Return NewRow
    End Function

    Public Function GetDataSourceDefinition() As FENSALIXDataSourceDataSet
        ' Only the first rule's DataSourceID drives the lookup, so in a set holding rules from
        ' several sources the definition returned is the first rule's.
        FENSALIXCheck.CheckCondition(ValidationRule.Count > 0, "Must have 1 main FENSALIX_DataValidationRule row in a DataView dataset")
        If m_dstDataSourceDefinition Is Nothing OrElse
             m_dstDataSourceDefinition.DataSourceRow.DataSourceID <> Me.ValidationRule(0).DataSourceID.Value Then
            m_dstDataSourceDefinition = FENSALIXMetaData.GetDataSource(Me.ValidationRule(0).DataSourceID.Value, UserProps, Nothing)
        End If
        Return m_dstDataSourceDefinition
    End Function

    ''' <summary>
    ''' Rows.Remove detaches the filter rows without marking them deleted, so a later save sends no
    ''' delete for them, unlike DeleteDataView.
    ''' </summary>
    Public Sub RemoveFilterFromDataView(ByVal DataViewID As Guid)
        For Each FilterRow As FENSALIX_DataView_FilterExpressionRow In Me.Filters.SelectOrdered(DataViewID)
            Me.Filters.Rows.Remove(FilterRow)
        Next
    End Sub

    Public Sub DeleteDataView(ByVal DataViewID As Guid)
        ' Filters are marked deleted before their parent view, so child rows are gone before the
        ' view row they reference.
        For Each FilterRow As FENSALIX_DataView_FilterExpressionRow In Me.Filters.SelectOrdered(DataViewID)
            FilterRow.Delete()
        Next
        ' Every view row is scanned and compared by ID, and each match is marked deleted rather
        ' than detached.
        For Each ViewRow As FENSALIX_DataViewRow In Me.View.Select()
            If ViewRow.DataViewID = DataViewID Then ViewRow.Delete()
        Next
    End Sub

    ''' <summary>
    ''' Screen might show for 1 dialog which Rule it is displaying
    ''' By adding a dataview just for display, we can keep the synchronization of the 
    ''' original rule in the background.  If the user modifies the 
    ''' ValidationRule Criteria control &amp; closes the dialog, the criteria is saved
    ''' in the dataview for that Rule.
    ''' </summary>
    Public Function GetDataViewForValidationRule(ByVal ValidationRule As FENSALIX_DataValidationRuleRow) As FENSALIXDataViewDataSet
        ' Builds the display view from the rule's data source definition; when the rule has a
        ' DataviewID, the default content is cleared and replaced by copies of its view and filter
        ' rows. Key and description columns, plus the columns the filters reference, are then
        ' added. AcceptChanges leaves the copy unmodified before it is cached and made read-only.
        ' A second call with the same row returns that same instance even if the rule's filters
        ' changed in between.
        FENSALIXCheck.CheckNotNothing(ValidationRule, "ValidationRule")

        If Me.m_DataViewForValidationRule.ContainsKey(ValidationRule) Then
            Return Me.m_DataViewForValidationRule(ValidationRule)
        Else
            Dim ds As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GetDataSourceDefinition(), Nothing)
            If ValidationRule.DataviewID.HasValue Then
                ds.Clear()
                For Each newView As FENSALIX_DataViewRow In Me.View.Select(ValidationRule.DataviewID.GetValueOrDefault())
                    ds.View.ImportRow(newView)
                Next
                For Each newFilter As FENSALIX_DataView_FilterExpressionRow In Me.Filters.SelectOrdered(ValidationRule.DataviewID.GetValueOrDefault())
                    ds.Filters.ImportRow(newFilter)
                Next
            End If
            ds.Columns.AddPKColumns()
            ds.Columns.AddDescriptionColumns(False)
            ds.EnsureAllReferencedColumnsAreAdded(ValidationRule.Table.TableAdapter.SQLLanguageWriter)
            ds.AcceptChanges()
            Me.m_DataViewForValidationRule(ValidationRule) = ds
            FENSALIXDataSetLibrary.MakeDataSetReadOnly(ds)
            Return ds
        End If
    End Function

    Public Sub EnsureValidationRuleHasDataView(ByVal ValidationRule As FENSALIX_DataValidationRuleRow)
        ' Both a rule and its DataSourceID must be given; nothing happens when DataSourceID has no
        ' value.
        FENSALIXCheck.CheckNotNothing(ValidationRule, "ValidationRule")
        FENSALIXCheck.CheckNotNothing(ValidationRule.DataSourceID, "ValidationRule.DataSourceID")

        If ValidationRule.DataSourceID.HasValue Then
            Dim ExistingViews() As FENSALIX_DataViewRow = Me.View.Select(ValidationRule.DataviewID.GetValueOrDefault()).ToArray()
            If ExistingViews.Length > 0 Then
                'If the view belongs to a different data source, drop it so that a new one is added below
                If ExistingViews(0).DataSourceID.Value <> ValidationRule.DataSourceID.Value Then
                    ExistingViews = Nothing
                    EnforceConstraints = False
                    ValidationRule.DataviewID = Nothing
                    Me.Filters.Clear(False)
                    Me.View.Clear(False)
                    EnforceConstraints = True
                End If
            End If
            ' A new view gets a fresh GUID, is neither fixed nor saved, receives a system name and
            ' becomes the rule's DataviewID. For example, a rule moved from source A to source B
            ' loses A's view and all filters and gets an empty view for B.
            If ExistingViews Is Nothing OrElse ExistingViews.Length = 0 Then
                Dim NewView As FENSALIX_DataViewRow = Me.View.NewRow
                NewView.DataSourceID = ValidationRule.DataSourceID
                NewView.DataViewID = Guid.NewGuid
                NewView.IsFixed = False
                NewView.IsSavedView = False
                FENSALIX_DataViewDataTable.SetSystemDataViewName(NewView, True)
                Me.View.AddRow(NewView)
                ValidationRule.DataviewID = NewView.DataViewID
            End If
        End If
    End Sub

    Protected Friend Overrides Sub CustomValidateDataSet(ByVal Rules As FENSALIXBrokenRulesList)
        ' The flag is set again for each rule before it is read, so one rule's result never
        ' carries over to the next.
        Dim DataViewRowsAreValid As Boolean

        For Each Rule As FENSALIX_DataValidationRuleRow In Me.ValidationRule
            If Rule.RowState <> DataRowState.Deleted Then
                ' Deleted rules are skipped. A live rule fails with the same strict message
                ' whether it lacks a DataviewID or its view has no filter rows.
                If Not Rule.DataviewID.HasValue Then
                    Rules.Add(String.Format("The Validation Rule '{0}' must have a filter defined for it", FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(Rule)), EnforcementLevel.StrictEnforcement)
                    DataViewRowsAreValid = False
                Else
                    DataViewRowsAreValid = True
                End If
                If DataViewRowsAreValid Then
                    If Me.Filters.SelectOrdered(Rule.DataviewID.Value).ToArray().Length <= 0 Then
                        Rules.Add(String.Format("The Validation Rule '{0}' must have a filter defined for it", FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(Rule)), EnforcementLevel.StrictEnforcement)
                    End If
                End If
            End If
        Next
    End Sub

    Public Overrides Sub StoreChanges()
        ' When merging into a parent set, only a single rule is accepted; any other count raises a
        ' technical exception.
        If Me.ShouldMergeChangesToOriginalDataSet Then
            If ValidationRule.Count = 1 Then
                Dim SourceDataSet As FENSALIXDataValidationRuleDataSet = CType(OriginalDataSet, FENSALIXDataValidationRuleDataSet)
                ' A rule already present in the parent is removed there and re-imported; an Added
                ' rule skips the removal, since the parent cannot hold it yet.
                If ValidationRule(0).RowState <> DataRowState.Added Then
                    Dim SourceRule As FENSALIX_DataValidationRuleRow = SourceDataSet.ValidationRule.FindByDataValidationRuleID(ValidationRule(0).DataValidationRuleID.Value)
                    If SourceRule IsNot Nothing Then
                        SourceDataSet.ValidationRule.RemoveRow(SourceRule)
                    End If
                End If
                ' The rule's view and filters are exported and imported into the parent, with user
                ' editing off, before the rule row itself is imported.
                Dim DataViewFilter As FENSALIXDataViewDataSet = Me.ExportFilter(ValidationRule(0).DataviewID.Value)
                SourceDataSet.ImportFilter(DataViewFilter, False)
                SourceDataSet.ValidationRule.ImportRow(ValidationRule(0))
            Else
                Throw New FENSALIXTechnicalException("FENSALIXDataValidationRuleDataSet only supports saving 1 rule at a time when merging changes to a parent dataset")
            End If
        Else
            MyBase.StoreChanges()
        End If
    End Sub

    Public Overrides Sub Save()
        Using t As New FENSALIXTransactionScope()
            Dim Rule As FENSALIX_DataValidationRuleDataTable = Me.ValidationRule()
            'child data must be deleted first, as the parent row
            'is deleted in a later step
            For Each modRow As FENSALIX_DataValidationRuleRow In Rule.Select(DataViewRowState.OriginalRows)
                ' Both IDs start as Guid.Empty; if reading the original values throws, they stay
                ' empty and the matching step below is skipped.
                Dim ValidationRuleId As Guid
                Dim DataViewID As Guid
                Try
                    ' OriginalRows covers modified, unchanged and deleted rules but not added
                    ' ones, so the original version can be read here.
                    ValidationRuleId = modRow.Item(Rule.DataValidationRuleIDColumn, DataRowVersion.Original)
                    DataViewID = modRow.Item(Rule.DataviewIDColumn, DataRowVersion.Original)
                Catch ex As Exception 'some tables don't have 2 pks
                End Try

                If ValidationRuleId <> Guid.Empty Then
                    Rule.TableAdapter.DeleteRulesChildData(ValidationRuleId)
                End If
                If DataViewID <> Guid.Empty Then
                    Dim OriginalDataViewRow As FENSALIX_DataViewRow = Me.View.FindByDataViewID(DataViewID)
                    ' For rules that are not deleted, the rule is pointed back at its view and the
                    ' rule's IsFixed value is copied onto that view.
                    If OriginalDataViewRow IsNot Nothing AndAlso modRow.RowState <> DataRowState.Deleted Then
                        modRow.DataviewID = OriginalDataViewRow.DataViewID
                        OriginalDataViewRow.IsFixed = modRow.IsFixed
                    End If
                End If
            Next
            Rule = Nothing
            'Parent data must be marked as added to avoid PK issues.
            FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.View)
            FENSALIXDataSetLibrary.MarkRowsAsAdded(Me.Filters)
            ' The base save runs inside the transaction; Complete is reached only when it finishes
            ' without an exception, and otherwise the scope is disposed uncompleted.
            MyBase.Save()
            t.Complete()
        End Using
    End Sub

    Public Sub LoadValidationRule(ByVal DataValidationRuleID As Guid)
        ' The rule is loaded into a separate table through a query view that selects all columns
        ' and filters on the rule ID.
        Dim NewRule As FENSALIX_DataValidationRuleDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(NewRule)
        dv.Columns.AddAllColumns(False, False)
        dv.Filters.SetColumnFilter(NewRule.DataValidationRuleIDColumn, DataValidationRuleID)
        NewRule.TableAdapter.Load(NewRule, dv)
        ' Exactly one row must come back; the check fails before Clear, so the current contents
        ' survive a missing ID.
        FENSALIXCheck.CheckCondition(NewRule.Count = 1, "Could not find Data Validation Rule with ID '{0}'", DataValidationRuleID.ToString)
        Clear()
        Me.ValidationRule.Merge(NewRule)
        LoadRelatedDataForValidationRules()
    End Sub

    Public Sub LoadAllValidationRules()
        ' Same as LoadValidationRule but without an ID filter, so zero rules is accepted and just
        ' leaves the set empty.
        Dim NewRules As FENSALIX_DataValidationRuleDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataValidationRuleDataTable)(Me)
        Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(NewRules)
        dv.Columns.AddAllColumns(False, False)
        NewRules.TableAdapter.Load(NewRules, dv)
        Clear()
        Me.ValidationRule.Merge(NewRules)
        LoadRelatedDataForValidationRules()
    End Sub

    Public Sub LoadRelatedDataForValidationRules()
        ' Parent data for the rules is loaded first so that the view rows exist when child data of
        ' the views, such as their filters, is loaded.
        LoadRelatedParentData(Me.ValidationRule)
        LoadRelatedChildData(Me.View)
    End Sub

    Public Function GetFilterForEditing(ByVal DataViewID As Guid) As FENSALIXDataViewDataSet
        ' Works on an exported copy, so edits do not reach this set until the copy is imported
        ' back.
        Dim FilterDs As FENSALIXDataViewDataSet = Me.ExportFilter(DataViewID)
        FENSALIXDataSetLibrary.MakeDataSetEditable(FilterDs)

        Dim myds As FENSALIXDataSourceDataSet = FilterDs.GetDataSourceDefinition()
        ' The copy is made editable and then aligned with its own data source definition.
        FilterDs.UpdateDataViewForDataSource(myds)
        Return FilterDs
    End Function

    ''' <summary>
    ''' The instance wrappers pass this set's view and filter tables to the shared helpers, with no
    ''' report definition for export.
    ''' </summary>
    Public Function ExportFilter(ByVal DataViewID As Guid) As FENSALIXDataViewDataSet Implements ICCCDataViewDataSet.ExportFilter
        Return ExportFilter(DataViewID, Nothing, Me.View, Me.Filters)
    End Function

    Public Function ImportFilter(ByVal FilterDataView As FENSALIXDataViewDataSet, ByVal IsUserEditable As Boolean) As FENSALIX_DataViewRow Implements ICCCDataViewDataSet.ImportFilter
        Return ImportFilter(FilterDataView, Me.View, Me.Filters, IsUserEditable)
    End Function

    Public Sub RemoveFilter(DataViewID As Guid) Implements ICCCDataViewDataSet.RemoveFilter
        RemoveFilter(DataViewID, Me.View, Me.Filters)
    End Sub

    Public Shared Function ExportFilter(ByVal DataViewID As Guid, ByVal ReportDefinition As FENSALIXReportDataSet, ByVal FENSALIX_DataView As FENSALIX_DataViewDataTable, ByVal FENSALIX_DataView_FilterExpression As FENSALIX_DataView_FilterExpressionDataTable) As FENSALIXDataViewDataSet
        Dim DataViewDS As FENSALIXDataViewDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewDataSet)()
        ' Returns Nothing when the view is not in the table; otherwise the view and its ordered
        ' filters are copied and each copied filter is marked user editable.
        Dim DataViewRow = FENSALIX_DataView.FindByDataViewID(DataViewID)
        If DataViewRow IsNot Nothing Then
            DataViewDS.View.ImportRow(DataViewRow)
            Dim FilterRows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow) = FENSALIX_DataView_FilterExpression.SelectOrdered(DataViewRow)
            DataViewDS.Filters.ImportFilterRows(FilterRows, False, False)
            For Each FilterRow As FENSALIX_DataView_FilterExpressionRow In DataViewDS.Filters.Select()
                FilterRow.IsUserEditable = True
            Next
            ' Report-specific updates are applied only when a report definition is given and its
            ' ReportID equals the view's.
            If DataViewRow.ReportID.HasValue AndAlso ReportDefinition IsNot Nothing Then
                If DataViewRow.ReportID.Value = ReportDefinition.ReportRow.ReportID.Value Then
                    DataViewDS.UpdateDataViewForReport(ReportDefinition)
                End If
            End If
        Else
            Return Nothing
        End If

        'In this dataset, we just store the filter
        Dim MainViewRow As FENSALIX_DataViewRow = DataViewDS.View(0)
        ' Only the include-filter flag is kept on, so the exported set carries the filter alone
        ' and no columns, criteria, formatting or sort order.
        MainViewRow.IncludesColumns = False
        MainViewRow.IncludesCriteria = False
        MainViewRow.IncludesConditionalFormatting = False
        MainViewRow.IncludesFilter = True
        MainViewRow.IncludesSortOrder = False
        Return DataViewDS
    End Function

    Public Shared Function ImportFilter(ByVal FilterDataViewToImport As FENSALIXDataViewDataSet, ByVal FENSALIX_DataView As FENSALIX_DataViewDataTable, ByVal FENSALIX_DataView_FilterExpression As FENSALIX_DataView_FilterExpressionDataTable, ByVal IsUserEditable As Boolean) As FENSALIX_DataViewRow
        ' Every view and every filter row of the source set is copied into the target tables, not
        ' only those of the main view.
        For Each Row As FENSALIX_DataViewRow In FilterDataViewToImport.View.Select()
            FENSALIX_DataView.ImportRow(Row)
        Next
        For Each Row As FENSALIX_DataView_FilterExpressionRow In FilterDataViewToImport.Filters.SelectOrdered()
            FENSALIX_DataView_FilterExpression.ImportRow(Row)
        Next
        ' The main view is then located in the target, and only its filters get the requested
        ' IsUserEditable value; that target row is returned.
        Dim MainDataViewRow = FENSALIX_DataView.FindByDataViewID(FilterDataViewToImport.GetMainDataViewRow().DataViewID.Value)
        For Each Row As FENSALIX_DataView_FilterExpressionRow In FENSALIX_DataView_FilterExpression.SelectOrdered(MainDataViewRow)
            Row.IsUserEditable = IsUserEditable
        Next
        Return MainDataViewRow
    End Function

    Public Shared Sub RemoveFilter(ByVal DataViewID As Guid, ByVal FENSALIX_DataView As FENSALIX_DataViewDataTable, ByVal FENSALIX_DataView_FilterExpression As FENSALIX_DataView_FilterExpressionDataTable)
        ' Filters are removed before their view, so child rows are detached ahead of the parent
        ' row they reference.
        FENSALIX_DataView_FilterExpression.RemoveRows(FENSALIX_DataView_FilterExpression.SelectOrdered(DataViewID))
        FENSALIX_DataView.RemoveRows(FENSALIX_DataView.Select(DataViewID))
    End Sub

End Class
