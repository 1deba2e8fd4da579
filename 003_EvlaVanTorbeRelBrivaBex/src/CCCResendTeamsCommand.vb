' Puts selected team rows whose sending status is Complete back to Pending, to resend them.
' GetIsEnabled offers the command only when a selected row is Complete. ExecuteCore confirms with
' the user, loads the selected teams by ID through GetSelectedRowsAsTable and flips the Complete
' rows. It then saves the changes and reports through InformUserOfResendOutcome before reloading
' the grid.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCResendTeamsCommand
    Inherits CCCbaseGridCommand

    Sub New()
        SetProperties("Resend Team", "Resend the selected Team(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, Keys.Control Or Keys.Alt Or Keys.R)
    End Sub

    Protected Overrides Sub ExecuteCore(ctl As Control)
        If CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Team(s)?", "Confirm Resend Team", ctl.FindForm, ctl) = True Then
            Dim AzureADTeamsDT As CCC_AzureADTeamsDataTable = GetSelectedRowsAsTable()
            Dim UpdateWarningMessageBuilder As New Text.StringBuilder
            ' The count is taken from the rows loaded by ID and becomes the total in the summary
            ' heading.
            Dim ObjectCount As Integer = AzureADTeamsDT.Count
            Dim ObjectsWithErrorCount As Integer = 0
            Dim HasWarning As Boolean = False
            Dim HaveUpdatedObjects As Boolean = False

            ' Rows with any status other than Complete are left unchanged; each adds a status line
            ' to the warning text and one to the error count.
            For Each ThisAzureADTeamsDR As CCC_AzureADTeamsRow In AzureADTeamsDT.Select
                If ThisAzureADTeamsDR.AzureADSendingStatusID.Value = AzureADSendingStatus.Complete Then
                    ThisAzureADTeamsDR.AzureADSendingStatusID = AzureADSendingStatus.Pending
                    HaveUpdatedObjects = True
                Else
                    HasWarning = True
                    Dim UpdateWarningMessage As String = String.Format("- '{0}' has a status of {1}", ThisAzureADTeamsDR.GetRowDescription(), ThisAzureADTeamsDR.AzureADSendingStatus)
                    UpdateWarningMessageBuilder.AppendLine(UpdateWarningMessage)
                    ObjectsWithErrorCount += 1
                End If
            Next
            ' The save is skipped when nothing was flipped. The heading is prepended only now that
            ' the error count is final, e.g. '2 of the 5 Team(s) selected...' when two of five
            ' rows were not Complete.
            If HaveUpdatedObjects Then AzureADTeamsDT.TableAdapter.Save(AzureADTeamsDT, Data.DataRowState.Modified)
            UpdateWarningMessageBuilder.Insert(0, String.Format("{0} of the {1} Team(s) selected could not be set pending again for the following reason(s){2}", ObjectsWithErrorCount, ObjectCount, vbCrLf & vbCrLf))
            Dim UpdateWarningMessageString As String = UpdateWarningMessageBuilder.ToString

            InformUserOfResendOutcome(UpdateWarningMessageString, ctl, HasWarning)
            ' Reloading after the message makes the grid show the Pending status.
            Grid.ReloadListToShowChangedData()
        End If
    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of the selected team IDs, with no leading comma, and loads
    ''' only those rows into a new table through an in-list filter on the ID column.
    ''' </summary>
    Protected Overridable Function GetSelectedRowsAsTable() As CCC_AzureADTeamsDataTable
        Dim AzureADTeamsIDs As New Text.StringBuilder

        For Each AzureADTeamsDR As EvlaVan.TorbeRel.VallaDor.FENSALIX_AzureADTeamsRow In Grid.SelectedRows
            Dim AzureADTeamsID As Guid = AzureADTeamsDR.AzureADTeamsID.Value
            If AzureADTeamsIDs.Length > 0 Then AzureADTeamsIDs.Append(",")
            AzureADTeamsIDs.Append(AzureADTeamsID.ToString)
        Next

        Dim AzureADTeamsDT As CCC_AzureADTeamsDataTable = CCCObjectFactory.CreateObject(Of CCC_AzureADTeamsDataTable)(Me)
        Dim AzureADTeamsDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(AzureADTeamsDT)
        AzureADTeamsDV.Columns.AddAllColumns(False, True)
        AzureADTeamsDV.Filters.SetColumnFilter(AzureADTeamsDT.AzureADTeamsIDColumn, AzureADTeamsIDs.ToString, FilterOperator.OperatorInList)
        AzureADTeamsDT.TableAdapter.Load(AzureADTeamsDT, AzureADTeamsDV)

        Return AzureADTeamsDT
    End Function

    ''' <summary>
    ''' The built text is used only when there are warnings; otherwise a fixed success note is shown
    ''' and fades.
    ''' </summary>
    Protected Overridable Sub InformUserOfResendOutcome(WarningMessage As String, ctl As Control, IsWarning As Boolean)
        If IsWarning Then
            CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Teams Summary", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
        Else
            CCCMessagePresentation.ShowMessage("Team(s) status successfully set to pending", "Resend Teams Summary", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
    End Sub

    ''' <summary>
    ''' True only if the base check passes and at least one selected row is Complete; with nothing
    ''' selected it is False.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim Enable As Boolean = False

        If Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected Then
            For Each CCCAzureADTeamsRow As CCC_AzureADTeamsRow In Grid.SelectedRows
                If CCCAzureADTeamsRow.AzureADSendingStatusID.Value = AzureADSendingStatus.Complete Then
                    Enable = True
                    Exit For
                End If
            Next
        End If

        If MyBase.GetIsEnabled Then
            Return Enable
        Else
            Return False
        End If
    End Function
End Class
