' Drives a wizard step where the user edits two data views of a report definition: one applied to
' the data source and one applied to the report. These views cover filters, sort orders and
' conditional formatting, and the step also holds row limits. Each view is exported lazily from
' MyReportDefinition into a cached field and shown as text descriptions. It can be edited or
' browsed in child forms, and is imported back by MergeDataViewsToReport after staged validation.
' Arrival at the step, the child forms and validation coordinate through the definition's changed
' flags: a set report flag drops the cached report view on arrival, and the change handler sets
' the flags again. Moving forward validates and saves; moving back imports without validation.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIXReportBuilderStep_FilterAndSort
	Inherits FENSALIXBaseReportBuilderWizardStep
	Implements ICCCAutoTabOrder

	''' <summary>
	''' Working data source view, exported from the report definition by DataSourceView and written
	''' back only through the Import calls; Nothing means it is re-exported on the next read.
	''' </summary>
	Private m_dstDataSourceDataView As FENSALIXDataViewDataSet
	''' <summary>
	''' Working report-level view; it is also read directly by the aggregate checks in
	''' MergeDataViewsToReport and by the message column setup in BrowseData, which rely on earlier
	''' ReportView reads having filled it.
	''' </summary>
	Private m_dstReportDataView As FENSALIXDataViewDataSet
	''' <summary>
	''' Most recently opened view-settings child form; it is replaced on each BuildView call.
	''' </summary>
	Private m_frmViewSettings As FENSALIXDataViewSettings
	''' <summary>
	''' Most recently opened browse child form; it is replaced on each BrowseData call.
	''' </summary>
	Private m_frmBrowseData As FENSALIXBrowseDataTable
	''' <summary>
	''' The datasource ID shown on the data view FENSALIX_DataView_View rowwill be the same as the Report DataSourceID shown on the Report FENSALIX_Report row
	''' </summary>
	Private Function DoesDataSourceDataViewAndReportDataSourceIDsMatch() As Boolean
		' The IDs are compared only when both cached views exist. If exactly one is cached the
		' result is False; if neither is cached it is True, and DataSourceView then simply exports
		' a fresh copy.
		If m_dstDataSourceDataView Is Nothing AndAlso m_dstReportDataView IsNot Nothing Then
			Return False
		ElseIf m_dstDataSourceDataView IsNot Nothing AndAlso m_dstReportDataView Is Nothing Then
			Return False
		ElseIf m_dstDataSourceDataView Is Nothing AndAlso m_dstReportDataView Is Nothing Then
			Return True
		Else
			' A change to the first report row's DataSourceID makes this False, so the getter
			' discards the cached view.
			Return m_dstDataSourceDataView.GetMainDataViewRow().DataSourceID.Value = MyReportDefinition.Report(0).DataSourceID.Value
		End If
	End Function

	''' <summary>
	''' The datasource ID shown on the data view FENSALIX_DataView_View rowwill be the same as the Report DataSourceID shown on the Report FENSALIX_Report row
	''' </summary>
	Private Function DoesReportDataViewAndReportDataSourceIDsMatch() As Boolean
		' Same null rules as the data source check; only the final comparison differs, using the
		' report view's main row.
		If m_dstDataSourceDataView Is Nothing AndAlso m_dstReportDataView IsNot Nothing Then
			Return False
		ElseIf m_dstDataSourceDataView IsNot Nothing AndAlso m_dstReportDataView Is Nothing Then
			Return False
		ElseIf m_dstDataSourceDataView Is Nothing AndAlso m_dstReportDataView Is Nothing Then
			Return True
		Else
			Return m_dstReportDataView.GetMainDataViewRow().DataSourceID.Value = MyReportDefinition.Report(0).DataSourceID.Value
		End If
	End Function

	''' <summary>
	''' Returns the cached data source view, discarding it when the check above fails and
	''' re-exporting it from the definition whenever the field is Nothing.
	''' </summary>
	Private ReadOnly Property DataSourceView() As FENSALIXDataViewDataSet
		Get

			' CHECK FOR A DATASOURCE MISMATCH
			If Not DoesDataSourceDataViewAndReportDataSourceIDsMatch() Then m_dstDataSourceDataView = Nothing

			If m_dstDataSourceDataView Is Nothing Then
				m_dstDataSourceDataView = MyReportDefinition.ExportViewForReportDataSource(True, False, False)
			End If

			Return m_dstDataSourceDataView
		End Get
	End Property

	''' <summary>
	''' Every read either re-exports the report view or refreshes the cached one from the
	''' definition, so callers see the definition's current state with the view's columns cleared.
	''' </summary>
	Private ReadOnly Property ReportView() As FENSALIXDataViewDataSet
		Get

			' CHECK FOR A DATASOURCE MISMATCH
			If Not DoesReportDataViewAndReportDataSourceIDsMatch() Then m_dstReportDataView = Nothing

			If m_dstReportDataView Is Nothing Then
				' only report columns should be shown in the sort order and formatting dropdowns. On first load make sure that the columns are removed
				'- check all types so that the default filter is exported to the DataViewDataSet
				m_dstReportDataView = MyReportDefinition.ExportViewForReport(True, False, True, True, False)
			Else
                ' Clearing columns on each read also undoes the default columns that BrowseData
                ' adds to this shared view.
                m_dstReportDataView.UpdateDataViewForReport(MyReportDefinition)
                m_dstReportDataView.Columns.Clear()
            End If

            If m_dstReportDataView.SortOrders.Count > 0 Then
                ' Sort rows are made user-editable in the working view; MergeDataViewsToReport
                ' turns the flag off again on the rows imported into the definition.
                For Each sortOrderRow As FENSALIX_DataView_SortOrderExpressionRow In m_dstReportDataView.SortOrders.Select()
                    sortOrderRow.IsUserEditable = True
                Next
            End If

            ' Marks the filter rows as unchanged on every read, so row states only reflect edits
            ' made after this read.
            m_dstReportDataView.Filters.AcceptChanges()
            Return m_dstReportDataView
		End Get
	End Property

	Private Sub SetupControls()
		' Reading the properties here triggers the lazy export or refresh, so each SetupControls
		' call also resynchronises the cached views with the definition.
		Dim dataSourceDataView As FENSALIXDataViewDataSet = DataSourceView
		If dataSourceDataView Is Nothing Then
			txtDataSourceFilter.Text = ""
		Else
            txtDataSourceFilter.Text = dataSourceDataView.GetFilterDescription(False)
        End If

        Dim reportDataView As FENSALIXDataViewDataSet = ReportView
        If reportDataView Is Nothing Then
            txtReportFilter.Text = ""
            txtReportSortOrder.Text = ""
            txtReportConditionalFormatting.Text = ""
        Else
            ' The report filter and conditional formatting descriptions are split over lines with
            ' vbCrLf; the data source filter uses the overload without a separator.
            txtReportFilter.Text = reportDataView.GetFilterDescription(False, vbCrLf)
            txtReportSortOrder.Text = reportDataView.GetSortOrderDescription()
            txtReportConditionalFormatting.Text = reportDataView.GetConditionalFormattingDescription(vbCrLf)
        End If
        btnReportViewBuilder.Image = BrivaBexResourcesLibrary.ViewSettings
        btnDataSourceViewBuilder.Image = BrivaBexResourcesLibrary.ViewSettings
        btnBrowseReportData.Image = BrivaBexResourcesLibrary.Grid
        btnBrowseDataSource.Image = BrivaBexResourcesLibrary.Grid
    End Sub

    Protected Overrides Sub OnWizardStepInitialised(ByVal sender As Object, ByVal e As EventArgs)
        MyBase.OnWizardStepInitialised(sender, e)
        ' Labels change only when the definition has a report row; a message report hides the
        ' conditional formatting panel and collapses its layout row to zero height.
        If MyReportDefinition IsNot Nothing AndAlso MyReportDefinition.Report.Count > 0 Then
            If MyReportDefinition.Report(0).IsMessage Then
                Me.StepName = "Filter and Sort"
                Me.StepDescription = "Apply a Filter and Sort Order to the data source and/or the message data"
                Me.grpReport.Text = "Message Filter / Sort Order"
                Me.pnlConditionalFormat.Visible = False
                Me.TableLayoutPanel1.RowStyles(2).Height = 0
            Else
                Me.StepName = "Filter, Sort and Format Conditions"
                Me.StepDescription = "Apply a Filter, Sort Order and Conditional Formatting to the data source and/or the report data"
                Me.grpReport.Text = "Report Filter / Sort Order / Conditional Format"
                Me.pnlConditionalFormat.Visible = True
            End If
        End If
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' This must run before SetupControls below, so that ReportView re-exports instead of
        ' refreshing the stale cached view.
        If MyReportDefinition.ViewForReportHasChanged Then m_dstReportDataView = Nothing

        MyWizard.SetTextBasedOnWizardTypeFromControl(Me)

        If MyReportDefinition.ReportRow.IsMessage Then

            '--------------------------------------------------------------------------------------------------------------
            ' Disable or enable the Exclude Data button depending on the datasource and whether a primary key is available
            '--------------------------------------------------------------------------------------------------------------
            If (MyReportDefinition.ReportRow.DataSourceID = MyReportDefinition.Report(0).PersonDataSourceID AndAlso
                MyReportDefinition.ReportRow.PersonDataSourceLinkID = Guid.Empty) Then
                ' Hidden when the report reads straight from the person data source with no link
                ' ID set.
                btnExcludeSentData.Visible = False
                btnExcludeSentData.Enabled = True
            Else
                btnExcludeSentData.Visible = True
                ' Enabled only when the definition yields a single primary key column name; Len of
                ' Nothing or of an empty string is 0, which disables the button.
                Dim recipientsPrimaryKey As String = MyReportDefinition.DataSourceDefinition.Columns.FindSinglePrimaryKeyColumnName()
                btnExcludeSentData.Enabled = Len(recipientsPrimaryKey) > 0
            End If

            btnExcludeSentPeople.Visible = True
        Else
            ' Non-message reports hide both exclude buttons.
            btnExcludeSentData.Visible = False
            btnExcludeSentPeople.Visible = False
        End If

        SetupRowLimitControls()


        '--------------------------------------------------------------------------------------------------------------
        ' Set up the labels to show filter, sort and format descriptions
        '--------------------------------------------------------------------------------------------------------------
        SetupControls()

		' now that Queries etc have been built update the view changed value again
		If MyReportDefinition.ViewForReportHasChanged Then MyReportDefinition.ViewForReportHasChanged = False

	End Sub

#Region "Step Validation"
	''' <summary>
	''' True only when IsChart holds True; a null flag counts as False.
	''' </summary>
	Private ReadOnly Property CanSetChartRowLimit() As Boolean
		Get
			Return MyReportDefinition.ReportRow.IsChart.GetValueOrDefault()
		End Get
	End Property
	''' <summary>
	''' True when any one of the listed report-type flags is True, with nulls treated as False.
	''' </summary>
	Private ReadOnly Property CanSetPaperRowLimit() As Boolean
		Get
			With MyReportDefinition.ReportRow
				Return (.IsDocument.GetValueOrDefault OrElse
					.IsEmail.GetValueOrDefault OrElse
					.IsExport.GetValueOrDefault OrElse
					.IsGrid.GetValueOrDefault OrElse
					.IsMessage.GetValueOrDefault OrElse
					.IsPaper.GetValueOrDefault OrElse
					.IsSMS.GetValueOrDefault())
			End With
		End Get
	End Property

	''' <summary>
	''' Copies the stored limits into the text boxes, using DBNull to show an empty box for an unset
	''' limit, and enables each control group only for report types that allow it.
	''' </summary>
	Private Sub SetupRowLimitControls()
		If CanSetPaperRowLimit Then
			If MyReportDefinition.ReportRow.MaxRowLimitForReport.HasValue Then
				txtRowLimitPaper.BindableValue = MyReportDefinition.ReportRow.MaxRowLimitForReport.Value
			Else
				txtRowLimitPaper.BindableValue = DBNull.Value
			End If

			' The tooltip text comes from the column metadata of MaxRowLimitForReport.
			FensalixTooltipRowLimitPaper.Tooltip = MyReportDefinition.Report.MaxRowLimitForReportColumn.DataSourceColumnInfo.DescriptiveText
			lblRowLimitPaper.Enabled = True
			txtRowLimitPaper.Enabled = True
			FensalixTooltipRowLimitPaper.Enabled = True
		Else
			lblRowLimitPaper.Enabled = False
			txtRowLimitPaper.Enabled = False
			FensalixTooltipRowLimitPaper.Enabled = False
		End If
		If CanSetChartRowLimit Then
			If MyReportDefinition.ReportRow.MaxRowLimitForChart.HasValue Then
				txtRowLimitChart.BindableValue = MyReportDefinition.ReportRow.MaxRowLimitForChart.Value
			Else
				txtRowLimitChart.BindableValue = DBNull.Value
			End If

			FensalixTooltipRowLimitChart.Tooltip = MyReportDefinition.Report.MaxRowLimitForChartColumn.DataSourceColumnInfo.DescriptiveText
			lblRowLimitChart.Enabled = True
			txtRowLimitChart.Enabled = True
			FensalixTooltipRowLimitChart.Enabled = True
		Else
			lblRowLimitChart.Enabled = False
			txtRowLimitChart.Enabled = False
			FensalixTooltipRowLimitChart.Enabled = False

		End If

		' Visibility is set here independently of the enabling above; for messages the chart limit
		' is hidden and the paper limit is labelled as the only row limit.
		If MyReportDefinition.Report(0).IsMessage Then
			txtRowLimitChart.Visible = False
			lblRowLimitChart.Visible = False
			FensalixTooltipRowLimitChart.Visible = False
			lblRowLimitPaper.Text = "Row Limit:"
		Else
			txtRowLimitChart.Visible = True
			lblRowLimitChart.Visible = True
			FensalixTooltipRowLimitChart.Visible = True
			lblRowLimitPaper.Text = "Row Limit (Paper):"
		End If
	End Sub

	''' <summary>
	''' Validation is staged. The library checks run only after the view's own Validate passes. The
	''' report view is only checked once the data source view has no errors. Import happens only
	''' when there are no errors; warnings are allowed.
	''' </summary>
	Private Function MergeDataViewsToReport() As FENSALIXBrokenRulesList
		' Merge all data views together and into the report
		Dim ReportRules As New FENSALIXBrokenRulesList
		' If the data source view yields only warnings, the report view is still validated. If it
		' yields an error, the report view rules stay empty and ReportView is not read in this
		' call.
		Dim dataViewDataSourceRules As New FENSALIXBrokenRulesList
		dataViewDataSourceRules.AppendRules(DataSourceView.Validate())
        If dataViewDataSourceRules.IsAllValid Then
            dataViewDataSourceRules.AppendRules(FENSALIXDataViewValidationLibrary.ValidateDataView(True, DataSourceView, True, False, False, False, MyReportDefinition))
        End If
		Dim dataViewRules As New FENSALIXBrokenRulesList
        If dataViewDataSourceRules.IsAllValidAllowWarnings Then
            dataViewRules.AppendRules(ReportView.Validate())
            If dataViewRules.IsAllValid Then
                dataViewRules.AppendRules(FENSALIXDataViewValidationLibrary.ValidateDataView(True, ReportView, True, False, False, False, MyReportDefinition))
            End If
        End If

        ' Report view rules come before data source rules in the returned list.
        ReportRules.AddRange(dataViewRules)
		ReportRules.AddRange(dataViewDataSourceRules)

		' For aggregated reports, every column that a report filter or sort refers to must have
		' ShowByDefault set; captions matching no report column are skipped. Example: a filter on
		' 'Region' whose column has ShowByDefault False adds one error, and a second error if it
		' compares against another such column.
		If MyReportDefinition.Report(0).ReportTypeID = ReportType.Aggregated Then
			For Each filterRow As FENSALIX_DataView_FilterExpressionRow In m_dstReportDataView.Filters
				' check that all columns in the filter are displayed by default
				Dim columnRow As FENSALIX_Report_ColumnRow = MyReportDefinition.Columns.FindByCaption(filterRow.Expression1)
				If columnRow IsNot Nothing AndAlso Not columnRow.ShowByDefault Then
					ReportRules.Add(String.Format("The column '{0}' cannot be used in a report filter or format for aggregate reports because ""show By default"" is not ticked", filterRow.Expression1))
				End If

				' if the filter is comparing to a column - check that all columns in the filter are displayed by default
				If filterRow.Expression2Type = ColumnType.DBColumn Then
					' Expression2 names a column only when its type is DBColumn; other types are
					' not looked up.
					columnRow = MyReportDefinition.Columns.FindByCaption(filterRow.Expression2)
					If columnRow IsNot Nothing AndAlso Not columnRow.ShowByDefault Then
						ReportRules.Add(String.Format("The column '{0}' cannot be used in a report filter for aggregate reports because ""show By default"" is not ticked", filterRow.Expression2))
					End If
				End If
			Next

			For Each sortRow As FENSALIX_DataView_SortOrderExpressionRow In m_dstReportDataView.SortOrders
				' check that all columns in the sort are displayed by default
				Dim columnRow As FENSALIX_Report_ColumnRow = MyReportDefinition.Columns.FindByCaption(sortRow.Caption)
				If columnRow IsNot Nothing AndAlso Not columnRow.ShowByDefault Then
					ReportRules.Add(String.Format("The column '{0}' cannot be used in a report sort for aggregate reports because ""show By default"" is not ticked", sortRow.Caption))
				End If
			Next
		End If

		' Any error blocks the import and leaves the definition's views as they were; warnings
		' still let both views be written back.
		If ReportRules.IsAllValidAllowWarnings Then
			MyReportDefinition.ImportViewForReportDataSource(DataSourceView, True, False, False)
			MyReportDefinition.ImportViewForReport(ReportView, True, False, True, True, False)
            If MyReportDefinition.SortOrders.Count > 0 Then
                ' Clears the edit flag that the ReportView getter set, so stored sort rows are not
                ' user-editable.
                For Each sortRow As FENSALIX_DataView_SortOrderExpressionRow In MyReportDefinition.SortOrders
                    If sortRow.IsUserEditable = True Then sortRow.IsUserEditable = False
                Next
            End If
        End If
		Return ReportRules
	End Function
	''' <summary>
	''' Forward navigation merges with validation and then saves the row limits; backward navigation
	''' imports both views without validation, so edits survive leaving the step.
	''' </summary>
	Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
		If e.Direction = NavigationDirection.Forward Then
			e.BrokenRules.AppendRules(MergeDataViewsToReport)
			' Limits are written even when the merge returned errors; DBNull in a box clears the
			' stored limit, and any other value is converted with CInt.
			If CanSetPaperRowLimit Then
				If txtRowLimitPaper.BindableValue Is DBNull.Value Then
					MyReportDefinition.ReportRow.MaxRowLimitForReport = Nothing
				Else
					MyReportDefinition.ReportRow.MaxRowLimitForReport = CInt(txtRowLimitPaper.BindableValue)
				End If
			End If
			If CanSetChartRowLimit Then
				If txtRowLimitChart.BindableValue Is DBNull.Value Then
					MyReportDefinition.ReportRow.MaxRowLimitForChart = Nothing
				Else
					MyReportDefinition.ReportRow.MaxRowLimitForChart = CInt(txtRowLimitChart.BindableValue)
				End If
			End If
		Else
			' merge until everything is validated
			MyReportDefinition.ImportViewForReportDataSource(DataSourceView, True, False, False)
			MyReportDefinition.ImportViewForReport(ReportView, True, False, True, True, False)
		End If
	End Sub

