' Lets the user pick a report held in another database and link the current report definition to
' it. On arrival the database combo is filled from the report table and set to the stored database
' and report. Each change of database rebuilds the report combo from that database. StoreChanges
' writes the two choices, forced availability flags and the chosen report's format fields into
' MyReportDefinition.ReportRow. It runs on forward validation (unless passing through) and on
' cancel.
Imports EvlaVan.TorbeRel.VallaDor

Partial Public Class FENSALIXReportBuilderStep_SelectLinkedReport
    Inherits FENSALIXBaseReportBuilderWizardStep


    ''' <summary>
    ''' Base text of the note label; SetupReportListNote appends a chart-format line when that
    ''' feature restriction is on, so the note matches the filters used in SetupReportList.
    ''' </summary>
    Protected Const m_strReportNoteMsg As String = "NOTE: Reports listed from the selected Database are restricted to" & vbNewLine & _
                                                    "- Standard Report Types"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialize the form just before it is presented to the user 
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        Dim objSourceTable As FENSALIX_ReportDataTable = MyReportDefinition.Report

        'Populate the Source Database list
        Me.cboDatabase.Lookup = objSourceTable.CreateLookupForColumn(objSourceTable.LinkedReportDatabaseColumn, Nothing, Nothing, Nothing)

        Dim objReportSource As FENSALIX_ReportRow = MyReportDefinition.ReportRow
        ' The report combo's lookup is only built by SetupReportList, which runs from the
        ' cboDatabase SelectedValueChanged handler, not from this method.
        Me.cboDatabase.SelectedValue = objReportSource.LinkedReportDatabase

        'Populate the Report List
        Me.cboReport.SelectedValue = objReportSource.LinkedReportID
        ' Len returns 0 for Nothing as well as for an empty string, so a definition with no linked
        ' database starts with the report combo disabled and the note hidden.
        If Len(objReportSource.LinkedReportDatabase) = 0 Then
            Me.cboReport.Enabled = False

            'Setup testo on Standard reports limitation
            Me.SetupReportListNote(False)
        End If
    End Sub

    ''' <summary>
    ''' When Visible is False the label is hidden and its text is left unchanged.
    ''' </summary>
    Private Sub SetupReportListNote(ByVal Visible As Boolean)
        Me.lblReportListNote.Visible = Visible
        If Visible Then
            Me.lblReportListNote.Text = m_strReportNoteMsg

            If FENSALIXFeatures.RestrictLinkedReportSourcesToIsChartFormat Then
                Me.lblReportListNote.Text &= vbNewLine & "- Reports that have a Chart Format."
            End If
        End If
    End Sub


    Private Sub SetupReportList()
        Dim objReportList As FENSALIX_ReportDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_ReportDataTable)(Me)

        'Load the Report List from the other Database
        Dim strDatabaseName As String = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboDatabase.SelectedValue)

        ' Clearing the database also clears the report choice, so StoreChanges then writes a null
        ' LinkedReportID.
        If Len(strDatabaseName) > 0 Then
            Dim objDatabaseInfo As FENSALIXDatabaseConnectInfo = FENSALIXDatabaseConnectInfoList.FindDatabaseConnectInfo(strDatabaseName)

            ' A name with no connection info hides the note but leaves the report combo's enabled
            ' state and lookup as they were.
            If objDatabaseInfo Is Nothing = False Then
                Dim objClientView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataViewDefault(objReportList)

                ' Besides the name and ID, these are the columns StoreChanges copies from the
                ' selected report, so they must be loaded here for those copies to have values.
                With objClientView.Columns
                    .EnsureColumnsAreSelected(False, False, _
                        objReportList.ReportNameColumn, _
                        objReportList.ReportIDColumn, _
                        objReportList.IsChartColumn, _
                        objReportList.IsDocumentColumn, _
                        objReportList.IsExportColumn, _
                        objReportList.IsGridColumn, _
                        objReportList.IsPaperColumn, _
                        objReportList.TooltipColumn, _
                        objReportList.DashboardAlternateReportIDColumn)
                End With

                ' Only rows with the standard report source and IsReport True are listed; with the
                ' chart restriction on, IsChart must also be True.
                With objClientView.Filters
                    .SetColumnFilter(objReportList.ReportSourceIDColumn, ReportSource.Standard)
                    .SetColumnFilter(objReportList.IsReportColumn, True)

                    If FENSALIXFeatures.RestrictLinkedReportSourcesToIsChartFormat Then
                        .SetColumnFilter(objReportList.IsChartColumn, True)
                    End If
                End With

                objReportList.TableAdapter.LoadFromOtherDatabase(objReportList, objClientView, objDatabaseInfo)

                'Set the lookup and selected value for the Report List
                objReportList.AllowReloadData = False
                Me.cboReport.Enabled = True
                ' The lookup uses the same view as the load, so the combo offers exactly the
                ' filtered rows.
                Me.cboReport.Lookup = New FENSALIXLookup(objReportList, objClientView)

                Me.SetupReportListNote(True)
            Else
                Me.SetupReportListNote(False)
            End If
        Else
            Me.SetupReportListNote(False)
            Me.cboReport.Enabled = False
            Me.cboReport.SelectedValue = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Cancelling also writes the current combo choices into the report row.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
        Me.StoreChanges()
    End Sub

    ''' <summary>
    ''' Overridable; the availability and link flags are overwritten every time, whatever the user
    ''' chose in other steps.
    ''' </summary>
    Protected Overridable Sub StoreChanges()
        With MyReportDefinition.ReportRow

            'Force the field values
            .IsAvailableFromCentralReports = True
            .IsAvailableFromDashBoards = True
            .IsLinkedToApplicationScreens = False
            .IsLinkedToDataSourceScreens = False

            'Store the selected Report
            .LinkedReportDatabase = FENSALIXDataTypeConverter.Convert(Of String)(Me.cboDatabase.SelectedValue)
            ' Converted to a nullable Guid, so an empty report choice is stored as null rather
            ' than as a default Guid.
            .LinkedReportID = FENSALIXDataTypeConverter.Convert(Of Guid?)(Me.cboReport.SelectedValue)
            .IsReport = True
            .IsMessage = False

            Dim objSelectedReport As FENSALIX_ReportRow = Me.cboReport.GetSelectedRow(Of FENSALIX_ReportRow)()

            ' With no selected row, the format, tooltip and alternate-report fields keep whatever
            ' values the row already had.
            If objSelectedReport Is Nothing = False Then
                'Name  - Only set name if this is a new definition
                If .RowState = DataRowState.Added Then
                    .ReportName = objSelectedReport.ReportName
                End If

                'Format fields
                .IsChart = objSelectedReport.IsChart
                .IsDocument = objSelectedReport.IsDocument
                .IsExport = objSelectedReport.IsExport
                .IsGrid = objSelectedReport.IsGrid
                .IsPaper = objSelectedReport.IsPaper

                'Miscellaneous fields
                .Tooltip = objSelectedReport.Tooltip
                .DashboardAlternateReportID = objSelectedReport.DashboardAlternateReportID
            End If
        End With
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handle the Validation Event for this Report Builder Step
    ''' </summary>
    ''' <remarks>
    ''' This routine performs the business rules to validate the information captured by this step
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        ' Only forward navigation stores and validates; moving back records nothing.
        Select Case e.Direction
            Case NavigationDirection.Forward
                'Store the changes so they can be validated
                If e.IsPassingThrough = False Then
                    Me.StoreChanges()
                End If

                'Validate Database and Report
                Call FENSALIXValidationLibrary.ValidateNotBlank(Me.cboDatabase.SelectedValue, "Database", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                Call FENSALIXValidationLibrary.ValidateNotBlank(Me.cboReport.SelectedValue, "Report", EnforcementLevel.StrictEnforcement, e.BrokenRules)
            Case Else
                'No validation needed
        End Select
    End Sub


    Private Sub cboDatabase_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDatabase.SelectedValueChanged
        ' Each database change reloads the report list from that database.
        Me.SetupReportList()
    End Sub
End Class
