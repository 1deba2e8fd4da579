' Fills the views and info tabs of a data view settings dialog: the default-views grid, the
' saved-view choice and its tooltip, applying a chosen view to ViewPicker, and the info page
' describing the data source, report, filters and screen context. SetupSavedDefaultViewsList
' builds a filtered and sorted view of default-view rows behind a permission check, and is rebuilt
' by the user combo and context checkbox once m_HasBeenSetup is True. SelectedDataViewID and
' SelectedDataViewName read from whichever tab page is selected, and ApplySelectedView passes them
' to ViewPicker before closing the form with OK. Picking a saved view loads its data set to set
' the load/save checkboxes and build a tooltip through GetViewText.
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXDataViewSettings
	Inherits CCCDataViewSettingsInner

#Region " Advanced Dataviews Tab "
#Region " Populate "
	Protected Friend Overridable Sub SetupSavedDefaultViewsList()

		' Make sure the data has been cached for the system screens
		DataSet.GetReportDefinition()

		' For now only allow access to managing default view settings if the user has the allow MANAGEDEFAULTVIEWS permission
		Dim blnFoundDefaultViewPermission As Boolean = CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), "ManageDefaultViews", "Allow", "Action", True)
		' Without the permission, the grid and user tooltip are hidden and an explanatory label is
		' shown instead, and no default-view data is bound at all.
		If Not blnFoundDefaultViewPermission Then
			grdDefaultViews.Visible = False
			UserToFilterForDefaultViewFensalixTooltip.Visible = False
			lblDefaultViewsPermission.Visible = True
		Else
			grdDefaultViews.Visible = True
			UserToFilterForDefaultViewFensalixTooltip.Visible = True
			lblDefaultViewsPermission.Visible = False
			Dim datCCCDefaultViews As CCC_DataView_DefaultViewDataTable = CCCObjectFactory.CreateObject(Of CCC_DataView_DefaultViewDataTable)(Me)

			Dim odv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(datCCCDefaultViews)
			odv.Columns.AddAllColumns()
			' The returned column object is used to widen the name column to 300; the five flag
			' columns that follow are selected at their default width.
			odv.Columns.EnsureColumnIsSelected(True, False, datCCCDefaultViews.DataViewNameColumn).ColumnWidth = 300
			odv.Columns.EnsureColumnsAreSelected(True, False, _
				datCCCDefaultViews.AppliesToColumn, _
				datCCCDefaultViews.ViewContextColumn, _
				datCCCDefaultViews.IsSharedDefaultViewColumn, _
				datCCCDefaultViews.IsSharedViewColumn, _
				datCCCDefaultViews.IsFixedColumn)

			' The view is new on every call, so this drops whatever non-user expressions it starts
			' with, leaving the data source, report and user filters below as the only non-user
			' restrictions.
			odv.Filters.RemoveAllNonUserExpressions()
			Dim guiDataSourceID As Guid = DataRow.DataSourceID.GetValueOrDefault()
			odv.Filters.SetColumnFilter(datCCCDefaultViews.DataSourceIDColumn, guiDataSourceID)
			' With a report ID, only default views for that report are listed; without one, only
			' rows whose ReportID is blank, so report-specific defaults stay off a plain data
			' source.
			If DataRow.ReportID IsNot Nothing Then
				odv.Filters.SetColumnFilter(datCCCDefaultViews.ReportIDColumn, DataRow.ReportID)
			Else
				odv.Filters.SetColumnFilter(datCCCDefaultViews.ReportIDColumn, Nothing, FilterOperator.OperatorIsBlank)
			End If

			' Rows are grouped by the shared-default flag first and ordered by name within each
			' group.
			odv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, datCCCDefaultViews.IsSharedDefaultViewColumn)
			odv.SortOrders.SetColumnSortOrder(SortDirection.Ascending, datCCCDefaultViews.DataViewNameColumn)

			' Apply current screen filter
			Dim strCurrentScreen As String = ""
			' strCurrentScreen stays empty unless the checkbox is ticked, and is only used by
			' AddFiltersForUser on the linked user query below.
			If chkFilterForCurrentContextOnlyDefaultViews.Checked = True Then
				strCurrentScreen = Me.m_ContextName
			End If

			' Include current user in the list
			Dim odr As CCC_SystemUserRow
			' When no user is selected, neither the linked user filter nor the SystemUserID filter
			' is added, so the grid lists every default view for this data source and report, and
			' the user tooltip is hidden at the end.
			odr = cboSelectedUserID.GetSelectedRow(Of CCC_SystemUserRow)()
			If odr IsNot Nothing Then
				' The filtering for the current screen conditions must just apply to the saved views which the selected user is allowed to use themselves
				' (it must not apply to all of the views in which the filter is linked through the next 'With odvViewForSelectedUser.Filters')
				Dim datDataViewsForSelectedUser As CCC_DataViewDataTable = CCCObjectFactory.CreateObject(Of CCC_DataViewDataTable)()
				' A second query over saved data views for the same data source; AddFiltersForUser
				' then narrows it to the views the selected user may use.
				Dim odvViewForSelectedUser As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(datDataViewsForSelectedUser)
				odvViewForSelectedUser.Columns.EnsureColumnsAreSelected(False, False, datDataViewsForSelectedUser.ViewPermissionNameColumn)
				odvViewForSelectedUser.Filters.SetColumnFilter(datDataViewsForSelectedUser.DataSourceIDColumn, guiDataSourceID)
				odvViewForSelectedUser.Filters.SetColumnFilter(datDataViewsForSelectedUser.IsSavedViewColumn, True)
				datDataViewsForSelectedUser.AddFiltersForUser(odvViewForSelectedUser, DataRow.DataSourceID, DataRow.ReportID, strCurrentScreen, True, True, odr.UserName, False, False, Nothing)

				' Linking puts the selected user's saved-view query into the default-view filter,
				' so the screen condition narrows only that linked side.
				odv.Filters.AddLinkedFilter(odvViewForSelectedUser)

				' The value is a comma-separated list of two IDs, the selected user's SystemUserID
				' and the shared CCC_SystemUserDataTable.SystemUserID, matched with OperatorInList
				' so rows for either ID are kept.
				odv.Filters.SetColumnFilter(datCCCDefaultViews.SystemUserIDColumn, odr.SystemUserID.ToString & "," & CCC_SystemUserDataTable.SystemUserID.ToString, FilterOperator.OperatorInList)
			End If

			UserToFilterForDefaultViewFensalixTooltip.Visible = odr IsNot Nothing
			grdDefaultViews.SetDataSource(datCCCDefaultViews, odv)

		End If
	End Sub

	''' <summary>
	''' The details form for a grid row is set up with the current data source ID and context name
	''' before being handed back through e.DetailsForm.
	''' </summary>
	Private Sub grdDefaultViews_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdDefaultViews.CreateDetailsForm
		Dim frmDefaultViews As CCCDataSourceColumnOptionsDefaultViewsDetails = CCCObjectFactory.CreateObject(Of CCCDataSourceColumnOptionsDefaultViewsDetails)(Me)
		frmDefaultViews.Initialise(DataRow.DataSourceID.GetValueOrDefault(), m_ContextName)

		e.DetailsForm = frmDefaultViews
	End Sub

	Private Sub grdDefaultViews_CustomDefaultValues(ByVal sender As Object, ByVal e As CCCDataRowEventArgs) Handles grdDefaultViews.CustomDefaultValues
		' Update the current screen in case it has changed
		Dim guiScreenID As Guid = DataRow.DataSourceID.GetValueOrDefault()
		' The implicit conversion expects the grid's rows to be default-view rows; the
		' DataSourceID is read from DataRow at the moment the row is created.
		Dim odrs As CCC_DataView_DefaultViewRow = e.Row
		odrs.DataSourceID = guiScreenID
	End Sub


	''' <summary>
	''' The lookup covers the system user table through its default data view, keyed on
	''' SystemUserID.
	''' </summary>
	Protected Overridable Sub SetupViewsTab_UserCombo()

		Dim datSystemUser As CCC_SystemUserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)()
		Dim odvSystemUsers As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(datSystemUser)
		Dim olkp As New CCCLookup(datSystemUser, odvSystemUsers, datSystemUser.SystemUserIDColumn)

		cboSelectedUserID.Lookup = olkp

		' Set the user combo given to the 'Current User' selected initially
		Dim odrCurrentUserRecord As CCC_SystemUserRow
		odrCurrentUserRecord = CCC_SystemUserDataTable.GetCurrentUserRecord
		' Needs a current-user record, since a Nothing result would fail on SystemUserID; setting
		' SelectedValue can raise SelectedValueChanged, which only rebuilds the list once
		' m_HasBeenSetup is True.
		cboSelectedUserID.SelectedValue = odrCurrentUserRecord.SystemUserID
	End Sub


	Private Sub cboSelectedUserID_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSelectedUserID.SelectedValueChanged
		' Changes made while the dialog is still being set up are ignored, so the default-views
		' list is built only once setup has finished.
		If Not m_HasBeenSetup Then Exit Sub
		SetupSavedDefaultViewsList()
	End Sub

	Private Sub chkFilterForCurrentContextOnlyDefaultViews_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFilterForCurrentContextOnlyDefaultViews.CheckedChanged
		If Not m_HasBeenSetup Then Exit Sub
		SetupSavedDefaultViewsList()
	End Sub

	Private Sub optViewSettingsXList_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles optViewSettingsSharedList.CheckedChanged, optViewSettingsMyList.CheckedChanged
		' Events raised before the control is created are ignored.
		If Not Created Then Exit Sub

		' Make sure we process this event only once -
		' when we know which radio button is being selected only
		Dim MyRadio As CCCRadioButton = TryCast(sender, CCCRadioButton)
		If MyRadio Is Nothing Then Exit Sub
		If Not MyRadio.Checked Then Exit Sub

		' The saved-view list is refreshed before SetupControls runs.
		RefreshSavedViewList(Nothing)
		SetupControls()

	End Sub


