' Shows Azure AD Teams records in five grids on one form: active, failed, expired, pending without
' a due date, and scheduled or still-pending work. Each grid gets its own team table and a
' filtered, sorted view of it. OnLoad builds every grid in turn, and three of the loaders first
' attach a command and a custom button to a grid. All five grids open the same details form for a
' row. Editing the external ID in the pending grid writes that team back in a transaction,
' schedules it for resend and reloads the grid.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsExplorer

#Region "Events"
    ''' <summary>
    ''' The base load runs first, then the loaders in a fixed order. The pending grid is loaded
    ''' before the scheduled loader, and that loader adds the schedule command to the pending grid.
    ''' </summary>
    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        LoadActiveTeams()

        LoadFailedTeams()

        LoadExpiredTeams()

        LoadPendingInActiveTeams()

        LoadScheduledInActiveTeams()
    End Sub
#End Region

#Region "Override"

    ''' <summary>
    ''' Determines whether the form should not be opened.
    ''' </summary>
    ''' <exception cref="FENSALIXBusinessException"></exception>
    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' The feature check runs before the base check, so when Teams messages are disabled the
        ' feature error is thrown even if the base class would also reject the form.
        If Not FENSALIXFeatures.IsTeamsMessageEnabled Then
            Throw New FENSALIXBusinessException(Me.Text & " form cannot be opened, The Azure AD feature is not enabled")
        End If

        MyBase.ThrowExceptionIfFormShouldNotBeOpened()
    End Sub

#End Region

#Region "Events"

    ''' <summary>
    ''' One handler serves all five grids, so every grid opens the same details form type. It is
    ''' created through the object factory with this form as its argument.
    ''' </summary>
    Private Sub grdActiveTeams_CreateDetailsForm(sender As Object, e As BrivaBexDetailsFormEventArgs) Handles grdFailedTeams.CreateDetailsForm, grdPendingScheduledTeams.CreateDetailsForm, grdPendingInactiveTeams.CreateDetailsForm, grdExpiredTeams.CreateDetailsForm, grdActiveTeams.CreateDetailsForm
        e.DetailsForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsDetails)(Me)
    End Sub

#End Region

#Region "Methods"

