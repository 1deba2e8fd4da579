' Wizard step where the user configures a Team, its Team Owner and its Channels for an Azure AD
' Teams definition. On arrival it wires the channel grid's new and delete commands, initialises
' the team object control and binds the channel grid to a filtered view of the definition's
' objects. Forward navigation checks that team, owner and channel configuration exist and that the
' team and owner rows have a data source and name text. Only when every rule passes does it import
' the views for the team and owner controls. Adding or viewing a channel replaces the grid's
' default action with a modal channel details form.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXTeamsTemplateBuilderStep_TeamsAndChannels

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        MyBase.OnWizardArriveAtStep(sender, e)

        ' These run on every arrival at the step, so the grid's commands are reassigned each time
        ' rather than kept from an earlier visit.
        grdChannel.NewRecordCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXNewChannelObjectsCommand)(Me)
        grdChannel.DeleteCommand = FENSALIXObjectFactory.CreateObject(Of FENSALIXChannelDeleteCommand)(Me)

        ucTeamObject.Initialise(MyAzureADTeamsDefinition, AzureADObjectType.Team)
        ' Binds the channel grid so it lists only objects of type Team_Channel.
        SetupGrids_AzureAD(grdChannel, AzureADObjectType.Team_Channel)
    End Sub

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        MyBase.OnWizardValidateStep(sender, e)

        If e.Direction = NavigationDirection.Forward Then
            ' Only the first team row is checked for a blank data source or name text; any further
            ' rows are not validated here.
            If MyAzureADTeamsDefinition.AzureAD_TeamRow.Length = 0 Then
                e.BrokenRules.Add("You must have Team configuration.", EnforcementLevel.StrictEnforcement)
            Else
                FENSALIXValidationLibrary.ValidateNotBlank(MyAzureADTeamsDefinition.AzureAD_TeamRow(0).DataSourceID, "Data Source Name for Team configuration", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                FENSALIXValidationLibrary.ValidateNotBlank(MyAzureADTeamsDefinition.AzureAD_TeamRow(0).AzureADObjectNameText, "Name Text for Team configuration", EnforcementLevel.StrictEnforcement, e.BrokenRules)
            End If

            If MyAzureADTeamsDefinition.AzureAD_TeamOwnerRow.Length = 0 Then
                e.BrokenRules.Add("You must have Team Owner configuration.", EnforcementLevel.StrictEnforcement)
            Else
                FENSALIXValidationLibrary.ValidateNotBlank(MyAzureADTeamsDefinition.AzureAD_TeamOwnerRow(0).DataSourceID, "Data Source Name for Team Owner configuration", EnforcementLevel.StrictEnforcement, e.BrokenRules)
                FENSALIXValidationLibrary.ValidateNotBlank(MyAzureADTeamsDefinition.AzureAD_TeamOwnerRow(0).AzureADObjectNameText, "Name Text for Team Owner configuration", EnforcementLevel.StrictEnforcement, e.BrokenRules)
            End If

            If MyAzureADTeamsDefinition.AzureAD_ChannelRow(Nothing).Length = 0 Then
                e.BrokenRules.Add("You must have Channel configuration.", EnforcementLevel.StrictEnforcement)
            End If

            ' Imports run only after all rules pass, so a step that fails validation leaves both
            ' controls' views unchanged.
            If e.BrokenRules.IsAllValid Then
                ucTeamObject.ImportViewForDataSource()
                ucTeamOwnerObject.ImportViewForDataSource()
            End If
        End If
    End Sub

    Private Sub tabTeams_SelectedTabChanged(sender As Object, e As Janus.Windows.UI.Tab.TabEventArgs) Handles tabTeams.SelectedTabChanged
        ' The owner control is initialised only when its tab is shown, not on arrival at the step.
        If tabTeams.SelectedTab Is pagTeamOwner Then
            ucTeamOwnerObject.Initialise(MyAzureADTeamsDefinition, AzureADObjectType.Team_Owner)
        End If
    End Sub

    Private Sub tabTeams_ChangingSelectedTab(sender As Object, e As Janus.Windows.UI.Tab.TabCancelEventArgs) Handles tabTeams.ChangingSelectedTab
        ' During ChangingSelectedTab, SelectedTab still holds the outgoing page, so owner edits
        ' are imported when the user leaves the owner tab.
        If tabTeams.SelectedTab Is pagTeamOwner Then
            ucTeamOwnerObject.ImportViewForDataSource()
        End If
    End Sub

    Private Sub SetupGrids_AzureAD(grd As FENSALIXWinDataGrid, objectType As AzureADObjectType)

        With MyAzureADTeamsDefinition.Objects
            .HasLoadedData = True
            Dim dataView As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(MyAzureADTeamsDefinition.Objects)
            With dataView
                .Columns.AddAllColumns(False, False)
                .Columns.AddPKColumns()
                .Columns.EnsureColumnsAreSelected(True, False,
                        MyAzureADTeamsDefinition.Objects.DataSourceNameColumn
                    )
                ' The caption comes from the enum name; for the channel grid it becomes
                ' "Team_Channel Name Text".
                .Columns.EnsureColumnIsSelected(True, False, MyAzureADTeamsDefinition.Objects.AzureADObjectNameTextColumn).Caption = objectType.ToString & " Name Text"

                ' Together these two filters keep only rows for this definition's data source and
                ' the requested object type.
                .Filters.SetColumnFilter(MyAzureADTeamsDefinition.Objects.AzureADDataSourceIDColumn, MyAzureADTeamsDefinition.AzureADDataSourceID)
                .Filters.SetColumnFilter(MyAzureADTeamsDefinition.Objects.AzureADObjectTypeIDColumn, objectType)

                grd.SetDataSource(MyAzureADTeamsDefinition.Objects, dataView)
            End With

        End With
    End Sub

    Private Sub grdChannel_NewRecordCommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles grdChannel.NewRecordCommandExecuting
        ' Cancelling stops the grid adding a blank row; the details form is opened instead, and
        ' passing Nothing as the channel ID tells it to start a new channel.
        e.Cancel = True
        Dim channelDetails As FENSALIXTeamsTemplateBuilderStep_ChannelDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsTemplateBuilderStep_ChannelDetails)(Me)
        channelDetails.Initialise(MyAzureADTeamsDefinition, Nothing)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(channelDetails)
        FENSALIXFormOpener.OpenFormModal(channelDetails, Me.FindForm)
    End Sub

    Private Sub grdChannel_ViewDetailsCommandExecuting(sender As Object, e As FENSALIXCommandCancelEventArgs) Handles grdChannel.ViewDetailsCommandExecuting
        e.Cancel = True

        Dim _channel As FENSALIX_AzureAD_DataSource_ObjectRow = TryCast(grdChannel.SelectedRow, FENSALIX_AzureAD_DataSource_ObjectRow)
        Dim channelDetails As FENSALIXTeamsTemplateBuilderStep_ChannelDetails = FENSALIXObjectFactory.CreateObject(Of FENSALIXTeamsTemplateBuilderStep_ChannelDetails)(Me)
        ' The selected row's channel object ID is passed so the details form opens that existing
        ' channel.
        channelDetails.Initialise(MyAzureADTeamsDefinition, _channel.AzureADChannelObjectID)
        BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(channelDetails)
        FENSALIXFormOpener.OpenFormModal(channelDetails, Me.FindForm)
    End Sub

End Class
