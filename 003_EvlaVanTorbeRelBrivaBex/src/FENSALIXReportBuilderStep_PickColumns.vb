Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_PickColumns

    ''' <summary>
    ''' Both column grids get the same custom editor factory, so their aggregation and total type
    ''' lookups leave out the same functions.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler grdReportColumns.CreateGridColumnCustomEditor, AddressOf grd_CreateGridColumnCustomEditor
        AddHandler grdStatColumns.CreateGridColumnCustomEditor, AddressOf grd_CreateGridColumnCustomEditor
    End Sub

#Region " Public Properties "

    ''' <summary>
    ''' This is False whenever the restricted builder feature is on. Otherwise it is True for paper
    ''' or grid reports, and IsGrid is read only when IsPaper is not True because of OrElse. It
    ''' controls the heading and totals panels, the Total Type column, and whether ValidateHeadings
    ''' and ValidateTotals run.
    ''' </summary>
    Public ReadOnly Property ShouldHeadingsAndTotalsBeVisible() As Boolean
        Get
            Return FENSALIXFeatures.RestrictedReportBuilder = False AndAlso (Me.MyReportDefinition.ReportRow.IsPaper.Value = True OrElse Me.MyReportDefinition.ReportRow.IsGrid.Value = True)
        End Get
    End Property

#End Region

#Region " WizardStep Events "

    ''' <summary>
    ''' Binds the column allocate/unallocate control to whichever column grid is active, with the
    ''' same logic as the tab change handler. The heading allocate control is always bound to
    ''' grdHeadings.
    ''' </summary>
    Protected Overrides Sub OnWizardStepInitialised(sender As System.Object, e As System.EventArgs)
        MyBase.OnWizardStepInitialised(sender, e)

        If (Me.ActiveGrid Is Me.grdStatColumns) Then
            Me.ColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, Me.grdStatColumns, True, True)
        Else
            Me.ColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, Me.grdReportColumns, True, True)
        End If
        Me.HeadingColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, grdHeadings, False, True)
    End Sub

    ''' <summary>
    ''' Runs when leaving forward. A column whose expression text does not apply loses both texts. A
    ''' column whose text applies keeps its chart text only when the report is both a chart and a
    ''' paper report, because the empty If branch leaves it alone. Otherwise only the chart text is
    ''' cleared. A null IsChart or IsPaper counts as False.
    ''' </summary>
    Private Sub ClearAllReportColumnExpressionTextIfNotApplicable()
        For Each ReportColumn As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns
            If (ReportColumn.IsReportColumnExpressionTextApplicable) Then
                If (Me.MyReportDefinition.ReportRow.IsChart.GetValueOrDefault() AndAlso Me.MyReportDefinition.ReportRow.IsPaper.GetValueOrDefault()) Then
                Else
                    ReportColumn.ReportColumnExpressionTextChart = Nothing
                End If
            Else
                ReportColumn.ReportColumnExpressionText = Nothing
                ReportColumn.ReportColumnExpressionTextChart = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Prepares the step each time the wizard lands on it. The order matters: the checkboxes are
    ''' set before the aggregated checkbox handler is attached, the grids are bound before the
    ''' preview is built, and the new-page combo gets its data source before LoadHeadingsData sets
    ''' its value.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(sender As System.Object, e As TorbeRel.BrivaBex.WizardArgs)
        'Changed line so that a user can swap between Report and Grouping style in printed paper #5776
        Me.MyReportDefinition.Columns.AllowAutoUpdateColumns = True

        ' A null IsMessage counts as not a message report, so the tab is titled Report Columns.
        Dim IsMessageReport As Boolean = If(MyReportDefinition.Report(0).IsMessage.HasValue, MyReportDefinition.Report(0).IsMessage.Value, False)

        If Me.ShouldHeadingsAndTotalsBeVisible Then
            Me.pnlHeadings.Visible = True
            Me.pnlTotals.Visible = True
            Me.pnlColumns.Panel1Collapsed = False

            ' The columns panel is shrunk by the height of the totals panel so both fit inside
            ' Panel2.
            Me.pnlColumns.Height = Me.pnlPickColumnsInner.Panel2.Height - (Me.pnlTotals.Height)
            Me.StepDescription = "Select columns from the data source for your report. Also specify Headings and Totals for the selected columns."
        Else
            Me.pnlHeadings.Visible = False
            Me.pnlTotals.Visible = False
            Me.pnlColumns.Panel1Collapsed = True
            Me.pnlColumns.Height = Me.pnlPickColumnsInner.Panel2.Height
            Me.StepDescription = "Select columns from the data source for your report."
        End If
        MyWizard.SetTextBasedOnWizardTypeFromControl(Me)

        Dim r As FENSALIX_ReportRow = Me.MyReportDefinition.ReportRow
        ' An aggregated report shows the statistical tab and renames the main tab to Grouping. Any
        ' other report type, or a null type, hides the statistical tab, which also makes
        ' ActiveGrid return grdReportColumns.
        If r.ReportTypeID.HasValue AndAlso r.ReportTypeID.Value = ReportType.Aggregated Then

            chkAggregatedData.Checked = True
            Me.pagStatColumns.TabVisible = True
            Me.pagReportColumns.Text = "Grouping"
        Else
            chkAggregatedData.Checked = False
            Me.pagStatColumns.TabVisible = False

            If (IsMessageReport) Then
                Me.pagReportColumns.Text = "Message Columns"
            Else
                Me.pagReportColumns.Text = "Report Columns"
            End If

        End If
        ' A null CanChangeColumns shows as unchecked. StoreData later writes the checkbox back, so
        ' a null becomes an explicit False.
        Me.chkChangeColumns.Checked = r.CanChangeColumns.GetValueOrDefault()
        r = Nothing

        ' The columns are sorted before any grid or preview is built from them.
        Me.MyReportDefinition.Columns.Sort()

        ' force reload of reportrowdatatype and headingsIDs, otherwise floating point will be displayed as an integer
        Using tx As FENSALIXTransactionScope = MyReportDefinition.CreateTransactionScope()
            ' Every column's data type is refreshed inside one scope, and Complete is called only
            ' after the loop has updated every column.
            For Each column As FENSALIX_Report_ColumnRow In MyReportDefinition.Columns.Select
                Me.MyReportDefinition.Columns.UpdateReportRowDataType(Me.MyReportDefinition.DataSourceDefinition, column)
            Next
            tx.Complete()
        End Using

        SetupCommands()

        SetupGrids()

        'Don't set up the preview when the wizard is only passing through this step
        If (Not e.IsPassingThrough) Then
            ' Lowering and then restoring the width leaves the size unchanged, but the two
            ' assignments put the control through a resize pass after the preview is rebuilt.
            Me.SetupPreviewColumns()
            Me.Width -= 1
            Me.Width += 1
        End If

        ' Attached only here, after chkAggregatedData.Checked was assigned above. Setting the
        ' checkbox from stored data therefore does not run chk_ReportTypeCheckBoxChanged, which
        ' would store data and rebuild the columns.
        AddHandler chkAggregatedData.CheckedChanged, AddressOf chk_ReportTypeCheckBoxChanged

        ArriveAtStep_HeadingsAndTotals()
    End Sub

    ''' <summary>
    ''' When the paper report has no heading, every column's heading level is cleared first. The
    ''' headings grid, the new-page combo and the subtotal maximum then all see no heading levels.
    ''' </summary>
    Private Sub ArriveAtStep_HeadingsAndTotals()
        If (Not Me.MyReportDefinition.ReportRow.PaperHasHeading.GetValueOrDefault()) Then

            For Each column As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns
                column.ReportHeadingLevel = Nothing
            Next column

        End If
        ' Totals are loaded before SetupStartNewPageCombo and LoadHeadingsData, and the combo gets
        ' its data source before LoadHeadingsData assigns its value.
        Me.LoadTotalsData()
        Me.SetUpTotalControls()
        Me.SetupStartNewPageCombo()

        Me.LoadHeadingsData()

        ' The handler that undoes an empty entry in the heading totals box is attached last, after
        ' the stored values were loaded. OnWizardLeaveStep removes it.
        AddHandler Me.HeadingTotalsUpDown.TextChanged, AddressOf HeadingTotalsUpDown_TextChanged
    End Sub

    ''' <summary>
    ''' Cancelling still writes the control states back to the report definition, without validating
    ''' them.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        Me.StoreData()
    End Sub

    ''' <summary>
    ''' Going forward clears each visible column's own rules, then validates the columns, plus
    ''' headings and totals when their panels are shown. Data is stored and per-row custom
    ''' validation runs only when no strict rule broke. Each row's rules are appended to the step's
    ''' list and copied into RowError so the grid can flag the row. Going backward stores data
    ''' without any validation.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            For Each column As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.SelectVisibleOrdered
                column.BrokenRules.Clear()
            Next column

            Me.ValidateStep_Columns(e.BrokenRules)

            If Me.ShouldHeadingsAndTotalsBeVisible Then
                Me.ValidateHeadings(e.BrokenRules)
                Me.ValidateTotals(e.BrokenRules)
            End If

            If (e.BrokenRules.IsAllValidAllowWarnings) Then
                Me.StoreData()
                For Each column As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.SelectVisibleOrdered
                    Me.MyReportDefinition.Columns.CustomValidateRow(column)
                    e.BrokenRules.AppendRules(column.BrokenRules)
                    column.RowError = column.BrokenRules.GetBrokenRulesText()
                Next
            End If
        Else
            Me.StoreData()
        End If
    End Sub

