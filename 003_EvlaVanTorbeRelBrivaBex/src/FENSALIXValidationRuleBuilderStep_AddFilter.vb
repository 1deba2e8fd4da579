' Drives the wizard step where a validation rule picks its data source, its filter and its
' filtering options. Arriving at the step fills a data source lookup and, when moving forward,
' copies the rule row's values into the controls. The DataView property keeps a cached filter view
' that follows the row's DataSourceID, and SetupControls refreshes the filter text and buttons
' from it. Pressing Next writes the controls back through StoreChanges, then checks the view, its
' filter rows and a trial run of the filter on a single blank row. Pressing Back imports the
' filter into the rule without any checks.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXValidationRuleBuilderStep_AddFilter
    Inherits FENSALIXBaseWizardStep


#Region " Wizard "

#Region " My Wizard "

    Public ReadOnly Property MyWizard() As FENSALIXValidationRuleBuilder
        Get
            ' This throws if the hosting wizard is not a FENSALIXValidationRuleBuilder.
            Return CType(MyBase.MyWizard, FENSALIXValidationRuleBuilder)
        End Get
    End Property

    Public ReadOnly Property DataSet() As FENSALIXDataValidationRuleDataSet
        Get
            Return MyWizard.DataSet
        End Get
    End Property

    Public ReadOnly Property DataRow() As FENSALIX_DataValidationRuleRow
        Get
            Return MyWizard.DataRow
        End Get
    End Property

    ''' <summary>
    ''' Builds the data source lookup over fixed, non-temp-table sources, sorted by caption
    ''' ascending. It runs on every arrival at the step, so the lookup is rebuilt each time.
    ''' </summary>
    Private Sub SetupDataSourceDropDownList()

        btnFilterBuilder.Image = BrivaBexResourcesLibrary.ViewSettings
        btnBrowseData.Image = BrivaBexResourcesLibrary.Grid

        Dim DataSourceFilterTable As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)


        Dim view As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSourceFilterTable)
        With DataSourceFilterTable
            view.Columns.EnsureColumnsAreSelected(False, False, .DataSourceIDColumn)
            view.Columns.EnsureColumnsAreSelected(True, False, .CaptionColumn)
            view.Filters.SetColumnFilter(.IsFixedColumn, True)
            view.Filters.SetColumnFilter(.IsTempTableColumn, False)
            view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, .CaptionColumn)
        End With
        Dim lookup As New FENSALIXLookup(DataSourceFilterTable, view)

        cboDataSourceID.Lookup = lookup
    End Sub

#End Region

