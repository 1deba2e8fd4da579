Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportMessageLinkPanel

    ' Fields
    Private m_TaskDataSet As FENSALIXConfiguredTaskDataSet
    Private m_Panel As CCCbaseActionConfigurationPanel
    Private m_Report As FENSALIXReportDataSet
    Private m_ConfiguredTaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow


    ' Properties
    Public ReadOnly Property ConfiguredTaskDataSet() As FENSALIXConfiguredTaskDataSet
        Get
            Return m_TaskDataSet
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskRow() As FENSALIX_Task_ConfiguredTaskRow
        Get
            If Not m_TaskDataSet Is Nothing AndAlso m_TaskDataSet.Task.Count > 0 Then
                Return m_TaskDataSet.Task(0)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ConfiguredTaskStepRow() As FENSALIX_Task_ConfiguredTask_StepRow
        Get
            Return m_ConfiguredTaskStepRow
        End Get
    End Property


    ' Methods
    Public Sub Initialise(ByVal Panel As CCCbaseActionConfigurationPanel, ByVal Report As FENSALIXReportDataSet, ByVal ConfiguredTaskStepRow As FENSALIX_Task_ConfiguredTask_StepRow)

        m_Panel = Panel
        m_ConfiguredTaskStepRow = ConfiguredTaskStepRow
        m_TaskDataSet = Nothing
        m_Report = Report
        If Not ConfiguredTaskStepRow Is Nothing Then
            ' TryCast leaves the dataset as Nothing if the row belongs to a dataset of another
            ' type.
            m_TaskDataSet = TryCast(ConfiguredTaskStepRow.Table.DataSet, FENSALIXConfiguredTaskDataSet)
        End If

        Me.lblMessage.Text = ""

        If Not Report Is Nothing Then
            'Set up the Link lookup
            'Get the datasource links between the two data sources.
            Dim DataSourceID As Guid = CType(Report.Report(0).DataSourceID, Guid)
            ' ConfiguredTaskRow is dereferenced here. The step row must belong to a configured
            ' task dataset with at least one task row whenever Report is given.
            Dim tblLinks As FENSALIX_vDataSourceLinkDataTable = FENSALIX_vDataSourceLinkDataTable.GetDataSourceLinks_MatchingLinks(DataSourceID, ConfiguredTaskRow.TriggerDataSourceID)
            Dim blnCustomLink As Boolean = False
            If DataSourceID = ConfiguredTaskRow.TriggerDataSourceID Then
                blnCustomLink = AppendDataSourceLinkForSameDataSource(tblLinks)
            End If
            Dim dvLinks As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblLinks)

            'Select the columns to display...
            dvLinks.Columns.EnsureColumnsAreSelected(True, False, tblLinks.DescriptionColumn)

            Dim lookupLinks As New FENSALIXLookup(tblLinks, dvLinks, tblLinks.DataSourceLinkIDColumn)
            Me.cboLink.Lookup = lookupLinks

            ' This only replaces the font when it is not already bold, so repeated Initialise
            ' calls do not create a new Font each time.
            If Not lblLink.Font.Bold Then
                lblLink.Font = New Font(Me.Font, FontStyle.Bold)
            End If

            'Set the selected value...
            Dim LinkID As Guid? = Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID
            If LinkID.HasValue Then
                Me.cboLink.SelectedValue = LinkID
            End If

            Me.cboLink.EnsureDropDownListIsLoaded(False)
            ' When no link is stored, the lookup uses the default Guid. A stored link missing from
            ' the list falls back to the single remaining link if there is exactly one. Otherwise
            ' it falls back to the custom entry when it was added to the list, or to no selection.
            If tblLinks.FindByDataSourceLinkID(LinkID.GetValueOrDefault) Is Nothing Then
                'The row cannot be found for the selected link.
                'This could be because of one of the following:
                '1. The datasource link has been removed from the system.
                '2. The datasource link has been set to Parent/Child and the user has restricted linking to Self-Join only.
                If tblLinks.Rows.Count = 1 Then
                    ' Use the last remaing link by default...
                    Me.cboLink.SelectedValue = tblLinks(0).DataSourceLinkID
                Else
                    'Set the selected value to nothing or custom link
                    If blnCustomLink Then
                        Me.cboLink.SelectedValue = FENSALIXDataViewDataSet.uidCUSTOM
                    Else
                        Me.cboLink.SelectedValue = Nothing
                    End If
                End If
            End If

            Dim strItemName As String = "Item"
            strItemName = Report.EntityName

            'Update the message
            If tblLinks.Rows.Count = 0 Then
                lblMessage.Text = "There are no links available between the Task's data source and the selected " & strItemName & "'s data source"
            Else
                lblMessage.Text = ""
            End If
        End If

    End Sub

    Private Sub cboLink_ValueChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles cboLink.ValueChanged
        ' The panel is notified before the new link is written to the step row. m_Panel is set
        ' only by Initialise, so that must run first.
        m_Panel.OnActionDataChanged()
        UpdateLinkID()
    End Sub

    Private Sub UpdateLinkID()
        ' A blank value, a value not in the list, or a missing lookup table all clear the stored
        ' link.
        If FENSALIXBlankLibrary.IsBlank(Me.cboLink.SelectedValue) = False AndAlso Me.cboLink.NotInList = False AndAlso Me.cboLink.Lookup IsNot Nothing AndAlso Me.cboLink.Lookup.DataTable IsNot Nothing Then
            ' The custom entry is shown in the combo but never saved. It is written to the step
            ' row as Nothing.
            If CType(cboLink.SelectedValue, Guid).Equals(FENSALIXDataViewDataSet.uidCUSTOM) = True Then
                ' Use the same entity as the task, don't use a datasource link.  Selects the whole entity, rather than applying a filter to the entity.
                Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID = Nothing
            Else
                Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID = CType(Me.cboLink.SelectedValue, Guid)
            End If
        Else
            Me.ConfiguredTaskStepRow.TriggerDataSourceLinkID = Nothing
        End If
    End Sub

    Public Function ValidatePanel() As FENSALIXBrokenRulesList

        Dim BrokenRulesList As New FENSALIXBrokenRulesList

        If FENSALIXFormLibrary.IsControlAvailableToUser(Me.cboLink) = True Then
            If Me.cboLink.SelectedValue Is Nothing Then
                BrokenRulesList.Add("Link cannot be left blank.")
            End If
        End If


        If Not m_Report Is Nothing Then

            'Determine if the links are appropriate based on DataSource and TriggerDataSource
            If FENSALIXFormLibrary.IsControlAvailableToUser(Me.cboLink) AndAlso BrokenRulesList.IsAllValid Then
                ' Put the link into the data (otherwise the combo may be forced to being the first row...
                UpdateLinkID()
                ' A message on a different data source needs a real link. On the same data source
                ' a cleared link is accepted, which is how the custom entry is stored.
                If Not Me.ConfiguredTaskRow.TriggerDataSourceID.Equals(m_Report.Report(0).DataSourceID.GetValueOrDefault) AndAlso ConfiguredTaskStepRow.TriggerDataSourceLinkID Is Nothing Then
                    BrokenRulesList.Add("The selected message cannot be linked to the task.")
                End If
            End If
        End If

        Return BrokenRulesList

    End Function

    Private Function AppendDataSourceLinkForSameDataSource(tblAvailableLinks As FENSALIX_vDataSourceLinkDataTable) As Boolean
        ' Create a custom datasource link row...
        Dim foundLink As Boolean = False
        For Each availableLink As FENSALIX_vDataSourceLinkRow In tblAvailableLinks.Rows
            If availableLink.ChildDataSourceID.Equals(availableLink.ParentDataSourceID) Then
                foundLink = True
                Exit For
            End If
        Next
        If foundLink = True Then
            ' The custom entry is added only when some link joins a data source to itself. The
            ' return value tells whether it was added.
            Dim rowCustom As FENSALIX_vDataSourceLinkRow = CType(tblAvailableLinks.NewRowWithDefaults, FENSALIX_vDataSourceLinkRow)
            rowCustom.Description = "N/A - Same data source used"
            rowCustom.DataSourceLinkID = FENSALIXDataViewDataSet.uidCUSTOM
            tblAvailableLinks.Rows.Add(rowCustom)
        End If
        Return foundLink
    End Function
End Class
