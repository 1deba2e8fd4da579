' A user control that edits the filter expressions of a data view row in a Janus GridEX, binding
' the grid to a sorted DataView over the user-editable rows of the
' FENSALIX_DataView_FilterExpression table. SetupFilter builds the grid columns when none exist
' and loads the operator drop-down. It labels the filtering as SQL Server or in-memory from
' m_GridAllowReloadData, and attaches custom cell editors once DataSource resolves from the row's
' DataSourceID. The Advanced button reveals extra columns and reloads the operators, because the
' operator list depends on IsAdvancedView. Browsing data copies the filters into a new default
' data view shown in a child form, and on close that view's filters replace the panel's if they
' validate.
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.GridEX

Public Class FENSALIXDataViewSettings_FiltersPanel
    Inherits CCCbaseDetailsFormUserControl(Of FENSALIX_DataViewRow, FENSALIXDataSet)

    Public Sub New()
        ' Set before InitializeComponent, so any value that the designer code assigns afterwards
        ' takes precedence.
        Me.AllowLinkedDataSourceColumns = True
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        btnBrowseData.Image = BrivaBexResourcesLibrary.ViewSettings
    End Sub

    Protected m_AllowFiltering As Boolean = True
    ''' <summary>
    ''' Chooses between the SQL Server and in-memory filter labels and help topics, and gates the
    ''' advanced operator set and linked data source columns.
    ''' </summary>
    Protected m_GridAllowReloadData As Boolean = True

    Protected Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' An action-with-filter row is not bound directly; the first row of its DataSet's View
        ' table is bound in its place. If that yields no row, the base initialisation is skipped.
        Dim ActionRow = TryCast(Row, FENSALIX_ActionWithFilterRow)
        If ActionRow IsNot Nothing Then
            Row = TryCast(ActionRow.Table.DataSet, FENSALIXActionWithFilterDataSet).View.Select().FirstOrDefault()
        End If

        If Row IsNot Nothing Then
            MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        End If
    End Sub

    Public Property AllowLinkedDataSourceColumns As Boolean

    Protected Friend Overridable ReadOnly Property GetAllowLinkedDataSourceColumns As Boolean
        Get
            ' Linked data source columns are offered only when both the reload flag and the public
            ' property are True.
            Return m_GridAllowReloadData AndAlso Me.AllowLinkedDataSourceColumns
        End Get
    End Property

    Private m_DataSource As FENSALIXDataSourceDataSet
    Public Property DataSource As FENSALIXDataSourceDataSet
        Get
            ' The cached data source is dropped when the bound row now names a different
            ' DataSourceID. For example, a cached ID of 5 and a row ID of 7 clear the cache, and
            ' FindDataSource(7) reloads it below. A row without a DataSourceID keeps whatever
            ' value was cached or set.
            If (m_DataSource IsNot Nothing) AndAlso (DataRow IsNot Nothing) Then
                If (DataRow.DataSourceID.HasValue) Then
                    If (DataRow.DataSourceID <> m_DataSource.DataSourceRow.DataSourceID) Then
                        m_DataSource = Nothing
                    End If
                End If
            End If
            If (m_DataSource Is Nothing) AndAlso (DataRow IsNot Nothing) Then
                If (DataRow.DataSourceID.HasValue) Then
                    m_DataSource = FENSALIXMetaData.FindDataSource(DataRow.DataSourceID.Value)
                End If
            End If
            Return m_DataSource
        End Get
        Set(value As FENSALIXDataSourceDataSet)
            m_DataSource = value
        End Set
    End Property

    Public Property ReportViewBelongsTo As FENSALIXReportDataSet
    Protected Overridable Sub SetAsEdited()
    End Sub

    Public ReadOnly Property Filters As FENSALIX_DataView_FilterExpressionDataTable
        Get
            ' Looked up by table name, so this is Nothing when the DataSet has no such table or it
            ' is of another type.
            Return TryCast(Me.DataSet.FindTableByTableName("FENSALIX_DataView_FilterExpression"), FENSALIX_DataView_FilterExpressionDataTable)
        End Get
    End Property

    ''' <summary>
    ''' A filter grid's columns were in its lost design-time layout: the filter's columns the code names stand in, those
    ''' of an advanced filter hidden until Advanced shows them. Used here and by the view settings' filter grid.
    ''' </summary>
    Friend Shared Sub AddLostFilterColumns(ByVal GridFilter As GridEX)
        ' Runs only on an empty grid, so calling SetupFilter again does not add duplicate columns.
        If GridFilter.RootTable.Columns.Count = 0 Then
            For Each ColumnName As String In {"ExpressionAndOr", "StartBrackets", "Expression1", "Operator", "Expression2Type", "Expression2", "EndBrackets"}
                ' Seven columns are added and only Expression1, Operator and Expression2 start
                ' visible; btnAdvanced_Click shows the rest.
                GridFilter.RootTable.Columns.Add(ColumnName).Visible = {"Expression1", "Operator", "Expression2"}.Contains(ColumnName)
            Next
            ' The operator is picked from the operators' drop-down (LoadFilterOperators), shown by its short description.
            GridFilter.DropDowns("FilterOperator").ValueMember = "Operator"
            GridFilter.DropDowns("FilterOperator").DisplayMember = "ShortDescription"
            GridFilter.RootTable.Columns("Operator").EditType = EditType.MultiColumnDropDown
            GridFilter.RootTable.Columns("Operator").DropDown = GridFilter.DropDowns("FilterOperator")
        End If
    End Sub

    Public Overridable Sub SetupFilter()
        ' Nothing is set up when filtering is turned off or no DataSet is bound yet.
        If m_AllowFiltering AndAlso (DataSet IsNot Nothing) Then
            AddLostFilterColumns(GridFilter)
            LoadFilterOperators()
            If m_GridAllowReloadData Then
                lblFilterInfo.Text = "SQL Server filtering"
                tipFilterInfo.Tooltip =
                    "Further help is available for full SQL Server advanced filtering options"
                tipFilterInfo.HelpTopicURL = "01345ce6-ab7a-4210-9dfd-fb4512ef10e7.htm"
            Else
                lblFilterInfo.Text = "ADO.NET in-memory filtering"
                tipFilterInfo.Tooltip =
                    "Further help is available for simple ADO.NET in-memory filtering"
                tipFilterInfo.HelpTopicURL = "f2a177ba-3358-45a7-8b75-6206c11413da.htm"
            End If
            ' The note is prepended to whichever label the branch above chose.
            If Filters.HasPartOfAFixedFilter Then
                lblFilterInfo.Text =
                    "The filter that is part of the applied view is not removable, " & lblFilterInfo.Text
            End If

            ' The grid shows only rows with IsUserEditable = True, ordered by ExpressionOrder.
            ' Other rows stay in Filters but are never shown or edited here.
            Dim FiltersView As DataView = New DataView(Filters)
            With Filters
                FiltersView.RowFilter = .IsUserEditableColumn.ColumnName & " = True"
                FiltersView.Sort = .ExpressionOrderColumn.ColumnName
            End With

            GridFilter.SetDataBinding(FiltersView, "")

            ' The custom editors need a data source for their column lists. Without one, the
            ' filter cells keep the grid's plain editing.
            If DataSource IsNot Nothing Then
                Dim ExpressionEditor1 =
                        FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)
                ExpressionEditor1.Initialise(GridFilter, "Expression1", DataSource)
                ExpressionEditor1.AllowLinkedDataSources = True
                Me.ItemsToDispose.Add(ExpressionEditor1)

                Dim ExpressionEditorType2 =
                        FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorExpressionType)(Me)
                ExpressionEditorType2.Initialise(GridFilter, "Expression2Type", "Operator", m_GridAllowReloadData)
                Me.ItemsToDispose.Add(ExpressionEditorType2)

                Dim ExpressionEditor2 =
                        FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorViewSettings)(Me)
                ' The Expression2 editor is tied to the Expression2Type, Operator and Expression1
                ' columns, so its choices can follow the values picked in those cells.
                ExpressionEditor2.Initialise(GridFilter, "Expression2", "Expression2Type", "Operator", "Expression1",
                                             DataSource, GetAllowLinkedDataSourceColumns, Nothing, Nothing,
                                             ReportViewBelongsTo)
                Me.ItemsToDispose.Add(ExpressionEditor2)
            End If

            ' Runs after binding so HasAdvancedFilters can switch an existing advanced filter
            ' straight into the advanced layout.
            SetupAdvancedButton()
        End If
    End Sub

    Protected Overridable Sub SetupAdvancedButton()
        If Filters.HasAdvancedFilters Then
            btnAdvanced_Click(Me, New EventArgs())
        End If
    End Sub

    Private Sub btnAdvanced_Click(sender As Object, e As EventArgs) Handles btnAdvanced.Click
        GridFilter.Select()
        ' The switch is one-way; nothing in this control hides the advanced columns again.
        btnAdvanced.Enabled = False
        With GridFilter.RootTable.Columns
            .Item("ExpressionAndOr").Visible = True
            .Item("Expression1").Width = 180
            .Item("StartBrackets").Visible = True
            .Item("Expression2Type").Visible = True
            .Item("Expression2").Width = 201
            .Item("EndBrackets").Visible = True
        End With
        ' Reloaded because IsAdvancedView is now True, which changes the argument passed to
        ' GetFilterOperators.
        LoadFilterOperators()
    End Sub

    Protected Overridable Sub LoadFilterOperators()
        ' The advanced operator set is requested only in the advanced layout, with reloading
        ' allowed and no ReportID on the row. For example, the advanced view with ReportID 3 still
        ' passes False.
        Dim FilterOperators =
                FENSALIXMetaData.GetFilterOperators(IsAdvancedView AndAlso m_GridAllowReloadData AndAlso
                                               Not DataRow.ReportID.HasValue)
        Dim FilterOperatorDropDown As GridEX = CType(GridFilter.DropDowns("FilterOperator"), GridEX)
        FilterOperatorDropDown.SetDataBinding(FilterOperators, "")
        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(FilterOperatorDropDown)
    End Sub

    Protected Overridable ReadOnly Property IsAdvancedView As Boolean
        Get
            ' Visibility of the ExpressionAndOr column serves as the advanced-mode flag.
            Return GridFilter.RootTable.Columns.Item("ExpressionAndOr").Visible
        End Get
    End Property

    Private Sub btnRemoveFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveFilter.Click
        SetAsEdited()
        ' Deletes the current grid row; through the bound DataView this removes the row from
        ' Filters.
        GridFilter.Delete()
    End Sub

    Private Sub btnRemoveAllFilter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveAllFilter.Click
        SetAsEdited()
        ' Repeatedly makes row 0 current and deletes it until the grid is empty. Only
        ' user-editable rows go, since the grid is bound to the filtered view.
        Do While GridFilter.RecordCount > 0
            GridFilter.Row = 0
            GridFilter.Delete()
        Loop
    End Sub

    Private Sub FilterUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) _
        Handles FilterUpDown.UpDown
        If GridFilter.SelectedItems.Count > 0 Then
            ' MoveOrderedSelectedRows renumbers ExpressionOrder, and the view's sort on that
            ' column then reorders the grid.
            FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(GridFilter, "ExpressionOrder", e.Direction)
            SetAsEdited()
        End If
    End Sub

    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedFilterRow As FENSALIX_DataView_FilterExpressionRow
        Get
            ' A negative Row means there is no current grid row, so Nothing is returned.
            If GridFilter.Row >= 0 Then
                Return CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridFilter.GetRow()), FENSALIX_DataView_FilterExpressionRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub GridFilter_AddingRecord(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _
        GridFilter.AddingRecord

        SetAsEdited()
        ' The new record is found through the current grid row. Setting IsUserEditable keeps it
        ' inside the view's RowFilter, so it stays visible after it is added.
        Dim NewRow As FENSALIX_DataView_FilterExpressionRow = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridFilter.GetRow()), FENSALIX_DataView_FilterExpressionRow)
        NewRow.Table.CustomDefaultValues(NewRow)
        NewRow.IsUserEditable = True
    End Sub

    Private Sub GridFilter_CellEdited(ByVal sender As Object, ByVal e As ColumnActionEventArgs) Handles GridFilter.CellEdited
        SetAsEdited()
        ' Commits the edited cell to the underlying row straight away, rather than waiting for the
        ' grid to leave the row.
        GridFilter.UpdateData()
    End Sub

    Private Sub GridFilter_EditingCell(sender As Object, e As EditingCellEventArgs) Handles GridFilter.EditingCell
        ' Upper-casing the displayed operator text lets the comparisons below ignore case.
        Dim filterOp As String = GridFilter.GetRow.Cells("Operator").Text.ToUpper
        If e.Column.Key.ToString = "Expression2" Then
            'Make expression2 text uneditable if expression1 is empty OR if the filter operator contains null values
            If GridFilter.GetRow.Cells.Item("Expression1").Text = "" OrElse
                   filterOp = "" OrElse
                   filterOp.Equals("BLANK") OrElse
                   filterOp.Equals("NOT BLANK") Then

                'Works for all filters but the EXISTS filter AND the Custom SQL filter
                If Not filterOp.Contains("EXISTS") AndAlso Not filterOp.Contains("CUSTOM SQL") Then
                    e.Cancel = True
                End If
            End If
        End If
        ' The EXISTS and CUSTOM SQL exception covers only an empty Expression1. An empty operator
        ' or BLANK/NOT BLANK locks the cell regardless. For example, "Custom SQL" with an empty
        ' Expression1 stays editable, while an empty operator is locked.
        If e.Column.Key.ToString = "Expression2Type" Then
            'Make expression2type dropdown uneditable if expression1 is empty OR if the filter operator contains null values
            If (GridFilter.GetRow.Cells("Expression1").Text = "" AndAlso
                Not filterOp.Contains("EXISTS") AndAlso Not filterOp.Contains("CUSTOM SQL")) OrElse
                    (GridFilter.GetRow.Cells("Operator").Text = "" OrElse
                     filterOp.Equals("BLANK") OrElse
                     filterOp.Equals("NOT BLANK")) Then

                e.Cancel = True
            End If
        End If
        If e.Column.Key.ToString = "Expression1" Then
            'When EXISTS  or CUSTOM SQL are used as filter operators, Expression1 field is not required and is thus made uneditable.
            If filterOp.Contains("EXISTS") OrElse filterOp.Contains("CUSTOM SQL") Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub GridFilter_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles GridFilter.FormattingRow
        Dim FilterRow As FENSALIX_DataView_FilterExpressionRow = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row), FENSALIX_DataView_FilterExpressionRow)
        ' Finds the first user-editable filter of this data view by order and blanks its And/Or
        ' text, since no expression precedes it. This needs DataRow.DataViewID to have a value,
        ' and the query runs for every formatted row.
        Dim FilterOrderFirst =
                Filters.SelectOrderedUserEditable(DataRow.DataViewID.Value).FirstOrDefault()
        If (FilterRow IsNot Nothing) AndAlso (FilterRow Is FilterOrderFirst) Then
            e.Row.Cells("ExpressionAndOr").Text = ""
        End If

        ' Rows whose operator reads OperatorNone are displayed as Custom SQL.
        If e.Row.Cells("Operator").Text = "OperatorNone" Then
            e.Row.Cells("Operator").Text = "Custom SQL"
        End If

    End Sub

    Private Sub btnBrowseReportData_Click(ByVal sender As Object, ByVal e As EventArgs) _
        Handles btnBrowseData.Click
        BrowseData(Filters)
    End Sub

    Private Sub BrowseData(ByVal Filter As FENSALIX_DataView_FilterExpressionDataTable)
        ' The browse view starts from a default view over the data source's table with default
        ' columns. Every filter row is copied, not only the user-editable ones shown in the grid.
        Dim BrowseDataView As FENSALIXDataViewDataSet =
                FENSALIXDataViewDataSet.CreateDataViewDefault(FENSALIXDataTableFactory.CreateDataTable(DataSource))
        BrowseDataView.Columns.Clear()
        BrowseDataView.Columns.AddDefaultColumns()
        BrowseDataView.Filters.ImportFilterRows(Filter.Select(), False)

        Const FIX_Browse_Data_must_be_user_view As Boolean = False
        Dim OpenDataWindow As Boolean = FIX_Browse_Data_must_be_user_view
        ' An invalid view reports its messages at the browse button and no form is opened.
        Dim Validate = BrowseDataView.Validate()
        If Not Validate.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(Validate, Me.ParentForm, btnBrowseData)
            Return
        End If

        m_frmBrowseData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        m_frmBrowseData.Initialise(DataSource, BrowseDataView, OpenDataWindow, True, True, True, True, True)
        RemoveHandler m_frmBrowseData.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
        ' Removing first keeps exactly one FormClosed subscription on the form.
        AddHandler m_frmBrowseData.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
        Dim ParentBaseForm = TryCast(Me.ParentForm, CCCbaseForm)
        ' The browse form is opened only when the parent form is a CCCbaseForm.
        If ParentBaseForm IsNot Nothing Then
            ParentBaseForm.OpenChildForm(m_frmBrowseData)
        End If

    End Sub

    Private m_frmBrowseData As FENSALIXBrowseDataTable

    Private Sub frmViewSettingsOrBrowseData_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim ViewDataForm As FENSALIXBrowseDataTable = TryCast(sender, FENSALIXBrowseDataTable)
        If ViewDataForm IsNot Nothing Then
            Dim BrowseDataView = ViewDataForm.UserView
            ' The closed form's UserView is merged back. A message appears only when the result
            ' has errors beyond warnings.
            Dim MergeRules = MergeDataView(BrowseDataView)
            If Not MergeRules.IsAllValidAllowWarnings Then
                FENSALIXMessagePresentation.ShowValidationMessage(MergeRules, Me.ParentForm, btnBrowseData)
            End If
        End If

    End Sub


    Private Function MergeDataView(ByVal v As FENSALIXDataViewDataSet) As FENSALIXBrokenRulesList
        ' Validation runs in two stages: the data view's own Validate, then ValidateDataView only
        ' if the first stage is fully valid, warnings included. The filters are replaced when the
        ' result has errors at most as warnings. Clearing first means every existing row,
        ' including ones that are not user-editable, is swapped for the browse view's filters.
        Dim BrokenRulesUpdate As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList()

        BrokenRulesUpdate.AppendRules(v.Validate())
        If BrokenRulesUpdate.IsAllValid Then
            BrokenRulesUpdate.AppendRules(FENSALIXDataViewValidationLibrary.ValidateDataView(True, v, True, False, False, False, Nothing))
        End If

        If BrokenRulesUpdate.IsAllValidAllowWarnings Then
            Filters.Clear()
            Filters.ImportFilterRows(v.Filters.Select(), False)
        End If

        Return BrokenRulesUpdate
    End Function

End Class
