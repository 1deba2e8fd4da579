' Edits one action row that pairs a data view filter with a bulk data update. For each part, the
' row either links to an existing record or owns its own View and Update rows, depending on its
' ContainsFilters and ContainsUpdates flags. InitialiseFormForDataRow creates the owned rows for a
' new action, loads their related data and binds the update-column grid. UpdateNames and
' ValidateForm prepare and check those rows, and SaveDataSetChanges deletes the owned rows whose
' flag is off before the base save runs. The New Filter and New Action buttons open modal forms,
' and their events reload the matching dropdown and select the record just created.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' DataRow, DataSet, IsInitialisingFormForDataRow and ItemsToDispose come from the generic base
''' form, which is typed to the action-with-filter row and dataset.
''' </summary>
Public Class FENSALIXActionWithFilterDetailsForm
    Inherits BrivaBex.CCCbaseDetailsForm(Of VallaDor.FENSALIX_ActionWithFilterRow, FENSALIXActionWithFilterDataSet)

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Cached data source for the current row; the DataSource getter drops it and reloads it when
    ''' the row's DataSourceID moves to a different source.
    ''' </summary>
    Private m_DataSource As FENSALIXDataSourceDataSet
    ''' <summary>
    ''' Built on the first call to GetDataSourceTable and never cleared here, so it keeps the data
    ''' source that was current at that first call.
    ''' </summary>
    Private m_DataSourceTable As VallaDor.CCCDataTable

    ''' <summary>
    ''' Shadows the base member so callers get a data source that follows the row's DataSourceID.
    ''' </summary>
    Public Shadows Property DataSource() As VallaDor.CCCDataSourceDataSet
        Get
            If Not m_DataSource Is Nothing AndAlso Not Me.DataRow Is Nothing Then
                ' Example: the cache holds source 5 and the row now says 7, so the cache is
                ' cleared and refilled below by FindDataSource(7); a null DataSourceID keeps
                ' whatever is cached.
                If Not DataRow.DataSourceID Is Nothing AndAlso Not DataRow.DataSourceID = m_DataSource.DataSourceRow.DataSourceID Then
                    m_DataSource = Nothing
                End If
            End If

            If m_DataSource Is Nothing AndAlso Not Me.DataRow Is Nothing Then
                If Not DataRow.DataSourceID Is Nothing Then
                    m_DataSource = VallaDor.CCCMetaData.FindDataSource(DataRow.DataSourceID.Value)
                End If
            End If

            Return m_DataSource
        End Get
        Set(ByVal Value As VallaDor.CCCDataSourceDataSet)
            ' A value set here can still be replaced on the next read if it does not match the
            ' row's DataSourceID.
            m_DataSource = Value
        End Set
    End Property


    ''' <summary>
    ''' Both the New Filter and New Action buttons use this table, so both see the same table.
    ''' </summary>
    Public Function GetDataSourceTable() As VallaDor.CCCDataTable
        If m_DataSourceTable Is Nothing Then
            m_DataSourceTable = FENSALIXDataTableFactory.CreateDataTable(Me.DataSource)
        End If
        Return m_DataSourceTable
    End Function


    ''' <summary>
    ''' For a new action, creates at most one View row and one Update row, each only if its table is
    ''' empty, copies the action's DataSourceID into them and links the action to them by ID. It
    ''' then loads any owned filter or update data and binds the grid.
    ''' </summary>
    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As VallaDor.FENSALIX_ActionWithFilterRow, ByVal MakeFieldsReadOnly As Boolean)
        Dim ds As VallaDor.FENSALIXActionWithFilterDataSet = TryCast(Row.Table.DataSet, VallaDor.FENSALIXActionWithFilterDataSet)

        If Row.RowState = DataRowState.Added Then
            If Not ds Is Nothing AndAlso ds.View.Count = 0 Then
                Dim r As VallaDor.FENSALIX_DataViewRow = ds.View.NewRow
                r.DataSourceID = Row.DataSourceID
                ds.View.Rows.Add(r)

                ' Points the action at the view row it now owns.
                Row.DataViewID = r.DataViewID
            End If

            ' DirectCast throws if the action dataset is not also an update dataset, so this form
            ' needs a dataset of both types.
            If Not ds Is Nothing AndAlso DirectCast(ds, FENSALIXActionDataUpdateDataSet).Update.Count = 0 Then
                Dim r As VallaDor.FENSALIX_ActionDataUpdateRow = DirectCast(ds, FENSALIXActionDataUpdateDataSet).Update.NewRow
                r.DataSourceID = Row.DataSourceID
                DirectCast(ds, FENSALIXActionDataUpdateDataSet).Update.Rows.Add(r)

                Row.ActionDataUpdateID = r.ActionDataUpdateID
            End If
        End If

        ' A null ContainsFilters counts as False here and in UpdateFromContainsFiltersAndUpdates.
        If Row.ContainsFilters.GetValueOrDefault Then
            If Not ds Is Nothing Then
                ' Loads the parent view row first and then its filter expression children.
                ds.LoadRelatedParentData(ds.Relations("PK_FENSALIX_DataView_parentof_FENSALIX_ActionWithFilter"), Nothing)
                ds.LoadRelatedChildData(ds.Relations("PK_FENSALIX_DataView_parentof_FENSALIX_DataView_FilterExpression"))
            End If
        End If

        ' Same two-step load for the owned update row and its column rows.
        If Row.ContainsUpdates Then
            ds.LoadRelatedParentData(ds.Relations("PK_FENSALIX_ActionDataUpdate_parentof_FENSALIX_ActionWithFilter"), Nothing)
            ds.LoadRelatedChildData(ds.Relations("PK_FENSALIX_ActionDataUpdate_parentof_FENSALIX_ActionDataUpdateColumn"))
        End If

        ' Runs after the related rows are loaded, so they are already in the dataset when the base
        ' initialisation runs.
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

        ds.ViewFilter.AllowAutoUpdateColumns = True

        Me.InitialiseColumns()

        If Not FensalixDataViewSettings_FiltersPanel Is Nothing Then
            FensalixDataViewSettings_FiltersPanel.SetupFilter()
        End If

        ' Sets the panels from the flags last; the flag-change handlers skip this while
        ' IsInitialisingFormForDataRow is set.
        UpdateFromContainsFiltersAndUpdates()
    End Sub


    Public Overrides Sub InitialiseFormLoadExtraDatasetData(ByVal DataSet As VallaDor.FENSALIXDataSet)
        MyBase.InitialiseFormLoadExtraDatasetData(DataSet)
    End Sub


    ''' <summary>
    ''' Calls UpdateNames first so the owned rows carry their derived names before the base rules
    ''' run. A filtered action with no filter rows only gives a warning, but an updating action with
    ''' no update columns gives a strict rule.
    ''' </summary>
    Protected Friend Overrides Function ValidateForm() As VallaDor.FENSALIXBrokenRulesList
        UpdateNames()

        Dim brl As FENSALIXBrokenRulesList = MyBase.ValidateForm()

        If Me.DataRow.ContainsFilters Then
            If Me.DataSet.ViewFilter.Select.Length = 0 Then
                brl.Add("No filters are present", VallaDor.EnforcementLevel.WarningEnforcement)
            End If
        End If

        If Me.DataRow.ContainsUpdates Then
            If DirectCast(Me.DataSet, FENSALIXActionDataUpdateDataSet).UpdateColumn.Select.Length = 0 Then
                brl.Add("No Columns to Update are present", VallaDor.EnforcementLevel.StrictEnforcement)
            End If
        End If

        Return brl
    End Function


    ''' <summary>
    ''' Clearing a flag only hides the panel, so the owned rows it hid are deleted here before the
    ''' base save. Filter rows go before their view, and the update row goes before its column rows.
    ''' </summary>
    Protected Overrides Sub SaveDataSetChanges(ByVal IgnoreDataConflicts As Boolean)
        If Not DataRow.ContainsFilters Then
            ' Select() returns an array snapshot, so deleting rows inside the loop does not
            ' disturb the loop.
            For Each r In Me.DataSet.ViewFilter.Select
                r.Delete()
            Next

            For Each r In Me.DataSet.View.Select
                r.Delete()
            Next
        End If

        If Not DataRow.ContainsUpdates Then
            For Each r In DirectCast(Me.DataSet, FENSALIXActionDataUpdateDataSet).Update.Select
                r.Delete()
            Next

            For Each r In DirectCast(Me.DataSet, FENSALIXActionDataUpdateDataSet).UpdateColumn.Select
                r.Delete()
            Next
        End If

        MyBase.SaveDataSetChanges(IgnoreDataConflicts)
    End Sub

    ''' <summary>
    ''' Names the first owned view and update rows after the action, cut to 150 and 50 characters.
    ''' Example: action "Close overdue" gives view "Filter for: Close overdue" and update "Update
    ''' for: Close overdue".
    ''' </summary>
    Private Sub UpdateNames()
        Dim vw As VallaDor.FENSALIX_ActionWithFilterRow = Me.DataRow
        Dim ds As VallaDor.FENSALIXActionWithFilterDataSet = Me.DataSet

        If Not ds Is Nothing Then
            Dim DataView As VallaDor.FENSALIX_DataViewRow = ds.View.Select.FirstOrDefault()
            If Not DataView Is Nothing Then
                DataView.DataViewName = VallaDor.CCCStringLibrary.TruncateText(150, "Filter for: " & vw.ActionWithFilterName)
            End If
        End If

        If Not ds Is Nothing Then

            Dim DataUpdate = CType(ds, VallaDor.FENSALIXActionDataUpdateDataSet).Update.Select.FirstOrDefault()
            If Not DataUpdate Is Nothing Then
                ' IsSavedAction is set False only when this action owns its update.
                If Me.DataRow.ContainsUpdates Then
                    DataUpdate.IsSavedAction = False
                End If

                DataUpdate.ActionDataUpdateName = VallaDor.CCCStringLibrary.TruncateText(50, "Update for: " & vw.ActionWithFilterName)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Keeps the first owned View and Update rows on the action's data source. With no such rows
    ''' (a saved row that links to an existing view or update loads none) there is nothing to keep.
    ''' </summary>
    Private Sub DataSourceIDFensalixField_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataSourceIDFensalixField.ValueChanged
        Dim vw As VallaDor.FENSALIX_ActionWithFilterRow = Me.DataRow
        Dim ds As VallaDor.FENSALIXActionWithFilterDataSet = Me.DataSet

        If Not ds Is Nothing Then
            Dim DataView As VallaDor.FENSALIX_DataViewRow = ds.View.Select.FirstOrDefault()
            If Not DataView Is Nothing Then
                DataView.DataSourceID = vw.DataSourceID
            End If
        End If

        If Not ds Is Nothing Then
            Dim DataUpdate = DirectCast(ds, VallaDor.FENSALIXActionDataUpdateDataSet).Update.Select.FirstOrDefault()
            If Not DataUpdate Is Nothing Then
                DataUpdate.DataSourceID = vw.DataSourceID
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does nothing while the form is being initialised, because InitialiseFormForDataRow applies
    ''' the layout itself at its end.
    ''' </summary>
    Private Sub optSaveTogether_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not Me.IsInitialisingFormForDataRow Then
            If Not Me.DataRow Is Nothing Then
                UpdateFromContainsFiltersAndUpdates()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each flag switches between two layouts. Off shows the dropdown and New button for picking an
    ''' existing record. On shows the inline panel or grid for editing the owned rows.
    ''' </summary>
    Private Sub UpdateFromContainsFiltersAndUpdates()
        Me.fldActionDataUpdateID.Enabled = Not DataRow.ContainsUpdates.GetValueOrDefault
        Me.fldActionDataUpdateID.Visible = Not DataRow.ContainsUpdates.GetValueOrDefault
        Me.btnNewAction.Enabled = Not DataRow.ContainsUpdates.GetValueOrDefault
        Me.btnNewAction.Visible = Not DataRow.ContainsUpdates.GetValueOrDefault
        Me.pnlUpdates.Visible = DataRow.ContainsUpdates.GetValueOrDefault
        Me.GridUpdateColumns.Enabled = DataRow.ContainsUpdates.GetValueOrDefault

        Me.fldDataViewID.Enabled = Not DataRow.ContainsFilters.GetValueOrDefault
        Me.fldDataViewID.Visible = Not DataRow.ContainsFilters.GetValueOrDefault
        Me.FensalixDataViewSettings_FiltersPanel.Enabled = DataRow.ContainsFilters.GetValueOrDefault
        Me.FensalixDataViewSettings_FiltersPanel.Visible = DataRow.ContainsFilters.GetValueOrDefault
        Me.btnNewFilter.Enabled = Not DataRow.ContainsFilters.GetValueOrDefault
        Me.btnNewFilter.Visible = Not DataRow.ContainsFilters.GetValueOrDefault
    End Sub


    ''' <summary>
    ''' Binds the grid to the update-column table and sets up its two custom editors. The column
    ''' picker excludes the audit columns and every column the data source marks as not editable.
    ''' </summary>
    Public Sub InitialiseColumns()
        GridUpdateColumns.SetDataBinding(DirectCast(Me.DataSet, FENSALIXActionDataUpdateDataSet).UpdateColumn, "")

        DirectCast(Me.DataSet, FENSALIXActionDataUpdateDataSet).UpdateColumn.AllowAutoUpdateColumns = True

        ' Copies the audit column list, so the Add calls below leave the shared list unchanged.
        Dim UnavailableColumnNames As New List(Of String)(VallaDor.CCCDataSetLibrary.AuditColumnNames)

        If Not DataSource Is Nothing Then
            ' With a data source the title shows its caption; without one it stays plain "Bulk
            ' Update" and no custom editors are set up.
            Me.Text = String.Format("Bulk Update ({0})", Me.DataSource.DataSourceRow.Caption)

            With DataSource
                ' exclude columns that cannot be edited
                For Each col In .GetAllColumns
                    If Not col.IsEditable Then
                        UnavailableColumnNames.Add(col.ColumnName)
                    End If
                Next
            End With

            ' Setup the Custom column selector for the DataUpdateColumn data
            Dim customColumnName As FENSALIXGridColumnCustomEditorAvailableColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)
            customColumnName.Initialise(Me.GridUpdateColumns,
                                        "DBColumnName",
                                        Me.DataSource,
                                        UnavailableColumnNames)
            ' Registered with ItemsToDispose so the editor is disposed together with the form.
            Me.ItemsToDispose.Add(customColumnName)
            ' Setup the Custom value expression editor for the DataUpdateColumn data
            Dim customViewSettings As FENSALIXGridColumnCustomEditorViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorViewSettings)(Me)
            ' The value editor reads the DBColumnName column to know which data source column each
            ' expression targets.
            customViewSettings.Initialise(Me.GridUpdateColumns,
                                          "ValueExpression",
                                          "ValueExpressionType",
                                          "",
                                          "DBColumnName",
                                          Me.DataSource,
                                          True,
                                          Nothing)
            Me.ItemsToDispose.Add(customViewSettings)
        Else
            Me.Text = "Bulk Update"
        End If
    End Sub

    ''' <summary>
    ''' Same guard as the other flag handlers, so a flag change made during loading does not re-run
    ''' the layout.
    ''' </summary>
    Private Sub fldContainsUpdates_ValueChanged(sender As Object, e As EventArgs) Handles fldContainsUpdates.ValueChanged
        If Not Me.IsInitialisingFormForDataRow Then
            If Not Me.DataRow Is Nothing Then
                UpdateFromContainsFiltersAndUpdates()
            End If
        End If
    End Sub

    Private Function GetAvailableColumns() As VallaDor.ICCCAvailableColumnList
        Return Me.DataSource
    End Function

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Me.GridUpdateColumns.Delete()
    End Sub

    ''' <summary>
    ''' Selects row 0 and deletes it until the grid reports no records, so every row is removed one
    ''' at a time through the grid.
    ''' </summary>
    Private Sub btnRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAll.Click
        While Me.GridUpdateColumns.RecordCount > 0
            Me.GridUpdateColumns.Row = 0
            Me.GridUpdateColumns.Delete()
        End While
    End Sub

    ''' <summary>
    ''' Declared WithEvents so OnActionSaved from the modal form reaches the handler below.
    ''' </summary>
    Private WithEvents m_frmActionDataUpdates As FENSALIXActionDataUpdatesForm


    ''' <summary>
    ''' Builds a blank update action on the current data source and a default data view with all
    ''' columns, then opens them in a modal editor. Saving there fires OnActionSaved.
    ''' </summary>
    Private Sub btnNewAction_Click(sender As Object, e As EventArgs) Handles btnNewAction.Click
        Dim DataSourceTable As VallaDor.CCCDataTable = GetDataSourceTable()

        ' Create a default (i.e. blank) DataAction
        Dim ds As VallaDor.FENSALIXActionDataUpdateDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXActionDataUpdateDataSet)()

        ds.InitialiseDataAction(Me.DataSource)
        Dim da As FENSALIXDataUpdateAction = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataUpdateAction)(Me)
        da.Initialise(ds, Nothing, False)

        Dim dv As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataViewDefault(DataSourceTable)
        dv.Columns.AddAllColumns(False, False)

        Me.m_frmActionDataUpdates = New FENSALIXActionDataUpdatesForm
        Me.m_frmActionDataUpdates.Initialise(Nothing,
                                          da,
                                          DataSourceTable,
                                          dv,
                                          "",
                                          True,
                                          False,
                                          False,
                                          False,
                                          False,
                                          True)
        FENSALIXFormOpener.OpenFormModal(Me.m_frmActionDataUpdates, Me.FindForm)
    End Sub

    Private Sub m_frmActionDataUpdates_OnActionSaved(ByVal Sender As Object, ByVal e As FENSALIXActionSavedEventArgs) Handles m_frmActionDataUpdates.OnActionSaved
        Me.fldActionDataUpdateID.ReloadDropDownList()
        ' Reloads first so the new action is in the list, then selects the first update row of the
        ' saved action.
        Me.fldActionDataUpdateID.Value = e.SavedAction.FENSALIX_ActionDataUpdate.Item(0).ActionDataUpdateID
    End Sub

    ''' <summary>
    ''' Returns Nothing when the grid has no current row (Row below 0).
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedDataUpdateColumnRow() As VallaDor.CCC_ActionDataUpdateColumnRow
        Get
            If Me.GridUpdateColumns.Row >= 0 Then
                Return CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(Me.GridUpdateColumns.GetRow), FENSALIX_ActionDataUpdateColumnRow)
            End If

            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Fills a new grid row in three passes: automatic defaults, values linked from the dataset,
    ''' then custom defaults. Custom defaults run last, so they are written last.
    ''' </summary>
    Private Sub GridUpdateColumns_AddingRecord(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridUpdateColumns.AddingRecord
        Dim NewRow As VallaDor.CCC_ActionDataUpdateColumnRow = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(Me.GridUpdateColumns.GetRow), FENSALIX_ActionDataUpdateColumnRow)

        NewRow.Table.AutoDefaultValues(NewRow)
        NewRow.Table.SetLinkedColumnValuesFromDataSet(NewRow)
        NewRow.Table.CustomDefaultValues(NewRow)
    End Sub

    ''' <summary>
    ''' Blocks editing of every column except DBColumnName until a column name is chosen. Also
    ''' blocks ValueExpression while ValueIsNull is True; a null ValueIsNull still allows editing.
    ''' </summary>
    Private Sub GridUpdateColumns_EditingCell(sender As Object, e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridUpdateColumns.EditingCell
        If Not e.Column.DataMember.Equals("DBColumnName") Then
            If Me.SelectedDataUpdateColumnRow Is Nothing OrElse Me.SelectedDataUpdateColumnRow.IsNull("DBColumnName") Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        If e.Column.DataMember = "ValueExpression" Then
            If Me.SelectedDataUpdateColumnRow.ValueIsNull.HasValue Then
                If Me.SelectedDataUpdateColumnRow.ValueIsNull.Value Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub


    Private Sub GridUpdateColumns_CellEdited(sender As Object, e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridUpdateColumns.CellEdited
        ' Reformat date values using the column's text format
        Try
            ' Commits the edit to the bound row first, so the values read below include it.
            Me.GridUpdateColumns.UpdateData()

            Dim CurrentRow As Janus.Windows.GridEX.GridEXRow
            CurrentRow = e.Column.GridEX.CurrentRow

            Dim gridDataRow = CurrentRow.DataRow
            If Not (gridDataRow Is Nothing) Then
                Dim rowview As System.Data.DataRowView = TryCast(gridDataRow, System.Data.DataRowView)
                Dim row As System.Data.DataRow = rowview.Row
                If row IsNot Nothing Then

                    Dim updateColumnRow As VallaDor.CCC_ActionDataUpdateColumnRow = TryCast(row, VallaDor.CCC_ActionDataUpdateColumnRow)
                    If updateColumnRow IsNot Nothing AndAlso updateColumnRow.DBColumnName IsNot Nothing Then
                        Dim ValueExpression As String = updateColumnRow.ValueExpression()
                        If Not FENSALIXBlankLibrary.IsBlank(ValueExpression) Then
                            Dim dsf As ICCCAvailableColumn = GetAvailableColumns.FindByColumnName(updateColumnRow.DBColumnName())
                            Dim fieldType As Type = FENSALIXFieldLibrary.GetFieldType(dsf)
                            ' The field type is matched by its Type name, so only DateTime columns
                            ' are reformatted.
                            If fieldType IsNot Nothing AndAlso fieldType.Name.Equals("DateTime") Then
                                If updateColumnRow.ValueExpressionType.HasValue Then
                                    ' Only hard-coded values are parsed as dates; other expression
                                    ' types are left as typed.
                                    If updateColumnRow.ValueExpressionType = VallaDor.ColumnType.HardCodedValue Then
                                        ' Text that does not convert makes Convert.ToDateTime
                                        ' throw, and the Catch below rethrows it unchanged to the
                                        ' caller.
                                        Dim DefaultDateValue As DateTime = Convert.ToDateTime(ValueExpression)
                                        If Not FENSALIXBlankLibrary.IsBlank(dsf.TextFieldFormat) Then
                                            ' Rewrites the value in the column's own text format,
                                            ' or with Convert.ToString when the column has no
                                            ' format.
                                            updateColumnRow.ValueExpression = DefaultDateValue.ToString(dsf.TextFieldFormat)
                                        Else
                                            updateColumnRow.ValueExpression = Convert.ToString(DefaultDateValue)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub fldContainsFilters_ValueChanged(sender As Object, e As EventArgs) Handles fldContainsFilters.ValueChanged
        If Not Me.IsInitialisingFormForDataRow Then
            If Not Me.DataRow Is Nothing Then
                UpdateFromContainsFiltersAndUpdates()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declared WithEvents so OKCommandExecuted from the modal settings form reaches the handler
    ''' below.
    ''' </summary>
    Private WithEvents m_frmFENSALIXDataViewSettings As FENSALIXDataViewSettings

    ''' <summary>
    ''' Creates a new data view on the cached data source table and opens it in the settings form.
    ''' If the shared option is available, it is ticked and the default view is refreshed before the
    ''' form is shown.
    ''' </summary>
    Private Sub btnNewFilter_Click(sender As Object, e As EventArgs) Handles btnNewFilter.Click
        Dim dv As VallaDor.FENSALIXDataViewDataSet = VallaDor.FENSALIXDataViewDataSet.CreateDataView(GetDataSourceTable())

        Me.m_frmFENSALIXDataViewSettings = New BrivaBex.FENSALIXDataViewSettings
        Me.m_frmFENSALIXDataViewSettings.Initialise(dv,
                                            "",
                                            True,
                                            False,
                                            False,
                                            False,
                                            False,
                                            False,
                                            True,
                                            Nothing,
                                            False,
                                            False,
                                            False)
        If Me.m_frmFENSALIXDataViewSettings.optViewSettingsShared.Enabled Then
            Me.m_frmFENSALIXDataViewSettings.optViewSettingsShared.Checked = True
            Me.m_frmFENSALIXDataViewSettings.UpdateDefaultView()
        End If
        BrivaBex.FENSALIXFormOpener.OpenFormModal(Me.m_frmFENSALIXDataViewSettings, Me.FindForm)
    End Sub

    Private Sub m_frmFENSALIXDataViewSettings_OKCommandExecuted(sender As Object, e As FENSALIXCommandEventArgs) Handles m_frmFENSALIXDataViewSettings.OKCommandExecuted
        Me.fldDataViewID.ReloadDropDownList()
        ' Reloads the dropdown so the new view is listed, then selects it by the DataViewID the
        ' settings form saved.
        Me.fldDataViewID.Value = Me.m_frmFENSALIXDataViewSettings.DataRow.DataViewID
    End Sub
End Class
