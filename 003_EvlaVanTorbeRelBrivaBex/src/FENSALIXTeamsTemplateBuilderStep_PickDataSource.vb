' Drives a wizard step where the user picks the data source and Teams template that an Azure AD
' Teams definition is built on, and can set a top-level filter over that data source. On arrival,
' both searchable combos are loaded from lookup tables and the form is bound to the definition's
' data source row. The saved selections are then pushed into the combos, and the filter panel is
' rebuilt with its change handler reattached. That handler only raises a flag, which forward
' validation reads to decide whether to import the panel's view into the definition. Validation
' collects broken rules first and re-initialises the definition only when they all pass, asking
' the user what to do if the data source changed.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsTemplateBuilderStep_PickDataSource

#Region " PROPERTIES "

	''' <summary>
	''' Always answers the default database connection, whatever is selected on the step; both
	''' transaction scopes below open against it.
	''' </summary>
	Protected ReadOnly Property SelectedDBInfo() As FENSALIXDatabaseConnectInfo
		Get
			Return FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
		End Get
	End Property

	''' <summary>
	''' Returns the combo's value only when it is boxed as a Guid, so Nothing, DBNull or any other
	''' type all give an empty result, which validation reports as an invalid selection.
	''' </summary>
	Protected ReadOnly Property SelectedDataSourceID() As System.Nullable(Of Guid)
		Get
			If cboDataSourceID.SelectedValue IsNot Nothing Then
				If cboDataSourceID.SelectedValue.GetType Is GetType(Guid) Then
					Return FENSALIXDataTypeConverter.Convert(Of Guid)(cboDataSourceID.SelectedValue)
				End If
			End If
			Return Nothing
		End Get
	End Property

	''' <summary>
	''' Same check as for the data source, but the value must be a boxed Integer; a Long or String
	''' value would read as no selection.
	''' </summary>
	Protected ReadOnly Property SelectedTeamsTemplateID() As System.Nullable(Of Integer)
		Get
			If cboTemplateTypeID.SelectedValue IsNot Nothing Then
				If cboTemplateTypeID.SelectedValue.GetType Is GetType(Integer) Then
					Return FENSALIXDataTypeConverter.Convert(Of Integer)(cboTemplateTypeID.SelectedValue)
				End If
			End If
			Return Nothing
		End Get
	End Property

#End Region

#Region " SETUP DROP DOWN LISTS "

	''' <summary>
	''' Rebuilds both lookups from scratch; it runs on arrival and again after the data source
	''' manager closes with OK, so changes made there show up in the list.
	''' </summary>
	Private Sub SetUpComboLists()

		' Setup combo boxes here.
		SetupDataSourceList()
		SetupTeamsTemplateList()

	End Sub

	Private Sub SetupDataSourceList()
		Dim cboDataSource As FENSALIXMultiColumnComboSearchable = Me.cboDataSourceID
		Dim cboDataTable As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
		cboDataTable.AllowReloadData = False
		Dim cboDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(cboDataTable)
		cboDataView.Columns.AddDBColumns(False, False)
		' The descriptive text column is forced into the view because SetupControls reads
		' OverriddenDescriptiveText from the selected row.
		cboDataView.Columns.EnsureColumnsAreSelected(False, False, New System.Data.DataColumn() {cboDataTable.OverriddenDescriptiveTextColumn})
		' Only data sources whose IsAzureADTeam column is True are loaded, so the combo offers
		' nothing outside that set.
		cboDataView.Filters.SetColumnFilter(cboDataTable.IsAzureADTeamColumn, True)
		cboDataTable.TableAdapter.Load(cboDataTable, cboDataView)
		cboDataSourceID.Lookup = New FENSALIXLookup(cboDataTable, cboDataView)
	End Sub

	Private Sub SetupTeamsTemplateList()
		Dim cboTeamsTemplate As FENSALIXMultiColumnComboSearchable = Me.cboTemplateTypeID
		Dim cboDataTable As FENSALIX_AzureAD_TeamsTemplateDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureAD_TeamsTemplateDataTable)(Me)
		cboDataTable.AllowReloadData = False
		Dim cboDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(cboDataTable)
		cboDataView.Columns.AddDBColumns(False, False)
		cboDataView.Columns.EnsureColumnsAreSelected(False, False, New System.Data.DataColumn() {cboDataTable.TeamsTemplateCaptionColumn})
		' Templates are ordered by caption ascending; the data source list gets no explicit sort
		' order.
		cboDataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, New System.Data.DataColumn() {cboDataTable.TeamsTemplateCaptionColumn})
		cboDataTable.TableAdapter.Load(cboDataTable, cboDataView)
		cboTemplateTypeID.Lookup = New FENSALIXLookup(cboDataTable, cboDataView)
	End Sub