#End Region

#Region " ValidateStep Methods "

    ''' <summary>
    ''' Adds strict rules for an empty selection, a missing Show by Default column, basic column
    ''' problems and repeated captions. In aggregated mode grouping and statistical columns count
    ''' together, so one statistical column and no grouping columns is enough.
    ''' </summary>
    Private Sub ValidateStep_Columns(clnBrokenRules As FENSALIXBrokenRulesList)

        'Check that at least one column has been selected
        If Me.chkAggregatedData.Checked = True Then
            If (Me.grdReportColumns.RecordCount + Me.grdStatColumns.RecordCount) = 0 Then
                clnBrokenRules.Add(Me.MyWizard.SetTextBasedOnWizardTypeFromText("You must select at least one Grouping and/or Statistical Column for the report."), EnforcementLevel.StrictEnforcement)
            End If

        Else
            If Me.grdReportColumns.RecordCount = 0 Then
                clnBrokenRules.Add(Me.MyWizard.SetTextBasedOnWizardTypeFromText("You must select at least one Report Column for the report."), EnforcementLevel.StrictEnforcement)
            End If

        End If

        ' This check runs only when no earlier rule broke. It counts columns with Show by Default
        ' set and no heading level. For example, two columns with Show by Default ticked that are
        ' both headings still give a count of zero and raise the rule.
        If clnBrokenRules.IsAllValid Then
            With MyReportDefinition
                If (.Columns.Select.Where(Function(r) r.ShowByDefault.GetValueOrDefault AndAlso Not r.ReportHeadingLevel.HasValue).Count.Equals(0)) Then
                    clnBrokenRules.Add(Me.MyWizard.SetTextBasedOnWizardTypeFromText("At least one Report Column must have the 'Show by Default' option checked."), EnforcementLevel.StrictEnforcement)
                End If
            End With
        End If

        'let's validate individual columns on screen
        With MyReportDefinition
            ' Any earlier validation errors on the table are cleared before each column's basic
            ' rules are gathered again. The list created on the next declaration is replaced by
            ' the list that ValidateReportColumnBasic returns.
            .Columns.ClearValidationErrors()
            Dim dsds As FENSALIXDataSourceDataSet = .GetDataSourceDefinition()
            For Each column As FENSALIX_Report_ColumnRow In .Columns.Select
                Dim clnColumnBrokenRules As New FENSALIXBrokenRulesList
                clnColumnBrokenRules = .Columns.ValidateReportColumnBasic(dsds, column)
                If Not (clnColumnBrokenRules.IsAllValid) Then
                    For Each rl As FENSALIXBrokenRule In clnColumnBrokenRules
                        clnBrokenRules.Add(rl)
                    Next
                End If
            Next column
        End With

        '#2667 - don't allow two report columns to have identical captions
        Dim arrColumns As FENSALIX_Report_ColumnRow() = MyReportDefinition.Columns.Select()

        ' Compares each pair of columns once, because the inner loop starts at the outer index and
        ' skips it. The comparison ignores case. Captions "Name", "name" and "NAME" form the pairs
        ' (0,1), (0,2) and (1,2), so three rules are added.
        For iColumnIndex1 As Integer = 0 To arrColumns.Length() - 1
            Dim rdfColumn1 As FENSALIX_Report_ColumnRow = arrColumns(iColumnIndex1)

            If rdfColumn1.RowState <> DataRowState.Deleted Then
                For iColumnIndex2 As Integer = iColumnIndex1 To arrColumns.Length - 1
                    Dim rdfColumn2 As FENSALIX_Report_ColumnRow = arrColumns(iColumnIndex2)
                    If (iColumnIndex2 <> iColumnIndex1) AndAlso (String.Equals(rdfColumn1.Caption, rdfColumn2.Caption, StringComparison.OrdinalIgnoreCase)) Then
                        Dim strWarning As String = Me.MyWizard.SetTextBasedOnWizardTypeFromText("The Report Column Caption '" & rdfColumn1.Caption & "' is not unique in this report. Report Column Captions can only appear once in a given report.")
                        clnBrokenRules.Add(strWarning, EnforcementLevel.StrictEnforcement)
                    End If
                Next
            End If
        Next


    End Sub

#End Region

#Region " Data Handling Methods "

    ''' <summary>
    ''' Writes the report type from the aggregated checkbox and the column-change permission, then
    ''' updates the paper heading flag, followed by the heading and totals settings. It runs on
    ''' cancel, on backward moves, after forward validation passes, and before the columns are reset
    ''' when the aggregated checkbox changes.
    ''' </summary>
    Protected Overridable Sub StoreData()
        With Me.MyReportDefinition.ReportRow
            If Me.chkAggregatedData.Checked = True Then
                .ReportTypeID = ReportType.Aggregated
            Else
                .ReportTypeID = ReportType.Standard
            End If

            .CanChangeColumns = Me.chkChangeColumns.Checked
        End With

        MyReportDefinition.UpdatePaperHasHeading()

        StoreHeadingsData()
        StoreTotalsData()
    End Sub

    ''' <summary>
    ''' Returns an empty string when All Columns is chosen. Otherwise it returns the visible DB
    ''' columns' expression texts in display order, each in single quotes, with embedded quotes
    ''' doubled and commas between them. For example, columns A and O'Brien give 'A','O''Brien', and
    ''' a null expression text gives ''.
    ''' </summary>
    Protected Overridable Function GetSelectedColumnsList() As String
        If Me.optAllColumns.Checked Then
            Return ""
        Else
            'Build a string of the field names so they can be used in a sql select statement.
            Dim stbOutput As New System.Text.StringBuilder
            For Each column As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.SelectVisibleOrdered()
                If column.ColumnExpressionType.Value = ColumnType.DBColumn Then
                    If stbOutput.Length > 0 Then stbOutput.Append(",")
                    stbOutput.AppendFormat("'{0}'", If(column.ColumnExpressionText, String.Empty).Replace("'", "''"))
                End If
            Next

            Return stbOutput.ToString
        End If
    End Function

#End Region

#Region " GUI Methods "

    ''' <summary>
    ''' Rebuilds the available column search grid. It does nothing when there is no report row or
    ''' when the report's DataSourceID equals Guid.Empty.
    ''' </summary>
    Protected Overridable Sub SetUpAvailableColumnList()
        With Me.MyReportDefinition
            If .Report.Count > 0 Then
                If (Not .Report(0).DataSourceID.Equals(Guid.Empty)) Then
                    'the user now enters the ones that have not been selected into the report
                    'the ShowAllColumns property which is set in the data source does not
                    'apply here. It applies to whether the user can define a completely new
                    'column.
                    Dim lstColumnExpressions As List(Of String) = Nothing
                    ' With the unused-columns option, the expression texts of the visible DB
                    ' columns already in the report are passed to the search grid. With the other
                    ' option Nothing is passed instead.
                    If Me.optUnusedColumns.Checked Then
                        Dim dvColumns() As FENSALIX_Report_ColumnRow = Me.MyReportDefinition.Columns.SelectVisibleOrdered()
                        Dim selectedcolumns() As FENSALIX_Report_ColumnRow = (From r As FENSALIX_Report_ColumnRow In dvColumns
                                                                         Where r.ColumnExpressionType.GetValueOrDefault = ColumnType.DBColumn).ToArray
                        lstColumnExpressions = FENSALIXDataSetLibrary.GetListOfValuesFromColumnAndRows(Of String)(Me.MyReportDefinition.Columns.ColumnExpressionTextColumn, selectedcolumns)

                    Else
                        lstColumnExpressions = Nothing
                    End If

                    ' The person link is looked up by PersonDataSourceLinkID, and a null ID is
                    ' looked up as the Integer default of zero.
                    Dim dsd As FENSALIXDataSourceDataSet = .DataSourceDefinition
                    Dim dsl_Person As FENSALIX_DataSource_LinkRow = dsd.Links.FindByDataSourceLinkID(.Report(0).PersonDataSourceLinkID.GetValueOrDefault())
                    Me.grdDataSourceColumns.Initialise(dsd, lstColumnExpressions, True, Me.grdDataSourceColumns.ChooseByCategory, True, Nothing, dsl_Person, "Person Data Source")
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' In standard mode one view shows all columns. In aggregated mode the report grid shows rows
    ''' whose aggregation type is None, and the statistical grid shows all other rows with the
    ''' aggregation type column visible. Because both views sit on the same table, changing a row's
    ''' aggregation type moves it between the grids.
    ''' </summary>
    Protected Overridable Sub SetupGrids()
        Me.SetUpAvailableColumnList()
        If Me.chkAggregatedData.Checked = False Then
            Dim tblColumns As FENSALIX_Report_ColumnDataTable = Me.MyReportDefinition.Columns
            Dim dvReportColumns As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblColumns)
            Me.SetupGrids_UpdateView(tblColumns, dvReportColumns, False)
            Me.grdReportColumns.SetDataSource(tblColumns, dvReportColumns)
        Else
            'don't have aggregation types = 0 columns on the statistical column grid
            Dim tblColumns As FENSALIX_Report_ColumnDataTable = Me.MyReportDefinition.Columns
            Dim dvReportColumns As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblColumns)
            Me.SetupGrids_UpdateView(tblColumns, dvReportColumns, False)
            dvReportColumns.Filters.SetColumnFilter(tblColumns.ColumnAggregationTypeIDColumn, AggregateFunction.None)
            Me.grdReportColumns.SetDataSource(tblColumns, dvReportColumns)

            Dim tblColumns2 As FENSALIX_Report_ColumnDataTable = Me.MyReportDefinition.Columns
            Dim dvReportColumns2 As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblColumns2)

            Me.SetupGrids_UpdateView(tblColumns2, dvReportColumns2, True)

            dvReportColumns2.Filters.SetColumnFilter(tblColumns2.ColumnAggregationTypeIDColumn, AggregateFunction.None, FilterOperator.OperatorNotEquals)
            Me.grdStatColumns.SetDataSource(tblColumns2, dvReportColumns2, True)
        End If
        SetupAllocatedReportHeadingGrid()
        ResizeHeadings()
    End Sub

    ''' <summary>
    ''' Configures a column grid's view: key columns, Caption and Show by Default, and with
    ''' IncludeAggregationType a caption narrowed by 25 beside a 70-wide aggregation type column.
    ''' When headings and totals are shown it adds the Total Type column and keeps only rows with a
    ''' blank heading level, so heading columns appear in grdHeadings instead. Hidden columns are
    ''' always filtered out.
    ''' </summary>
    Protected Overridable Sub SetupGrids_UpdateView(t As FENSALIX_Report_ColumnDataTable, v As FENSALIXDataViewDataSet, IncludeAggregationType As Boolean)
        t.HasLoadedData = True

        v.Columns.AddPKColumns()
        'Show these columns:
        v.Columns.EnsureColumnsAreSelected(True, True, t.CaptionColumn, t.ShowByDefaultColumn)
        If IncludeAggregationType Then
            Dim col As FENSALIX_DataView_ColumnRow = v.Columns.EnsureColumnIsSelected(True, True, t.CaptionColumn)
            col.ColumnWidth = col.ColumnWidth - 25
            v.Columns.EnsureColumnIsSelected(True, True, t.ColumnAggregationTypeIDColumn).ColumnWidth = 70
        End If
        If Me.ShouldHeadingsAndTotalsBeVisible Then
            With v.Columns.EnsureColumnIsSelected(True, True, t.ColumnTotalAggregationTypeIDColumn)
                .Caption = "Total Type"
                .ColumnWidth = 50
            End With
            v.Filters.SetColumnFilter(t.ReportHeadingLevelColumn, Nothing, FilterOperator.OperatorIsBlank)
        End If

        v.Filters.SetColumnFilter(t.IsHiddenColumn, False)


        'Add in some read-only column formatting
        Dim vNotStatisticalColumn As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        ' The custom total expression cell is coloured read-only on rows whose total type is not
        ' Custom, including blank. grdReportColumns_ColumnEditing also blocks edits on those rows.
        vNotStatisticalColumn.Filters.SetColumnFilter(t.ColumnTotalAggregationTypeIDColumn, AggregateFunction.Custom, FilterOperator.OperatorNotEqualsAllowBlank)
        v.Formats.AddRow(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell, Nothing, False, False, False, vNotStatisticalColumn, t.ColumnTotalAggregationCustomExpressionTextColumn)

        'Added above line so that not selectable rows remain consistent with normal rows appearance 

        Dim vHideBecauseOfFieldWidth As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        ' Rows with a field width of zero get the read-only colour for both cell and text across
        ' the whole row, because no column name is given.
        vHideBecauseOfFieldWidth.Filters.SetColumnFilter(t.FieldWidthColumn, 0)
        v.Formats.AddRow(BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCell, BrivaBexStandardAppearanceLibrary.ReadOnlyColourGridCellText, False, False, False, vHideBecauseOfFieldWidth, "")


        'Set the default sort order on the column names
        v.SortOrders.SetColumnSortOrder(SortDirection.Ascending, t.ReportColumnOrderColumn)

    End Sub

    ''' <summary>
    ''' Handles both column grids. An edit of the custom total expression is cancelled unless the
    ''' row's total aggregation type is Custom, which matches the read-only colouring set up in
    ''' SetupGrids_UpdateView.
    ''' </summary>
    Private Sub grdReportColumns_ColumnEditing(sender As Object, e As FENSALIXDataRowDataColumnChangingEventArgs) Handles grdReportColumns.ColumnEditing, grdStatColumns.ColumnEditing
        Dim column As FENSALIX_Report_ColumnRow = TryCast(e.Row, FENSALIX_Report_ColumnRow)

        If column IsNot Nothing Then
            Dim t As FENSALIX_Report_ColumnDataTable = column.Table
            If e.Column Is t.ColumnTotalAggregationCustomExpressionTextColumn AndAlso column.ColumnTotalAggregationTypeID.GetValueOrDefault() <> AggregateFunction.Custom Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' After columns move in or out, the available list is rebuilt so the unused-columns option
    ''' reflects the change, and the preview is redrawn.
    ''' </summary>
    Public Sub ColumnAllocateUnallocate_AllocateUnallocate(sender As Object, e As TorbeRel.BrivaBex.FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles ColumnAllocateUnallocate.AllocateUnallocate
        Me.AllocateUnallocateReportColumns(e.Direction)
        SetUpAvailableColumnList()
        Me.SetupPreviewColumns()
    End Sub

    Private Sub ColumnUpDown_UpDown(sender As Object, e As TorbeRel.BrivaBex.FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ColumnUpDown.UpDown
        Me.UpDownReportColumn(e.Direction)
        Me.SetupPreviewColumns()
    End Sub

    ''' <summary>
    ''' Allocating adds each selected data source column to the report, as a statistical column when
    ''' the statistical tab is active. Removing deletes the rows selected in the active grid, after
    ''' confirmation when expression columns are among them. Any memo rejections are shown once at
    ''' the end, and the frozen column maximum then follows the new row count.
    ''' </summary>
    Protected Overridable Sub AllocateUnallocateReportColumns(Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows)
        Dim blnIsStatAllocation As Boolean = False
        If (Me.ActiveGrid Is Me.grdStatColumns) Then
            blnIsStatAllocation = True
        End If

        Dim clnBrokenRules As New FENSALIXBrokenRulesList
        If (Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow) Then

            For Each selAvailColumn As ICCCAvailableColumn In Me.grdDataSourceColumns.grdSearch.SelectedRows()
                ' A string column with no MaxTextLength is treated as memo. It is skipped with a
                ' rule when allocated as statistical, while the other selected columns are still
                ' processed.
                If blnIsStatAllocation AndAlso selAvailColumn.CodeDataType.Equals("System.String", StringComparison.OrdinalIgnoreCase) Then
                    If selAvailColumn.MaxTextLength Is Nothing Then
                        clnBrokenRules.Add(String.Format("Available Data Source Column '{0}' is a Memo Data Type and cannot be used as a statistical column.", selAvailColumn.Caption))
                        Continue For
                    End If
                End If

                With Me.MyReportDefinition.Columns
                    Dim clnColumn As FENSALIX_Report_ColumnRow = .EnsureColumnIsAdded(selAvailColumn, blnIsStatAllocation, True, True, False)
                    ' When the added column is a grouping column, every visible row whose
                    ' aggregation type is not 0 moves down one order place. For example,
                    ' statistical orders 3 and 4 become 4 and 5.
                    If clnColumn.ColumnAggregationTypeID.HasValue AndAlso clnColumn.ColumnAggregationTypeID = AggregateFunction.None Then

                        'push down columns below
                        For Each r As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.SelectVisibleOrdered(.ColumnAggregationTypeIDColumn.ColumnName & "<>" & CByte(0).ToString)
                            r.ReportColumnOrder = r.ReportColumnOrder + 1
                        Next
                    End If
                End With
            Next

        Else
            ' The captions of the selected SQL-only and expression columns are collected first, so
            ' one confirmation lists every expression that would be lost. If the user declines,
            ' nothing is removed.
            Dim stbRemovedExpressionColumns As New System.Text.StringBuilder
            For Each clnColumn As FENSALIX_Report_ColumnRow In Me.ActiveGrid.SelectedRows()
                If clnColumn.ColumnExpressionType.HasValue AndAlso (clnColumn.ColumnExpressionType.Value = ColumnType.SQLOnlyExpressionColumn OrElse clnColumn.ColumnExpressionType.Value = ColumnType.ExpressionColumn) Then
                    stbRemovedExpressionColumns.Append(" - ").AppendLine(clnColumn.Caption)
                End If
            Next

            Dim blnRemoveColumns As Boolean = True
            If stbRemovedExpressionColumns.Length > 0 Then
                blnRemoveColumns = FENSALIXMessagePresentation.ShowAskQuestion("You are about to remove at least one expression column and will lose the expression(s) if you continue, the expression columns are listed below. Really remove all selected columns?" & vbCrLf & vbCrLf & stbRemovedExpressionColumns.ToString, "Remove Columns", Me.FindForm(), Me.ColumnAllocateUnallocate)
            End If

            If (blnRemoveColumns) Then
                For Each clnColumn As FENSALIX_Report_ColumnRow In Me.ActiveGrid.SelectedRows()

                    Me.MyReportDefinition.Columns.RemoveRow(clnColumn)
                Next

                Me.MyReportDefinition.Columns.Sort()
            End If
        End If

        If Not clnBrokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(clnBrokenRules, Me.ParentForm, Me.ActiveGrid)
        End If

        ' The frozen column maximum is set to the table's row count, which includes heading
        ' columns.
        If Me.DefaultFrozenColumnsUpDown.Visible Then
            DefaultFrozenColumnsUpDown.Maximum = MyReportDefinition.Columns.Count
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected rows of the active grid up or down by changing their ReportColumnOrder
    ''' values.
    ''' </summary>
    Protected Overridable Sub UpDownReportColumn(Direction As FENSALIXDataSetLibrary.CCCMoveOrderedRows)
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(Me.ActiveGrid.DataGrid, Me.MyReportDefinition.Columns.ReportColumnOrderColumn.ColumnName, Direction)
    End Sub


    ''' <summary>
    ''' Returns the statistical grid only while its tab is selected. Otherwise it returns the report
    ''' grid, which is always the case when the statistical tab is hidden.
    ''' </summary>
    Protected ReadOnly Property ActiveGrid() As TorbeRel.BrivaBex.FENSALIXWinDataGrid
        Get
            If (Me.tabColumnType.SelectedTab Is Me.pagStatColumns) Then
                Return grdStatColumns
            Else
                Return grdReportColumns
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs together with grdReportColumns_ColumnEditing for the statistical grid. A row whose
    ''' aggregation type is already Custom cannot have that type changed, so statistical expression
    ''' columns keep Custom.
    ''' </summary>
    Private Sub grdStatColumns_ColumnEditing(sender As Object, e As FENSALIXDataRowDataColumnChangingEventArgs) Handles grdStatColumns.ColumnEditing
        If (e.Column.ColumnName = MyReportDefinition.Columns.ColumnAggregationTypeIDColumn.ColumnName) Then
            Dim colCurrentAggregationType As Byte = e.Row(e.Column.ColumnName)
            If (colCurrentAggregationType = AggregateFunction.Custom) Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the preview from the whole report definition each time, then adds heading columns
    ''' before drawing. Most edits, moves and allocations call this.
    ''' </summary>
    Protected Overridable Sub SetupPreviewColumns()
        Me.fensalixReportBuilderColumnPreview1.Initialise(Me.MyReportDefinition)
        '#6548 fensalixReportBuilderColumnPreview to add headings columns
        Me.fensalixReportBuilderColumnPreview1.AddColumnsForHeadings()
        Me.fensalixReportBuilderColumnPreview1.PreviewColumns()
    End Sub

    ''' <summary>
    ''' The aggregation columns take their lists from the aggregate functions, less those the
    ''' report column table leaves out of each list.
    ''' </summary>
    Private Sub grd_CreateGridColumnCustomEditor(ByVal sender As Object, ByVal e As FENSALIXCreateGridColumnCustomEditorEventArgs)
        Dim t As FENSALIX_Report_ColumnDataTable = Me.MyReportDefinition.Columns
        Dim Excluded() As AggregateFunction = Nothing
        ' The aggregation type column leaves out Pivot and CustomSQL, and the total type column
        ' leaves out GroupBy and Pivot. Any other column keeps its default editor because Excluded
        ' stays Nothing.
        If e.EditableColumnName = t.ColumnAggregationTypeIDColumn.ColumnName Then
            Excluded = {AggregateFunction.Pivot, AggregateFunction.CustomSQL}
        ElseIf e.EditableColumnName = t.ColumnTotalAggregationTypeIDColumn.ColumnName Then
            Excluded = {AggregateFunction.GroupBy, AggregateFunction.Pivot}
        End If
        If Excluded IsNot Nothing Then
            Dim editor As FENSALIXGridColumnCustomEditorEnumLookup(Of AggregateFunction) = FENSALIXObjectFactory.CreateObject(Of FENSALIXGridColumnCustomEditorEnumLookup(Of AggregateFunction))(Me)
            editor.Initialise(e.Grid, e.EditableColumnName, Excluded)
            e.EditableColumnCustomEditor = editor
        End If
    End Sub

    ''' <summary>
    ''' Both column grids open the same column properties form, initialised with the report's data
    ''' source definition. grdHeadings_CreateDetailsForm does the same for headings.
    ''' </summary>
    Private Sub grdGrids_CreateDetailsForm(sender As Object, e As TorbeRel.BrivaBex.BrivaBexDetailsFormEventArgs) Handles grdReportColumns.CreateDetailsForm, grdStatColumns.CreateDetailsForm
        Dim columnBuilderStep4 As FENSALIXReportBuilder_ColumnProperties = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ColumnProperties)(Me)
        columnBuilderStep4.Initialise(MyReportDefinition.GetDataSourceDefinition())
        e.DetailsForm = columnBuilderStep4
    End Sub

    ''' <summary>
    ''' A new row added through the report grid has no aggregation type in standard mode and None,
    ''' meaning grouping, in aggregated mode. That choice sets the order slot
    ''' DefaultExpressionColumnValues picks.
    ''' </summary>
    Private Sub grdReportColumns_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdReportColumns.CustomDefaultValues
        Dim column As FENSALIX_Report_ColumnRow = e.Row
        If (Not Me.chkAggregatedData.Checked) Then
            column.ColumnAggregationTypeID = Nothing
        Else
            column.ColumnAggregationTypeID = AggregateFunction.None
        End If
        DefaultExpressionColumnValues(column, False)
    End Sub

    ''' <summary>
    ''' A new statistical row starts as Custom. grdStatColumns_ColumnEditing then stops that type
    ''' from being changed.
    ''' </summary>
    Private Sub grdStatColumns_CustomDefaultValues(sender As Object, e As FENSALIXDataRowEventArgs) Handles grdStatColumns.CustomDefaultValues
        Dim column As FENSALIX_Report_ColumnRow = e.Row
        column.ColumnAggregationTypeID = AggregateFunction.Custom

        DefaultExpressionColumnValues(column, True)
    End Sub

    ''' <summary>
    ''' Picks the order slot from the aggregation type: None takes the next grouping slot, any other
    ''' value the next statistical slot, and no value the end of the report. The new row becomes a
    ''' visible expression column with a blank expression, a width of 100, and an Int32 type for
    ''' statistical rows or String otherwise.
    ''' </summary>
    Private Sub DefaultExpressionColumnValues(row As FENSALIX_Report_ColumnRow, IsStatisticalColumn As Boolean)
        With row
            If .ColumnAggregationTypeID.HasValue Then
                If (.ColumnAggregationTypeID = AggregateFunction.None) Then
                    .ReportColumnOrder = MyReportDefinition.Columns.GetNextGroupByColumnOrder()
                Else
                    .ReportColumnOrder = MyReportDefinition.Columns.GetNextStatisticalColumnOrder()
                End If
            Else
                ' here for auto report wizard generation - if ColumnAggregationTypeID has not been initialised go to the end of the report
                .ReportColumnOrder = MyReportDefinition.Columns.GetNextReportColumnOrder()
            End If
            .ColumnExpressionText = "" 'By default blank instead of null which creates bad expressions and caused the FENSALIX_ReportColumn validation to break
            .Caption = "New Expression Column"
            .ColumnExpressionType = ColumnType.ExpressionColumn
            .LabelSameAsText = True
            If IsStatisticalColumn Then
                .CodeDataType = GetType(Int32).FullName
            Else
                .CodeDataType = GetType(String).FullName
            End If
            .FieldWidth = 100
            .IsHidden = False
        End With
    End Sub

    ''' <summary>
    ''' A data change can add or remove heading levels, so the new-page combo is rebuilt along with
    ''' the preview.
    ''' </summary>
    Private Sub grdReportColumns_DataChanged(sender As Object, e As System.EventArgs) Handles grdReportColumns.DataChanged, grdStatColumns.DataChanged
        Me.SetupPreviewColumns()
        Me.SetupStartNewPageCombo()
    End Sub

    Private Sub optUnusedColumns_CheckedChanged(sender As Object, e As System.EventArgs) Handles optUnusedColumns.CheckedChanged
        ' Created is False until the control has been created, so an option change during
        ' initialisation does not rebuild the grid.
        If Me.Created Then
            SetUpAvailableColumnList()    'refresh components
        End If
    End Sub

    Private Sub grdReportColumns_ValueUpdated(sender As Object, e As FENSALIXDataRowDataColumnChangeEventArgs) Handles grdReportColumns.ValueUpdated, grdStatColumns.ValueUpdated
        Me.SetupPreviewColumns()
    End Sub

    ''' <summary>
    ''' Opens the details form for a column double-clicked in the preview. When the active grid does
    ''' not hold it, the report grid also searches the statistical grid, but only if that tab is
    ''' visible, and switches to the tab first. When the statistical grid is active, the report grid
    ''' is searched without changing tabs.
    ''' </summary>
    Private Sub FensalixReportBuilderColumnPreview1_ColumnDoubleClick(sender As Object, e As FENSALIXReportBuilderColumnPreview.FENSALIXReportColumnEventArgs) Handles fensalixReportBuilderColumnPreview1.ColumnDoubleClick
        ' Check the active grid first, then the other grid.
        'Look for the report column in the default grid
        If (Me.ActiveGrid.FindRow(e.ReportColumn)) Then
            'if we found it
            Me.ActiveGrid.ViewDetailsCommand.Execute(Me.ActiveGrid)
        Else
            If (Me.ActiveGrid Is Me.grdReportColumns) Then
                'didn't find it, do we need to look in the other one (if used in MatchReportColumn, for instance)
                If Me.pagStatColumns.TabVisible AndAlso Me.grdStatColumns.FindRow(e.ReportColumn) Then
                    Me.tabColumnType.SelectedTab = Me.pagStatColumns
                    Me.grdStatColumns.ViewDetailsCommand.Execute(Me.grdStatColumns)
                End If
            Else
                If Me.grdReportColumns.FindRow(e.ReportColumn) Then
                    Me.grdReportColumns.ViewDetailsCommand.Execute(Me.grdReportColumns)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes the arrival setup by removing both handlers added there and switching auto-updating
    ''' of columns off again. Expression texts are cleared only when moving forward.
    ''' </summary>
    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As TorbeRel.BrivaBex.CancelWizardArgs)

        RemoveHandler chkAggregatedData.CheckedChanged, AddressOf chk_ReportTypeCheckBoxChanged

        Me.MyReportDefinition.Columns.AllowAutoUpdateColumns = False

        If (e.Direction = NavigationDirection.Forward) Then
            ClearAllReportColumnExpressionTextIfNotApplicable()
        End If

        RemoveHandler Me.HeadingTotalsUpDown.TextChanged, AddressOf HeadingTotalsUpDown_TextChanged

        MyBase.OnWizardLeaveStep(sender, e)
    End Sub

#Region " chk_ReportTypeCheckChanged "

    ''' <summary>
    ''' StoreData runs first so ReportTypeID already matches the new checkbox state when the columns
    ''' are reset. The Created check keeps this from running during initialisation.
    ''' </summary>
    Private Sub chk_ReportTypeCheckBoxChanged(sender As Object, e As EventArgs)
        If Me.Created Then
            Me.StoreData()
            Me.ResetStepForSelectedDataOption()
            Me.SetupCommands()
        End If
    End Sub

    ''' <summary>
    ''' Turning aggregation off deletes every row whose aggregation type is not None, then clears
    ''' the type on the rest. For example, two grouping and three statistical columns leave two
    ''' standard columns. Turning it on makes every column a grouping column. Each path re-sorts and
    ''' then rebuilds the grids, the commands and the preview.
    ''' </summary>
    Protected Overridable Sub ResetStepForSelectedDataOption()

        If Me.chkAggregatedData.Checked = False Then
            'Remove the statistical columns tab if we are not collecting statistical columns.
            Me.pagStatColumns.TabVisible = False

            If (MyReportDefinition.Report(0).IsMessage.HasValue AndAlso MyReportDefinition.Report(0).IsMessage.Value) Then
                pagReportColumns.Text = "Message Columns"
            Else
                pagReportColumns.Text = "Report Columns"
            End If


            'Remove any aggregation types that might happen when the user is viewing grouped data.
            Dim viewColumns As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MyReportDefinition.Columns)
            viewColumns.Filters.SetColumnFilter(MyReportDefinition.Columns.ColumnAggregationTypeIDColumn, AggregateFunction.None, FilterOperator.OperatorNotEquals)
            'Remove those columns from the collection.
            MyReportDefinition.Columns.RemoveRows(viewColumns)

            For Each clnColumn As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.Select
                clnColumn.ColumnAggregationTypeID = Nothing
            Next
            Me.MyReportDefinition.Columns.Sort()
        Else
            'Make sure that there is a next sub page for statistical columns in the report.
            Me.pagStatColumns.TabVisible = True

            Me.pagReportColumns.Text = "Grouping"

            For Each clnColumn As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.Select
                clnColumn.ColumnAggregationTypeID = AggregateFunction.None
            Next
            Me.MyReportDefinition.Columns.Sort()
        End If

        Me.SetupGrids()
        Me.SetupCommands()

        Me.SetupPreviewColumns()

    End Sub

#End Region

#Region " Commands "

    ''' <summary>
    ''' In standard mode the report grid's new-record button adds an expression column, and the
    ''' add-statistic wizard button is shown on it. In aggregated mode that wizard command is
    ''' hidden, the statistical grid gains the add-percentage button, and each grid's new-record
    ''' command adds its own kind of expression.
    ''' </summary>
    Protected Overridable Sub SetupCommands()
        If (Not Me.chkAggregatedData.Checked) Then
            Me.grdReportColumns.NewRecordCommand = Me.AddExpressionCommand

            Me.AddStatisticByWizardCommand.IsVisible = True 'for visibility toggling later if required
            Me.btnAddStat.Command = Me.AddStatisticByWizardCommand
            Me.grdReportColumns.AddCustomButtons(Me.btnAddStat)
            Me.grdReportColumns.GetCommands(True).Add(Me.btnAddStat.Command)

        Else
            Me.AddStatisticByWizardCommand.IsVisible = False 'for visibility toggling later if required
            Me.btnAddStat.Command = Me.AddStatisticByWizardCommand
            Me.btnAddPercentage.Command = Me.AddPercentageByWizardCommand

            Me.grdStatColumns.GetCommands(True).Add(Me.btnAddPercentage.Command)
            Me.grdStatColumns.AddCustomButtons(Me.btnAddPercentage)

            Me.grdReportColumns.NewRecordCommand = Me.AddGroupByExpressionCommand
            Me.grdStatColumns.NewRecordCommand = Me.AddStatisticalExpressionCommand
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each command property creates its command through the object factory on first read, marks it
    ''' as a system command and caches it. Later reads return the same instance.
    ''' </summary>
    Private WithEvents m_cmdAddExpression As FENSALIXAddReportExpressionCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddExpressionCommand() As FENSALIXAddReportExpressionCommand
        Get
            If (Me.m_cmdAddExpression Is Nothing) Then
                Me.m_cmdAddExpression = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddReportExpressionCommand)(Me)
                Me.m_cmdAddExpression.IsSystemCommand = True
            End If
            Return Me.m_cmdAddExpression
        End Get
    End Property

    Private WithEvents m_cmdAddGroupByExpression As FENSALIXAddGroupByExpressionCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddGroupByExpressionCommand() As FENSALIXAddGroupByExpressionCommand
        Get
            If (Me.m_cmdAddGroupByExpression Is Nothing) Then
                Me.m_cmdAddGroupByExpression = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddGroupByExpressionCommand)(Me)
                Me.m_cmdAddGroupByExpression.IsSystemCommand = True
            End If
            Return Me.m_cmdAddGroupByExpression
        End Get
    End Property

    Private WithEvents m_cmdAddStatExpression As FENSALIXAddStatisticalExpressionCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddStatisticalExpressionCommand() As FENSALIXAddStatisticalExpressionCommand
        Get
            If (Me.m_cmdAddStatExpression Is Nothing) Then
                Me.m_cmdAddStatExpression = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddStatisticalExpressionCommand)(Me)
                Me.m_cmdAddStatExpression.IsSystemCommand = True
            End If
            Return Me.m_cmdAddStatExpression
        End Get
    End Property

    Private m_AddStatisticByWizardCommand As FENSALIXAddStatisticByWizardCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddStatisticByWizardCommand() As FENSALIXAddStatisticByWizardCommand
        Get
            If (Me.m_AddStatisticByWizardCommand Is Nothing) Then
                Me.m_AddStatisticByWizardCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddStatisticByWizardCommand)(Me)
                Me.m_AddStatisticByWizardCommand.IsSystemCommand = True
            End If
            Return Me.m_AddStatisticByWizardCommand
        End Get
    End Property
    ''' <summary>
    ''' The percentage command is fully set up in a local before it is stored, so the field never
    ''' holds a command that is not yet marked as a system command.
    ''' </summary>
    Private m_AddPercentageByWizardCommand As FENSALIXAddPercentageByWizardCommand
    <Category("Commands"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property AddPercentageByWizardCommand() As FENSALIXAddPercentageByWizardCommand
        Get
            If (Me.m_AddPercentageByWizardCommand Is Nothing) Then
                Dim command As FENSALIXAddPercentageByWizardCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXAddPercentageByWizardCommand)(Me)
                command.IsSystemCommand = True
                Me.m_AddPercentageByWizardCommand = command
            End If
            Return Me.m_AddPercentageByWizardCommand
        End Get
    End Property
    ''' <summary>
    ''' The allocate and unallocate arrows are re-bound to the grid on the newly selected tab, so
    ''' columns move to and from the grid the user can see.
    ''' </summary>
    Private Sub tabColumnType_SelectedTabChanged(ByVal sender As Object, ByVal e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabColumnType.SelectedTabChanged
        If (Me.ActiveGrid Is Me.grdStatColumns) Then
            Me.ColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, Me.grdStatColumns, True, True)
        Else
            Me.ColumnAllocateUnallocate.SetAvailableAllocatedGrids(Me.grdDataSourceColumns.grdSearch, Me.grdReportColumns, True, True)
        End If
    End Sub
    ''' <summary>
    ''' Shows Report Column Field Info
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdXColumns_GridKeyDown(sender As Object, e As KeyEventArgs) Handles grdReportColumns.GridKeyDown, grdStatColumns.GridKeyDown
        ' Shift+F1 shows field information for the selected row. The key is marked handled and
        ' suppressed so the grid does no further processing of it.
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            e.Handled = True
            e.SuppressKeyPress = True
            Dim grd As FENSALIXWinDataGrid = TryCast(sender, FENSALIXWinDataGrid)
            Dim rr As FENSALIX_Report_ColumnRow = TryCast(grd.SelectedRow(), FENSALIX_Report_ColumnRow)
            Dim rds As FENSALIXReportDataSet = MyReportDefinition
            If rr IsNot Nothing AndAlso rds IsNot Nothing Then
                FENSALIXMessagePresentation.ShowFieldInfo(grd, rr.Caption, Nothing, Nothing, rr, Nothing, FieldPermissions.FieldDataHidden, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click in the data source grid allocates the selected columns the same way the
    ''' allocate arrow does, then refreshes the available list and preview.
    ''' </summary>
    Private Sub grdDataSourceColumns_DoubleClick(sender As Object, e As System.EventArgs) Handles grdDataSourceColumns.ColumnDoubleClicked
        Me.AllocateUnallocateReportColumns(FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow)

        SetUpAvailableColumnList()
        Me.SetupPreviewColumns()
    End Sub

#End Region

#Region " New Page "

    ''' <summary>
    ''' Used only for paper reports. It builds a two-column table with 0 meaning No New Pages and
    ''' one row for each heading level up to the highest in use, so a highest level of 3 gives 0, 1,
    ''' 2 and 3.
    ''' </summary>
    Protected Overridable Sub SetupStartNewPageCombo()
        If (Me.MyReportDefinition.Report(0).IsPaper.GetValueOrDefault = True) Then
            Me.lblNewPage.Visible = True
            Me.cboStartNewPage.Visible = True

            Dim dsds As FENSALIXDataSourceDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSet)(Me)

            dsds.DataSource.Add_CCC_DataSourceRow("HeadingLevel")
            dsds.Columns.AddColumns(New FENSALIXDataColumn("HeadingLevelID", GetType(Int32)), New FENSALIXDataColumn("Caption", GetType(String)))

            Dim tblHeadings As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(dsds)
            tblHeadings.Rows.Add(New Object() {0, "No New Pages"})

            Dim intReportHeadings As Integer
            ' MAX returns DBNull when no column has a heading level, which leaves only the No New
            ' Pages row.
            Dim objMaxHeadingLevel As Object = Me.MyReportDefinition.Columns.Compute("MAX(" & Me.MyReportDefinition.Columns.ReportHeadingLevelColumn.ColumnName & ")", "")
            If Object.Equals(objMaxHeadingLevel, DBNull.Value) Then
                intReportHeadings = 0
            Else
                intReportHeadings = CInt(objMaxHeadingLevel)
            End If

            For intHeading As Integer = 1 To intReportHeadings
                tblHeadings.Rows.Add(New Object() {intHeading, "Heading Level " & intHeading.ToString})
            Next

            Me.cboStartNewPage.ValueMember = tblHeadings.Columns(0).ColumnName
            Me.cboStartNewPage.DisplayMember = tblHeadings.Columns(1).ColumnName
            Me.cboStartNewPage.DataSource = tblHeadings

            ' Keeps the previously chosen level if it still exists, and otherwise falls back to
            ' the highest level. For example, a choice of 3 when the highest heading is now 2
            ' becomes 2, and with no headings it becomes 0.
            If CBool(tblHeadings.Compute(String.Format("COUNT({0})", tblHeadings.Columns(0).ColumnName), String.Format("{0}={1}", tblHeadings.Columns(0).ColumnName, m_intCurrentNewPageOnHeading))) Then
                Me.cboStartNewPage.Value = m_intCurrentNewPageOnHeading
            Else
                Me.cboStartNewPage.Value = tblHeadings.Compute(String.Format("MAX({0})", tblHeadings.Columns(0).ColumnName), "")
            End If
        Else
            Me.lblNewPage.Visible = False
            Me.cboStartNewPage.Visible = False
        End If
    End Sub

