' Puts selected team owner or team channel rows whose sending status is Complete back to Pending,
' to resend them. GetIsEnabled offers the command only when a selected row is Complete.
' ExecuteCore confirms, loads the selected rows by ID through GetSelectedRowsAsTable and flips the
' Complete ones. It then saves, reports through InformUserOfResendOutcome and reloads the grid.
' The m_IsTeamOwner flag, set by InitialiseCommand, picks owner or channel wording only.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCResendTeamsObjectCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' False means team channel wording and True means team owner wording; the rows are handled the
    ''' same way in both.
    ''' </summary>
    Private m_IsTeamOwner As Boolean = False

	''' <summary>
	''' Defaults to team channel mode; InitialiseCommand(True) switches to owner mode and resets the
	''' toolbar text.
	''' </summary>
	Sub New()
        InitialiseCommand(False)
	End Sub

    Public Sub InitialiseCommand(IsTeamOwner As Boolean)
        m_IsTeamOwner = IsTeamOwner

        If m_IsTeamOwner Then
            SetProperties("Resend Team Owner", "Resend the selected Team Owner object(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, Keys.Control Or Keys.Alt Or Keys.R)
        Else
            SetProperties("Resend Team Channel", "Resend the selected Team Channel object(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, Keys.Control Or Keys.Alt Or Keys.R)
        End If
    End Sub

	Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim ConfirmResend As Boolean
        If m_IsTeamOwner Then
            ConfirmResend = CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Team Owner object(s)?", "Confirm Resend Team Owner", ctl.FindForm, ctl)
        Else
            ConfirmResend = CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Team Channel object(s)?", "Confirm Resend Team Channel", ctl.FindForm, ctl)
        End If

        If ConfirmResend = True Then
            ' ObjectCount counts the rows loaded by ID and is the total shown in the summary
            ' heading.
            Dim AzureADTeamsObjectDT As CCC_AzureADTeams_ObjectDataTable = GetSelectedRowsAsTable()
            Dim UpdateWarningMessageBuilder As New Text.StringBuilder
            Dim ObjectCount As Integer = AzureADTeamsObjectDT.Count
            Dim ObjectsWithErrorCount As Integer = 0
            Dim HasWarning As Boolean = False
            Dim HaveUpdatedObjects As Boolean = False

            ' Each row that is not Complete keeps its status and adds a line naming its
            ' description and object name. For five rows with four Complete, the result is four
            ' flips, one warning line and an error count of 1.
            For Each ThisAzureADTeamsObjectDR As CCC_AzureADTeams_ObjectRow In AzureADTeamsObjectDT.Select
                If ThisAzureADTeamsObjectDR.AzureADSendingStatusID.Value = AzureADSendingStatus.Complete Then
                    ThisAzureADTeamsObjectDR.AzureADSendingStatusID = AzureADSendingStatus.Pending
                    HaveUpdatedObjects = True
                Else
                    HasWarning = True
                    Dim UpdateWarningMessage As String = String.Format("- '{0},{1}' has a status of {2}", ThisAzureADTeamsObjectDR.GetRowDescription(), ThisAzureADTeamsObjectDR.TeamsObjectName, ThisAzureADTeamsObjectDR.AzureADSendingStatus)
                    UpdateWarningMessageBuilder.AppendLine(UpdateWarningMessage)
                    ObjectsWithErrorCount += 1
                End If
            Next

            ' Nothing is saved when no row was flipped.
            If HaveUpdatedObjects Then AzureADTeamsObjectDT.TableAdapter.Save(AzureADTeamsObjectDT, Data.DataRowState.Modified)

            ' The heading goes in front only after the loop, when the error count is final. The
            ' example gives '1 of the 5 Team Owner(s) selected...' and a blank line before the
            ' warning lines.
            If m_IsTeamOwner Then
                UpdateWarningMessageBuilder.Insert(0, String.Format("{0} of the {1} Team Owner(s) selected could not be set pending again for the following reason(s){2}", ObjectsWithErrorCount, ObjectCount, vbCrLf & vbCrLf))
            Else
                UpdateWarningMessageBuilder.Insert(0, String.Format("{0} of the {1} Team Channel(s) selected could not be set pending again for the following reason(s){2}", ObjectsWithErrorCount, ObjectCount, vbCrLf & vbCrLf))
            End If

            Dim UpdateWarningMessageString As String = UpdateWarningMessageBuilder.ToString
            InformUserOfResendOutcome(UpdateWarningMessageString, ctl, HasWarning)
            ' Reloading lets the grid show the Pending status and updates what GetIsEnabled sees.
            Grid.ReloadListToShowChangedData()
        End If
    End Sub

	''' <summary>
	''' Joins the selected IDs with commas, skipping the comma before the first, and uses the list
	''' as an in-list filter so the table adapter loads just those rows into a new table. Each grid
	''' row must hold an ID value, since .Value is read.
	''' </summary>
	Protected Overridable Function GetSelectedRowsAsTable() As CCC_AzureADTeams_ObjectDataTable
		Dim AzureADTeamsObjectIDs As New Text.StringBuilder

		For Each AzureADTeamsObjectDR As EvlaVan.TorbeRel.VallaDor.FENSALIX_AzureADTeams_ObjectRow In Grid.SelectedRows
			Dim AzureADTeamsObjectID As Guid = AzureADTeamsObjectDR.AzureADTeamsObjectID.Value
			If AzureADTeamsObjectIDs.Length > 0 Then AzureADTeamsObjectIDs.Append(",")
			AzureADTeamsObjectIDs.Append(AzureADTeamsObjectID.ToString)
		Next

		Dim AzureADTeamsObjectDT As CCC_AzureADTeams_ObjectDataTable = CCCObjectFactory.CreateObject(Of CCC_AzureADTeams_ObjectDataTable)(Me)
		Dim AzureADTeamsObjectDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(AzureADTeamsObjectDT)
		AzureADTeamsObjectDV.Columns.AddAllColumns(False, True)
		AzureADTeamsObjectDV.Filters.SetColumnFilter(AzureADTeamsObjectDT.AzureADTeamsObjectIDColumn, AzureADTeamsObjectIDs.ToString, FilterOperator.OperatorInList)
		AzureADTeamsObjectDT.TableAdapter.Load(AzureADTeamsObjectDT, AzureADTeamsObjectDV)

		Return AzureADTeamsObjectDT
	End Function

    ''' <summary>
    ''' On warnings the summary stays on screen; otherwise the passed text is ignored and a fixed
    ''' success note fades.
    ''' </summary>
    Protected Overridable Sub InformUserOfResendOutcome(WarningMessage As String, ctl As Control, IsWarning As Boolean)
        If IsWarning Then
            If m_IsTeamOwner Then
                CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Team Owner(s) Summary", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            Else
                CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Team Channel(s) Summary", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            End If
        Else
            If m_IsTeamOwner Then
                CCCMessagePresentation.ShowMessage("Team Owner(s) status successfully set to pending", "Resend Team Owner Summary", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            Else
                CCCMessagePresentation.ShowMessage("Team Channel(s) status successfully set to pending", "Resend Team Channel Summary", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' True only when the base check passes and at least one selected row is Complete. The loop
    ''' exits at the first match and is skipped when nothing is selected.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim Enable As Boolean = False

        If Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected Then
            For Each CCCAzureADTeamsObjectRow As CCC_AzureADTeams_ObjectRow In Grid.SelectedRows
                If CCCAzureADTeamsObjectRow.AzureADSendingStatusID.Value = AzureADSendingStatus.Complete Then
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