#End Region

#Region " ENTRY POINTS "

	Protected Overrides Sub OnWizardArriveAtStep(sender As System.Object, e As WizardArgs)
		' The combos are filled first so the saved IDs assigned below have lookup rows to match.
		SetUpComboLists()

		' Set the datasource here.
		FENSALIXBindingSourceLibrary.SetDatasourceBinding(Me, MyAzureADTeamsDefinition.AzureAD_DataSourceRow, MyAzureADTeamsDefinition, False)
		FENSALIX_AzureAD_DataSourceDataTableBindingSource.DataSource = MyAzureADTeamsDefinition.AzureAD_DataSource
		' Refreshing the currency manager makes bound controls re-read the row the binding source
		' now points at.
		FENSALIX_AzureAD_DataSourceDataTableBindingSource.CurrencyManager.Refresh()

		' Set the datasource Id like normal
		Dim dfnDataSource As FENSALIX_AzureAD_DataSourceRow = MyAzureADTeamsDefinition.AzureAD_DataSourceRow
		' A new wizard run stamps the row as a Team object type; an existing definition keeps the
		' type it already holds.
		If MyWizard.IsNew Then
			dfnDataSource.AzureObjectTypeID = AzureADObjectType.Team
		End If
		If (dfnDataSource.DataSourceID.HasValue) Then
			cboDataSourceID.SelectedValue = dfnDataSource.DataSourceID
		End If

		' The saved template is restored only when arriving forwards; arriving backwards leaves
		' the combo's current value untouched.
		If e.Direction = NavigationDirection.Forward Then
			If dfnDataSource.TeamsTemplateID.HasValue Then
				cboTemplateTypeID.SelectedValue = FENSALIXDataTypeConverter.Convert(Of Integer?)(dfnDataSource.TeamsTemplateID)
			End If
		End If

		' Runs after both selections so the description text and Browse button reflect the
		' restored data source.
		Me.SetupControls()
		dfnDataSource = Nothing

		' Setup Filter Panel
		RemoveHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
		InitialiseFilterPanel(pnlDataSourceFilter, MyAzureADTeamsDefinition.AzureAD_DataSourceRow.DataSourceID)
		AddHandler pnlDataSourceFilter.DataViewChanged, AddressOf DataViewDataChangedHandler
	End Sub

	Dim m_ViewForDatasourceHasChanged As Boolean = False
	Public Overridable Sub DataViewDataChangedHandler(sender As Object, e As FENSALIXViewForReportChangedEventArgs)
		m_ViewForDatasourceHasChanged = True
	End Sub

	''' <summary>
	''' EndEdit commits pending edits from bound controls into the row, so the Top Level Filter
	''' check below sees the checkbox's current value.
	''' </summary>
	Protected Overrides Sub OnWizardValidateStep(sender As System.Object, e As WizardArgs)
		FENSALIX_AzureAD_DataSourceDataTableBindingSource.EndEdit()

		If e.Direction = NavigationDirection.Forward Then

			Dim selRecID As System.Nullable(Of Guid) = SelectedDataSourceID
			If (Not selRecID.HasValue) Then
				e.BrokenRules.Add("Data source is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
			End If
			Dim selTemplateID As System.Nullable(Of Integer) = SelectedTeamsTemplateID
			If (Not selTemplateID.HasValue) Then
				e.BrokenRules.Add("Template type is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
			End If
			Dim dfnDataSource As FENSALIX_AzureAD_DataSourceRow = MyAzureADTeamsDefinition.AzureAD_DataSourceRow
			If (dfnDataSource IsNot Nothing) Then
				If (Not dfnDataSource.FilterTeamsBasedOnFirstDataSource.HasValue) Then
					e.BrokenRules.Add("An option for 'Top Level Filter' must be selected (Ticked/Unticked and not blank).", EnforcementLevel.StrictEnforcement)
				End If
			End If

			' The view is imported only if the panel reported a change and its view is not blank,
			' so an untouched filter does not overwrite the stored view.
			If m_ViewForDatasourceHasChanged Then
				If Not FENSALIXBlankLibrary.IsBlank(pnlDataSourceFilter.DataSourceDataView) Then
					MyAzureADTeamsDefinition.ImportViewForDataSource(pnlDataSourceFilter.DataSourceDataView, True)
				End If
			End If

			' Ensure the system setting has been setup completely. (If not will tell Developer on the step.)
			FENSALIXValidationLibrary.ValidateNotBlank(FENSALIXConfigLibrary.GetValue(Of String)("AzureADPrimaryUserUPN", False), "AzureADPrimaryUserUPN system setting", EnforcementLevel.StrictEnforcement, e.BrokenRules)

			' selRecID.Value below relies on the missing-selection rule having kept this block
			' from running.
			If e.BrokenRules.IsAllValid Then
				Dim currDBInfo As FENSALIXDatabaseConnectInfo = SelectedDBInfo
				Using _TransactionScope As New FENSALIXTransactionScope(currDBInfo, VallaDor.DataAccess.TransactionScopeOption.Suppress)

					Dim dsd As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(selRecID.Value)

					' Example: saved ID A and combo now B; Clear Definition initialises from B
					' with False, while any other answer reloads A, puts A back into the combo and
					' initialises with True. With no saved ID, the definition is initialised from
					' the selection; with an unchanged ID, it is left alone.
					If Not (dfnDataSource).DataSourceID.HasValue Then
						MyAzureADTeamsDefinition.InitialiseTeam(dsd, True)
					Else
						' Compared as strings because SelectedValue is an Object and the saved ID
						' is a nullable Guid.
						If cboDataSourceID.SelectedValue.ToString <> (dfnDataSource).DataSourceID.ToString Then
							Dim res As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion("You have changed the data source the Teams is based on." & vbCrLf & _
							 "Some portions of the Teams may become invalid because the new data source will contain different columns from the old data source." & vbCrLf & vbCrLf & _
							 "Would you like to?", "What to do with Teams Definition?", Me.FindForm,
							 Nothing,
							 New FENSALIXButtonOption("Previous Definition", "Select Previous Teams Definition, including columns, filters etc."),
							 New FENSALIXButtonOption("Clear Definition", "Clear the Teams Definition (so you can start again)"),
							 Nothing, Nothing, Nothing)
							' Only the exact caption Clear Definition takes this branch; every
							' other result reverts to the saved source.
							If (res.Caption = "Clear Definition") Then
								MyAzureADTeamsDefinition.InitialiseTeam(dsd, False)
							Else
								dsd = FENSALIXMetaData.FindDataSource(dfnDataSource.DataSourceID.Value)
								cboDataSourceID.SelectedValue = (dfnDataSource).DataSourceID.Value
								MyAzureADTeamsDefinition.InitialiseTeam(dsd, True)
							End If
						End If
					End If

					Dim selRow As FENSALIX_DataSourceRow = TryCast(cboDataSourceID.GetSelectedRow, FENSALIX_DataSourceRow)
					' A missing row or a blank flag counts as no warning; the rule is added at
					' warning level after the definition work is already done.
					Dim bWillBeRemoved As Boolean = If(selRow IsNot Nothing AndAlso selRow.WarningWillBeRemoved.HasValue, selRow.WarningWillBeRemoved.Value, False)
					If bWillBeRemoved Then
						e.BrokenRules.Add("The selected built-in data source will be removed from the system at some point in the future and is recommended not to be used.", EnforcementLevel.WarningEnforcement)
					End If

					_TransactionScope.Complete()
				End Using
			End If

		End If
	End Sub

#End Region

#Region " EVENTS "

	Private Sub cboDataSourceID_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboDataSourceID.SelectedValueChanged
		' Changes during arrival are ignored here because OnWizardArriveAtStep calls SetupControls
		' itself once both combos are set.
		If Not Me.IsArivingAtStep Then
			SetupControls()
		End If
	End Sub

	Private Sub cboTemplateTypeID_SelectedValueChanged(sender As System.Object, e As System.EventArgs) Handles cboTemplateTypeID.SelectedValueChanged
		' Every template change is written straight into the definition, including the one made
		' when arrival restores the saved template.
		MyAzureADTeamsDefinition.AzureADTeamsTemplateID = FENSALIXDataTypeConverter.Convert(Of Integer?)(cboTemplateTypeID.SelectedValue)
	End Sub

	''' <summary>
	''' There are three cases. With no Guid selected, the description is cleared and Browse is
	''' disabled. With a Guid that has no lookup row, the user is prompted to reselect and Browse is
	''' disabled. Otherwise, the row's text is shown and Browse is enabled.
	''' </summary>
	Private Sub SetupControls()
		If SelectedDataSourceID.HasValue Then
			Dim selRow As FENSALIX_DataSourceRow = TryCast(cboDataSourceID.GetSelectedRow, FENSALIX_DataSourceRow)
			If selRow IsNot Nothing Then
				txtDataSourceDescription.Text = selRow.OverriddenDescriptiveText
				btnBrowse.Enabled = True
			Else
				txtDataSourceDescription.Text = "(The data source cannot be located, please select a new data source)"
				btnBrowse.Enabled = False
			End If
		Else
			txtDataSourceDescription.Text = ""
			btnBrowse.Enabled = False
		End If

		' The preview checkbox is resynced from the definition every time this runs.
		chkPreview.Checked = MyAzureADTeamsDefinition.IsPreviewStepEnabled
	End Sub

	Private Sub btnBrowse_Click(sender As System.Object, e As System.EventArgs) Handles btnBrowse.Click
		Dim currDBInfo As FENSALIXDatabaseConnectInfo = SelectedDBInfo
		Using _TransactionScope As New FENSALIXTransactionScope(currDBInfo, VallaDor.DataAccess.TransactionScopeOption.Suppress)
			' Browse is enabled only with a located row, so the default Guid is not expected here;
			' a data source that cannot be found simply skips opening the browser.
			Dim dsd As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(SelectedDataSourceID.GetValueOrDefault())
			If (dsd IsNot Nothing) Then
				' Create a default Data View for this
				Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dsd, Nothing)
				dv.Columns.AddDefaultColumns()

				Dim _FENSALIXBrowseDataTable As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
				_FENSALIXBrowseDataTable.Initialise(dv.GetDataSourceDefinition(), dv, False, True, True, True, False, True)

				Me.OpenChildForm(_FENSALIXBrowseDataTable)
			End If

			_TransactionScope.Complete()
		End Using
	End Sub

	Private Sub btnMaintainDataSource_Click(sender As System.Object, e As System.EventArgs) Handles btnMaintainDataSource.Click
		MaintainDataSource()
	End Sub

	Protected Overridable Sub MaintainDataSource()
		Dim _FENSALIXDataSourceManager As FENSALIXDataSourceManager = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManager)(Me)
		_FENSALIXDataSourceManager.Initialise(True)
		' The close handler is attached before the form opens, so it is in place whenever the form
		' closes.
		AddHandler _FENSALIXDataSourceManager.FormClosed, AddressOf DataSourceManagerForm_Closed
		Me.OpenChildForm(_FENSALIXDataSourceManager)
	End Sub

	Private Sub DataSourceManagerForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
		Dim _FENSALIXDataSourceManager As FENSALIXDataSourceManager = TryCast(sender, FENSALIXDataSourceManager)
		' Only an OK close reloads the combos and then selects the row the user chose in the
		' manager's grid.
		If _FENSALIXDataSourceManager IsNot Nothing AndAlso _FENSALIXDataSourceManager.DialogResult = System.Windows.Forms.DialogResult.OK Then
			SetUpComboLists()
			If _FENSALIXDataSourceManager.grdDataSources.SelectedRow IsNot Nothing Then
				Dim selDataSourceRow As FENSALIX_DataSourceRow = DirectCast(CObj(_FENSALIXDataSourceManager.grdDataSources.SelectedRow), FENSALIX_DataSourceRow)
				cboDataSourceID.SelectedValue = selDataSourceRow.DataSourceID
				selDataSourceRow = Nothing
			End If
		End If
	End Sub

	Private Sub chkPreview_CheckedChanged(sender As Object, e As EventArgs) Handles chkPreview.CheckedChanged
		' CBool of CheckState maps Unchecked (0) to False and both Checked (1) and Indeterminate
		' (2) to True; the wizard's step list is then rebuilt to reflect the flag.
		MyAzureADTeamsDefinition.IsPreviewStepEnabled = CBool(chkPreview.CheckState)
		SetupWizardSteps()
	End Sub

	Private Sub SetupWizardSteps()
		MyWizard.SetupStepList()
	End Sub

	Private Sub InitialiseFilterPanel(ByVal pnlFilter As FENSALIXDataSourceFilter, objDataSourceID As Object)
		' An empty nullable Guid boxes to Nothing, so without a saved data source the panel is not
		' initialised, but its enabled and visible state is still set.
		If (objDataSourceID IsNot Nothing) Then
			MyAzureADTeamsDefinition.EnsureDataViewDataIsPresent()
			pnlFilter.Initialise(CType(objDataSourceID, Guid), MyAzureADTeamsDefinition.ExportViewForDataSource(True))
		End If

		EnableOrDisableFilterPanel()
	End Sub

	Private Sub FilterTeamsBasedOnFirstDataSourceFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles FilterTeamsBasedOnFirstDataSourceFensalixField.ValueChanged
		EnableOrDisableFilterPanel()
	End Sub

	Private Sub EnableOrDisableFilterPanel()
		' A blank flag counts as False, which both disables and hides the panel.
		pnlDataSourceFilter.Enabled = MyAzureADTeamsDefinition.AzureAD_DataSourceRow.FilterTeamsBasedOnFirstDataSource.GetValueOrDefault()
		pnlDataSourceFilter.Visible = MyAzureADTeamsDefinition.AzureAD_DataSourceRow.FilterTeamsBasedOnFirstDataSource.GetValueOrDefault()
	End Sub

#End Region

	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

End Class