#End Region

#Region " Headings "

#Region " Validation "

    ''' <summary>
    ''' Checks that levels run in order, validates the non-heading columns, then repeats the basic
    ''' per-column checks. A rule is added only if no rule with the same description is already in
    ''' the list, because ValidateStep_Columns added the same basic rules earlier in the forward
    ''' validation path.
    ''' </summary>
    Private Sub ValidateHeadings(ByVal BrokenRules As FENSALIXBrokenRulesList)
        If Not (Me.IsValidHeadingLevels) Then
            BrokenRules.Add("Any Heading Levels defined must start at Level 1 and be consecutive i.e. 1,2,2,3.", EnforcementLevel.StrictEnforcement)
        End If

        Me.MyReportDefinition.Columns.ValidateNonHeadingColumns(BrokenRules)

        With MyReportDefinition
            .Columns.ClearValidationErrors()
            For Each column As FENSALIX_Report_ColumnRow In .Columns.Select
                Dim clnColumnBrokenRules As New FENSALIXBrokenRulesList
                clnColumnBrokenRules = .Columns.ValidateReportColumnBasic(.GetDataSourceDefinition(), column)
                If Not (clnColumnBrokenRules.IsAllValid) Then
                    For Each rl As FENSALIXBrokenRule In clnColumnBrokenRules
                        If Enumerable.Count(BrokenRules, Function(rule) rule.Description = rl.Description) = 0 Then
                            BrokenRules.Add(rl)
                        End If
                    Next
                End If
            Next column
        End With
    End Sub

