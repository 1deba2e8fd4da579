Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCReportBuilderStep_PickCriteria
    Inherits CCCBaseReportBuilderWizardStep

#Region "Report Details"

    ''' <summary>
    ''' Each read calls GetDataSourceDefinition again.
    ''' </summary>
    Public ReadOnly Property MyDataSourceDefinition() As EvlaVan.TorbeRel.VallaDor.CCCDataSourceDataSet
        Get
            Return MyReportDefinition.GetDataSourceDefinition()
        End Get
    End Property

    Protected Overrides Sub OnWizardStepInitialised(sender As Object, ByVal e As System.EventArgs)
        MyBase.OnWizardStepInitialised(sender, e)
    End Sub

#End Region

    Private ReadOnly Property ShowDashboardOptions() As Boolean
        Get
            ' A null IsReport counts as not a report; both this flag and the feature switch must
            ' be on.
            Return MyReportDefinition.ReportRow.IsReport.GetValueOrDefault AndAlso CCCFeatures.IsReportBuilderDashboardOptionEnabled
        End Get
    End Property


    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        MyWizard.SetTextBasedOnWizardTypeFromControl(Me)
        'NOTES = Setup MyDefinition
        'At this stage, the Criteria are Setup - in terms of the following screens:
        '
        ' Criteria and Availability : 1. Central Reports Screen
        '                           : 2. Application Screens
        '                           : 3. Criteria Table
        '                             Report Columns
        ArriveAtStepCriteria(e)
        ArriveAtStepApplicationScreens(e)

        SetupContextPicker()
    End Sub

    Private Sub SetupContextPicker()
        Dim DataSources As New List(Of System.Guid)
        ' The list stays empty when the report has no data source, so the picker is disabled and
        ' cleared. Otherwise the report data source is always first.
        If MyReportDefinition.ReportRow.DataSourceID.HasValue Then
            'First datasource is the actual DS of the report
            DataSources.Add(MyReportDefinition.ReportRow.DataSourceID.Value)
            'Add in datasource of each allocated link.  The datasources linked will be
            'the DSs that show up in DS Selector on the screen
            For Each AllocatedLink In MyReportDefinition.AllocatedLinks
                ' A link missing either end is reloaded from the database before either test is
                ' made.
                If AllocatedLink.ChildDataSourceID.HasValue = False OrElse AllocatedLink.ParentDataSourceID.HasValue = False Then
                    'Something has gone wrong and we've got blank child and parent/
                    'They should have been picked up at load
                    MyReportDefinition.AllocatedLinks.SetLinkedColumnValuesFromDatabase(AllocatedLink, True, ColumnsToLoad.ReloadAllColumns)
                End If
                ' A link whose parent is the report data source contributes its child; one whose
                ' child is the report data source contributes its parent. A link touching neither
                ' adds nothing. The list is not de-duplicated, and a link with both ends on the
                ' report data source adds that data source a second time.
                If AllocatedLink.ParentDataSourceID.HasValue Then
                    If AllocatedLink.ParentDataSourceID.Value = MyReportDefinition.ReportRow.DataSourceID.Value Then
                        If AllocatedLink.ChildDataSourceID.HasValue Then
                            DataSources.Add(AllocatedLink.ChildDataSourceID.Value)
                        End If
                        Continue For
                    End If
                End If
                If AllocatedLink.ChildDataSourceID.HasValue Then
                    If AllocatedLink.ChildDataSourceID.Value = MyReportDefinition.ReportRow.DataSourceID.Value Then
                        If AllocatedLink.ParentDataSourceID.HasValue Then
                            DataSources.Add(AllocatedLink.ParentDataSourceID.Value)
                        End If
                    End If
                End If
            Next
        End If
        If DataSources.Count > 0 Then
            CccContextStringPicker1.Enabled = True
            CccContextStringPicker1.Initialise(MyReportDefinition.ReportRow.ScreenContext, Nothing, DataSources.ToArray)
        Else
            CccContextStringPicker1.Enabled = False
            CccContextStringPicker1.Clear()
        End If
    End Sub

    Private Sub ValidateLinks(rules As CCCBrokenRulesList)
        'Criteria Links should point to criteria item
        With MyReportDefinition
            For Each Crit In .Criteria
                For Each CriteriaLink In .CriteriaLinks.GetLinksForCriteriaExpression(Crit.DataViewCriteriaExpressionID.GetValueOrDefault)
                    'Find the criteria and make sure the exists (opinion may have changed and criteria deleted)
                    If .Criteria.FindByCriteriaName(CriteriaLink.LinkedToDataViewCriteria) Is Nothing Then
                        ' The link is matched by criteria name, so renaming the target criteria
                        ' breaks the link as surely as deleting it. Either case blocks saving.
                        rules.Add(String.Format("Criteria '{0}' has a link to a criteria item '{1}' that no longer exists or has been renamed", Crit.CriteriaName, CriteriaLink.LinkedToDataViewCriteria), EnforcementLevel.StrictEnforcement)
                    End If
                Next
            Next
        End With
    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, ByVal e As WizardArgs)
        'NOTES = Check for errors and capture details to MyDefinition
        'At this stage, the Criteria are Setup - in terms of the following screens:
        '
        ' Criteria and Availability : 1. Central Reports Screen
        '                           : 2. Application Screens
        '                           : 3. Criteria
        With MyReportDefinition
            ' This is written on every validate, whichever way the wizard is moving.
            .Report(0).IsAvailableFromCentralReports = Me.chkCentralReports.Checked
            ' This runs before validation, so the dashboard choice is captured even when the step
            ' fails.
            SaveDashboardOptions()
        End With
        'And.... this screen allows you to setup and edit criteria based on attributes from the datasource if required.
        ValidateStepCriteria(e)

        'And, validate where it is displayed
        ValidateStepApplicationScreens(e)

    End Sub

    ''' <summary>
    ''' Cancel stores the screen settings without validating the links.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        StoreDataApplicationScreens()
    End Sub
    Private Sub ItemChanged_CentralReportsOrDashboard(sender As Object, e As EventArgs)
        ' Events raised before the control is created, such as while values are loaded, are
        ' ignored.
        If Me.Created Then
            SetupControls()
        End If
    End Sub


    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)
        ' These handlers are added on every arrival, so they must come off on leave, or the next
        ' arrival would run SetupControls twice per change.
        RemoveHandler chkCentralReports.CheckedChanged, AddressOf ItemChanged_CentralReportsOrDashboard
        RemoveHandler CccMakeChartAvailableFromDashboardOptions1.ValueChanged, AddressOf ItemChanged_CentralReportsOrDashboard
        MyBase.OnWizardLeaveStep(sender, e)
    End Sub

#Region "Criteria"

    Private Sub ValidateStepCriteria(e As WizardArgs)
        ' Criteria are only validated when moving forward; going back never adds criteria rules.
        If e.Direction = NavigationDirection.Forward Then
            Dim CriteriaLinks = MyReportDefinition.ExportViewForReportDataSource(False, True, False)
            e.BrokenRules.AppendRules(CriteriaLinks.Validate(True))

            Dim CriteriaView = MyReportDefinition.ExportViewForReport(False, True, False, False, False)
            e.BrokenRules.AppendRules(CriteriaView.Validate(True))

            'Setup criteria for this report state - add in default critiera from datasource
            e.BrokenRules.AppendRules(MyReportDefinition.ValidateCriteriaReportData(True))

            'New - May 2019 - Tidy up criteria links
            ValidateLinks(e.BrokenRules)
        End If
    End Sub

    Private Sub ArriveAtStepCriteria(e As WizardArgs)
        'Add fixed parameters to criteria
        Dim DS = CCCDataTableFactory.CreateDataTable(MyDataSourceDefinition)
        ' This runs on every arrival, before the grid is bound, so the fixed parameters appear in
        ' it.
        DS.AddFixedParametersFromDataSourceToCriteria(MyReportDefinition.Criteria)

        'Load from Report State
        With MyReportDefinition.Report(0)
            'Yes/No
            If .IsAvailableFromCentralReports.HasValue Then
                chkCentralReports.Checked = .IsAvailableFromCentralReports.Value
            Else
                chkCentralReports.Checked = False
            End If
        End With
        Me.CccMakeChartAvailableFromDashboardOptions1.Initialise(MyReportDefinition)
        'Show justification (if applicable) or make grid/chart have max height
        SetUpDashboardOptions()
        'Load status
        LoadDashboardOptions()
        'both methods don't wipe out pre-existing data.
        'if user later changes their mind, we can switch the values back, and the original data is still there
        Me.SetupControls()
        Call SetupGrids_Criteria()

        ' Handlers are attached only after the checkbox and dashboard control are loaded, so
        ' loading the stored values does not trigger SetupControls.
        AddHandler chkCentralReports.CheckedChanged, AddressOf ItemChanged_CentralReportsOrDashboard
        AddHandler CccMakeChartAvailableFromDashboardOptions1.ValueChanged, AddressOf ItemChanged_CentralReportsOrDashboard

        ' For a replacement report both controls are locked. Their loaded values are still written
        ' back on validate.
        If MyReportDefinition.ReportRow.ReportIDToReplace.HasValue Then
            chkCentralReports.Enabled = False
            CccMakeChartAvailableFromDashboardOptions1.Enabled = False
        End If

    End Sub

    Private Sub SetupControls()
        SetUpDashboardOptions()
    End Sub
    Private Sub SetupGrids_Criteria()
        Dim DV = MyReportDefinition.Criteria
        ' The effective order is recomputed before binding, so the ascending sort below reflects
        ' the current links.
        DV.UpdateEffectiveCriteriaOrder(MyReportDefinition.CriteriaLinks)
        DV.HasLoadedData = True
        Dim DataView = CCCDataViewDataSet.CreateDataView(DV)
        DataView.Columns.AddPKColumns()
        DataView.Columns.EnsureColumnsAreSelected(True, True, DV.CriteriaNameColumn, DV.IsRequiredColumn)
        DataView.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, DV.CriteriaEffectiveOrderColumn)
        grdCriteria.SetDataSource(DV, DataView)

        lblCriteria.ForeColor = BrivaBexStandardAppearanceLibrary.EditableColourFieldText
    End Sub

    Private Sub RemoveCriteriaRows()
        Call MyReportDefinition.RemoveViewForReportDataSource(False, True)
        Call MyReportDefinition.RemoveViewForReport(False, True, False, False)
    End Sub
    Private Sub grdCriteria_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdCriteria.CreateDetailsForm
        e.DetailsForm = CCCObjectFactory.CreateObject(Of CCCReportBuilder_CriteriaDetails)(Me)
    End Sub

    Private Sub grdCriteria_CreateGridColumnCustomEditor(ByVal sender As Object, ByVal e As CCCCreateGridColumnCustomEditorEventArgs) Handles grdCriteria.CreateGridColumnCustomEditor
        'The only way to get the proper dropdown options is to create a custom editor - as not all lookups come from fields
        If String.Equals(e.EditableColumnName, "Operator", StringComparison.OrdinalIgnoreCase) Then
            Dim lkpSource As CCCGridColumnCustomEditorFilterOperator
            lkpSource = CCCObjectFactory.CreateObject(Of CCCGridColumnCustomEditorFilterOperator)(Me)
            lkpSource.Initialise(grdCriteria.DataGrid, e.EditableAvailableColumn, Nothing)
            'Return the control to the grid
            e.EditableColumnCustomEditor = lkpSource
        End If
    End Sub

#End Region

#Region "Application Screens/Dashboard"

    'Setup Dashboard Options
    Private Sub SetUpDashboardOptions()
        With MyReportDefinition.Report(0)
            If ShowDashboardOptions Then
                'Removed this bit as we now want to show the options so the user is more obviously aware of the dashboard options
                'if all else fails.
                Me.CccMakeChartAvailableFromDashboardOptions1.Visible = True
                If MyReportDefinition.IsDashboardOptionApplicable Then
                    Me.CccMakeChartAvailableFromDashboardOptions1.Enabled = True
                Else
                    ' The control's values are reset even while it is shown but disabled, so an
                    ' inapplicable dashboard choice is not saved.
                    Me.CccMakeChartAvailableFromDashboardOptions1.SetValues(False, Nothing)
                    Me.CccMakeChartAvailableFromDashboardOptions1.Enabled = False
                End If
                ' The criteria label sits just below the dashboard control when it is shown, and
                ' takes its place when hidden.
                lblCriteria.Top = CccMakeChartAvailableFromDashboardOptions1.Top + 24
            Else
                'Only clear out the alternate report if make report available from dashboard is false
                Me.CccMakeChartAvailableFromDashboardOptions1.SetValues(False, Nothing)
                Me.CccMakeChartAvailableFromDashboardOptions1.Enabled = False
                CccMakeChartAvailableFromDashboardOptions1.Visible = False
                lblCriteria.Top = CccMakeChartAvailableFromDashboardOptions1.Top
            End If

            grdCriteria.Top = lblCriteria.Top + lblCriteria.Height
            ' The criteria grid fills the gap down to the linked-screens checkbox, less a 4 pixel
            ' margin. At design size with dashboard options shown, the label top is 35 + 24 = 59,
            ' the grid top is 59 + 13 = 72 and the height is 210 - (72 + 4) = 134; with the
            ' options hidden the grid top is 48 and the height is 158.
            grdCriteria.Height = (chkIsLinkedToDataSourceScreens.Top - (grdCriteria.Top + 4))

        End With
    End Sub

    Private Sub LoadDashboardOptions()
        Dim MakeReportAvailableFromDashboard As Boolean = False
        Dim AlternateReportID As Guid? = Nothing
        With MyReportDefinition.Report(0)
            ' The stored choice is shown only while the dashboard option is visible and
            ' applicable; otherwise the control loads False.
            If ShowDashboardOptions AndAlso MyReportDefinition.IsDashboardOptionApplicable Then
                MakeReportAvailableFromDashboard = (.IsAvailableFromDashBoards.HasValue AndAlso .IsAvailableFromDashBoards.Value)
            End If
            ' The alternate report is loaded only with the dashboard flag, matching how
            ' SaveDashboardOptions stores it.
            If MakeReportAvailableFromDashboard Then
                AlternateReportID = .DashboardAlternateReportID
            End If
        End With
        Me.CccMakeChartAvailableFromDashboardOptions1.SetValues(MakeReportAvailableFromDashboard, AlternateReportID)
    End Sub

    Private Sub SaveDashboardOptions()
        With MyReportDefinition.Report(0)
            'Do not make the report available from dashboard if the product uplift is not there
            If ShowDashboardOptions AndAlso MyReportDefinition.IsDashboardOptionApplicable Then
                .IsAvailableFromDashBoards = CccMakeChartAvailableFromDashboardOptions1.ShowInDashboard

                ' A null flag counts as False, and clears the alternate report.
                If .IsAvailableFromDashBoards.GetValueOrDefault Then
                    .DashboardAlternateReportID = CccMakeChartAvailableFromDashboardOptions1.AlternateReportID
                Else
                    .DashboardAlternateReportID = Nothing
                End If
            Else
                .IsAvailableFromDashBoards = False
                .DashboardAlternateReportID = Nothing
            End If
        End With

    End Sub

    ''' <summary>
    ''' The effective order is recomputed on every edited value as well as on data changes, so
    ''' grouping stays in step with the user's edits.
    ''' </summary>
    Private Sub grdCriteria_ValueUpdated(sender As Object, e As CCCDataRowDataColumnChangeEventArgs) Handles grdCriteria.ValueUpdated
        'This event is important - not only does it
        ' - Update the criteria links, it is also useful for updating the EffectiveOrder
        '   of fields used by the BO to group criteria together.
        MyReportDefinition.Criteria.UpdateEffectiveCriteriaOrder(MyReportDefinition.CriteriaLinks)
    End Sub

    ''' <summary>
    ''' Changing criteria order has an impact on the EffectiveOrder of the criteria,
    ''' And the EffectiveOrder has to reflect what the user has selected so the criteria
    ''' is grouped the way they want.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grdCriteria_DataChanged(sender As Object, e As EventArgs) Handles grdCriteria.DataChanged
        MyReportDefinition.Criteria.UpdateEffectiveCriteriaOrder(MyReportDefinition.CriteriaLinks)
    End Sub

    Private Sub ValidateStepApplicationScreens(e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            'Validate the grids before any datadiddling
            Dim NumSelected As Integer = grdSelectedScreens.RecordCount
            If NumSelected > 0 Then
                ' Select with no filter returns every current row of the table.
                Dim rows = CType(grdSelectedScreens.DataTable, CCC_vDataSourceLinkDataTable).Select
                For Index = 0 To rows.Length - 1
                    Dim row = rows(Index)
                    Dim BrokenRule = MyReportDefinition.AllocatedLinks.ValidateLinkedDataSource(MyReportDefinition.Report(0).DataSourceID.Value, row)
                    e.BrokenRules.Add(BrokenRule)
                Next
            End If
            ' BrokenRules already holds the criteria rules appended by ValidateStepCriteria, so a
            ' criteria error also stops the screen settings being stored. Moving forward stores
            ' only when no rule fails; any other direction stores without checks.
            If e.BrokenRules.IsAllValidAllowWarnings Then StoreDataApplicationScreens()
        Else
            'At this stage, the Criteria are Setup - in terms of the following screens:
            ' ApplicationScreen
            StoreDataApplicationScreens()
        End If

    End Sub

    Private Sub StoreDataApplicationScreens()
        With MyReportDefinition.ReportRow
            .IsLinkedToDataSourceScreens = Me.chkIsLinkedToDataSourceScreens.Checked
            ' This flag comes from the grid row count, so removing every screen stores False and
            ' the links are cleared on the next arrival.
            .IsLinkedToApplicationScreens = (grdSelectedScreens.RecordCount > 0)
            .ScreenContext = CccContextStringPicker1.SelectedContexts
        End With
    End Sub

    Private Sub ArriveAtStepApplicationScreens(e As WizardArgs)
        'this one is set up to store attributes in the datasource.  If the report is run for a Child DataSource eg Ledger Bank Account at Bank Account Screen
        'do not produce output unless there is a final attribute for both the datasource and the child datasource.  Essentially, we are trying 
        'to see if these are the same datasource or not.  If they are the same datasources, on screens for that datasource, we can also display
        With MyDataSourceDefinition.DataSourceRow
            Dim CaptionForPanelLink = "Available in Report Context Panel from Application Screens where the data source of this report ('<datasource>') is used"
            If MyWizard.DataRow.IsMessage = True Then
                ' The wording is switched to message before the data source caption goes in, so
                ' the caption itself is never altered.
                CaptionForPanelLink = CaptionForPanelLink.Replace("Report", "Message").Replace("report", "message")
            End If
            CaptionForPanelLink = CaptionForPanelLink.Replace("<datasource>", .Caption)
            Me.chkIsLinkedToDataSourceScreens.Text = CaptionForPanelLink

            ' Len returns 0 for Nothing, so a data source with no screens leaves the caption as it
            ' is.
            If Len(.ApplicationScreens) > 0 Then
                Dim ScreenNames As New Text.StringBuilder
                ' Each comma-separated screen name is shown as its friendly name in quotes. For
                ' example, "A,B" appends " ('A','B')" to the checkbox text.
                For Each ScreenName In .ApplicationScreens.Split(","c)
                    If ScreenNames.Length > 0 Then ScreenNames.Append(",")
                    ScreenNames.AppendFormat("'{0}'", CCCStringLibrary.ChangeNameToFriendlyName(ScreenName))
                Next
                If ScreenNames.Length > 0 Then Me.chkIsLinkedToDataSourceScreens.Text += String.Format(" ({0})", ScreenNames.ToString)
            End If
        End With

        'Load from reportState 
        With MyReportDefinition.Report(0)
            'Yes/No
            If .IsLinkedToDataSourceScreens.HasValue Then
                ' Without a stored value the checkbox is ticked by default.
                chkIsLinkedToDataSourceScreens.Checked = .IsLinkedToDataSourceScreens.Value
            Else
                'Default to true on setup
                chkIsLinkedToDataSourceScreens.Checked = True
            End If
        End With
        'If this isn't linked to screens, remove any linked screens (there may have been screens in there that
        'got turned off.  Switched off => removed.  No other option available
        With MyReportDefinition
            ' Links are kept only while the stored flag says the report is linked to screens. An
            ' unset flag counts as not linked and clears them.
            If Not .ReportRow.IsLinkedToApplicationScreens.GetValueOrDefault Then
                Call .AllocatedLinks.Clear()
            End If
        End With

        SetupGrids_ApplicationScreens()
    End Sub

    Private Sub SetupGrids_ApplicationScreens()
        With MyReportDefinition
            Dim ValueList As String = CCCDataSetLibrary.GetListFromColumn(.AllocatedLinks.DataSourceLinkIDColumn, False, False)
            Dim DataSourceID = .Report(0).DataSourceID.Value
            Dim NumColumns As Integer = Len(ValueList)
            Dim vDataSourceLinkDT = CCC_vDataSourceLinkDataTable.GetDataSourceLinks(ValueList, DataSourceID, True)

            'Setup grid for both screens
            Dim DataView = CCCDataViewDataSet.CreateDataView(vDataSourceLinkDT)
            With DataView
                .Columns.EnsureColumnIsSelected(True, False, vDataSourceLinkDT.ParentCaptionColumn).Caption = "Data Source"
                .Columns.EnsureColumnIsSelected(True, False, vDataSourceLinkDT.ChildKeyFieldsColumn).Caption = "Key Fields"
                .Columns.EnsureColumnIsSelected(True, False, vDataSourceLinkDT.ParentApplicationScreensColumn).Caption = "Screens"
            End With

            grdSelectedScreens.SetDataSource(vDataSourceLinkDT, DataView)
        End With

    End Sub

    Private Sub grdSelectedScreens_NewRecordCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdSelectedScreens.NewRecordCommandExecuting
        ' The grid's own new-row action is cancelled; links are chosen in the child form and added
        ' when it closes with OK.
        e.Cancel = True
        Dim frmLinks = CCCObjectFactory.CreateObject(Of CCCReportLinkDetailsForm)()
        'The form is opening another form which is tied to it.  When the child form closes, the system checks this
        'value against the 'parentform token' of the child form to make sure that the correct child form is closing.
        'Remember - the parent form can open ANOTHER form of the same type, so this is necessary.
        frmLinks.FormOpeningToken = Me.Name
        frmLinks.Setup(MyReportDefinition)
        OpenChildForm(frmLinks)
    End Sub

    Private Sub grdSelectedScreens_DeleteCommandExecuting(sender As Object, e As CCCCommandCancelEventArgs) Handles grdSelectedScreens.DeleteCommandExecuting
        For Each Row In grdSelectedScreens.SelectedRows
            Dim DataSourceLink As CCC_vDataSourceLinkRow = CType(Row, CCC_vDataSourceLinkRow)
            MyReportDefinition.AllocatedLinks.RemoveRowByDataSourceLinkID(DataSourceLink.DataSourceLinkID.Value)
        Next
        ' The picker is rebuilt so data sources from the removed links are no longer offered.
        Me.SetupContextPicker()
    End Sub

    ''' <summary>
    ''' Only the links selected in a form closed with OK are added, then the grid and picker are
    ''' rebuilt to include their data sources.
    ''' </summary>
    Protected Overrides Sub OnChildFormClosed(sender As Object, e As CCCFormClosedEventArgs)
        MyBase.OnChildFormClosed(sender, e)
        Dim frmLinks As CCCReportLinkDetailsForm = TryCast(sender, CCCReportLinkDetailsForm)
        If frmLinks IsNot Nothing Then
            If frmLinks.DialogResult = System.Windows.Forms.DialogResult.OK Then
                'Get selected datasource links from split form, and add them to the 
                For Each Row In frmLinks.grdAvailableLinks.SelectedRows
                    Dim DataSourceLink As CCC_vDataSourceLinkRow = CType(Row, CCC_vDataSourceLinkRow)
                    MyReportDefinition.AllocatedLinks.AddFENSALIX_Report_AllocatedLinkRow(DataSourceLink.DataSourceLinkID.Value)
                Next
                SetupGrids_ApplicationScreens()
                Me.SetupContextPicker()
            End If
        End If
    End Sub

#End Region

End Class
