' Lets the user edit the envelope recipients of a message report in one wizard step. A grid is
' bound once, when the step is initialised, to the report's recipient table, filtered to this
' report and sorted by SequenceNumber. The grid's delete, reorder and details-form events keep
' that ordering in step with the edits. Checks run only when moving forward: the report's data
' source view, report view and criteria are validated, then recipients are checked for duplicate
' boolean or date column names. An empty grid also blocks the move. Arriving at the step gathers
' the report's data source IDs.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageBuilderStep_Envelope_Recipients : Inherits FENSALIXBaseWizardStep

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Shadows the base property with a typed view, so CType throws if the wizard is not an
    ''' ICCCMessageWizard.
    ''' </summary>
    Public Overloads ReadOnly Property MyWizard As ICCCMessageWizard
        Get
            Return CType(MyBase.MyWizard, ICCCMessageWizard)
        End Get
    End Property

    Public ReadOnly Property MyReportDefinition As FENSALIXReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    Public ReadOnly Property MyDataSourceDefinition As FENSALIXDataSourceDataSet
        Get
            Return MyReportDefinition.GetDataSourceDefinition
        End Get
    End Property

    ''' <summary>
    ''' The grid is bound here, once, so its ReportID filter uses the report as it stood at
    ''' initialisation rather than at each arrival.
    ''' </summary>
    Protected Overrides Sub OnWizardStepInitialised(sender As Object, e As EventArgs)
        MyBase.OnWizardStepInitialised(sender, e)

        'Setup Grids
        SetupGrids_Recipient()
    End Sub
    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        ArriveAtStepRecipients(e)
        SetupContextPicker()
    End Sub
    ''' <summary>
    ''' Collects the report's own data source plus the data source at the other end of each
    ''' allocated link that touches it. For example, with report source A, links A→B and C→A give A,
    ''' B, C, and a link B→C adds nothing.
    ''' </summary>
    Private Sub SetupContextPicker()
        'Not implemented, probably required if we go down the SQL table expression route.
        Dim lstDateDataSources As New List(Of Guid)
        If MyReportDefinition.ReportRow.DataSourceID.HasValue Then
            lstDateDataSources.Add(MyReportDefinition.ReportRow.DataSourceID.Value)
            For Each row In MyReportDefinition.AllocatedLinks

                If Not (row.ChildDataSourceID.HasValue AndAlso row.ParentDataSourceID.HasValue) Then
                    ' Links missing either end are reloaded from the database first, so both IDs
                    ' can be compared below.
                    MyReportDefinition.AllocatedLinks.SetLinkedColumnValuesFromDatabase(row, True, ColumnsToLoad.ReloadAlreadyLoadedColumns)
                End If

                If row.ParentDataSourceID.HasValue AndAlso row.ParentDataSourceID.Value = MyReportDefinition.ReportRow.DataSourceID.Value Then
                    If row.ChildDataSourceID.HasValue Then
                        lstDateDataSources.Add(row.ChildDataSourceID.Value)
                    End If
                ElseIf row.ChildDataSourceID.HasValue AndAlso row.ChildDataSourceID.Value = MyReportDefinition.ReportRow.DataSourceID.Value Then
                    If row.ParentDataSourceID.HasValue Then
                        lstDateDataSources.Add(row.ParentDataSourceID.Value)
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub ValidateLinks(rules As FENSALIXBrokenRulesList)

    End Sub
    ''' <summary>
    ''' The criteria checks run first, so their rules come before the recipient-count rule in
    ''' e.BrokenRules.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        ValidateStepCriteria(e)

        If e.Direction = NavigationDirection.Forward Then
            'Recipients
            If grdRecipients.AllRows.Count = 0 Then
                e.BrokenRules.Add("You must add at least one recipient.", EnforcementLevel.StrictEnforcement)
            End If

        End If

    End Sub
    Protected Overrides Sub OnWizardLeaveStep(sender As Object, e As CancelWizardArgs)
        MyBase.OnWizardLeaveStep(sender, e)

    End Sub

    ''' <summary>
    ''' Each check appends to the same broken-rules list. Going backward skips every check.
    ''' </summary>
    Private Sub ValidateStepCriteria(e As WizardArgs)
        If e.Direction = NavigationDirection.Forward Then
            Dim result As FENSALIXDataViewDataSet
            'Report Data Source
            result = MyReportDefinition.ExportViewForReportDataSource(False, True, False)
            e.BrokenRules.AppendRules(result.Validate(True))
            'ReportData
            result = MyReportDefinition.ExportViewForReport(False, True, False, False, False)
            e.BrokenRules.AppendRules(result.Validate(True))
            'Criteria
            e.BrokenRules.AppendRules(MyReportDefinition.ValidateCriteriaReportData(True))
            'Link
            ValidateLinks(e.BrokenRules)
            'Recipient
            e.BrokenRules.AppendRules(ValidateDateAndBooleanColumn)
        End If

    End Sub
    ''' <summary>
    ''' Rows are visited in SequenceNumber order, and names are compared in lower case. Blank or
    ''' Nothing names are skipped, so any number of recipients may leave them empty. Exit For stops
    ''' at the first duplicate, so at most one rule comes back. For example, seq 1 "Flag" and seq 2
    ''' "flag" give "Boolean Column: flag should be unique...". A later date duplicate is then not
    ''' reported.
    ''' </summary>
    Public Overridable Function ValidateDateAndBooleanColumn() As FENSALIXBrokenRulesList
        Dim rules = New FENSALIXBrokenRulesList()
        Dim table = MyReportDefinition.Report_EnvelopeRecipients
        Dim lstBooleanColumnNames As New List(Of String) 'To have a list of the column names
        Dim lstDateColumnNames As New List(Of String)
        For Each row In table.Select.OrderBy(Function(s) s.SequenceNumber)
            If row.BooleanDataSourceColumnName IsNot Nothing AndAlso row.BooleanDataSourceColumnName <> "" AndAlso lstBooleanColumnNames IsNot Nothing Then 'Not empty and nothing
                If Not lstBooleanColumnNames.Contains(row.BooleanDataSourceColumnName.ToLower) Then
                    lstBooleanColumnNames.Add(row.BooleanDataSourceColumnName.ToLower)
                Else
                    rules.Add("Boolean Column: " & row.BooleanDataSourceColumnName & " should be unique between all recipients.", EnforcementLevel.StrictEnforcement)
                    Exit For
                End If
            End If
            If row.DateDataSourceColumnName IsNot Nothing AndAlso row.DateDataSourceColumnName <> "" AndAlso lstDateColumnNames IsNot Nothing Then
                If Not lstDateColumnNames.Contains(row.DateDataSourceColumnName.ToLower) Then
                    lstDateColumnNames.Add(row.DateDataSourceColumnName.ToLower)
                Else
                    rules.Add("Date Column: " & row.DateDataSourceColumnName & " should be unique between all recipients.", EnforcementLevel.StrictEnforcement)
                    Exit For
                End If
            End If
        Next
        ' Assigning to the function name returns the list, which is empty when no duplicates were
        ' found.
        ValidateDateAndBooleanColumn = rules
    End Function

    Private Sub ArriveAtStepRecipients(e As WizardArgs)
        'No implementation
    End Sub
    ''' <summary>
    ''' The PK columns are added so rows can still be identified. The six named columns are forced
    ''' into the selection. The sort on SequenceNumber matches the order used by the renumbering and
    ''' validation below.
    ''' </summary>
    Private Sub SetupGrids_Recipient()
        Dim tblEnvelopeRecipient = MyReportDefinition.Report_EnvelopeRecipients
        tblEnvelopeRecipient.HasLoadedData = True
        Dim view = FENSALIXDataViewDataSet.CreateDataView(tblEnvelopeRecipient)
        view.Columns.AddAllColumns(False, False)
        view.Columns.AddPKColumns()
        view.Columns.EnsureColumnsAreSelected(True, False, tblEnvelopeRecipient.EmailAddressTextColumn, tblEnvelopeRecipient.NameTextColumn, tblEnvelopeRecipient.SequenceNumberColumn, tblEnvelopeRecipient.RoleDescriptionColumn, tblEnvelopeRecipient.BooleanDataSourceColumnNameColumn, tblEnvelopeRecipient.DateDataSourceColumnNameColumn)
        view.Filters.SetColumnFilter(tblEnvelopeRecipient.ReportIDColumn, MyReportDefinition.ReportID)
        view.SortOrders.SetColumnSortOrder(SortDirection.Ascending, tblEnvelopeRecipient.SequenceNumberColumn)

        grdRecipients.SetDataSource(tblEnvelopeRecipient, view)

    End Sub

    ''' <summary>
    ''' Renumbers every row that the table's Select returns as 1..n, keeping their current order, so
    ''' a delete leaves no gap. For example, 1, 2, 4 becomes 1, 2, 3.
    ''' </summary>
    Private Sub grdRecipients_DeleteCommandExecuted(sender As Object, e As FENSALIXCommandEventArgs) Handles grdRecipients.DeleteCommandExecuted
        Dim tblEnvelopeRecipient As FENSALIX_Report_EnvelopeRecipientDataTable = MyReportDefinition.Report_EnvelopeRecipients
        Dim i = 0
        For Each rw In (From s In tblEnvelopeRecipient.Select Order By s.SequenceNumber)
            rw.SequenceNumber = i + 1
            i += 1
        Next
    End Sub

    ''' <summary>
    ''' The details form is created through the factory with this step as the argument. It is given
    ''' the report definition before the grid receives it.
    ''' </summary>
    Private Sub grdCriteria_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdRecipients.CreateDetailsForm
        Dim frm = EvlaVan.TorbeRel.VallaDor.FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_Envelope_RecipientsDetails)(Me)
        frm.MyReportDefinition = MyWizard.ReportDefinition
        e.DetailsForm = frm
    End Sub

    Private Sub ReceipantUpDown_UpDown(sender As Object, e As FENSALIXUpDown.FENSALIXUpDownEventArgs) Handles ReceipantUpDown.UpDown
        UpDownReceipant(e.Direction)
    End Sub
    ''' <summary>
    ''' Works on the SequenceNumber column, the same column the view sorts on and the renumbering
    ''' rewrites. It is Overridable so a subclass can change how rows are moved.
    ''' </summary>
    Protected Overridable Sub UpDownReceipant(Direction As FENSALIXDataSetLibrary.CCCMoveOrderedRows)
        FENSALIXJanusGridExLibrary.MoveOrderedSelectedRows(Me.grdRecipients.DataGrid, MyReportDefinition.Report_EnvelopeRecipients.SequenceNumberColumn.ColumnName, Direction)
    End Sub
End Class
