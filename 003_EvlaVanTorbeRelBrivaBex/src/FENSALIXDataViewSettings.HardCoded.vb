Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX

Partial Public Class FENSALIXDataViewSettings
    Inherits FENSALIXDataViewSettingsInner


#Region "Designer Elements"

#End Region

#Region "Command loading"

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    <Category("Commands")> _
    Public Property ImportDataViewCommand() As FENSALIXImportDataViewCommand
        Get
            ' The command is created on first read and marked as a system command. Only the setter
            ' calls SetupSavedViewCommands.
            If m_cmdImportDataView Is Nothing Then
                Dim cmd = FENSALIXObjectFactory.CreateObject(Of FENSALIXImportDataViewCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdImportDataView = cmd
            End If
            Return m_cmdImportDataView
        End Get
        Set(ByVal value As FENSALIXImportDataViewCommand)
            m_cmdImportDataView = value
            SetupSavedViewCommands()
        End Set
    End Property

    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    <Category("Commands")> _
    Public Property ExportDataViewCommand() As FENSALIXExportDataViewCommand
        Get
            If m_cmdExportDataView Is Nothing Then
                Dim cmd = FENSALIXObjectFactory.CreateObject(Of FENSALIXExportDataViewCommand)(Me)
                cmd.IsSystemCommand = True
                m_cmdExportDataView = cmd
            End If
            Return m_cmdExportDataView
        End Get
        Set(ByVal value As FENSALIXExportDataViewCommand)
            m_cmdExportDataView = value
            SetupSavedViewCommands()
        End Set
    End Property

    Protected Friend Overridable Sub DetailsCommand_Execute()

    End Sub

    Public Overrides Function DoesUserHavePermissionToEdit() As Boolean
        'this permission function not used on this view
        Return True
    End Function

#End Region


#Region "Column Selection tab"

    ''' <summary>
    ''' Populate the column selection list
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub SetupColumnSelection()
        ' Nothing on the column tab is set up when column selection is not allowed.
        If m_AllowColumnSelection Then

            'determine if showing columns for chart (in which case we show a bit more, or a report table)
            Dim isReportTable As Boolean
            Dim isChart As Boolean = False
            Dim isBarcodeLabel As Boolean = False

            'based on type of report, enable or disable options
            Dim rptDef = DataSet.GetReportDefinition
            ' Having a report definition means the columns belong to a report table. The chart
            ' flag then controls whether the chart-only columns are visible.
            If Not rptDef Is Nothing Then
                isReportTable = True
                isChart = rptDef.ReportRow.IsChart.GetValueOrDefault
                isBarcodeLabel = rptDef.ReportRow.IsPaper.GetValueOrDefault AndAlso rptDef.ReportRow.PaperDataRegionTypeID.GetValueOrDefault = PaperDataRegion.TableDataRegion
            End If

            'populate the actual datagrid with all currently selected columns
            Dim columnTable = DataSet.Columns
            Dim columnView = grdSelectedColumns.GetView(columnTable)

            'always allowed to include primary key column in view
            columnView.Columns.EnsureColumnIsSelected(True, False, columnTable.CaptionColumn)

            Dim colWidthCol = columnView.Columns.EnsureColumnIsSelected(True, True, columnTable.ColumnWidthColumn)
            colWidthCol.Caption = "Width"
            colWidthCol.ColumnWidth = 45

            ' Totals are offered only for non-report views. Reports get the chart columns instead,
            ' and these stay hidden unless the report is a chart.
            If Not isReportTable Then
                Dim totalCol = columnView.Columns.EnsureColumnIsSelected(True, True, columnTable.ColumnTotalAggregationTypeIDColumn)
                totalCol.Caption = "Total"
                totalCol.ColumnWidth = 50
            Else
                'add columns that only apply to charts
                Dim chartCol = columnView.Columns.EnsureColumnIsSelected(True, True, columnTable.ChartColumnTypeColumn)
                chartCol.IsVisible = isChart

                Dim chartIncludeCol = columnView.Columns.EnsureColumnIsSelected(True, True, columnTable.IncludeInChartColumn)
                chartIncludeCol.IsVisible = isChart
            End If

            'add a column for a fixed column
            Dim isFixedcol = columnView.Columns.EnsureColumnIsSelected(True, False, columnTable.IsFixedColumn)
            isFixedcol.Caption = "Fixed"
            isFixedcol.ColumnWidth = 45

            'order by order
            columnView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, columnTable.DataViewColumnOrderColumn)

            'filter by only visible
            columnView.Filters.SetColumnFilter(columnTable.IsVisibleColumn, True)

            'filter by current data view
            columnView.Filters.SetColumnFilter(columnTable.DataViewIDColumn, DataRow.DataViewID)

            grdSelectedColumns.SetDataSource(columnTable, columnView)


            'set the list of available columns
            Dim listOfDoNotAllocateColumnNames As List(Of String) = FENSALIXDataSetLibrary.GetListOfValuesFromColumnAndRows(Of String)(DataSet.Columns.DataViewColumnNameColumn,
                                                                                DataSet.Columns.SelectVisibleColumns.ToArray)

            GridColumnSelectionAvailableColumns.Initialise(DataSet.GetAvailableColumnList, listOfDoNotAllocateColumnNames, True, GridColumnSelectionAvailableColumns.ChooseByCategory, _
                                                           GetAllowLinkedDataSourceColumns, DataSet)

            'Set default binding ... COULD PUT THIS IN INITIALIZE WHERE THERE IS NO DV.....THIS MAKES IT WORK FOR AVAILABLE OF SORTS
            GridColumnSelectionAvailableColumns.Refresh()

            'determine number of visible columns for frozen columns purpose
            UpdateFrozenColsRange()

            SetupColumnSelection_FrozenColumns()
        End If
    End Sub

    ''' <summary>
    ''' Only NoAccess is refused, so columns with read-only permission can still be allocated.
    ''' </summary>
    Protected Overridable Function CanAllocateColumn(ByVal col As ICCCAvailableColumn) As Boolean
        FENSALIXCheck.CheckNotNothing(col, "col")
        Dim user = FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)
        Dim perms = FENSALIXPermissionsLibrary.GetFieldPermissions(user, col, Nothing)
        Return perms <> FieldPermissions.FieldDataHidden
    End Function

    ''' <summary>
    ''' The user is allocating/unallocating columns in the Column Selection tab
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Friend Overridable Sub ctlAllocColumns_AllocateUnallocate(ByVal sender As Object, ByVal e As FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles ctlAllocColumns.AllocateUnallocate
        SetAsEdited()

        If e.Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow Then

            'store the current row number so we can set where we stayed after
            Dim rowNumber = GridColumnSelectionAvailableColumns.grdSearch.SelectedRowNumber

            Dim cantAllocateCount As Integer = 0

            'allocate selected rows from the available columns to the selected columns
            For Each availRow In GridColumnSelectionAvailableColumns.grdSearch.SelectedRows
                Dim col = CType(availRow, ICCCAvailableColumn)

                If CanAllocateColumn(col) Then
                    Dim selectedCol = DataSet.Columns.EnsureColumnIsSelected(True, False, col)
                    ' Gives the manually added column its place in the column order after it has
                    ' been selected.
                    DataSet.Columns.AdjustDefaultOrderForManuallyAddedColumn(selectedCol)
                Else
                    'count columns that they are not allowed to allocate to view for message purpose
                    cantAllocateCount += +1
                End If

            Next

            'refresh both lists so the visibility / orders are refreshed and moved rows are moved
            'need to do for each FENSALIXDataViewSettings or show error messages for wrong reports views if save graph columns on Data View Settings
            SetupColumnSelection()

            'moves the pointer the to record that is lower in the list view window after deletion to allow for easy multiple deletion
            GridColumnSelectionAvailableColumns.grdSearch.MoveToNearestRow(rowNumber)

            ' For example, if 5 columns are selected and 2 are refused, the message reads "2
            ' column(s) not allocated" and the other 3 are still added.
            If cantAllocateCount > 0 Then
                FENSALIXMessagePresentation.ShowMessage(CStr(cantAllocateCount) & " column(s) not allocated as you don't have permissions to view these columns", _
                                                           "At Least 1 Column not Allocated", Me, ctlAllocColumns, MessageIconType.WarningMessage, MessageType.FadingMessage)
            End If
        Else

            'move boxes allocated back to available columns

            'store the current row number so we can set where we stayed after
            Dim rowNumber = grdSelectedColumns.SelectedRowNumber

            'delete selected records from the choose columns
            Dim deletedFixedColumnName = False
            For Each selRow In grdSelectedColumns.SelectedRows
                If CType(selRow, FENSALIX_DataView_ColumnRow).IsFixed.Value Then
                    deletedFixedColumnName = True
                End If
            Next
            ' The fixed-column message is shown once, before any deletion. The non-fixed rows in
            ' the same selection are still removed below.
            If deletedFixedColumnName Then
                FENSALIXMessagePresentation.ShowMessage("You attempted to remove at least one fixed column from the visible columns list.", _
                                                   "Fixed columns cannot be removed", Me, ctlAllocColumns, MessageIconType.InfoMessage)
            End If
            For Each selRow In grdSelectedColumns.SelectedRows
                Dim dvRow = CType(selRow, FENSALIX_DataView_ColumnRow)
                If Not dvRow.IsFixed.Value Then

                    'Do not set as is visible false if delete as there are problems with doing 
                    'this if multiple columns are deleted.
                    'Column order column could not be found or something

                    dvRow.Delete()
                End If
            Next

            'refresh both lists so the visibility / orders are refreshed and moved rows are moved
            'need to do for each FENSALIXDataViewSettings or show error messages for wrong reports views if save graph columns on Data View Settings
            SetupColumnSelection()


            'moves the pointer the to record that is lower in the list view window after deletion to allow for easy multiple deletion
            grdSelectedColumns.MoveToNearestRow(rowNumber)
        End If

        'determine number of visible columns for frozen columns purpose
        UpdateFrozenColsRange()
    End Sub

    Private Sub GridColumnSelectionAvailableColumns_ColumnDoubleClicked(sender As Object, e As EventArgs) Handles GridColumnSelectionAvailableColumns.ColumnDoubleClicked

        ' Double-clicking reuses the allocate path, so the same permission check and refresh
        ' apply.
        Dim eMove As New FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow)

        ctlAllocColumns_AllocateUnallocate(sender, eMove)
    End Sub

    ''' <summary>
    ''' Allow reordering of selected columns
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ColumnSelectionUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ColumnSelectionUpDown.UpDown
        SetAsEdited()

        ' The column order is recalculated before moving, so the selected rows move against
        ' current order values. Only rows matching IsVisible = True take part.
        DataSet.Columns.RecalculateColumnOrder(False)

        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(grdSelectedColumns.DataGrid, DataSet.Columns.DataViewColumnOrderColumn.ColumnName, e.Direction, "IsVisible = True")

    End Sub

    Private Sub grdSelectedColumns_DataChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSelectedColumns.DataLoading
        'determine number of visible columns for frozen columns purpose
        UpdateFrozenColsRange()
    End Sub

    Private Sub UpdateFrozenColsRange()
        'determine number of visible columns for frozen columns purpose
        Dim numFrozenCol = TryCast(FrozenColumnsFENSALIXField.DataControl, FENSALIXIntegerUpDown)
        If numFrozenCol IsNot Nothing Then
            numFrozenCol.Minimum = 0
            ' Counts every visible row in DataSet.Columns, not only the current data view. For
            ' example, 6 visible columns allow 0 to 6 frozen columns.
            Dim list = DataSet.Columns.Select()
            Dim numVisibleCol As Integer = list.Where(Function(r) r.IsVisible.GetValueOrDefault).Count
            numFrozenCol.Maximum = numVisibleCol
        End If

    End Sub

    Private Sub GridColumnSelection_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles grdSelectedColumns.GridKeyDown
        ' Shift+F1 shows the field information of the selected column. The key is consumed even
        ' when there is no row or no matching available column.
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            Dim col = TryCast(grdSelectedColumns.SelectedRow, FENSALIX_DataView_ColumnRow)
            If col IsNot Nothing Then
                Dim dvCol = DataSet.GetAvailableColumnList.FindByColumnName(col.DataViewColumnName)
                'have to find out the correct current table above, setting it to nothing wont do
                If dvCol IsNot Nothing Then
                    FENSALIXMessagePresentation.ShowFieldInfo(grdSelectedColumns, col.Caption, Nothing, Nothing, dvCol, Nothing, FieldPermissions.FieldEditable, Nothing)
                End If
            End If
            e.Handled = True
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub ShouldSizeColumnstoFitGridFENSALIXField_ValueChanged(sender As Object, e As EventArgs) Handles ShouldSizeColumnstoFitGridFENSALIXField.ValueChanged
        SetupColumnSelection_FrozenColumns()
    End Sub

    Protected Overridable Sub SetupColumnSelection_FrozenColumns()
        ' Skipped until the form is created and while it is initialising for a data row. Frozen
        ' columns are disabled whenever columns are sized to fit the grid.
        If Created AndAlso Not IsInitialisingFormForDataRow Then
            Dim should As Boolean = FENSALIXDataTypeConverter.Convert(Of Boolean)(ShouldSizeColumnstoFitGridFENSALIXField.Value)


            FrozenColumnsFENSALIXField.Enabled = Not should

        End If
    End Sub

    Private Sub grdSelectedColumns_FormattingRow(sender As Object, e As RowLoadEventArgs) Handles grdSelectedColumns.FormattingRow
        'ensure translation for show aggregate function in user terms for ColumnTotalAggregationTypeID

        If e.Row.Table.Columns.Contains("ColumnTotalAggregationTypeID") Then
            Try
                Dim ref = e.Row.Cells("ColumnTotalAggregationTypeID").Value
                ' A blank aggregation shows as empty text. Any other value shows as the
                ' AggregateFunction member name converted to a friendly name.
                If FENSALIXBlankLibrary.IsBlank(ref) Then
                    e.Row.Cells("ColumnTotalAggregationTypeID").Text = ""
                Else
                    Dim reftext = [Enum].GetName(GetType(VallaDor.AggregateFunction), ref)
                    e.Row.Cells("ColumnTotalAggregationTypeID").Text = FENSALIXStringLibrary.ChangeNameToFriendlyName(reftext)
                End If
            Catch ex As Exception
                'this occurs typically when choosing add new column from the selected columns grid and the column is null
            End Try
        End If
    End Sub

#End Region

#Region "Filter Tab"
    Protected Overridable Sub SetupFilter()
        If m_AllowFiltering Then

            ' The filter grid's columns were in its lost design-time layout.
            FENSALIXDataViewSettings_FiltersPanel.AddLostFilterColumns(GridFilter)
            'populate all available filter operators
            LoadFilterOperators()

            ' m_GridAllowReloadData picks server-side SQL filtering over in-memory DataView
            ' filtering. It is also passed to the expression type editor and used by
            ' LoadFilterOperators.
            If m_GridAllowReloadData Then
                lblFilterInfo.Text = "SQL Server filtering"
                tipFilterInfo.Tooltip = "Further help is available for full SQL Server advanced filtering options"
                tipFilterInfo.HelpTopicURL = "01345ce6-ab7a-4210-9dfd-fb4512ef10e7.htm"
            Else
                lblFilterInfo.Text = "ADO.NET in-memory filtering"
                tipFilterInfo.Tooltip = "Further help is available for simple ADO.NET in-memory filtering"
                tipFilterInfo.HelpTopicURL = "f2a177ba-3358-45a7-8b75-6206c11413da.htm"
            End If

            ' A fixed filter cannot be removed from this grid, so the label warns about it before
            ' the filtering mode text.
            If DataSet.Filters.HasPartOfAFixedFilter Then
                lblFilterInfo.Text = "The filter that is part of the applied view is not removable, " & _
                    lblFilterInfo.Text
            End If

            Dim dv As New DataView(DataSet.Filters)
            ' Only user-editable filters of the main data view are listed, in ExpressionOrder.
            ' Filters that are not user editable, such as fixed filters, never appear here.
            dv.RowFilter = DataSet.Filters.IsUserEditableColumn.ColumnName & " = True"
            dv.Sort = DataSet.Filters.ExpressionOrderColumn.ColumnName

            'IF ALREADY SLICED BY THE CURRENT DATA VIEW, DO NOT SHOW IT EXPLICITILY IN THIS GRID ..... like the Primary key of a table and so on.
            dv.RowFilter &= " AND [DataViewID]='" & DataSet.GetMainDataViewRow.DataViewID.ToString & "'"

            GridFilter.SetDataBinding(dv, "")

            Dim availColumns = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorAvailableColumns)(Me)
            availColumns.Initialise(GridFilter, "Expression1", DataSet, Nothing, AvailableColumnPermissionMode.NotMandatory, GetAllowLinkedDataSourceColumns)
            ' The custom editors are registered in ItemsToDispose so they are disposed together
            ' with this form.
            ItemsToDispose.Add(availColumns)

            Dim expressionType = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorExpressionType)(Me)
            expressionType.Initialise(GridFilter, "Expression2Type", "Operator", m_GridAllowReloadData)
            ItemsToDispose.Add(expressionType)

            Dim expression2 = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorViewSettings)(Me)
            expression2.Initialise(GridFilter, "Expression2", "Expression2Type", "Operator", "Expression1", DataSet.GetAvailableColumnList, GetAllowLinkedDataSourceColumns, Nothing, DataSet, ReportViewBelongsTo)
            ItemsToDispose.Add(expression2)

            If EditableCopyOfViewAdvancedDataSource IsNot Nothing Then
                pnlFilterAdvancedPanel.Visible = True
                ' With the advanced panel shown, the filter panel stops 5 pixels above it. For
                ' example, a filter top of 10 and an advanced top of 300 gives a height of 285.
                ' When hidden, the filter panel grows to the advanced panel's bottom: with a
                ' height of 60 it becomes 350.
                pnlFilterPanel.Height = pnlFilterAdvancedPanel.Top - pnlFilterPanel.Top - 5
            Else
                pnlFilterAdvancedPanel.Visible = False
                pnlFilterPanel.Height = pnlFilterAdvancedPanel.Top + pnlFilterAdvancedPanel.Height - pnlFilterPanel.Top
            End If

            UpdateAdvancedFilterText()
        End If
    End Sub

    ''' <summary>
    ''' Perform any setup that applies to all views of a given type apart from reports only
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub SetupItemsThatDoNotApplyToReports()
        Dim isReport = DataSet.GetReportDefinition IsNot Nothing

        ' The size-to-fit option is hidden for report views.
        ShouldSizeColumnstoFitGridFENSALIXField.Visible = Not isReport
    End Sub

    Protected Overridable Sub SetupAdvancedButton()
        'if any advanced filters or joins presented then show always to prevent problems but display filters in one grid.
        If DataSet.Filters.HasAdvancedFilters Then
            btnAdvanced_Click(Me, New EventArgs)
        End If
    End Sub

    Private Sub btnAdvanced_Click(sender As System.Object, e As System.EventArgs) Handles btnAdvanced.Click
        'advanced filter active
        GridFilter.Select()
        btnAdvanced.Enabled = False

        'make the advanced columns appear
        Dim cols = GridFilter.RootTable.Columns
        ' IsAdvancedView is read from the visibility of ExpressionAndOr, so that column must be
        ' shown here for the operator reload below to see the advanced state.
        cols("ExpressionAndOr").Visible = True
        cols("Expression1").Width = 180
        cols("StartBrackets").Visible = True
        cols("Expression2Type").Visible = True
        cols("Expression2").Width = 201
        cols("EndBrackets").Visible = True

        ' Reloads the operators now that IsAdvancedView is True, which can widen the list offered.
        LoadFilterOperators()
    End Sub

    Protected Overridable Sub LoadFilterOperators()
        ' Operators beyond the plain query set are offered only when all three hold: the advanced
        ' columns are showing, the grid reloads its data from the server, and the view does not
        ' belong to a report.
        Dim onlyShowQueryColumns = Not IsAdvancedView OrElse Not m_GridAllowReloadData OrElse DataRow.ReportID.HasValue
        Dim data = FENSALIXMetaData.GetFilterOperators(Not onlyShowQueryColumns)
        Dim grid = CType(GridFilter.DropDowns("FilterOperator"), Janus.Windows.GridEX.GridEX)

        'Set the drop down and default value
        grid.SetDataBinding(data, "")
        BrivaBexStandardAppearanceLibrary.SetStandardGridProperties(grid)
    End Sub

    Protected Overridable ReadOnly Property IsAdvancedView() As Boolean
        Get
            Dim cols = GridFilter.RootTable.Columns
            Return cols("ExpressionAndOr").Visible
        End Get
    End Property

#Region "Filter grid buttons"

    Private Sub btnRemoveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFilter.Click
        SetAsEdited()
        GridFilter.Delete()
    End Sub

    Private Sub btnRemoveAllFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllFilter.Click
        SetAsEdited()

        ' Each Delete moves the next record up to position 0, so the loop keeps selecting row 0
        ' until RecordCount reaches zero.
        Do While GridFilter.RecordCount > 0
            GridFilter.Row = 0
            GridFilter.Delete()
        Loop
    End Sub
#End Region

    Private Sub FilterUpDown_UpDown(ByVal sender As Object, ByVal e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles FilterUpDown.UpDown
        ' Filters are reordered, and the view marked as edited, only when something is selected.
        If GridFilter.SelectedItems.Count > 0 Then
            FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(GridFilter, "ExpressionOrder", e.Direction)
            SetAsEdited()
        End If
    End Sub

    <Browsable(False)> _
    Public ReadOnly Property SelectedFilterRow() As FENSALIX_DataView_FilterExpressionRow
        Get
            ' A Row below 0 means there is no current grid row, so Nothing is returned.
            If GridFilter.Row >= 0 Then
                Return CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridFilter.GetRow), FENSALIX_DataView_FilterExpressionRow)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Private Sub GridFilter_AddingRecord(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridFilter.AddingRecord
        SetAsEdited()

        ' New rows are flagged IsUserEditable because the grid's RowFilter only shows rows where
        ' it is True. Without the flag, a newly added filter would vanish from the grid.
        Dim df = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(GridFilter.GetRow), FENSALIX_DataView_FilterExpressionRow)
        df.Table.CustomDefaultValues(df)
        df.IsUserEditable = True
    End Sub

    Private Sub GridFilter_CellEdited(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs) Handles GridFilter.CellEdited
        SetAsEdited()
        ' Commits the cell edit to the underlying filter row straight away, not when the user
        ' leaves the row.
        GridFilter.UpdateData()
    End Sub

    Private Sub GridFilter_EditingCell(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.EditingCellEventArgs) Handles GridFilter.EditingCell
        'do not allow user to edit column 2 if column 1 doesn't have a value
        Dim op = GridFilter.GetRow.Cells("Operator").Text.ToUpper
        If e.Column.Key.ToString = "Expression2" Then
            ' Expression2 is locked while there is no Expression1, no operator, or a BLANK/NOT
            ' BLANK operator, because none of these has a right-hand side. EXISTS and CUSTOM SQL
            ' operators are exempt because they do not use Expression1.
            If GridFilter.GetRow.Cells("Expression1").Text = "" OrElse op = "" OrElse op.Equals("BLANK") OrElse op.Equals("NOT BLANK") Then
                If Not op.Contains("EXISTS") AndAlso Not op.Contains("CUSTOM SQL") Then
                    e.Cancel = True
                End If

            End If
        End If
        If e.Column.Key.ToString = "Expression2Type" Then
            ' Expression2Type follows the same rule as Expression2, so a value type cannot be
            ' picked for an operand that cannot be entered.
            If (GridFilter.GetRow.Cells("Expression1").Text = "" AndAlso Not op.Contains("EXISTS") AndAlso Not op.Contains("CUSTOM SQL")) OrElse _
                    (GridFilter.GetRow.Cells("Operator").Text = "" OrElse op.Equals("BLANK") OrElse op.Equals("NOT BLANK")) Then
                e.Cancel = True

            End If
        End If
        If e.Column.Key.ToString = "Expression1" Then
            ' EXISTS and CUSTOM SQL conditions carry their whole expression in Expression2, so
            ' Expression1 stays locked for them.
            If op.Contains("EXISTS") OrElse op.Contains("CUSTOM SQL") Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub GridFilter_FormattingRow(ByVal sender As Object, ByVal e As RowLoadEventArgs) Handles GridFilter.FormattingRow
        'set the first and blank line operators to blank
        Dim df = CType(FENSALIXJanusGridExLibrary.FindDataRowForGridRow(e.Row), FENSALIX_DataView_FilterExpressionRow)
        ' The first user-editable filter of the main data view has no condition before it, so its
        ' And/Or cell is blanked. This lookup runs again for every row that is formatted.
        Dim dfFirst = DataSet.Filters.SelectOrderedUserEditable(DataSet.GetMainDataViewRow.DataViewID.Value).FirstOrDefault
        If Not df Is Nothing AndAlso df Is dfFirst Then
            e.Row.Cells("ExpressionAndOr").Text = ""
        End If
        ' An OperatorNone value is displayed as Custom SQL, which is the text the EditingCell
        ' checks match after ToUpper.
        If e.Row.Cells("Operator").Text = "OperatorNone" Then e.Row.Cells("Operator").Text = "Custom SQL"
    End Sub

#End Region

#Region "Advanced Filter for data source"

    Private Sub btnDataSourceView_Click(sender As Object, e As EventArgs) Handles btnDataSourceView.Click
        ' Without an editable copy of the advanced data source, both data source buttons do
        ' nothing.
        If m_viewEditableCopyAdvancedDataSource IsNot Nothing Then
            Dim dlg = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
            Dim fName As String = "Data Source Filter"
            ' A nested settings form edits the copy. The filter text is refreshed only when that
            ' child form closes.
            dlg.Initialise(m_viewEditableCopyAdvancedDataSource, fName, True, False, False, False, False, False, False, Nothing, True, False, GetAllowLinkedDataSourceColumns)

            OpenChildForm(dlg, "DataSourceViewEdit", Nothing)
        End If
    End Sub

    Protected Overridable Sub DataSourceViewEditClosed()
        UpdateAdvancedFilterText()
    End Sub


    Private Sub btnDataSourceBrowse_Click(sender As Object, e As EventArgs) Handles btnDataSourceBrowse.Click
        If m_viewEditableCopyAdvancedDataSource IsNot Nothing Then
            ' Default columns are added to the copy before browsing, so the browse grid has
            ' columns to show.
            m_viewEditableCopyAdvancedDataSource.Columns.AddDefaultColumns()

            Dim isSub1General = False

            Dim dlg = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
            dlg.Initialise(m_viewEditableCopyAdvancedDataSource.GetDataSourceDefinition, m_viewEditableCopyAdvancedDataSource, isSub1General, True, False, False, False, GetAllowLinkedDataSourceColumns)

            OpenChildForm(dlg, "DataSourceViewBrowse", Nothing)
        End If
    End Sub
    Protected Overridable Sub DataSourceViewBrowseClosed()
        UpdateAdvancedFilterText()
    End Sub

    Protected Overridable Sub UpdateAdvancedFilterText()
        If EditableCopyOfViewAdvancedDataSource IsNot Nothing Then
            lblViewForReportDataSourceText.Text = EditableCopyOfViewAdvancedDataSource.GetFilterDescription(False)
        Else
            lblViewForReportDataSourceText.Text = ""
        End If
    End Sub

    Protected Overrides Sub OnChildFormClosed(sender As Object, e As FENSALIXFormClosedEventArgs)
        ' The base handler runs first. The tokens below must match the strings passed to
        ' OpenChildForm.
        MyBase.OnChildFormClosed(sender, e)
        Select Case e.FormOpeningToken
            Case "DataSourceViewEdit"
                DataSourceViewEditClosed()
            Case "DataSourceViewBrowse"
                DataSourceViewBrowseClosed()
        End Select
    End Sub

#End Region

End Class