#End Region

	Private Sub btnDataSourceViewBuilder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDataSourceViewBuilder.Click
		BuildView(DataSourceView, True)
	End Sub

	Private Sub btnReportViewBuilder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReportViewBuilder.Click
		BuildView(ReportView, False)
	End Sub

	''' <summary>
	''' Attached to both kinds of child form. Merging on close writes the edited views back when
	''' they pass validation; the returned rules are discarded here.
	''' </summary>
	Private Sub frmViewSettingsOrBrowseData_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
		MergeDataViewsToReport()
	End Sub

	''' <summary>
	''' Opens the view-settings form on the given working view; the report-only options are switched
	''' on by passing Not IsDataSourceView.
	''' </summary>
	Private Sub BuildView(ByVal view As FENSALIXDataViewDataSet, ByVal IsDataSourceView As Boolean)
		' For a data source view the title gains the source caption, giving for example "Report:
		' Sales   for Data Source: Orders" when the wizard leaves the prefix text unchanged.
		Dim Title As String = MyWizard.SetTextBasedOnWizardTypeFromText("Report: ") & MyReportDefinition.Report(0).ReportName
		If IsDataSourceView Then
			Title &= "   for Data Source: " & MyReportDefinition.GetDataSourceDefinition.DataSourceRow.Caption
		End If

		m_frmViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)
		m_frmViewSettings.ReportViewBelongsTo = Me.MyReportDefinition

        m_frmViewSettings.Initialise(view,
                                    Title,
                                    True,
                                    False, _
                                    Not IsDataSourceView,
                                    False,
                                    False,
                                    Not IsDataSourceView,
                                    False,
                                    Nothing,
                                    True, False, True)
        ' Removing before adding guarantees a single subscription of each handler on the form.
        RemoveHandler m_frmViewSettings.DataViewChanged, AddressOf ReportViewsChangedEventHandler
        AddHandler m_frmViewSettings.DataViewChanged, AddressOf ReportViewsChangedEventHandler
        RemoveHandler m_frmViewSettings.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
        AddHandler m_frmViewSettings.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
        OpenChildForm(m_frmViewSettings)
    End Sub

    Private Sub btnBrowseDataSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseDataSource.Click
        BrowseData(DataSourceView, True)
    End Sub


    Private Sub btnBrowseReportData_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseReportData.Click
        BrowseData(ReportView, False)
    End Sub
    ''' <summary>
    ''' Shows the raw data of a view in a browse form, after first validating the view.
    ''' </summary>
    Private Sub BrowseData(ByVal DataView As FENSALIXDataViewDataSet, ByVal IsDataSourceView As Boolean)
        ' only the data source's data should be shown - never any report columns. Make sure that the reports data is removed
        DataView.Columns.Clear()
        ' Replacing the columns alters the shared cached view; the next ReportView read clears
        ' them again.
        DataView.Columns.AddDefaultColumns()

        ' if we are browsing the data with Live data - then don't show and Snapshot Filters
        Dim UseLive As Boolean = MyReportDefinition.ReportRow.ReportDataToUse = ReportDataToUse.Online
        ' Only the data source view gets the snapshot filter added or removed, depending on
        ' whether the report uses online data.
        If IsDataSourceView Then FENSALIXOfflineDataLibrary.AddOrRemoveFilterOnSnapshotIDAsAppropriate(UseLive, MyReportDefinition.GetDataSourceDefinition(), DataView)
        Dim ValidationRules As FENSALIXBrokenRulesList = DataView.Validate
        ' A failing view shows its messages next to the button that was pressed and opens no form.
        If Not ValidationRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(ValidationRules, ParentForm, If(IsDataSourceView, btnBrowseDataSource, btnBrowseReportData))
            Return
        End If

        m_frmBrowseData = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        If IsDataSourceView Then
			Dim ReportData As FENSALIXReportDataSet = MyReportDefinition.Copy
            m_frmBrowseData.Initialise(ReportData.GetDataSourceDefinition, DataView, UseLive, True, True, True, True, True)
        Else
			' The steps below edit ReportData, not MyReportDefinition: the report view is removed
			' and every criteria row's Expression2 is set to Nothing.
			Dim ReportData As FENSALIXReportDataSet = MyReportDefinition.Copy
			'ensure that the report data doesn't contain any None filter rows 
			ReportData.RemoveViewForReport(True, False, True, True)

			' the args of the report must be available so build the view args using the filter criteria already built

			' Clear out the ExpressionValues so that a folder filter can be associated with the selection page
			Dim rows As FENSALIX_DataView_CriteriaExpressionRow() = ReportData.Criteria.Select
			Dim rowCount As Integer = 0
			' Walks each criteria row by index; with no rows, rowCount already equals Length 0 and
			' the loop body never runs.
			Do Until rowCount = rows.Length
				rows(rowCount).Expression2 = Nothing
				rowCount += 1
			Loop

			' add in extra columns for messaging
			If ReportData.Report(0).IsMessage Then
				' Uses the cached fields directly, which earlier reads of DataSourceView and
				' ReportView have filled.
				ReportData.AddExtraColumnsToMessage(ReportData, m_dstDataSourceDataView, m_dstReportDataView, Guid.Empty)
			End If

			m_frmBrowseData.Initialise(ReportData, DataView, True, True, False, False)
		End If
		RemoveHandler m_frmBrowseData.DataViewChanged, AddressOf ReportViewsChangedEventHandler
		AddHandler m_frmBrowseData.DataViewChanged, AddressOf ReportViewsChangedEventHandler
		RemoveHandler m_frmBrowseData.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
		AddHandler m_frmBrowseData.FormClosed, AddressOf frmViewSettingsOrBrowseData_Closed
		OpenChildForm(m_frmBrowseData)
	End Sub

	''' <summary>
	''' Raised by either child form while editing. It refreshes the descriptions and sets the flag
	''' for the view that changed; the report flag makes the next arrival at this step re-export the
	''' report view.
	''' </summary>
	Private Sub ReportViewsChangedEventHandler(sender As Object, e As FENSALIXViewForReportChangedEventArgs)
		SetupControls()
		If e.IsViewForReport Then
			MyReportDefinition.ViewForReportHasChanged = True
		Else
			MyReportDefinition.ViewForReportDatasourceHasChanged = True
		End If
	End Sub

	Private Sub btnExcludeSentData_Click(sender As Object, e As EventArgs) Handles btnExcludeSentData.Click
		ExcludeMessageData(ColumnType.DataUsedInMessage)
	End Sub

	Private Sub btnExcludeSentPeople_Click(sender As Object, e As EventArgs) Handles btnExcludeSentPeople.Click
		ExcludeMessageData(ColumnType.PersonSentMessage)
	End Sub
	''' <summary>
	''' Adds a NotExists filter keyed to this report's ID to the data source view, then merges
	''' straight away.
	''' </summary>
	Private Sub ExcludeMessageData(ByVal ExcludeExpressionType As ColumnType)
		Dim reportID As Guid = MyReportDefinition.Report(0).ReportID.GetValueOrDefault

		' An unset ReportID gives Guid.Empty, in which case nothing is added and no message
		' appears.
		If reportID <> Guid.Empty Then
			DataSourceView.Filters.AddRow(reportID, FilterOperator.OperatorNotExists, ExcludeExpressionType).IsUserEditable = True
			Dim TextForLabel As String
			If ExcludeExpressionType = ColumnType.PersonSentMessage Then
				TextForLabel = "Added a filter to exclude people that have already been sent this Message"
			Else
				TextForLabel = "Added a filter to exclude records that have already been used to generate this Message"
			End If
			SetupControls()
			MyReportDefinition.ViewForReportDatasourceHasChanged = True
            ' The merge result is ignored; the new filter stays in the working view even if errors
            ' block the import.
            MergeDataViewsToReport()
			FENSALIXMessagePresentation.ShowMessage(TextForLabel, "Added Exclude Filter", Me.FindForm, txtDataSourceFilter, MessageIconType.InfoMessage)
		End If
	End Sub

	''' <summary>
	''' Defaults to AutoBoolean.Never for the interface property and can be set by callers.
	''' </summary>
	Public Property AutoTabOrder As AutoBoolean = AutoBoolean.Never Implements ICCCAutoTabOrder.AutoTabOrder
End Class
