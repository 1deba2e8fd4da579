Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportBuilderStep_PickDataSource
    Inherits FENSALIXBaseReportBuilderWizardStep

    Public Sub New()
      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private m_blnHasAlreadyDefaultedShowSystemDataSources As Boolean = False

    Private ReadOnly Property SetupShowSystemDataSourcesIsApplicable As Boolean
      Get
        Dim lobjSelectedDBInfo As FENSALIXDatabaseConnectInfo = Me.SelectedDBInfo

        ' Applies only with the feature enabled, and then only when linking is off or the selected
        ' database is the default one. The default is matched by object identity, not by name.
        Return (FENSALIXFeatures.AllowHideSystemDataSourcesInReportMessageBuilder AndAlso ((Not FENSALIXReportLibrary.SupportsLinkingToReportsInOtherApplications) OrElse lobjSelectedDBInfo Is FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo))
      End Get
    End Property

    ''' <summary>
    ''' This is run when changing database or initially when showing it (but only the first time)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetupShowSystemDataSources()
      If SetupShowSystemDataSourcesIsApplicable Then
        Me.chkShowSystemDataSources.Visible = True

        ' Defaults from the report only once per step instance, so changing the database later
        ' keeps the user's tick.
        If Not Me.m_blnHasAlreadyDefaultedShowSystemDataSources Then
          Dim blnShould As Boolean = MyWizard.ReportDefinition.ShouldShowSystemDataSourcesByDefaultMainDataSource
          ' Changing Checked raises chkShowSystemDataSources_CheckedChanged, which rebuilds the
          ' data source list.
          Me.chkShowSystemDataSources.Checked = blnShould
          Me.m_blnHasAlreadyDefaultedShowSystemDataSources = True
        End If
      Else
        Me.chkShowSystemDataSources.Visible = False
      End If
    End Sub

    Public ReadOnly Property ShowSystemDataSources As Boolean
      Get
        If SetupShowSystemDataSourcesIsApplicable Then
          Return Me.chkShowSystemDataSources.Checked
        Else
          ' When the checkbox does not apply, everything counts as shown, so SetupDataSourceList
          ' removes no system data sources.
          Return True
        End If
      End Get
    End Property

    Protected ReadOnly Property SelectedDBInfo As FENSALIXDatabaseConnectInfo
      Get
        Dim lstrSelectedValue As String = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboDatabase.SelectedValue)
        Dim lobjSelectedDBInfo As FENSALIXDatabaseConnectInfo = Nothing
        ' A blank or unknown database value falls back to DefaultDatabaseDBInfo.
        If Len(lstrSelectedValue) > 0 Then
          lobjSelectedDBInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(lstrSelectedValue)
        End If

        If lobjSelectedDBInfo Is Nothing Then
          lobjSelectedDBInfo = FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo
        End If


        Return lobjSelectedDBInfo
      End Get
    End Property

    Protected ReadOnly Property SelectedDataSourceID As Guid?
      Get
        ' Any value that is not a Guid, including Nothing, gives no ID. Validation then reports it
        ' as not a valid selection.
        If Me.cboDataSourceID.SelectedValue IsNot Nothing AndAlso Me.cboDataSourceID.SelectedValue.GetType() Is GetType(Guid) Then
          Return FENSALIXDataTypeConverter.Convert(Of Guid)(Me.cboDataSourceID.SelectedValue)
        Else
          Return Nothing
        End If
      End Get
    End Property


    Private Sub SetupDataSourceList()
      Dim lobjSelectedDBInfo As FENSALIXDatabaseConnectInfo = Me.SelectedDBInfo

      ' Data sources in another database are loaded from that database and filtered on
      ' IsAvailableForReports in the view. The system data source filter below is not applied
      ' here.
      If FENSALIXReportLibrary.SupportsLinkingToReportsInOtherApplications AndAlso lobjSelectedDBInfo IsNot FENSALIXDatabaseConnectInfo.DefaultDatabaseDBInfo Then
        Dim lctlCbo As FENSALIXMultiColumnComboSearchable = Me.cboDataSourceID

        ' Get list of Data Sources that can be used by Reports.
        Dim lobjDataSourceTable As FENSALIX_DataSourceDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_DataSourceDataTable)(Me)
        lobjDataSourceTable.AllowReloadData = False  ' we have to reload manually from another database.

        If lobjSelectedDBInfo IsNot Nothing Then
          Dim lobjDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(lobjDataSourceTable)
          lobjDataView.Columns.AddDBColumns(False, False)
          lobjDataView.Columns.EnsureColumnsAreSelected(True, False, lobjDataSourceTable.DatabaseNameColumn)
          lobjDataView.Columns.EnsureColumnIsSelected(False, False, lobjDataSourceTable.OverriddenDescriptiveTextColumn)
          lobjDataView.Filters.SetColumnFilter(lobjDataSourceTable.IsAvailableForReportsColumn, True)

          lobjDataSourceTable.TableAdapter.LoadFromOtherDatabase(lobjDataSourceTable, lobjDataView, lobjSelectedDBInfo)

          ' Only after loading the data can we setup the lookup.
          lctlCbo.Lookup = New FENSALIXLookup(lobjDataSourceTable, lobjDataView)
        End If
      Else

        Dim lobjDataSourceTable As FENSALIX_DataSourceDataTable = FENSALIXMetaData.GetDataSourceList()

        ' Filter out non-reportable data sources.
        Dim lobjDataSourceRows As FENSALIX_DataSourceRow() = lobjDataSourceTable.Select()
        ' Loops over the array from Select(), so deleting rows does not change the collection
        ' being enumerated.
        For Each lobjDataSourceRow As FENSALIX_DataSourceRow In lobjDataSourceRows
          ' A null IsAvailableForReports is treated the same as False.
          If (Not lobjDataSourceRow.IsAvailableForReports.HasValue) OrElse (Not lobjDataSourceRow.IsAvailableForReports.Value) Then
            lobjDataSourceRow.Delete()
          ElseIf Not Me.ShowSystemDataSources Then
            '  And Filter out system data source IF SET TO (e.g. by FENSALIX_System_Administrator)
            If lobjDataSourceRow.IsFixed.GetValueOrDefault AndAlso Len(lobjDataSourceRow.DataSourceName) > 0 AndAlso lobjDataSourceRow.DataSourceName.StartsWith("_FENSALIX_", StringComparison.OrdinalIgnoreCase) Then
              lobjDataSourceRow.Delete()
            End If
          End If
        Next
        ' Accepting changes removes the deleted rows, so the lookup only sees the remaining ones.
        lobjDataSourceTable.AcceptChanges()

        Dim lobjSourceDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(lobjDataSourceTable)

        ' The list shows the data sources' captions, wide enough to read, and the two columns below; the others are
        ' still read, hidden.
        For Each lobjColumn As FENSALIX_DataView_ColumnRow In lobjSourceDataView.Columns.SelectVisibleColumns()
          lobjColumn.SetColumnAsHiddenButIncludeInSQLByDefault(False)
        Next
        lobjSourceDataView.Columns.EnsureColumnIsSelected(True, False, lobjDataSourceTable.CaptionColumn).ColumnWidth = 200
        lobjSourceDataView.Columns.EnsureColumnIsSelected(True, False, lobjDataSourceTable.DatabaseNameColumn).Caption = "Database Name (Logical)"
        lobjSourceDataView.Columns.EnsureColumnIsSelected(True, False, lobjDataSourceTable.IsFixedColumn)

        Me.cboDataSourceID.Lookup = New FENSALIXLookup(lobjDataSourceTable, lobjSourceDataView)
      End If
    End Sub
    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
      MyWizard.SetTextBasedOnWizardTypeFromControl(Me)

      Me.lblDatabaseInfo.Image = BrivaBexResourcesLibrary.InfoSmall

      ' The database must be selected before the calls below, because both read SelectedDBInfo.
      ' Setting cboDatabase.SelectedValue also runs cboDatabase_SelectedValueChanged.
      If FENSALIXReportLibrary.SupportsLinkingToReportsInOtherApplications Then
        Me.pnlDatabase.Visible = True

        Dim lobjReportTable As FENSALIX_ReportDataTable = MyReportDefinition.Report
        Dim lobjLookup As FENSALIXLookup = lobjReportTable.CreateLookupForColumn(lobjReportTable.LinkedReportDatabaseColumn, Nothing, Nothing, Nothing)
        lobjLookup.DataTable.AllowReloadData = False   ' This database table is already prepopulated and pre-filtered with part of the database list on the system database, if we reload then it locks that up again and refills with everything but we do not want everything, we want specific values with some additional values.
        Me.cboDatabase.Lookup = lobjLookup

        ' Ensure the lookup is visible now (rather than just after clicking the button when it will be visible)
        Me.cboDatabase.EnsureDropDownListIsLoaded(False)

        DirectCast(CObj(lobjLookup.DataTable), FENSALIX_DatabaseDataTable).AddRowForMainSystemDatabase()  ' Need to add this record because ... it is not filtered and is part of the overall database list but should not be available for Reports (Instead it is available when the Liccence Key is being used).

        With MyReportDefinition.ReportRow
          If FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo IsNot Nothing Then
            ' A blank link, or one naming the main system database (ignoring case), selects the
            ' main database by its logical name. This matches how validation stores the main
            ' database as Nothing.
            If Len(.LinkedReportDatabase) = 0 OrElse String.Equals(FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName, .LinkedReportDatabase, StringComparison.OrdinalIgnoreCase) Then
              ' Updated if it is blank to ensure no issues with binding.
              Me.cboDatabase.SelectedValue = FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo.LogicalDatabaseName
            Else
              ' Not set or showing extra
              Me.cboDatabase.SelectedValue = .LinkedReportDatabase
            End If
          Else
            Me.cboDatabase.SelectedValue = .LinkedReportDatabase
          End If
        End With
      Else
        Me.pnlDatabase.Visible = False
      End If

      Me.SetupShowSystemDataSources()

      Me.SetupDataSourceList()


      With MyReportDefinition.ReportRow
        If .DataSourceID.HasValue Then
          ' Set after SetupDataSourceList, so the lookup already holds the rows. The change
          ' handler skips SetupControls while arriving, so it is called below.
          Me.cboDataSourceID.SelectedValue = .DataSourceID.Value
        End If

        ' A report being replaced keeps its database and data source. Both combos and maintenance
        ' are locked.
        If .ReportIDToReplace.HasValue Then
          ' Disable this particular step if we are replacing
          Me.cboDatabase.ReadOnly = True
          Me.cboDatabase.Enabled = False
          Me.cboDataSourceID.ReadOnly = True
          Me.cboDataSourceID.Enabled = False

          Me.btnMaintainDataSource.Enabled = False
        End If
        ' True makes FensalixReportDataToUse1 take its defaults from the saved report.
        Me.SetupControls(True)
      End With

    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
      If e.Direction = NavigationDirection.Forward Then
        Me.FensalixReportDataToUse1.ValidateOptions(e.BrokenRules)

        If FENSALIXReportLibrary.SupportsLinkingToReportsInOtherApplications Then
          ' The database is only required when linking is supported.
          FENSALIXValidationLibrary.ValidateNotBlank(Me.cboDatabase.SelectedValue, "Database", EnforcementLevel.StrictEnforcement, e.BrokenRules)
        End If

        Dim lguiID As Guid? = Me.SelectedDataSourceID
        If Not lguiID.HasValue Then
          e.BrokenRules.Add("Data source is not a valid selection from the list.", EnforcementLevel.StrictEnforcement)
          ' Stops before anything is written to the report, including ReportDataToUse.
          Exit Sub
        End If

        Dim lobjSelectedDBInfo As FENSALIXDatabaseConnectInfo = Me.SelectedDBInfo

        With MyReportDefinition.ReportRow

          Dim lobjDataSourceDS As FENSALIXDataSourceDataSet = Nothing
          Using lobjScope As New FENSALIXTransactionScope(lobjSelectedDBInfo, DataAccess.TransactionScopeOption.Suppress)
            lobjDataSourceDS = FENSALIXMetaData.FindDataSource(lguiID.Value)

            ' The report is only initialised or repaired when no earlier rule, such as the
            ' database or data-to-use checks, has failed.
            If e.BrokenRules.IsAllValid Then
              Dim lblnWarningWillBeRemoved As Boolean

              Dim lobjDataSourceRow As FENSALIX_DataSourceRow = TryCast(Me.cboDataSourceID.GetSelectedRow(), FENSALIX_DataSourceRow)

              If lobjDataSourceRow IsNot Nothing AndAlso lobjDataSourceRow.WarningWillBeRemoved.HasValue Then
                lblnWarningWillBeRemoved = lobjDataSourceRow.WarningWillBeRemoved.Value
              End If
              If lblnWarningWillBeRemoved Then
                e.BrokenRules.Add("The selected built-in data source will be removed from the system at some point in the future and is recommended not to be used.", EnforcementLevel.WarningEnforcement)
              End If

              ' InitialiseReport overwrites the report source and the output-type flags, so they
              ' are captured here and written back for a new report and when the existing report
              ' is kept. Choosing Clear Report leaves whatever InitialiseReport set.
              Dim lintReportSourceID As ReportSource? = .ReportSourceID
              Dim lblnIsPaper As Boolean? = .IsPaper
              Dim lblnIsGrid As Boolean? = .IsGrid
              Dim lblnIsChart As Boolean? = .IsChart
              Dim lblnIsExport As Boolean? = .IsExport
              Dim lblnIsDocument As Boolean? = .IsDocument

              If Not .DataSourceID.HasValue Then
                MyReportDefinition.InitialiseReport(lobjDataSourceDS, False)

                ' Undo the above as now we if I have just created a NEW report then... I need to set the report source. (Which is overwritten just above)
                .ReportSourceID = lintReportSourceID
                .IsPaper = lblnIsPaper
                .IsGrid = lblnIsGrid
                .IsChart = lblnIsChart
                .IsExport = lblnIsExport
                .IsDocument = lblnIsDocument
              Else
                ' Old and new IDs are compared by their string form.
                If cboDataSourceID.SelectedValue.ToString <> .DataSourceID.ToString Then ' previously selected datasource and new datasource are not the same
                  ' Ask what to do with Report definition.
                  If FENSALIXMessagePresentation.ShowAskCustomQuestion("You have changed the data source the Report is based on." & vbCrLf & "Some portions of the report (Filter, Criteria and Columns) may become invalid because the new data source will contain different columns from the old data source." & vbCrLf & vbCrLf & "Would you like to?",
                                                                  "What to do with Report Definition?", Me.FindForm, Nothing,
                                                                  New FENSALIXButtonOption("Keep Existing Report", "Keep the existing report definition, including columns, filters, sort orders etc. (The Report will be automatically fixed where possible)"),
                                                                  New FENSALIXButtonOption("Clear Report", "Clear the report definition (so you can start again)"), Nothing, Nothing, Nothing).Caption = "Clear Report" Then
                    'Clear report 
                    MyReportDefinition.InitialiseReport(lobjDataSourceDS, False)
                  Else
                    ' Keep report - attempt fix.

                    MyReportDefinition.InitialiseReport(lobjDataSourceDS, True)

                    Dim lobjColumnNameFixer As FENSALIXColumnNameRepairer = FENSALIXObjectFactory.CreateObject(Of FENSALIXColumnNameRepairer)(Me)
                    Dim lobjOldDataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(.DataSourceID.GetValueOrDefault)
                    lobjColumnNameFixer.Initialise(lobjDataSourceDS, lobjOldDataSourceDS, Nothing)
                    MyReportDefinition.AttemptToFixReportForDataSource(lobjColumnNameFixer)

                    ' The user is only told about changes when the repairer actually changed
                    ' something.
                    If lobjColumnNameFixer.RepairedList.Count > 0 Then
                      FENSALIXMessagePresentation.ShowMessage("The following changes have been made to the report: " & vbNewLine & lobjColumnNameFixer.GetChangesText, "Report Changes", Me.FindForm, Nothing, MessageIconType.InfoMessage, MessageType.DialogMessage)
                    End If
                    ' undo the fix above as now we if I have just created a NEW report then... I need to set the report source. (Which is overwritten just above)
                    .ReportSourceID = lintReportSourceID
                    .IsPaper = lblnIsPaper
                    .IsGrid = lblnIsGrid
                    .IsChart = lblnIsChart
                    .IsExport = lblnIsExport
                    .IsDocument = lblnIsDocument

                  End If

                End If

              End If

            End If

            lobjScope.Complete()
          End Using

          ' Only a database other than the main system one is stored by name. The main one is
          ' stored as Nothing, which arrival maps back to the main database.
          If lobjSelectedDBInfo IsNot Nothing AndAlso lobjSelectedDBInfo IsNot FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo Then
            .LinkedReportDatabase = lobjSelectedDBInfo.LogicalDatabaseName
          Else
            .LinkedReportDatabase = Nothing
          End If

          If (lobjSelectedDBInfo IsNot Nothing) AndAlso (lobjDataSourceDS IsNot Nothing) AndAlso (FENSALIXReportDataToUse1.ReportDataToUse = ReportDataToUse.Offline) Then
            Dim lobjCurrentDBInfo As FENSALIXDatabaseConnectInfo = Nothing
            Dim lobjOfflineDBInfo As FENSALIXDatabaseConnectInfo = Nothing

            lobjCurrentDBInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(lobjDataSourceDS, False)

            ' This placeholder only appears in the warning text.
            Dim lstrDBName As String = "#Unknown#"
            If lobjCurrentDBInfo IsNot Nothing Then
              lstrDBName = lobjCurrentDBInfo.LogicalDatabaseName
            End If

            Try
              lobjOfflineDBInfo = FENSALIXDatabaseConnectInfoList.FindOfflineDatabaseConnectInfo(lobjDataSourceDS)
            Catch ex As Exception
              ' Issue reported but not loading - ignore for now - just treated as no offline db info available

            End Try

            ' A missing or disabled snapshot database is a warning, so the user can still move on.
            If lobjOfflineDBInfo Is Nothing OrElse (Not lobjOfflineDBInfo.IsEnabled) Then
              e.BrokenRules.Add("Offline/Snapshot Database (For main database " & lstrDBName & ") is either not available or not enabled, please check this before running the report with Snapshotted data", EnforcementLevel.WarningEnforcement)
            End If
          End If
          ' Saved whenever a data source ID was selected, even if other rules failed.
          .ReportDataToUse = FensalixReportDataToUse1.ReportDataToUse
        End With
      End If
    End Sub

    Private Sub cboDataSourceID_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDataSourceID.SelectedValueChanged
      ' While arriving, OnWizardArriveAtStep calls SetupControls(True) itself.
      If Not Me.IsArivingAtStep Then
        Me.SetupControls(False)
      End If
    End Sub

    ''' <summary>
    ''' True takes the data availability defaults from the report. A user's change of source passes
    ''' False.
    ''' </summary>
    Private Sub SetupControls(ByVal AlwaysDefaultDataAvailabilityToValuesFromReport As Boolean)
      If SelectedDataSourceID.HasValue Then
        Dim lobjDataSourceRow As FENSALIX_DataSourceRow = TryCast(Me.cboDataSourceID.GetSelectedRow(), FENSALIX_DataSourceRow)

        If lobjDataSourceRow IsNot Nothing Then
          txtDataSourceDescription.Text = lobjDataSourceRow.OverriddenDescriptiveText
          btnBrowse.Enabled = True

          If lobjDataSourceRow.IsFixed.GetValueOrDefault Then
            chkSelectedIsFixed.CheckState = CheckState.Checked
          Else
            chkSelectedIsFixed.CheckState = CheckState.Unchecked
          End If

          FensalixReportDataToUse1.Initialise(lobjDataSourceRow, MyReportDefinition, AlwaysDefaultDataAvailabilityToValuesFromReport)
        Else
          FensalixReportDataToUse1.Clear()

          txtDataSourceDescription.Text = "(The data source cannot be located, please select a new data source)"
          btnBrowse.Enabled = False
          chkSelectedIsFixed.CheckState = CheckState.Indeterminate
        End If

      Else
        FensalixReportDataToUse1.Clear()

        txtDataSourceDescription.Text = ""
        btnBrowse.Enabled = False
        chkSelectedIsFixed.CheckState = CheckState.Indeterminate

      End If
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.Click
      Dim lobjSelectedDBInfo As FENSALIXDatabaseConnectInfo = Me.SelectedDBInfo

      Using lobjScope As New FENSALIXTransactionScope(lobjSelectedDBInfo, DataAccess.TransactionScopeOption.Suppress)
        ' Fetch Data Source - with no User specific info.
        Dim lobjDataSourceDS As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(Me.SelectedDataSourceID.GetValueOrDefault)

        If lobjDataSourceDS IsNot Nothing Then
          Dim lobjDataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(lobjDataSourceDS, Nothing)

          lobjDataView.Columns.AddDefaultColumns()
          ' With the offline option ticked, the view is filtered to snapshot data as the library
          ' decides.
          DataAccess.FENSALIXOfflineDataLibrary.AddOrRemoveFilterOnSnapshotIDAsAppropriate(Me.FensalixReportDataToUse1.optOffline.Checked, lobjDataSourceDS, lobjDataView)

          ' read only data
          Dim lfrmData As FENSALIXBrowseDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIXBrowseDataTable)(Me)
          lfrmData.Initialise(lobjDataView.GetDataSourceDefinition, lobjDataView, (FensalixReportDataToUse1.ReportDataToUse = ReportDataToUse.Offline), True, True, True, False, True)

          Me.OpenChildForm(lfrmData)
        End If

        lobjScope.Complete()
      End Using
    End Sub


    Private Sub btnMaintainDataSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMaintainDataSource.Click
      MaintainDataSource()
    End Sub

    Protected Overridable Sub MaintainDataSource()
      Dim lobjForm As FENSALIXDataSourceManager = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceManager)(Me)
      lobjForm.Initialise(True)

      ' The list is only reloaded when the manager closes with OK.
      AddHandler lobjForm.FormClosed, AddressOf DataSourceManagerForm_Closed

      Me.OpenChildForm(lobjForm)
    End Sub

    Private Sub DataSourceManagerForm_Closed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
      Dim lfrmDataSources As FENSALIXDataSourceManager = TryCast(sender, FENSALIXDataSourceManager)

      If lfrmDataSources IsNot Nothing AndAlso lfrmDataSources.DialogResult = DialogResult.OK Then
        ' Should have added something - relaod the list and hope that we apply it to the report or do whatever we need to do from the context of the class using this control.
        Me.SetupDataSourceList()

        ' Selects the source last selected in the manager, which needs the reloaded list to
        ' contain it.
        If lfrmDataSources.grdDataSources.SelectedRow IsNot Nothing Then
          With CType(lfrmDataSources.grdDataSources.SelectedRow, FENSALIX_DataSourceRow)
            Me.cboDataSourceID.SelectedValue = .DataSourceID  ' Set the selected data source to the one that has been maintained.
          End With
        End If

      End If
    End Sub

    ''' <summary>
    ''' A new database can change whether system data sources can be hidden, and which sources
    ''' exist.
    ''' </summary>
    Private Sub cboDatabase_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboDatabase.SelectedValueChanged
      Me.SetupShowSystemDataSources()
      Me.SetupDataSourceList()
    End Sub

    ''' <summary>
    ''' The filter is applied while the list is built, so it has to be rebuilt on every toggle.
    ''' </summary>
    Private Sub chkShowSystemDataSources_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkShowSystemDataSources.CheckedChanged
      Me.SetupDataSourceList()
    End Sub
  End Class
