' Lets a wizard step choose the main data source for a message and, optionally, a person data
' source link that messages are sent to and logged against. On arrival it seeds the system-source
' checkbox, builds the data source dropdown from a cached list, restores the saved choices from
' report row 0 and refreshes the dependent controls through SetupControls. Dropdown, radio and
' checkbox events re-run SetupControls or rebuild the person lookup. Validation writes the choices
' back into the report row and, when moving forward, checks them and reinitialises or repairs the
' report if the data source changed. The cached list and the system-source flag it was built with
' are shared state that several handlers reset.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageBuilderStep_PickDataSource

    ''' <summary>
    ''' Makes sure the checkbox takes the report definition's default only on the first setup, so
    ''' later arrivals at this step keep whatever the user last ticked.
    ''' </summary>
    Private m_blnHasAlreadyDefaultedShowSystemDataSources As Boolean = False
    ''' <summary>
    ''' Runs on each arrival; the checkbox is visible only when the feature allows hiding system
    ''' data sources, and its first-time value comes from the report definition.
    ''' </summary>
    Private Sub SetupShowSystemDataSources()
        If FENSALIXFeatures.AllowHideSystemDataSourcesInReportMessageBuilder Then
            chkShowSystemDataSources.Visible = True
            If Not m_blnHasAlreadyDefaultedShowSystemDataSources Then
                Dim blnShowSystemDataSources As Boolean = MyWizard.ReportDefinition.ShouldShowSystemDataSourcesByDefaultMainDataSource
                chkShowSystemDataSources.Checked = blnShowSystemDataSources
                m_blnHasAlreadyDefaultedShowSystemDataSources = True
            End If
        Else
            ' With the feature off the checkbox stays hidden and ShowSystemDataSources reports
            ' True regardless of its state.
            chkShowSystemDataSources.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True whenever the feature is off, so system data sources can only be filtered out
    ''' when the feature is on and the box is unchecked.
    ''' </summary>
    Public ReadOnly Property ShowSystemDataSources As Boolean
        Get
            If FENSALIXFeatures.AllowHideSystemDataSourcesInReportMessageBuilder Then
                Return chkShowSystemDataSources.Checked
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Cached data source list; set to Nothing by the data source manager and checkbox handlers to
    ''' force a reload on next read.
    ''' </summary>
    Private m_DataSourceList As FENSALIX_DataSourceDataTable
    ''' <summary>
    ''' The ShowSystemDataSources value the cache was built with, compared on each read to decide
    ''' whether the cache is stale.
    ''' </summary>
    Private m_blnLoadedSystemDataSources As Boolean
    ''' <summary>
    ''' Lazily loads the list and reloads it when the cache is empty or the show flag differs from
    ''' the one used to build it. Example: loaded with True, user unchecks the box, False &lt;&gt;
    ''' True, so the list is fetched again and system rows are stripped.
    ''' </summary>
    Private ReadOnly Property DataSourceList As FENSALIX_DataSourceDataTable
        Get
            Dim blnLoadDataSources As Boolean
            If m_DataSourceList Is Nothing Then
                blnLoadDataSources = True
            ElseIf Me.ShowSystemDataSources <> m_blnLoadedSystemDataSources Then
                blnLoadDataSources = True
            Else
                blnLoadDataSources = False
            End If

            If blnLoadDataSources Then
                m_DataSourceList = FENSALIXMetaData.GetDataSourceList()
                m_blnLoadedSystemDataSources = Me.ShowSystemDataSources

                If Not ShowSystemDataSources Then
                    ' Select with no arguments returns every row as an array, so the loop works on
                    ' a snapshot and can delete rows without changing the collection it walks.
                    Dim arySystemDSRoot() As FENSALIX_DataSourceRow = m_DataSourceList.Select
                    For Each row As FENSALIX_DataSourceRow In arySystemDSRoot
                        ' Only rows that are fixed, have a name, and whose name starts with
                        ' "_FENSALIX_" (any case) are removed. User data sources, and fixed ones
                        ' with other names, stay in the list.
                        If row.IsFixed.GetValueOrDefault(False) AndAlso Len(row.DataSourceName) > 0 AndAlso row.DataSourceName.StartsWith("_FENSALIX_", StringComparison.OrdinalIgnoreCase) Then
                            row.Delete()
                        End If
                    Next
                    ' Commits the deletions so the removed rows leave the table instead of
                    ' lingering in the Deleted state.
                    m_DataSourceList.AcceptChanges()
                End If
            End If
            Return m_DataSourceList
        End Get
    End Property

    Private Sub SetupDropDownLists()
        ' Reading the property once here triggers any needed reload before the local copy is used
        ' for the view and lookup.
        Dim DataSourceList As FENSALIX_DataSourceDataTable = Me.DataSourceList

        'Set up the Data Sources dropdown
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DataSourceList)
        ' Keeps the caption and IsFixed columns selected in the dropdown's view.
        dsDataView.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {DataSourceList.OverriddenCaptionColumn, DataSourceList.IsFixedColumn})
        dsDataView.SortOrders.SetColumnSortOrder(SortDirection.Ascending, DataSourceList.OverriddenCaptionColumn)
        ' Only rows whose IsAvailableForMessages is True appear in the dropdown, even though the
        ' cached table holds the others too.
        dsDataView.Filters.SetColumnFilter(DataSourceList.IsAvailableForMessagesColumn, True)
        Dim lkp As New FENSALIXLookup(DataSourceList, dsDataView)
        cboDataSourceID.Lookup = lkp
    End Sub

    Private Sub SetupPersonDataSources()
        ' With no main data source selected there is nothing to link to, so the person lookup is
        ' cleared and the method stops.
        Dim MainDataSourceID As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboDataSourceID.SelectedValue)
        If Not MainDataSourceID.HasValue Then
            cboPersonDataSourceLinkID.Lookup = Nothing
            Return
        End If

        Dim MainDataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(MainDataSourceID.Value)
        ' A selected ID that no longer resolves to a data source also leaves the person dropdown
        ' without a lookup.
        If MainDataSourceDS Is Nothing Then
            cboPersonDataSourceLinkID.Lookup = Nothing
            Return
        End If

        Dim dsLinks As FENSALIX_DataSource_LinkDataTable = FENSALIXDataSourceDataSet.GetDataSourceLinks(MainDataSourceDS, True)
        Dim dvPersonLinks As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dsLinks)
        dvPersonLinks.Columns.EnsureColumnIsSelected(True, False, dsLinks.ParentDataSourceLinkCaptionColumn).Caption = "Parent Data Source Link"
        Dim dvcPersonLinksIsFixed As FENSALIX_DataView_ColumnRow = dvPersonLinks.Columns.EnsureColumnIsSelected(True, False, dsLinks.ParentDataSourceIsFixedColumn)
        dvcPersonLinksIsFixed.Caption = "Is Fixed"
        dvcPersonLinksIsFixed.ColumnWidth = 50
        dvPersonLinks.SortOrders.SetColumnSortOrder(SortDirection.Ascending, dsLinks.ParentDataSourceLinkCaptionColumn)

        ' The link ID column is the lookup key, so the person dropdown's selected value is a
        ' DataSourceLinkID, not a data source ID.
        Dim lkpPersonLinks As New FENSALIXLookup(dsLinks, dvPersonLinks, dsLinks.DataSourceLinkIDColumn)
        cboPersonDataSourceLinkID.Lookup = lkpPersonLinks

        ' For notifications, preselects the first link whose parent data source ID equals the
        ' hard-coded GUID, if the link table holds such a row.
        Dim blnIsNotification As Boolean? = MyReportDefinition.Report(0).IsNotification
        If blnIsNotification.GetValueOrDefault Then
            If lkpPersonLinks.DataTable.Select("ParentDataSourceId='10c67475-9a5e-4128-9607-25d098eefe6e'").Length > 0 Then
                'If its a user only notification
                'Set people on the system people
                Dim dKeyVal = lkpPersonLinks.DataTable.Select("ParentDataSourceId='10c67475-9a5e-4128-9607-25d098eefe6e'")(0)("DataSourceLinkId")
                cboPersonDataSourceLinkID.SetSelectedValue(dKeyVal)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Order matters: the radio default is set first, then the checkbox and dropdown are built, and
    ''' only after the main value is restored can SetupPersonDataSources read it to build the person
    ''' lookup.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' Default choice; the saved report overrides it below only when both a person data source
        ' ID and a link ID are stored.
        optSendToFixedAddress.Checked = True
        SetupShowSystemDataSources()

        SetupDropDownLists()

        With MyReportDefinition.Report(0)
            'Data Source
            If .DataSourceID.HasValue Then
                cboDataSourceID.SelectedValue = .DataSourceID
            End If
            ' Called directly because the main dropdown's change handler returns early during
            ' arrival for non-notification reports, so it would not build the person lookup
            ' itself.
            SetupPersonDataSources()
            'Person Data Source
            If .PersonDataSourceID.HasValue Then
                If .PersonDataSourceLinkID.HasValue Then
                    cboPersonDataSourceLinkID.SelectedValue = .PersonDataSourceLinkID
                    optSendToPersonDataSource.Checked = True
                Else
                    optSendToFixedAddress.Checked = True
                End If
            Else
                If .DataSourceID.HasValue Then
                    optSendToFixedAddress.Checked = True
                End If
            End If

            'Prevent the report datasource from being changed if it is currently a Replacing/Update Message
            ' ie. At least one other message behind the current report is linked.
            If .ReportIDToReplace.HasValue Then
                ' A report that replaces another keeps its data sources, so both dropdowns, the
                ' message options group and the maintain button are locked.
                Me.cboDataSourceID.ReadOnly = True
                Me.cboDataSourceID.Enabled = False
                Me.cboPersonDataSourceLinkID.ReadOnly = True
                Me.cboPersonDataSourceLinkID.Enabled = False
                Me.grpMessageOptions.Enabled = False

                Me.btnMaintainDataSource.Enabled = False

            End If

            ' True makes the data-to-use control take its values from the report rather than
            ' defaults.
            SetupControls(True)
        End With

    End Sub

    ''' <summary>
    ''' Copies the selections into the report row in either direction, so going back also keeps
    ''' them; the checks below run only when moving forward.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)
        Dim CurrentReport As FENSALIX_ReportRow = MyReportDefinition.ReportRow

        'Set the report.DataToUse property
        With CurrentReport
            .ReportDataToUse = Me.FensalixReportDataToUse1.ReportDataToUse
        End With

        Dim MainDataSourceID As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboDataSourceID.SelectedValue)

        Dim PersonLinkRow As FENSALIX_DataSource_LinkRow = Nothing
        ' A person link is taken only when the person radio is chosen; otherwise the report's
        ' person fields are cleared below.
        If Me.optSendToPersonDataSource.Checked Then
            PersonLinkRow = Me.cboPersonDataSourceLinkID.GetSelectedRow(Of FENSALIX_DataSource_LinkRow)
        End If

        If PersonLinkRow IsNot Nothing Then
            'We have a link, and now need to work out the person data source ID, as it may be the main DSID or just a parent DS
            CurrentReport.PersonDataSourceLinkID = PersonLinkRow.DataSourceLinkID
            ' The person data source ID is derived from the link, using the main ID when the link
            ' is the empty one.
            CurrentReport.PersonDataSourceID = WorkOutPersonDataSourceID(MainDataSourceID, PersonLinkRow)
        Else
            'Sending to Fixed Address?
            CurrentReport.PersonDataSourceLinkID = Nothing
            CurrentReport.PersonDataSourceID = Nothing
            ' Clearing the dropdown as well stops a later arrival from showing a stale link for a
            ' fixed-address message.
            Me.cboPersonDataSourceLinkID.SelectedValue = Nothing
        End If

        If e.Direction <> NavigationDirection.Forward Then
            Exit Sub
        End If

        FensalixReportDataToUse1.ValidateOptions(e.BrokenRules)

        ' Returns at once because the steps below convert the selected value straight to a Guid
        ' and load its data source.
        If FENSALIXBlankLibrary.IsBlank(Me.cboDataSourceID.SelectedValue) Then
            e.BrokenRules.Add("Main data source is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
            Exit Sub
        End If

        ' The person radio needs a row actually chosen from the lookup, not just free text.
        If Me.optSendToPersonDataSource.Checked AndAlso Me.cboPersonDataSourceLinkID.GetSelectedRow Is Nothing Then
            e.BrokenRules.Add("Person data source is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
            Exit Sub
        End If

        Dim DataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.GetDataSource(CType(Me.cboDataSourceID.SelectedValue, Guid))
        Dim DataSourceCaption As String = DataSourceDS.DataSourceRow.Caption

        'Can we log the message in the Message History sensibly?
        If Me.optSendToFixedAddress.Checked Then
            'We can only trust logging if the report Datasource has a primary key
            If FENSALIX_DataSourceDataTable.DataSourceHasSinglePrimaryKey(DataSourceDS) = False Then
                'No primary keys
                Dim strMsg As String = String.Format("The data source of this Message ({0}) has no Primary Key Defined or it has multiple Primary key columns. The system can only log messages for data with a single Primary Key column.", DataSourceCaption)
                strMsg &= vbNewLine & "(Either choose a different data source or select a Person Data Source to log the Messages against)"
                ' Fixed-address messages are logged against rows of the main data source, so it
                ' must have exactly one primary key column; choosing a person data source avoids
                ' this check.
                e.BrokenRules.Add(New FENSALIXBrokenRule(strMsg, EnforcementLevel.StrictEnforcement))
            End If
        End If

        ' False for fixed-address sending; otherwise the report's IsNotification, which may be
        ' Nothing. Nothing enters the block below but adds no rule, True adds the rule when the
        ' person data source ID is not the hard-coded GUID.
        Dim blnIsNotification As Boolean? = If(Me.optSendToPersonDataSource.Checked, MyReportDefinition.Report(0).IsNotification, False)
        If blnIsNotification Is Nothing OrElse blnIsNotification.GetValueOrDefault Then
            If CurrentReport.PersonDataSourceID.ToString <> "10c67475-9a5e-4128-9607-25d098eefe6e" Then
                If Not blnIsNotification Is Nothing Then
                    'notification by definition sets the Person data source as the System:Person
                    'It still sorts out the Link ID later though so it cannot be checked here. 
                    'However if blnIsNotification is null then we've invoked Set DS as personDs.
                    Dim strMsg As String = "Notifications cannot be sent to the selected Person data source. (Only the System User Data Source)"
                    e.BrokenRules.Add(New FENSALIXBrokenRule(strMsg, EnforcementLevel.StrictEnforcement))
                End If
            End If
        End If



        ' The warning and the report reinitialisation only happen when no strict rule has been
        ' broken.
        If e.BrokenRules.IsAllValid = True Then

            'warn if data source is to be removed
            Dim selectedDataSources As FENSALIX_DataSourceRow = TryCast(Me.cboDataSourceID.GetSelectedRow, FENSALIX_DataSourceRow)
            Dim blnWillBeDeleted As Boolean = False
            If selectedDataSources.WarningWillBeRemoved.HasValue Then
                blnWillBeDeleted = selectedDataSources.WarningWillBeRemoved.Value
            End If
            If blnWillBeDeleted = True Then
                ' Added at warning level, so the user is told but not stopped.
                e.BrokenRules.Add("The selected built-in data source will be removed from the system at some point in the future and is recommended not to be used.", EnforcementLevel.WarningEnforcement)
            End If

            'Save Last Options
            Dim blnIsSMS As Boolean? = CurrentReport.IsSMS
            Dim blnIsEmail As Boolean? = CurrentReport.IsEmail
            Dim blnIsDocument As Boolean? = CurrentReport.IsDocument
            ' No data source yet means a new report, so it is initialised from the chosen data
            ' source without asking.
            If CurrentReport.DataSourceID Is Nothing Then
                MyReportDefinition.InitialiseReport(DataSourceDS, False)

                'Reset Last Options
                CurrentReport.IsSMS = blnIsSMS
                CurrentReport.IsEmail = blnIsEmail
                CurrentReport.IsDocument = blnIsDocument
            ElseIf Me.cboDataSourceID.SelectedValue.ToString <> CurrentReport.DataSourceID.ToString Then
                ' The data source IDs are compared as text; on a change the user picks between
                ' keeping and clearing the message definition.
                Dim eResult As FENSALIXButtonOption = FENSALIXMessagePresentation.ShowAskCustomQuestion("You have changed the data source the Message is based on." & vbNewLine &
                    "Some portions of the Message (Filter, Criteria and Columns) may become invalid because the new data source will contain different columns from the old data source." & vbNewLine &
                    vbNewLine &
                    "Would you like to?",
                    "What to do with Message Definition?",
                    Me.FindForm, Nothing,
                    New FENSALIXButtonOption("Keep Existing Message", "Keep the existing Message definition, including columns, filters, sort orders etc. (The Message will be automatically fixed where possible)"),
                    New FENSALIXButtonOption("Clear Message", "Clear the Message definition (so you can start again)"),
                    Nothing, Nothing, Nothing)

                ' The answer is matched on its caption text, so any other result, including the
                ' keep option, takes the repair branch.
                If eResult.Caption = "Clear Message" Then
                    MyReportDefinition.InitialiseReport(DataSourceDS, False)
                Else
                    ' This lookup comes before InitialiseReport, so it finds the old data source
                    ' the report's DataSourceID still names.
                    Dim dsOldDatasource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(CurrentReport.DataSourceID.GetValueOrDefault)
                    'Delete the existing report and reinitialise
                    MyReportDefinition.InitialiseReport(DataSourceDS, True)

                    'attempt to fix up the message
                    Dim renamer As FENSALIXColumnNameRepairer = FENSALIXObjectFactory.CreateObject(Of FENSALIXColumnNameRepairer)(Me)
                    ' The repairer gets both the new and the old data source so it can map columns
                    ' between them; AttemptToFixReportForDataSource then applies the mapping to
                    ' the report.
                    renamer.Initialise(DataSourceDS, dsOldDatasource, Nothing)
                    MyReportDefinition.AttemptToFixReportForDataSource(renamer)

                    ' The changes are listed to the user only when the repairer recorded at least
                    ' one repair.
                    If renamer.RepairedList.Count > 0 Then
                        FENSALIXMessagePresentation.ShowMessage("The following changes have been made to the message: " & vbNewLine & renamer.GetChangesText, "Message Changes", Me.FindForm, Nothing, MessageIconType.InfoMessage, MessageType.DialogMessage)
                    End If

                    'Reset Last Options
                    CurrentReport.IsSMS = blnIsSMS
                    CurrentReport.IsEmail = blnIsEmail
                    CurrentReport.IsDocument = blnIsDocument
                End If
            Else
                'no change in data source
            End If

            'Set default columns for notifications and document and text messages
            MyReportDefinition.AddDefaultColumnsForSelectedMessageFormat()

        End If

    End Sub

    ''' <summary>
    ''' An empty link ID stands for the main data source itself, so the main ID is returned; any
    ''' other link yields its parent. Example: link Guid.Empty with main A gives A; link L with
    ''' parent P gives P; no link gives Nothing.
    ''' </summary>
    Private Shared Function WorkOutPersonDataSourceID(ByVal MainDataSourceID As Guid?, ByVal SelectedLink As FENSALIX_DataSource_LinkRow) As Guid?
        If SelectedLink IsNot Nothing Then
            If SelectedLink.DataSourceLinkID = Guid.Empty Then
                Return MainDataSourceID
            Else
                Return SelectedLink.ParentDataSourceID
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Sub cboDataSourceID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDataSourceID.SelectedValueChanged
        ' During arrival or before the control is created, the handler exits only when the report
        ' is explicitly not a notification; other cases still rebuild the person lookup.
        If Me.IsArivingAtStep OrElse Not Me.Created Then
            If MyReportDefinition.Report(0).IsNotification = False Then 'only change providing other classes haven't changed this
                Exit Sub
            End If
        End If

        ' Rebuilds the person link lookup for the new main data source before the controls
        ' refresh.
        InitialiseForDataSource()
        SetupControls(False)

        'Auto Select the  (Users only) Link ID
        If Me.cboPersonDataSourceLinkID.Enabled Then
            If Me.cboPersonDataSourceLinkID.GetSelectedRow(Of FENSALIX_DataSource_LinkRow) Is Nothing Then
                Dim dt As FENSALIX_DataSource_LinkDataTable = Nothing
                If Me.cboPersonDataSourceLinkID.Lookup IsNot Nothing Then
                    dt = TryCast(Me.cboPersonDataSourceLinkID.Lookup.DataTable, FENSALIX_DataSource_LinkDataTable)
                End If
                ' When the new lookup holds exactly one link it is selected automatically; with
                ' none or several the old selection is cleared, since it belonged to the previous
                ' data source.
                If dt IsNot Nothing AndAlso dt.Count = 1 Then
                    ' empty link - ie main
                    Me.cboPersonDataSourceLinkID.SetSelectedRow(dt.FirstOrDefault, True)
                Else
                    'Reset the Person Data Source Link as it does not exist
                    Me.cboPersonDataSourceLinkID.SelectedValue = Nothing
                End If
            End If
        Else
            'Reset the Person Data Source Link as it is not relevant  (eg when main DS selected is a system built in DS)
            Me.cboPersonDataSourceLinkID.SelectedValue = Nothing
        End If
    End Sub

    Private Sub cboPersonDataSourceLinkID_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPersonDataSourceLinkID.SelectedValueChanged
        ' Ignores changes made while arriving, where SetupControls is called once at the end
        ' instead.
        If Not Me.IsArivingAtStep AndAlso Me.Created Then
            SetupControls(False)
        End If
    End Sub

    Private Sub InitialiseForDataSource()
        SetupPersonDataSources()
    End Sub

    ''' <summary>
    ''' Refreshes tooltips, browse buttons, the fixed-state checkboxes and the history labels from
    ''' the current selections; the flag is passed to the data-to-use control to say whether to
    ''' reload values from the report.
    ''' </summary>
    Private Sub SetupControls(ByVal AlwaysDefaultDataAvailabilityToValuesFromReport As Boolean)

        'Find Data Source
        If cboDataSourceID.SelectedValue IsNot Nothing Then
            ' The selected ID may name a data source that no longer loads, which is handled by the
            ' else branch.
            Dim dsDataSource As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(FENSALIXDataTypeConverter.Convert(Of Guid)(Me.cboDataSourceID.SelectedValue))
            If dsDataSource IsNot Nothing Then
                Dim DataSourceRow As FENSALIX_DataSourceRow = dsDataSource.DataSourceRow
                Me.iconMainDataSourceInfo1.Tooltip = DataSourceRow.Caption & vbNewLine & DataSourceRow.DescriptiveText
                Me.btnBrowse.Enabled = True
                'Report Options
                FensalixReportDataToUse1.Initialise(DataSourceRow, MyReportDefinition, AlwaysDefaultDataAvailabilityToValuesFromReport)
                If DataSourceRow.IsFixed Then
                    chkSelectedIsFixedReport.CheckState = CheckState.Checked
                Else
                    chkSelectedIsFixedReport.CheckState = CheckState.Unchecked
                End If
            Else
                FensalixReportDataToUse1.Clear()
                Me.iconMainDataSourceInfo1.Tooltip = "(The data source cannot be located, please select a new data source)"
                Me.btnBrowse.Enabled = False
                chkSelectedIsFixedReport.CheckState = CheckState.Indeterminate
            End If
        Else
            'no main DS selected
            FensalixReportDataToUse1.Clear()
            Me.iconMainDataSourceInfo1.Tooltip = "(No Data Source Selected)"
            Me.btnBrowse.Enabled = False
            chkSelectedIsFixedReport.CheckState = CheckState.Indeterminate
        End If


        'Setup Controls
        Me.cboPersonDataSourceLinkID.Enabled = Me.cboDataSourceID.Enabled AndAlso Me.optSendToPersonDataSource.Checked

        ' The person dropdown is enabled only when the main dropdown is enabled and the person
        ' radio is chosen; the selected link is read regardless.
        Dim PersonLinkRow As FENSALIX_DataSource_LinkRow = TryCast(cboPersonDataSourceLinkID.GetSelectedRow, FENSALIX_DataSource_LinkRow)

        'Find the Person Data Source object
        Dim PersonDataSourceID As Guid? = Nothing
        ' The person data source is worked out only for the person radio, so fixed-address sending
        ' always shows the not-specified state.
        If Me.optSendToPersonDataSource.Checked Then
            PersonDataSourceID = WorkOutPersonDataSourceID(FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboDataSourceID.SelectedValue), PersonLinkRow)
        End If

        ' Shown in the history text when no person data source can be found.
        Dim PersonDataSourceCaption As String = "{Not specified}"
        If PersonDataSourceID.HasValue Then
            Dim PersonDataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(PersonDataSourceID.Value)
            'Display the people explorer information
            If PersonDataSourceDS IsNot Nothing Then
                Dim PersonDataSourceRow As FENSALIX_DataSourceRow = PersonDataSourceDS.DataSourceRow
                Dim PersonTooltip As String = PersonDataSourceRow.Caption & vbNewLine & PersonDataSourceRow.DescriptiveText
                Me.iconPersonDataSourceInfo1.Tooltip = PersonTooltip
                Me.btnBrowsePerson.Enabled = True
                PersonDataSourceCaption = PersonDataSourceRow.Caption
                If PersonDataSourceRow.IsFixed Then
                    chkSelectedIsFixedPeople.CheckState = CheckState.Checked
                Else
                    chkSelectedIsFixedPeople.CheckState = CheckState.Unchecked
                End If
            Else
                Me.iconPersonDataSourceInfo1.Tooltip = "(No Data Source Selected, or no Data Source that can be loaded)"
                Me.btnBrowsePerson.Enabled = False
                chkSelectedIsFixedPeople.CheckState = CheckState.Indeterminate
            End If
        Else
            Me.iconPersonDataSourceInfo1.Tooltip = "(No Data Source Selected)"
            Me.btnBrowsePerson.Enabled = False
            chkSelectedIsFixedPeople.CheckState = CheckState.Indeterminate
        End If

        ' The history labels name the person data source caption when sending to people, or the
        ' global history otherwise.
        If Me.optSendToPersonDataSource.Checked Then
            Me.lblMessageExplorerTitle.Text = "Personal Message Explorer History:"
            Me.lblMessageExplorerInfo.Text = String.Format("Each message will be recorded in the Personal Message History for individual '{0}' records." & vbNewLine & "These records will also be viewable in the Global Message History.", PersonDataSourceCaption)
        Else
            Me.lblMessageExplorerTitle.Text = "Global Message Explorer History:"
            Me.lblMessageExplorerInfo.Text = "Each message will be recorded in the Global Message History."
        End If
    End Sub

    Private Sub optSendToPersonDataSource_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSendToPersonDataSource.CheckedChanged
        ' Skipped before the control exists, so designer and constructor changes do not run the
        ' setup.
        If Me.Created Then
            SetupControls(False)
        End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim MainDataSourceID As Guid? = FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboDataSourceID.SelectedValue)
        If MainDataSourceID IsNot Nothing Then
            ' Browses offline data when the data-to-use control is set to Offline.
            BrowseData(MainDataSourceID.Value, FensalixReportDataToUse1.ReportDataToUse = ReportDataToUse.Offline)
        End If
    End Sub

    Private Sub btnBrowsePerson_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowsePerson.Click
        Dim PersonLinkRow As FENSALIX_DataSource_LinkRow = TryCast(cboPersonDataSourceLinkID.GetSelectedRow, FENSALIX_DataSource_LinkRow)
        ' Uses the same link-to-data-source rule as validation, so the empty link browses the main
        ' data source.
        Dim PersonDataSourceID As Guid? = WorkOutPersonDataSourceID(FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboDataSourceID.SelectedValue), PersonLinkRow)
        ' Reads as "has a value"; with no link selected nothing is browsed.
        If PersonDataSourceID Is Nothing = False Then
            BrowseData(PersonDataSourceID.Value, FensalixReportDataToUse1.ReportDataToUse = ReportDataToUse.Offline)
        End If
    End Sub

    Private Sub BrowseData(ByVal DataSourceID As Guid, ByVal UseOfflineData As Boolean)
        'Show Data
        Dim dsDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(FENSALIXMetaData.GetDataSource(DataSourceID), Nothing)
        ' The view starts with no columns chosen, so default columns are added before the browse
        ' form shows it.
        dsDataView.Columns.AddDefaultColumns()
        Dim form As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
        form.Initialise(dsDataView.GetDataSourceDefinition, dsDataView, UseOfflineData, True, True, True, False, True)
        OpenChildForm(form)
    End Sub

    Private Sub btnMaintainDataSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainDataSource.Click
        Me.MaintainDataSource()
    End Sub

    ''' <summary>
    ''' Overridable so a derived step can replace how data sources are maintained.
    ''' </summary>
    Protected Overridable Sub MaintainDataSource()
        Dim frm As FENSALIXDataSourceManager = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManager)(Me)
        frm.Initialise(True)
        ' The closed handler picks up any change the user saved in the manager.
        AddHandler frm.FormClosed, AddressOf DataSourceManagerForm_Closed
        OpenChildForm(frm)
    End Sub

    Private Sub DataSourceManagerForm_Closed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim frm As FENSALIXDataSourceManager = TryCast(sender, FENSALIXDataSourceManager)
        If frm IsNot Nothing Then
            ' Only an OK result refreshes the list; any other close leaves the dropdown as it was.
            If frm.DialogResult = System.Windows.Forms.DialogResult.OK Then
                'Data Source Changed
                'Reset the data source dropdown so the latest DS will be picked up
                m_DataSourceList = Nothing
                ' The cache is cleared first so the list is fetched again and includes any new or
                ' edited data source.
                SetupDropDownLists()
                If frm.grdDataSources.SelectedRow IsNot Nothing Then
                    With CType(frm.grdDataSources.SelectedRow, FENSALIX_DataSourceRow)
                        ' Selecting the manager's highlighted row fires the value-changed handler,
                        ' which rebuilds the person lookup.
                        cboDataSourceID.SelectedValue = .DataSourceID
                    End With
                End If

            End If
        End If
    End Sub

    Private Sub chkShowSystemDataSources_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowSystemDataSources.CheckedChanged
        'Reset the data source dropdown so the latest DS will be picked up
        m_DataSourceList = Nothing
        SetupDropDownLists()
        ' The person lookup is rebuilt because the main dropdown's lookup was replaced.
        InitialiseForDataSource()
    End Sub
End Class