#End Region

    ''' <summary>
    ''' Heading changes alter which rows the column grids filter in, so all grids are rebuilt before
    ''' the combo, the preview and the subtotal limits. Exceptions from the preview and subtotal
    ''' refresh are swallowed without a message.
    ''' </summary>
    Private Sub HeadingColumn_AllocateUnallocate(ByVal sender As Object, ByVal e As TorbeRel.BrivaBex.FENSALIXAllocateUnallocate.FENSALIXAllocateUnallocateEventArgs) Handles HeadingColumnAllocateUnallocate.AllocateUnallocate
        Me.AllocateUnallocateHeadings(e.Direction)
        Me.SetupGrids()
        Me.SetupStartNewPageCombo()
        Try
            Me.SetupPreviewColumns()
            Me.SetupSubTotals(False)
        Catch ex As Exception
            ' No error message is shown here as the underlying problem (#2210) is fixed and the message was too generic.
        End Try

    End Sub

#Region " cboStartNewPAge "

    ''' <summary>
    ''' Remembers the last new-page level chosen, so SetupStartNewPageCombo can restore it after
    ''' rebinding the combo's data source.
    ''' </summary>
    Private m_intCurrentNewPageOnHeading As Integer = 0

    Private Sub cboStartNewPage_ValueChanged(sender As Object, e As EventArgs) Handles cboStartNewPage.ValueChanged
        m_intCurrentNewPageOnHeading = CInt(cboStartNewPage.Value)
    End Sub

#End Region

    ''' <summary>
    ''' Walks the heading rows in SelectOrdered order. The first level must be 1, and each later
    ''' level must equal the previous one or be one more. For example, 1, 2, 2, 3 passes, while 1, 3
    ''' fails at 3 and 2, 3 fails at the first row. An empty headings grid passes.
    ''' </summary>
    Private Function IsValidHeadingLevels() As Boolean
        If Object.Equals(Me.grdHeadings.RecordCount, 0) Then
            Return True
        End If

        Dim strfilter As String = Me.MyReportDefinition.Columns.ReportHeadingLevelColumn.ColumnName & " <> 0"
        Dim intIndex As Integer = 1
        Dim intHLevel As Integer = 0
        Dim intPreviousHLevel As Integer = 0

        For Each c As FENSALIX_Report_ColumnRow In Me.MyReportDefinition.Columns.SelectOrdered(strfilter)
            intHLevel = c.ReportHeadingLevel.Value
            If intIndex = 1 AndAlso intHLevel <> 1 Then
                Return False
            End If

            If intPreviousHLevel = intHLevel OrElse (intPreviousHLevel + 1) = intHLevel Then
                intPreviousHLevel = intHLevel
            Else
                Return False
            End If
            intIndex += 1
        Next

        Return True
    End Function

    ''' <summary>
    ''' New headings take the current highest level, or 1 when there are none, so they join the last
    ''' group: with levels 1 and 2 in use, new headings get 2. Removing a heading deletes the whole
    ''' column row, not just its level.
    ''' </summary>
    Protected Overridable Sub AllocateUnallocateHeadings(Direction As FENSALIXDataSetLibrary.CCCMoveAllocatedRows)
        If (Direction = FENSALIXDataSetLibrary.CCCMoveAllocatedRows.AllocateSelectedRow) Then
            Dim intHeadingLevel As Byte
            Dim objMaxHeadingLevel As Object = Me.MyReportDefinition.Columns.Compute(String.Format("Max({0})", Me.MyReportDefinition.Columns.ReportHeadingLevelColumn.ColumnName), "")
            If (objMaxHeadingLevel.Equals(DBNull.Value)) Then
                intHeadingLevel = 1
            Else
                intHeadingLevel = CByte(objMaxHeadingLevel.ToString)
            End If

            For Each sr As ICCCAvailableColumn In Me.grdDataSourceColumns.grdSearch.SelectedRows()
                Me.MyReportDefinition.Columns.EnsureColumnIsAdded(sr, False, True, True, False).ReportHeadingLevel = intHeadingLevel
            Next
        Else
            For Each clnColumn As FENSALIX_Report_ColumnRow In Me.grdHeadings.SelectedRows()
                Me.MyReportDefinition.Columns.RemoveRow(clnColumn)
            Next
            Me.MyReportDefinition.Columns.Sort()
        End If
    End Sub


    Protected Overridable Sub Headings_UpDown(sender As Object, e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles HeadingColumnUpDown.UpDown
        ReOrderColumns(Me.grdHeadings.DataGrid, e)
    End Sub

    ''' <summary>
    ''' Moves only whole records within their heading group. The move is abandoned when any selected
    ''' item is not a record, when moving down from the last row, or when the neighbouring row is a
    ''' group header. For example, in the rows Level 1 header, A, B, Level 2 header, C, moving B
    ''' down is blocked.
    ''' </summary>
    Private Sub ReOrderColumns(grd As Janus.Windows.GridEX.GridEX, e As FENSALIXUpDown.FENSALIXUpDownEventArgs)
        Dim lower As Boolean = True
        Dim SelectedItems As Janus.Windows.GridEX.GridEXSelectedItemCollection = grd.SelectedItems

        For Each item As Janus.Windows.GridEX.GridEXSelectedItem In SelectedItems
            If Not (item.RowType = Janus.Windows.GridEX.RowType.Record) Then
                Exit Sub
            End If
        Next item

        If Not (SelectedItems.Count = 0) Then
            If e.Direction = FENSALIXDataSetLibrary.CCCMoveOrderedRows.MoveItemDownList Then

                Dim bottomselected As Integer = SelectedItems(SelectedItems.Count - 1).Position
                If (bottomselected + 1) <= grd.RowCount() - 1 Then
                    If Not (grd.GetRow(bottomselected + 1).RowType = Janus.Windows.GridEX.RowType.Record) Then
                        lower = False
                    End If
                Else
                    lower = False
                End If

            Else
                Dim topselected As Integer = SelectedItems(0).Position
                If Not (grd.GetRow(topselected - 1).RowType = Janus.Windows.GridEX.RowType.Record) Then
                    lower = False
                End If
            End If

            If lower = True Then
                FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(grd, Me.MyReportDefinition.Columns.ReportColumnOrderColumn.ColumnName, e.Direction)
                Me.SetupPreviewColumns()
            End If
        End If


    End Sub

    Private Sub grdHeadings_CreateDetailsForm(sender As Object, e As TorbeRel.BrivaBex.BrivaBexDetailsFormEventArgs) Handles grdHeadings.CreateDetailsForm
        Dim columnBuilderStep4 As FENSALIXReportBuilder_ColumnProperties = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_ColumnProperties)(Me)
        columnBuilderStep4.Initialise(MyReportDefinition.GetDataSourceDefinition())
        e.DetailsForm = columnBuilderStep4
    End Sub

    Private Sub grdHeadings_DataChanged(sender As Object, e As EventArgs) Handles grdHeadings.DataChanged
        Me.SetupPreviewColumns()
        Me.SetupStartNewPageCombo()
        Me.SetupSubTotals(False)
        ResizeHeadings()
    End Sub

    Private Sub grdHeadings_SelectedRowChanged(sender As Object, e As EventArgs) Handles grdHeadings.SelectedRowChanged
        If Me.grdHeadings.RecordCount = 0 Then
            Me.SetupPreviewColumns()
            Me.SetupStartNewPageCombo()
            Me.SetupSubTotals(False)
        End If
    End Sub

    Private Sub grdHeadingsInner_CellUpdated(sender As Object, e As EventArgs) Handles grdHeadingsInner.CellUpdated
        Me.SetupPreviewColumns()
        Me.SetupStartNewPageCombo()
        Me.SetupSubTotals(False)
    End Sub
    ''' <summary>
    ''' Grows the headings splitter to fit the rows but never shrinks it. For example, three rows
    ''' need 3 × 29 + 28 = 115, so the splitter moves to 148 only when Panel1 is shorter than 148.
    ''' </summary>
    Private Sub ResizeHeadings()
        Dim TotalRows As Integer = Me.grdHeadings.DataGrid.RowCount
        If TotalRows > 0 Then
            Dim MaxSize As Integer = (TotalRows * 29) + 28
            If Me.pnlColumns.Panel1.Height < 33 + MaxSize Then
                Me.pnlColumns.SplitterDistance = 33 + MaxSize
            End If

        End If
    End Sub
    ''' <summary>
    ''' Holds the headings grid's inner GridEX so its CellUpdated event can be handled. It is set
    ''' each time SetupAllocatedReportHeadingGrid runs.
    ''' </summary>
    Private WithEvents grdHeadingsInner As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' The headings view keeps only rows whose heading level is filled in, which is the opposite of
    ''' the column grids' filter. It sorts them by column order and groups them by level.
    ''' </summary>
    Private Sub SetupAllocatedReportHeadingGrid()
        Dim t As FENSALIX_Report_ColumnDataTable = Me.MyReportDefinition.Columns
        t.HasLoadedData = True

        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)

        v.Columns.AddPKColumns()
        'Show these columns:
        v.Columns.EnsureColumnIsSelected(True, True, t.CaptionColumn)
        v.Columns.EnsureColumnIsSelected(True, True, t.ReportHeadingLevelColumn).ColumnWidth = 100
        v.Filters.SetColumnFilter(t.ReportHeadingLevelColumn, Nothing, FilterOperator.OperatorNotIsBlank)
        v.SortOrders.SetColumnSortOrder(SortDirection.Ascending, t.ReportColumnOrderColumn, False)

        Me.grdHeadings.UseJanusBuiltInColumnResize = True
        Me.grdHeadings.SetDataSource(t, v)
        FENSALIXJanusGridExLibrary.SetupGridExGroup(Me.grdHeadings.DataGrid, True, t.ReportHeadingLevelColumn.ColumnName, False)
        Me.grdHeadingsInner = Me.grdHeadings.DataGrid
    End Sub

    Private Sub StoreHeadingsData()
        Me.MyReportDefinition.UpdatePaperHasHeading()

        With Me.MyReportDefinition.ReportRow
            ' The combo value goes through CInt, so the stored page-break level is the chosen
            ' heading level or 0 for No New Pages.
            .PaperStartNewPageOnHeading = CInt(Me.cboStartNewPage.Value)
        End With
    End Sub

    ''' <summary>
    ''' A stored level is shown and remembered. A null stored level shows No New Pages but leaves
    ''' the remembered level unchanged.
    ''' </summary>
    Private Sub LoadHeadingsData()
        With Me.MyReportDefinition.Report(0)

            If (.PaperStartNewPageOnHeading.HasValue) Then
                Me.cboStartNewPage.Value = .PaperStartNewPageOnHeading
                Me.m_intCurrentNewPageOnHeading = .PaperStartNewPageOnHeading.Value
            Else
                Me.cboStartNewPage.Value = 0
            End If
        End With
    End Sub

    Private Sub grdHeadings_GridKeyDown(sender As Object, e As KeyEventArgs) Handles grdHeadings.GridKeyDown
        If e.Shift AndAlso e.KeyCode = Keys.F1 Then
            e.Handled = True
            e.SuppressKeyPress = True

            Dim grd As FENSALIXWinDataGrid = TryCast(sender, FENSALIXWinDataGrid)
            Dim rr As FENSALIX_Report_ColumnRow = TryCast(grd.SelectedRow(), FENSALIX_Report_ColumnRow)
            Dim rds As FENSALIXReportDataSet = MyReportDefinition
            If rr IsNot Nothing AndAlso rds IsNot Nothing Then
                FENSALIXMessagePresentation.ShowFieldInfo(grd, rr.Caption, Nothing, Nothing, rr, Nothing, FieldPermissions.FieldDataHidden, Nothing)
            End If
        End If
    End Sub

#End Region

#Region " Totals "

    ''' <summary>
    ''' True as soon as any column has a total aggregation type, including heading columns.
    ''' </summary>
    Private ReadOnly Property HasAnyTotalColumnsDefined As Boolean
        Get
            Dim c As FENSALIX_Report_ColumnRow() = Me.MyReportDefinition.Columns.Select
            For index As Integer = 0 To c.Length() - 1
                If c(index).ColumnTotalAggregationTypeID.HasValue Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Subtotal controls appear only on paper reports. When they are hidden, subtotals are
    ''' unchecked and the frozen-columns label and box move left into the empty space.
    ''' </summary>
    Private Sub SetUpTotalControls()
        ' Totals are enabled even when there are no defined headings, otherwise users
        ' can't select the default frozen columns and heading totals
        Me.chkShowSubTotals.Visible = Me.MyReportDefinition.Report(0).IsPaper.Value
        Me.HeadingTotalsUpDown.Visible = Me.chkShowSubTotals.Visible
        Me.DatabaseInfoTooltip.Visible = Me.chkShowSubTotals.Visible

        If Not (Me.chkShowSubTotals.Visible) Then
            Me.chkShowSubTotals.Checked = False
            Me.lblDefaultFrozenColumns.Location = New Point(120, 8)
            Me.DefaultFrozenColumnsUpDown.Location = New Point(241, 4)
        Else
            Me.lblDefaultFrozenColumns.Location = New Point(320, 8)
            Me.DefaultFrozenColumnsUpDown.Location = New Point(445, 4)
        End If


    End Sub

    ''' <summary>
    ''' With no total columns, grand totals are stored as off and the heading totals level as 0,
    ''' whatever the checkboxes show. Frozen columns are stored as 0 when their control is hidden.
    ''' </summary>
    Private Sub StoreTotalsData()
        With Me.MyReportDefinition.Report(0)
            If (Me.HasAnyTotalColumnsDefined) Then
                .PaperHasGrandTotals = Me.chkShowGrandTotals.Checked
                If chkShowSubTotals.Checked Then
                    .PaperShowTotalsOnHeading = HeadingTotalsUpDown.Value
                Else
                    .PaperShowTotalsOnHeading = 0
                End If

            Else
                .PaperHasGrandTotals = False
                .PaperShowTotalsOnHeading = 0
            End If

            If Me.DefaultFrozenColumnsUpDown.Visible Then
                .DefaultFrozenColumns = Me.DefaultFrozenColumnsUpDown.Value
            Else
                .DefaultFrozenColumns = 0
            End If
        End With
    End Sub

    Private Sub HeadingTotalsUpDown_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' An emptied heading totals box is undone back to its previous text, so the control never
        ' keeps a blank value.
        If Me.HeadingTotalsUpDown.TextLength = 0 Then
            Me.HeadingTotalsUpDown.Undo()
        End If
    End Sub

    ''' <summary>
    ''' The heading totals range runs from 1 up to the highest heading level, or 1 when there are no
    ''' headings. When loading, a stored level above that maximum is clamped: stored 4 with maximum
    ''' 2 shows 2, and any failure while assigning falls back to 1. Stored frozen columns are
    ''' applied only when above zero.
    ''' </summary>
    Private Sub SetupSubTotals(LoadData As Boolean)
        With Me.MyReportDefinition.Report(0)
            Dim objMaxLevel As Object = Me.MyReportDefinition.Columns.Compute("MAX(" & Me.MyReportDefinition.Columns.ReportHeadingLevelColumn.ColumnName & ")", "")
            If objMaxLevel Is DBNull.Value Then
                Me.HeadingTotalsUpDown.Maximum = 1
            Else
                Me.HeadingTotalsUpDown.Maximum = CInt(objMaxLevel)
            End If
            Me.HeadingTotalsUpDown.Minimum = 1


            If (LoadData) Then

                Me.chkShowSubTotals.Checked = ((.PaperShowTotalsOnHeading.HasValue) AndAlso (.PaperShowTotalsOnHeading.Value > 0))
                If Me.chkShowSubTotals.Checked Then
                    Try
                        If (.PaperShowTotalsOnHeading.Value > Me.HeadingTotalsUpDown.Maximum) Then
                            Me.HeadingTotalsUpDown.Value = Me.HeadingTotalsUpDown.Maximum
                        Else

                            Me.HeadingTotalsUpDown.Value = .PaperShowTotalsOnHeading.Value
                        End If
                    Catch ex As Exception
                        Me.HeadingTotalsUpDown.Value = Me.HeadingTotalsUpDown.Minimum
                    End Try
                End If

                If DefaultFrozenColumnsUpDown.Visible Then
                    If .DefaultFrozenColumns.HasValue Then
                        If .DefaultFrozenColumns.Value > 0 Then
                            Me.DefaultFrozenColumnsUpDown.Value = .DefaultFrozenColumns.Value
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Grand totals come straight from the stored flag, then the subtotal and frozen column
    ''' controls are loaded from the report row.
    ''' </summary>
    Private Sub LoadTotalsData()
        With Me.MyReportDefinition.Report(0)
            Me.chkShowGrandTotals.Checked = .PaperHasGrandTotals.Value
            SetupSubTotals(True)
        End With
    End Sub

    ''' <summary>
    ''' Adds each column's total rules, then checks the totals settings against each other. Ticking
    ''' totals without any total column, or having total columns with both boxes unticked, breaks a
    ''' strict rule. Heading subtotals with no headings only warn.
    ''' </summary>
    Private Sub ValidateTotals(ByVal BrokenRules As FENSALIXBrokenRulesList)
        With Me.MyReportDefinition
            Dim dsds As FENSALIXDataSourceDataSet = .GetDataSourceDefinition()
            For Each rdfColumn As FENSALIX_Report_ColumnRow In .Columns.Select
                BrokenRules.AppendRules(.Columns.ValidateReportColumnTotals(dsds, rdfColumn))
            Next
        End With

        If Not (Me.chkShowGrandTotals.Checked OrElse Me.chkShowSubTotals.Checked) Then
            If (Me.HasAnyTotalColumnsDefined) Then
                BrokenRules.Add("You have chosen to not add Grand Totals or Sub Totals but have specified total columns. Please either remove the Total Type to all columns or tick ""Grand Totals"" and/or ""Heading Sub Totals""", EnforcementLevel.StrictEnforcement)
            End If
        ElseIf Not (Me.HasAnyTotalColumnsDefined) Then
            BrokenRules.Add("You have chosen to add Grand Totals or Sub Totals but have not specified total columns. Please either select a Total Type to one or more columns or untick ""Grand Totals"" and ""Heading Sub Totals""", EnforcementLevel.StrictEnforcement)
        End If

        If (Me.chkShowSubTotals.Checked) Then
            Dim c As FENSALIX_Report_ColumnRow() = Me.MyReportDefinition.Columns.Select
            If (c.Where(Function(r) r.ReportHeadingLevel.HasValue).Count = 0) Then
                BrokenRules.Add("Heading Sub Totals aren't relevant as no headings have been defined", EnforcementLevel.WarningEnforcement)
            End If


        End If

        ' This is strict so the report view never gets asked to freeze more columns than the table
        ' holds: for example, a value of 5 with 4 columns fails.
        If Me.DefaultFrozenColumnsUpDown.Visible AndAlso Me.DefaultFrozenColumnsUpDown.Value > 0 AndAlso Me.DefaultFrozenColumnsUpDown.Value > Me.MyReportDefinition.Columns.Count Then
            'has to happen else might break display when viewing report
            BrokenRules.Add("Can't have Default Frozen Columns > Actual Count of columns visible in Report", EnforcementLevel.StrictEnforcement)

        End If

    End Sub

#End Region

End Class