#End Region

    Private m_dstRuleDataView As FENSALIXDataViewDataSet

    ''' <summary>
    ''' Cached filter view for the rule. It is rebuilt only when the cached view's main row has a
    ''' different data source from the rule row. For example, a cache built for source 5 is replaced
    ''' once DataRow.DataSourceID becomes 7. With no data source the cache is cleared and Nothing is
    ''' returned, so callers must handle Nothing.
    ''' </summary>
    Private ReadOnly Property DataView() As FENSALIXDataViewDataSet
        Get
            If DataRow.DataSourceID.HasValue = True Then
                If m_dstRuleDataView Is Nothing OrElse m_dstRuleDataView.GetMainDataViewRow.DataSourceID.Value <> DataRow.DataSourceID.Value Then
                    ' Makes sure the rule has a view before DataviewID.Value is read on the next
                    ' line.
                    DataSet.EnsureValidationRuleHasDataView(DataRow)
                    m_dstRuleDataView = DataSet.GetFilterForEditing(DataRow.DataviewID.Value)
                End If
            Else
                m_dstRuleDataView = Nothing
            End If
            Return m_dstRuleDataView
        End Get
    End Property

    Public ReadOnly Property ContextScreenName() As String
        Get
            Return MyWizard.ScreenContext
        End Get
    End Property


    ''' <summary>
    ''' The data source selection is restored on every arrival. The remaining options are loaded
    ''' only when moving forward, so arriving backwards keeps the controls as the user left them.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

        SetupDataSourceDropDownList()
        cboDataSourceID.Enabled = MyWizard.CanEditDataSource

        With DataRow
            If .DataSourceID.HasValue Then
                cboDataSourceID.SelectedValue = .DataSourceID.Value
            End If

            If e.Direction = NavigationDirection.Forward Then
                If .RuleType.HasValue Then
                    ' Any rule type other than FindValidData selects the bad-data option, and a
                    ' missing type defaults to good data.
                    If .RuleType.Value = ValidationRuleType.FindValidData Then
                        optGoodFilter.Checked = True
                    Else
                        optBadFilter.Checked = True
                    End If
                Else
                    optGoodFilter.Checked = True
                End If

                If .TypeOfFilteringToUse.HasValue Then
                    ' Every filtering type other than ADO_NET_InMemory selects the SQL Server
                    ' option, and a missing value defaults to ADO.NET.
                    optFilterADONET.Checked = (.TypeOfFilteringToUse.Value = VallaDor.DataFilteringType.ADO_NET_InMemory)
                    optFilterSQLServer.Checked = Not (.TypeOfFilteringToUse.Value = VallaDor.DataFilteringType.ADO_NET_InMemory)
                Else
                    optFilterADONET.Checked = True
                    optFilterSQLServer.Checked = False
                End If

                chkAppliestoNewData.Checked = .AppliesToNewData.GetValueOrDefault
                chkAppliestoModifiedData.Checked = .AppliesToModifiedData.GetValueOrDefault

                ' The fixed flag can be seen and edited only in the development environment, and
                ' StoreChanges writes it back only there.
                chkIsFixed.Visible = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
                chkIsFixed.Enabled = FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
                chkIsFixed.Checked = .IsFixed.GetValueOrDefault
            End If
        End With


        SetupControls()
    End Sub

    ''' <summary>
    ''' For fixed rules the combo is made read-only instead of disabled, and the option groups are
    ''' disabled.
    ''' </summary>
    Private Sub DisableControlsIfFixed()
        Dim blnDisable As Boolean = MyWizard.ShouldDisableControlsForFixedValidationRule

        cboDataSourceID.ReadOnly = blnDisable
        grpFilter.Enabled = Not blnDisable
        grpDataContext.Enabled = Not blnDisable
        grpScreenContext.Enabled = Not blnDisable
        grpFilterOptions.Enabled = Not blnDisable

    End Sub

    ''' <summary>
    ''' Refreshes the filter text and the data-source-dependent controls. Reading DataView here may
    ''' rebuild the cached view. It checks the first ValidationRule row, not DataRow, before
    ''' enabling the context picker and buttons.
    ''' </summary>
    Private Sub SetupControls()
        If DataView Is Nothing Then
            txtFilter.Text = ""
        Else
            txtFilter.Text = DataView.GetFilterDescription(True)
        End If

        If DataSet.ValidationRule(0).DataSourceID.HasValue = True Then
            FensalixContextStringPicker1.Enabled = True
            FensalixContextStringPicker1.Initialise(DataRow.ScreenContext, Me.ContextScreenName, DataSet.ValidationRule(0).DataSourceID.Value)
            btnFilterBuilder.Enabled = True
            btnBrowseData.Enabled = True
        Else
            FensalixContextStringPicker1.Enabled = False
            FensalixContextStringPicker1.Clear()
            btnFilterBuilder.Enabled = False
            btnBrowseData.Enabled = False
        End If

        ' Runs last so the fixed-rule state is applied after the data-source-based enabling above.
        DisableControlsIfFixed()

    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            'validating this step (pressing 'next' on this screen)

            If FENSALIXBlankLibrary.IsBlank(cboDataSourceID.SelectedValue) Then
                ' A blank data source is a strict error, and every other check in this branch is
                ' skipped.
                e.BrokenRules.Add("Data source is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
            Else
                ' Controls are stored first so that the checks below see the row and view as the
                ' user set them.
                StoreChanges()

                'check the rules on the whjole dataset
                e.BrokenRules.AppendRules(DataView.Validate)
                For Each FilterRow As FENSALIX_DataView_FilterExpressionRow In DataView.Filters
                    'check the rules on each filtere row
                    DataView.Filters.CustomValidateRow(FilterRow)  'custom check of the data source (sometimes the data source is stored in the row, othertimes it needs looking up
                    e.BrokenRules.AppendRules(FilterRow.BrokenRules)
                Next

                ' Select with no arguments returns every filter row, so zero rows means no filter
                ' was defined.
                If DataView.Filters.Select.Length <= 0 Then
                    e.BrokenRules.Add(String.Format("The Validation Rule '{0}' must have a Filter defined for it", FENSALIX_DataValidationRuleDataTable.GetRuleDescriptionForMessageFromRow(DataRow)), EnforcementLevel.StrictEnforcement)
                End If

                FENSALIX_DataValidationRuleDataTable.ValidateDataOptions(DataRow, e.BrokenRules)

                ' StoreChanges has just set this value, so the comparison always has a value to
                ' work with.
                If DataRow.TypeOfFilteringToUse = DataFilteringType.ADO_NET_InMemory Then
                    ValidateColumnsUsedForValidationRule(DataView, e.BrokenRules)
                End If


                ' The trial run happens only when no strict rule is broken. Exceptions from it are
                ' reported as warnings instead of escaping the step.
                If e.BrokenRules.IsAllValidAllowWarnings Then
                    'Now test the view/filter with a dummy row just to make sure that the filter is valid

                    Dim dataTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(FENSALIXMetaData.GetDataSource(DataRow.DataSourceID.GetValueOrDefault))

                    ' A row holding only default values is enough to make the filter expression
                    ' run against the data source's columns.
                    Dim dummyRow As FENSALIXDataRow = dataTable.NewRowWithDefaults()
                    dataTable.Rows.Add(dummyRow)

                    Select Case DataRow.TypeOfFilteringToUse
                        Case DataFilteringType.ADO_NET_InMemory
                            Try
                                FENSALIXDataTableValidation.ADONetFiltering(dataTable, Me.DataView, DataRow, Nothing)
                            Catch ex As Exception
                                e.BrokenRules.Add(ex.Message, EnforcementLevel.WarningEnforcement)
                            End Try
                        Case Else
                            Try
                                FENSALIXDataTableValidation.SQLFiltering(dataTable, Me.DataView, DataRow, Nothing)
                            Catch ex As Exception
                                e.BrokenRules.Add(ex.Message, EnforcementLevel.WarningEnforcement)
                            End Try
                    End Select
                End If

            End If

        Else ' backwards
            ' Going back still saves the edited filter into the rule, but without validation.
            DataSet.ValidationRule.ImportFilterForValidationRuleRow(DataRow, DataView)
        End If
    End Sub

    ''' <summary>
    ''' Works out which columns the filter references that are not loaded by default. It works on
    ''' the result of Copy, clears its columns and loads only the default edit columns. It then
    ''' counts them, adds every referenced column and treats anything past that count as extra. For
    ''' example, 10 default columns growing to 12 reports the captions at indexes 10 and 11.
    ''' </summary>
    Private Sub ValidateColumnsUsedForValidationRule(ByVal DataView As FENSALIXDataViewDataSet, ByVal rules As FENSALIXBrokenRulesList)

        'see which columns have been added to the dataview by default to make sure we arent running any performance risks
        Dim newdataview As FENSALIXDataViewDataSet = DataView.Copy()

        Dim dataTable As FENSALIXDataTable = FENSALIXDataTableFactory.CreateDataTable(DataView.GetDataSourceDefinition)

        newdataview.Columns.Clear()
        dataTable.AddColumnsForLoadingRowToEdit(newdataview)

        ' AcceptChanges settles the default column set before the count is taken.
        newdataview.AcceptChanges()

        Dim ExistingCount As Integer = newdataview.Columns.Count
        newdataview.EnsureAllReferencedColumnsAreAdded()

        If newdataview.Columns.Count > ExistingCount Then

            Dim sb As New System.Text.StringBuilder
            For index As Integer = ExistingCount To newdataview.Columns.Count - 1
                Dim newCol As FENSALIX_DataView_ColumnRow = newdataview.Columns(index)

                If sb.Length > 0 Then
                    sb.Append(", ")
                End If

                sb.Append(newCol.Caption)
            Next

            ' The message is added as a warning, so it appears in the same list as the strict
            ' errors without counting as one.
            rules.Add("WARNING: 1 or more columns have been added to the Validation Rule filter that are not loaded by default." & vbCrLf & _
                        "As users are entering data, these columns will be loaded from the database which can slow the system down. (Columns: " & sb.ToString & ")" _
                        , EnforcementLevel.WarningEnforcement)
        End If
    End Sub

    ''' <summary>
    ''' Copies control states into the rule row and view. The ADO.NET option marks the filter as
    ''' in-memory and blocks data reloads, while the SQL Server option does the reverse.
    ''' </summary>
    Private Sub StoreChanges()
        With DataRow
            If optGoodFilter.Checked Then
                .RuleType = ValidationRuleType.FindValidData
            Else
                .RuleType = ValidationRuleType.FindInvalidData
            End If

            If optFilterADONET.Checked Then
                .TypeOfFilteringToUse = VallaDor.DataFilteringType.ADO_NET_InMemory

                ' The first access to DataView here also makes sure the rule has a view, which is
                ' why DataviewID.Value can be read further down.
                DataView.FilterIsADONET = True
                DataView.AllowReloadData = False
            Else
                .TypeOfFilteringToUse = VallaDor.DataFilteringType.SQLServer_Database

                DataView.FilterIsADONET = False
                DataView.AllowReloadData = True
            End If

            .AppliesToNewData = chkAppliestoNewData.Checked
            .AppliesToModifiedData = chkAppliestoModifiedData.Checked

            .ScreenContext = FensalixContextStringPicker1.SelectedContexts

            ' The view row is renamed from the rule's current settings before the filter is
            ' imported.
            Dim strDataViewName As String = FENSALIX_DataValidationRuleDataTable.GetViewNameForRule(DataSet.View, DataRow)

            DataSet.View.FindByDataViewID(.DataviewID.Value).DataViewName = strDataViewName
            DataSet.ValidationRule.ImportFilterForValidationRuleRow(DataRow, DataView)   'set the new filter

            ' Outside development the stored IsFixed value is left as it was.
            If FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment = True Then
                .IsFixed = chkIsFixed.Checked
            End If
        End With
    End Sub


    Private Sub btnFilterBuilder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilterBuilder.Click
        BuildView(DataView)
    End Sub

    Private Sub btnBrowseData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseData.Click
        BrowseData(Me.DataView)
    End Sub

    ''' <summary>
    ''' Opens the filter settings form for the view. When the SQL Server option is checked, the view
    ''' allows reloads, is marked as not ADO.NET and reloads on filter change. With ADO.NET checked,
    ''' all of these are reversed.
    ''' </summary>
    Private Sub BuildView(ByVal view As FENSALIXDataViewDataSet)

        ' The caption comes from the data set's data source definition, not from the combo
        ' selection.
        Dim strDataSourceName As String = "Data Source: " + Me.DataSet.GetDataSourceDefinition.DataSourceRow.Caption

        Dim frm As FENSALIXDataViewSettings = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataViewSettings)(Me)

        Dim blnReloadOnFilterChange As Boolean = False
        Dim blnSupportsADONETFiltering As Boolean = optFilterSQLServer.Checked
        If blnSupportsADONETFiltering = True Then
            blnReloadOnFilterChange = True
        End If

        view.AllowReloadData = blnSupportsADONETFiltering
        view.FilterIsADONET = Not blnSupportsADONETFiltering

        frm.Initialise(view, strDataSourceName, True, False, False, False, False, False, False, Nothing, blnSupportsADONETFiltering, False, blnReloadOnFilterChange)

        ' Closing the form with OK refreshes the filter description through frm_Closed.
        AddHandler frm.FormClosed, AddressOf frm_Closed

        OpenChildForm(frm)
    End Sub

    ''' <summary>
    ''' Default columns are added to the view itself before it is validated. An invalid view shows
    ''' the broken rules beside the browse button and no browse form is opened.
    ''' </summary>
    Private Sub BrowseData(ByVal DataView As FENSALIXDataViewDataSet)
        DataView.Columns.AddDefaultColumns()

        Dim brokenRules As FENSALIXBrokenRulesList = DataView.Validate
        If Not brokenRules.IsAllValid Then
            FENSALIXMessagePresentation.ShowValidationMessage(brokenRules, Me.ParentForm, btnBrowseData)
        Else

            Dim frm As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)

            Dim blnReloadOnFilterChange As Boolean = False
            Dim blnSupportsADONETFiltering As Boolean = optFilterSQLServer.Checked
            If blnSupportsADONETFiltering = True Then
                blnReloadOnFilterChange = True
            End If

            DataView.AllowReloadData = blnSupportsADONETFiltering
            DataView.FilterIsADONET = Not blnSupportsADONETFiltering

            frm.Initialise(DataSet.GetDataSourceDefinition, DataView, False, True, False, True, True, blnReloadOnFilterChange)
            AddHandler frm.FormClosed, AddressOf frm_Closed

            OpenChildForm(frm)
        End If
    End Sub

    ''' <summary>
    ''' Shared close handler for both child forms. Only an OK result refreshes the controls, and any
    ''' other result leaves them untouched.
    ''' </summary>
    Private Sub frm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        If CType(sender, Form).DialogResult = Windows.Forms.DialogResult.OK Then
            SetupControls()
        End If
    End Sub

    ''' <summary>
    ''' Ignored while arriving, because OnWizardArriveAtStep sets SelectedValue itself. A user
    ''' change updates the row's DataSourceID, and SetupControls then reads DataView, which rebuilds
    ''' the cached view for the new source.
    ''' </summary>
    Private Sub cboDataSourceID_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDataSourceID.SelectedValueChanged
        If Not Me.IsArivingAtStep Then
            If FENSALIXBlankLibrary.IsBlank(cboDataSourceID.SelectedValue) Then
                DataRow.DataSourceID = Nothing
            Else
                DataRow.DataSourceID = cboDataSourceID.SelectedValue
            End If
            SetupControls()
        End If
    End Sub

End Class