#Region "Active Teams"

    ''' <summary>
    ''' Loads the active teams.
    ''' </summary>
    Protected Overridable Sub LoadActiveTeams()

        ' The resend command and button are attached before the grid gets its data source.
        SetupActiveTeamsGridCommand()

        Dim tblTeams As FENSALIX_AzureADTeamsDataTable
        Dim dvTeams As FENSALIXDataViewDataSet

        tblTeams = Me.grdActiveTeams.GetTable(Of FENSALIX_AzureADTeamsDataTable)()

        dvTeams = Me.grdActiveTeams.GetView(tblTeams)

        ' The three conditions are joined with And: the external ID is present, the web link is
        ' present, and the status is not SentButExpired. A row that has an ID and a link but is
        ' SentButExpired is left out here and is listed by the expired grid instead.
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.ExternalAzureADTeamsIDColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.AzureADTeamsWebLinkColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.AzureADSendingStatusIDColumn, FilterOperator.OperatorNotEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.SentButExpired), False)

        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.TeamNameColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfChannelColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfMemberColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADTeamsWebLinkColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADSendingStatusColumn)

        ' The error message column becomes a narrow icon column captioned Info. The other three
        ' loaders that build grid columns repeat the same setup.
        With dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.TeamNameColumn)

        Me.grdActiveTeams.SetDataSource(tblTeams, dvTeams)
    End Sub

    ''' <summary>
    ''' Each call creates a new resend command. The same instance is bound to the button and
    ''' registered in the grid's command list, so both act through one command object.
    ''' </summary>
    Protected Overridable Sub SetupActiveTeamsGridCommand()
        Dim cmd As FENSALIXResendTeamsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendTeamsCommand)(Me)

        btnResendActiveTeamsCmd.Command = cmd

        grdActiveTeams.GetCommands(False).EnsureCommandIsAdded(cmd)
        grdActiveTeams.AddCustomButtons(btnResendActiveTeamsCmd)
    End Sub

#End Region

#Region "Pending Teams"

    ''' <summary>
    ''' Loads the pending in active teams.
    ''' </summary>
    Protected Overridable Sub LoadPendingInActiveTeams()
        Dim tblTeams As FENSALIX_AzureADTeamsDataTable
        Dim dvTeams As FENSALIXDataViewDataSet

        tblTeams = Me.grdPendingInactiveTeams.GetTable(Of FENSALIX_AzureADTeamsDataTable)()

        dvTeams = Me.grdPendingInactiveTeams.GetView(tblTeams)

        ' Only teams with no due date are listed, meaning teams not yet given a creation date.
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.DueDateColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.TeamNameColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.DueDateColumn).Caption = "Create in Azure on"
        ' The external ID column is the editable value that grdPendingInactiveTeams_ValueUpdated
        ' reacts to. Unlike the other columns, it is selected with True as the second argument.
        dvTeams.Columns.EnsureColumnsAreSelected(True, True, tblTeams.ExternalAzureADTeamsIDColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfChannelColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfMemberColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADSendingStatusColumn)

        With dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.TeamNameColumn)
        Me.grdPendingInactiveTeams.SetDataSource(tblTeams, dvTeams)
    End Sub

    Private Sub grdPendingInactiveTeams_ValueUpdated(sender As Object, e As FENSALIXDataRowDataColumnChangeEventArgs) Handles grdPendingInactiveTeams.ValueUpdated
        Dim tblTeam As FENSALIX_AzureADTeamsDataTable

        ' The check matches the column name string, so edits to any other column are ignored.
        If e.Column.ColumnName = "ExternalAzureADTeamsID" Then
            ' Complete is reached only if the load and the save both finish without throwing.
            Using objTrans As New FENSALIXTransactionScope(EvlaVan.TorbeRel.VallaDor.DataAccess.IsolationLevel.ReadCommitted)
                tblTeam = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsDataTable)()
                ' A fresh copy of the edited team is read through the table adapter, using the
                ' edited grid row's own filter, rather than saving the grid's row directly. The
                ' first loaded row is treated as that team.
                tblTeam.TableAdapter.Load(tblTeam, e.Row.GetRowFilter(True, False))

                ' The grid cell value is converted to a string before it is stored as the external
                ' ID.
                tblTeam(0).ExternalAzureADTeamsID = FENSALIXDataTypeConverter.Convert(Of String)(e.Row(e.Column))
                ' Setting today's date removes the blank due date that this grid filters on. After
                ' the reload the row drops out of this grid. It appears in the scheduled grid only
                ' if its status is None and one of its pending counts is above zero.
                tblTeam(0).DueDate = Now.Today.Date
                tblTeam(0).ImportStatus = "Imported"
                ' The processing status is set to ScheduleResend together with the Imported
                ' marker, in the same save.
                tblTeam(0).AzureADProcessingStatusID = AzureADProcessingStatus.ScheduleResend

                tblTeam.TableAdapter.Save(tblTeam)

                objTrans.Complete()

                ' The grid reloads after Complete, so it shows the committed data.
                grdPendingInactiveTeams.ReloadListToShowChangedData()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Loads the pending scheduled teams.
    ''' </summary>
    Protected Overridable Sub LoadScheduledInActiveTeams()

        SetupScheduleTeamsGridCommand()

        Dim tblTeams As FENSALIX_AzureADTeamsDataTable
        Dim dvTeams As FENSALIXDataViewDataSet

        tblTeams = Me.grdPendingScheduledTeams.GetTable(Of FENSALIX_AzureADTeamsDataTable)()

        dvTeams = Me.grdPendingScheduledTeams.GetView(tblTeams)

        ' The first bracket matches rows with a due date, no external ID and status None, which
        ' are teams scheduled but not yet created.
        dvTeams.Filters.StartBracketBlock()
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.DueDateColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.ExternalAzureADTeamsIDColumn, FilterOperator.OperatorIsBlank, Nothing, False)
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.AzureADSendingStatusIDColumn, FilterOperator.OperatorEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.None), False)
        dvTeams.Filters.EndBracketBlock()

        ' The second bracket is joined with Or. It matches rows that have an external ID and
        ' status None and at least one pending count above zero. For example, a team with an ID,
        ' status None and a CountOfPendingChannel of 2 is listed. The same team with every pending
        ' count at 0 is not.
        dvTeams.Filters.StartBracketBlock()
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.ExternalAzureADTeamsIDColumn, FilterOperator.OperatorNotIsBlank, Nothing, False)
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.AzureADSendingStatusIDColumn, FilterOperator.OperatorEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.None), False)
        dvTeams.Filters.StartBracketBlock()
        dvTeams.Filters.AddRow(LogicAndOr.And, tblTeams.CountOfPendingChannelColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfPendingChannelMemberColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfPendingChannelOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfPendingTeamOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.EndBracketBlock()
        dvTeams.Filters.EndBracketBlock()

        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.TeamNameColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.DueDateColumn).Caption = "Create in Azure on"
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfChannelColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfMemberColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADTeamsWebLinkColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADSendingStatusColumn)

        With dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        ' Sort orders are set on the due date and then on the team name.
        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.DueDateColumn)
        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.TeamNameColumn)

        Me.grdPendingScheduledTeams.SetDataSource(tblTeams, dvTeams)
    End Sub

    ''' <summary>
    ''' The schedule command and its button are attached to grdPendingInactiveTeams, not to
    ''' grdPendingScheduledTeams, even though this setup is called from the scheduled loader.
    ''' </summary>
    Protected Overridable Sub SetupScheduleTeamsGridCommand()
        Dim cmd As FENSALIXScheduleTeamsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXScheduleTeamsCommand)(Me)

        btnScheduleTeamsCmd.Command = cmd

        grdPendingInactiveTeams.GetCommands(False).EnsureCommandIsAdded(cmd)
        grdPendingInactiveTeams.AddCustomButtons(btnScheduleTeamsCmd)
    End Sub

#End Region

#Region "Failed Teams"

    ''' <summary>
    ''' Loads the failed teams.
    ''' </summary>
    Protected Overridable Sub LoadFailedTeams()

        SetupFailedTeamsGridCommand()

        Dim tblTeams As FENSALIX_AzureADTeamsDataTable
        Dim dvTeams As FENSALIXDataViewDataSet

        tblTeams = Me.grdFailedTeams.GetTable(Of FENSALIX_AzureADTeamsDataTable)()

        dvTeams = Me.grdFailedTeams.GetView(tblTeams)

        ' All conditions are joined with Or, so a team is listed if its sending status is
        ' FailedSending or if any failed count is above zero. For example, a team with status Sent
        ' and a CountOfFailedChannelOwner of 1 still appears here.
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.AzureADSendingStatusIDColumn, FilterOperator.OperatorEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.FailedSending), False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfFailedChannelColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfFailedChannelMemberColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfFailedChannelOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfFailedTeamOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)

        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.TeamNameColumn)
        ' Only the failed counts are shown, matching the conditions that can put a row in this
        ' grid.
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfFailedChannelColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfFailedTeamOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfFailedChannelOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfFailedChannelMemberColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADSendingStatusColumn)

        With dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.TeamNameColumn)

        Me.grdFailedTeams.SetDataSource(tblTeams, dvTeams)
    End Sub

    ''' <summary>
    ''' A separate resend command instance is created for the failed grid, independent of the one on
    ''' the active grid.
    ''' </summary>
    Protected Overridable Sub SetupFailedTeamsGridCommand()
        Dim cmd As FENSALIXResendTeamsCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXResendTeamsCommand)(Me)

        btnResendFailedTeamsCmd.Command = cmd

        grdFailedTeams.GetCommands(False).EnsureCommandIsAdded(cmd)
        grdFailedTeams.AddCustomButtons(btnResendFailedTeamsCmd)
    End Sub