#End Region
#Region " Naming the View "
	Protected Friend Overridable ReadOnly Property SelectedDataViewID() As Guid?
		Get
			' Assigning to the property name and falling off the end returns Nothing when neither
			' page is selected or no row is selected.
			SelectedDataViewID = Nothing
			If pagSavedViews.Selected Then
				Dim ov As CCC_DataViewRow = TryCast(grdSavedViews.SelectedRow, CCC_DataViewRow)
				If ov IsNot Nothing Then
					SelectedDataViewID = ov.DataViewID
				End If
			ElseIf pagDefaultViews.Selected Then
				Dim odfv As CCC_DataView_DefaultViewRow = TryCast(grdDefaultViews.SelectedRow, CCC_DataView_DefaultViewRow)
				If odfv IsNot Nothing Then SelectedDataViewID = odfv.DataViewID
			End If
		End Get
	End Property

	Protected Friend Overridable ReadOnly Property SelectedDataViewName() As String
		Get
			SelectedDataViewName = Nothing
			If pagSavedViews.Selected Then
				Dim ov As CCC_DataViewRow = TryCast(grdSavedViews.SelectedRow, CCC_DataViewRow)
				If ov IsNot Nothing Then
					SelectedDataViewName = ov.DataViewName
				End If
			ElseIf pagDefaultViews.Selected Then
				Dim odv As CCC_DataView_DefaultViewRow = TryCast(grdDefaultViews.SelectedRow, CCC_DataView_DefaultViewRow)
				If odv IsNot Nothing Then
					SelectedDataViewName = odv.DataViewName
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Always reads the saved-views grid, whichever tab page is selected.
	''' </summary>
	Protected Friend Overridable ReadOnly Property SelectedDataViewRow() As CCC_DataViewRow
		Get
			Return TryCast(grdSavedViews.SelectedRow, CCC_DataViewRow)
		End Get
	End Property


	Protected Overridable Sub ApplySelectedView()
		Dim guiCCCDataViewID As Guid? = SelectedDataViewID
		Dim strCCCDataViewName As String = SelectedDataViewName

		' Checks run in order: a blank ID shows a message, then nothing at all happens when
		' ViewPicker is Nothing, then a message if no part is ticked.
		If CCCBlankLibrary.IsBlank(guiCCCDataViewID) Then
			CCCMessagePresentation.ShowMessage("You must select a data view", "No view selected", FindForm, DetailsToolbar.OKButton, MessageIconType.ErrorMessage)
			Exit Sub
		End If

		If ViewPicker IsNot Nothing Then
			' chkLoadSaveCriteria is not part of this check, and the third argument passed to
			' ApplySelectedView below is the constant True.
			If Not chkLoadSaveColumnSelection.Checked AndAlso Not chkLoadSaveFilter.Checked AndAlso Not chkLoadSaveSortOrder.Checked AndAlso Not chkLoadSaveConditionalFormatting.Checked Then
				CCCMessagePresentation.ShowMessage("You must select at least one part of the view to replace (Replace Columns, Replace Filter, Replace Sort and Replace Format)", "No Apply Options Selected", FindForm, DetailsToolbar.OKButton, MessageIconType.ErrorMessage)
				Exit Sub
			End If

			' The system default view is chosen with SelectSystemViewInList and no reload; any
			' other view reloads the picker list first and is then selected by ID and name.
			If guiCCCDataViewID.GetValueOrDefault().Equals(CCCDataViewDataSet.uidDEFAULTSYSTEM) Then
				ViewPicker.SelectSystemViewInList()

				ViewPicker.ApplySelectedView(chkLoadSaveColumnSelection.Checked, chkLoadSaveFilter.Checked, True, chkLoadSaveSortOrder.Checked, chkLoadSaveConditionalFormatting.Checked)
				DialogResult = Windows.Forms.DialogResult.OK
				Close()
			Else
				ReloadViewPickerListIfNecessary()
				ViewPicker.SelectViewInList(guiCCCDataViewID.GetValueOrDefault(), strCCCDataViewName)

				ViewPicker.ApplySelectedView(chkLoadSaveColumnSelection.Checked, chkLoadSaveFilter.Checked, True, chkLoadSaveSortOrder.Checked, chkLoadSaveConditionalFormatting.Checked)
				DialogResult = Windows.Forms.DialogResult.OK
				Close()
			End If
		End If
	End Sub

	Protected Overridable Sub ReloadViewPickerListIfNecessary()
		If ViewPicker IsNot Nothing Then
			ViewPicker.ReloadList(True)
		End If
	End Sub

	Private Sub grdSavedViews_SelectedRowChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSavedViews.SelectedRowChanged
		' While the list is reloading, selection changes leave the tooltip and checkboxes
		' unchanged.
		If Not m_blnIsReloadingList Then
			Dim objSelectedView As CCC_DataViewRow = SelectedDataViewRow

			Dim strToolTip As String = ""

			If objSelectedView IsNot Nothing Then
				With objSelectedView
					Try

						' Get the data set
						Dim EditableCopyOfView As CCCDataViewDataSet
						Dim EditableCopyOfViewAdvancedDataSource As CCCDataViewDataSet = Nothing
						' The system default view uses the dialog's own DataSet and advanced data
						' source field; any other view is loaded from the database by ID, and an
						' empty View means it was not found.
						If .DataViewID.Equals(CCCDataViewDataSet.uidDEFAULTSYSTEM) Then
							EditableCopyOfView = DataSet
							EditableCopyOfViewAdvancedDataSource = Me.EditableCopyOfViewAdvancedDataSource
						Else
							EditableCopyOfView = CCCDataViewDataSet.LoadDataView(CType(.DataViewID, Guid), Nothing)
							If EditableCopyOfView.View.Count = 0 Then
								Dim strMessage As New System.Text.StringBuilder
								strMessage.AppendFormat("The selected view '{0}' could not be loaded from the database.", .DataViewName).AppendLine()
								Throw New CCCBusinessException(strMessage.ToString())
							End If

							' A linked data source view is loaded too, so its filter and criteria
							' appear in the description.
							With EditableCopyOfView.GetMainDataViewRow
								If .LinkedDataSourceDataViewID IsNot Nothing Then
									EditableCopyOfViewAdvancedDataSource = CCCDataViewDataSet.LoadDataView(CType(.LinkedDataSourceDataViewID, Guid), Nothing)
								End If
							End With

						End If

						' The system view ticks all five boxes but leaves Enabled alone; other
						' views tick and enable only saved parts, e.g. a view saving only filter
						' and sort leaves columns, criteria and formatting unticked and disabled.
						If .DataViewID.Equals(CCCDataViewDataSet.uidDEFAULTSYSTEM) Then
							ResetControlsIfSystemViewSelected(True)
						Else
							' Set flags for what this view has (so that we can only choose to apply parts of a view which are actually saved)
							chkLoadSaveFilter.Checked = EditableCopyOfView.GetMainDataViewRow.IncludesFilter
							chkLoadSaveCriteria.Checked = EditableCopyOfView.GetMainDataViewRow.IncludesCriteria
							chkLoadSaveSortOrder.Checked = EditableCopyOfView.GetMainDataViewRow.IncludesSortOrder
							chkLoadSaveColumnSelection.Checked = EditableCopyOfView.GetMainDataViewRow.IncludesColumns
							chkLoadSaveConditionalFormatting.Checked = EditableCopyOfView.GetMainDataViewRow.IncludesConditionalFormatting
							chkLoadSaveFilter.Enabled = EditableCopyOfView.GetMainDataViewRow.IncludesFilter
							chkLoadSaveCriteria.Enabled = EditableCopyOfView.GetMainDataViewRow.IncludesCriteria
							chkLoadSaveSortOrder.Enabled = EditableCopyOfView.GetMainDataViewRow.IncludesSortOrder
							chkLoadSaveColumnSelection.Enabled = EditableCopyOfView.GetMainDataViewRow.IncludesColumns
							chkLoadSaveConditionalFormatting.Enabled = EditableCopyOfView.GetMainDataViewRow.IncludesConditionalFormatting
						End If

						' Get the view description
						strToolTip = GetViewText(EditableCopyOfView, EditableCopyOfViewAdvancedDataSource)

						' Include whether this is a standalone/from default view/linked view
						If .IsDefaultView Then
							' The default-view type description is placed on its own line above
							' the section text.
							strToolTip = CCC_DataView_DefaultViewDataTable.GetDefaultViewTypeDescn(objSelectedView.DataViewID.GetValueOrDefault(), DataRow.DataSourceID.GetValueOrDefault()) & vbNewLine & strToolTip
						End If

					Catch ex As Exception
						' Any failure in loading or describing the view becomes tooltip text
						' instead of propagating, and checkboxes set before the failure keep their
						' new values.
						strToolTip = "Error loading data view text: " & ex.Message
					End Try

					' The final tooltip is the "Selected Data View" line, then the default-view
					' type line if any, then the description sections.
					strToolTip = "Selected Data View: " & objSelectedView.DataViewName & vbNewLine & strToolTip

				End With
			Else
				strToolTip = "(No view selected)"
			End If

			FensalixDataViewInfo1.ToolTip = strToolTip
		End If

	End Sub

	''' <summary>
	''' Get the description of what is in the view
	''' </summary>
	''' <param name="v">The main view's data set</param>
	''' <param name="vAdvancedDataSource">The linked advanced data source's data set, if any</param>
	Protected Overridable Function GetViewText(ByVal v As CCCDataViewDataSet, ByVal vAdvancedDataSource As CCCDataViewDataSet) As String
		Dim s As New System.Text.StringBuilder
		' Items inside each section start on a new line indented by two spaces.
		Dim newline As String = vbNewLine & "  "
		Dim EmptyString As String = ""
		With v.GetMainDataViewRow

			' Include Filtering
			If m_AllowFiltering Then
				' Each section appears only when the dialog allows that part and the view saved
				' it, in the fixed order filter, criteria, sort, columns, formatting.
				If .IncludesFilter.Value Then
					Dim strFilter As String = v.GetFilterDescription(False, newline)
					If vAdvancedDataSource IsNot Nothing Then
						' The advanced data source's description is appended straight after the
						' main one, with no separator beyond what the description itself holds.
						strFilter &= vAdvancedDataSource.GetFilterDescription(False, newline)
					End If
					CCCDataViewDataSet.AppendViewDescriptionSection(s, "Filter", strFilter, EmptyString)
				End If
			End If

			' Include Criteria
			If m_AllowCriteria Then
				If .IncludesCriteria.Value Then
					Dim strCriteria As String = v.GetCriteriaDescription(newline)
					If vAdvancedDataSource IsNot Nothing Then
						strCriteria &= vAdvancedDataSource.GetCriteriaDescription(newline)
					End If

					CCCDataViewDataSet.AppendViewDescriptionSection(s, "Criteria", strCriteria, EmptyString)
				End If
			End If

			' Include Sorting
			If m_AllowSorting Then
				If .IncludesSortOrder.Value Then
					CCCDataViewDataSet.AppendViewDescriptionSection(s, "Sort Order", v.GetSortOrderDescription(), EmptyString)
				End If
			End If

			' Include Columns list
			If m_AllowColumnSelection Then
				If .IncludesColumns.Value Then
					CCCDataViewDataSet.AppendViewDescriptionSection(s, "Columns", v.GetColumnsDescription(False), EmptyString)
				End If
			End If

			' Include conditional formatting
			If m_AllowConditionalFormatting Then
				If .IncludesConditionalFormatting.Value Then
					CCCDataViewDataSet.AppendViewDescriptionSection(s, "Conditional Formatting", v.GetConditionalFormattingDescription(newline), EmptyString)
				End If
			End If

		End With

		GetViewText = s.ToString
	End Function


	''' <summary>
	''' Only Checked is set here; Enabled is left as the previous selection set it.
	''' </summary>
	Protected Overridable Sub ResetControlsIfSystemViewSelected(ByVal IsChecked As Boolean)
		chkLoadSaveFilter.Checked = IsChecked
		chkLoadSaveCriteria.Checked = IsChecked
		chkLoadSaveSortOrder.Checked = IsChecked
		chkLoadSaveColumnSelection.Checked = IsChecked
		chkLoadSaveConditionalFormatting.Checked = IsChecked
	End Sub

#End Region

#Region " Info "
	Protected Friend Overridable Sub SetupInfo()
		' Nothing on the info page is filled unless m_AllowSavingViews is True.
		If m_AllowSavingViews Then

			Dim odv As CCCDataViewDataSet = DataSet

			Dim osd As CCCDataSourceDataSet = odv.GetDataSourceDefinition()
			Dim odr As CCC_DataSourceRow = osd.DataSourceRow
			Me.txtInfoDataSource.Text = odr.Caption
			' The internal name is added in brackets only when it differs from the caption
			' ignoring case, e.g. caption "Orders" with name "tblOrders" gives "Orders
			' (tblOrders)".
			If Not String.Equals(odr.Caption, odr.DataSourceName, StringComparison.OrdinalIgnoreCase) Then
				Me.txtInfoDataSource.Text &= " (" & odr.DataSourceName & ")"
			End If
			Me.txtInfoDataSource.Text &= vbNewLine & vbNewLine & odr.DescriptiveText

			Dim osdEditableCopyOfReportDataSet As CCCReportDataSet
			osdEditableCopyOfReportDataSet = DataSet.GetReportDefinition()

			' The report text needs both an advanced data source and a report definition;
			' otherwise row 1 of the info layout is collapsed to zero height.
			If EditableCopyOfViewAdvancedDataSource IsNot Nothing AndAlso osdEditableCopyOfReportDataSet IsNot Nothing Then
				Dim orp As CCC_ReportRow = osdEditableCopyOfReportDataSet.ReportRow
				Me.txtInfoReport.Text = orp.ReportName
				If orp.IsFixed Then
					Me.txtInfoReport.Text &= " (Is Fixed)"
				End If
				Me.txtInfoReport.Text &= vbNewLine & vbNewLine & orp.Tooltip
			Else
				Me.InfoTableLayoutPanel.RowStyles(1).SizeType = SizeType.Absolute
				Me.InfoTableLayoutPanel.RowStyles(1).Height = 0
			End If

			Dim odrView As CCC_DataViewRow = odv.GetMainDataViewRow
			Dim aEditableFilters As CCC_DataView_FilterExpressionRow() = odv.Filters.SelectOrdered(odrView).ToArray
			' Expressions are split by order: non-user-editable ones with ExpressionOrder -1 go to
			' the first list, other non-user-editable ones to the second, and user-editable ones
			' to neither; a null comparison result counts as excluded.
			Dim aUserEditableExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow) = aEditableFilters.Where(Function(Expression) (Not Expression.IsUserEditable AndAlso Expression.ExpressionOrder = -1).GetValueOrDefault())
			Dim aAdvancedExpressions As IEnumerable(Of CCC_DataView_FilterExpressionRow) = aEditableFilters.Where(Function(Expression) (Not Expression.IsUserEditable AndAlso Not (Expression.ExpressionOrder = -1)).GetValueOrDefault())
			Dim strFilterText As String = odv.GetFilterDescription(aUserEditableExpressions, True, vbNewLine)
			Dim strAdvancedExpressions As String = odv.GetFilterDescription(aAdvancedExpressions, True, vbNewLine)
			Dim strCriteriaText As String = odv.GetCriteriaDescription()

			Me.txtInfoFiltering.Text = strFilterText
			' Filter, advanced expressions and criteria are joined by a blank line, added only
			' when text is already present, so empty parts leave no stray gaps.
			If Len(strAdvancedExpressions) > 0 Then
				If Len(Me.txtInfoFiltering.Text) > 0 Then
					Me.txtInfoFiltering.Text &= vbNewLine & vbNewLine
				End If
				Me.txtInfoFiltering.Text &= strAdvancedExpressions
			End If
			If Len(strCriteriaText) > 0 Then
				If Len(Me.txtInfoFiltering.Text) > 0 Then
					Me.txtInfoFiltering.Text &= vbNewLine & vbNewLine
				End If
				Me.txtInfoFiltering.Text &= strCriteriaText
			End If

			Me.FensalixHelpButton1.Visible = odr.IncludeInHelp.GetValueOrDefault()
			' The help topic is keyed by the data source ID as a string.
			Me.FensalixHelpButton1.HelpTopicURL = osd.DataSourceRow.DataSourceID.GetValueOrDefault().ToString

			txtCurrentContext.Text = GetCurrentScreenDescription()

			Me.LoadViewUsageInfo()
		End If
	End Sub

	Private Function GetCurrentScreenDescription() As String
		' Falls back to the plain context name; the caption is used only when a screen matches the
		' name ignoring case, has a non-empty caption and differs from it, e.g. "Customer Details
		' (CustDetails)".
		GetCurrentScreenDescription = m_ContextName
		Dim dlkpScreen As CCC_ScreenDataTable = Nothing
		If ViewContextFensalixField.Lookup IsNot Nothing Then
			dlkpScreen = TryCast(ViewContextFensalixField.Lookup.DataTable, CCC_ScreenDataTable)
		End If

		If dlkpScreen IsNot Nothing Then
			Dim orScreen As CCC_ScreenRow = dlkpScreen.Select.Where(Function(r) String.Equals(r.ScreenName, m_ContextName, StringComparison.OrdinalIgnoreCase)).FirstOrDefault
			If orScreen IsNot Nothing AndAlso Len(orScreen.ScreenCaption) > 0 AndAlso Not String.Equals(orScreen.ScreenName, orScreen.ScreenCaption, StringComparison.OrdinalIgnoreCase) Then
				GetCurrentScreenDescription = orScreen.ScreenCaption & " (" & m_ContextName & ")"
			End If
		End If
	End Function
#End Region
#End Region

End Class