#End Region

#Region "Expired Teams"

    ''' <summary>
    ''' Loads the expired teams.
    ''' </summary>
    Protected Overridable Sub LoadExpiredTeams()
        Dim tblTeams As FENSALIX_AzureADTeamsDataTable
        Dim dvTeams As FENSALIXDataViewDataSet

        tblTeams = Me.grdExpiredTeams.GetTable(Of FENSALIX_AzureADTeamsDataTable)()

        dvTeams = Me.grdExpiredTeams.GetView(tblTeams)

        ' The status condition matches exactly the rows the active grid excludes with its
        ' NotEquals SentButExpired condition. In addition, any team with an expired channel,
        ' member or owner count above zero is listed.
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.AzureADSendingStatusIDColumn, FilterOperator.OperatorEquals, FENSALIXDataTypeConverter.Convert(Of Integer)(AzureADSendingStatus.SentButExpired), False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfExpiredChannelColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfExpiredChannelMemberColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfExpiredChannelOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)
        dvTeams.Filters.AddRow(LogicAndOr.Or, tblTeams.CountOfExpiredTeamOwnerColumn, FilterOperator.OperatorGreaterThan, 0, False)

        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.TeamNameColumn)
        ' The expired counts are shown, matching the conditions that can select the row.
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfExpiredChannelColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfExpiredTeamOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfExpiredChannelMemberColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.CountOfExpiredChannelOwnerColumn)
        dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.AzureADSendingStatusColumn)

        With dvTeams.Columns.EnsureColumnIsSelected(True, False, tblTeams.ErrorMessageColumn)
            .Caption = "Info"
            .UseIndicatorIcon = True
            .ColumnWidth = 30
        End With

        dvTeams.SortOrders.SetColumnsSortOrder(SortDirection.Ascending, tblTeams.TeamNameColumn)

        ' Binding the table together with its configured view applies the filters, columns and
        ' sort order set above to this grid.
        Me.grdExpiredTeams.SetDataSource(tblTeams, dvTeams)
    End Sub


#End Region

#End Region

End Class
