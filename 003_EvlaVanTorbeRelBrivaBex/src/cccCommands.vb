Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Resets failed Teams messages to pending so they are sent again, then reports every selected
''' message it could not reset.
''' </summary>
Public Class CCCResendTeamsMessageCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Resend Teams message", "Resend the selected Teams Message(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, {Keys.R Or Keys.Control Or Keys.Alt})
    End Sub

    ''' <summary>
    ''' Nothing is loaded or changed unless the user confirms. The grid is reloaded whether or not
    ''' any row was saved.
    ''' </summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Teams messages?", "Confirm Resend Teams message", ctl.FindForm(), ctl) Then
            ' Statuses are checked against rows freshly loaded through the table adapter by ID,
            ' not the grid's copies, and those loaded rows are the ones saved.
            Dim TeamsMessagesToResend As CCC_TeamsMessageDataTable = Me.GetSelectedRowsAsTable()
            Dim WarningMessage As New StringBuilder
            ' This counts the rows that were loaded, not the rows selected in the grid.
            Dim TeamsMessageSelectedCount = TeamsMessagesToResend.Count
            Dim TeamsMessageTotalFailureCount As Integer = 0
            Dim IsWarning As Boolean = False
            Dim DataChanged As Boolean = False

            For Each aTeamsMessage In TeamsMessagesToResend.Select
                ' A status of Nothing or zero converts to a False or Nothing Boolean, so such rows
                ' are reported rather than reset. A row already Pending passes this test and is
                ' set to Pending again.
                If (CType(aTeamsMessage.TeamsMessageStatusID, Boolean?) AndAlso Not aTeamsMessage.TeamsMessageStatusID = AzureADSendingStatus.Sent) Then
                    aTeamsMessage.TeamsMessageStatusID = AzureADSendingStatus.Pending
                    DataChanged = True
                Else
                    IsWarning = True
                    Dim AddMessageInfo As String = $"- '{aTeamsMessage.GetRowDescription},{aTeamsMessage.RowDescription}' has a status of {aTeamsMessage.TeamsMessageStatusID}"
                    WarningMessage.AppendLine(AddMessageInfo)
                    TeamsMessageTotalFailureCount += 1
                End If
            Next

            ' Only rows whose status was changed are saved. The save is skipped entirely when
            ' every row was reported.
            If DataChanged Then
                TeamsMessagesToResend.TableAdapter.Save(TeamsMessagesToResend, DataRowState.Modified)
            End If

            ' The header is built every time, but it is shown only when IsWarning is set. For
            ' example, with 2 failures among 5 loaded rows it reads "2 of the 5 ...".
            WarningMessage.Insert(0, $"{TeamsMessageTotalFailureCount} of the {TeamsMessageSelectedCount} teamsMessage(s) selected could not be set pending again for the following reason(s){vbCrLf & vbCrLf}")
            Dim FinalWarningMessage As String = WarningMessage.ToString
            InformUserOfResendOutcome(FinalWarningMessage, ctl, IsWarning)
            Me.Grid.ReloadListToShowChangedData()
        End If
    End Sub

    Protected Overridable Function GetSelectedRowsAsTable() As CCC_TeamsMessageDataTable
        Dim IDListStr As New System.Text.StringBuilder()
        Dim SelectedRowList = Me.Grid.SelectedRows
        ' The IDs are joined as a comma-separated list for the IsIn filter, for example
        ' "12,15,40".
        For i As Integer = 0 To SelectedRowList.Length - 1
            Dim aId = CType(SelectedRowList(i), CCC_TeamsMessageRow).TeamsMessageID.Value
            If IDListStr.Length > 0 Then IDListStr.Append(",")
            IDListStr.Append(aId.ToString)
        Next
        Dim TeamsMessages As CCC_TeamsMessageDataTable = CCCObjectFactory.CreateObject(Of CCC_TeamsMessageDataTable)(Me)
        Dim Vu = CCCDataViewDataSet.CreateDataView(TeamsMessages)
        Vu.Columns.AddAllColumns(False, True)
        Vu.Filters.SetColumnFilter(TeamsMessages.TeamsMessageIDColumn, IDListStr.ToString, FilterOperator.OperatorInList)
        TeamsMessages.TableAdapter.Load(TeamsMessages, Vu)

        Return TeamsMessages

    End Function

    ''' <summary>
    ''' Warnings stay on screen until dismissed, while the success note fades. Derived commands can
    ''' override this to report differently.
    ''' </summary>
    Protected Overridable Sub InformUserOfResendOutcome(ByVal WarningMessage As String, ByVal ctl As Control, ByVal IsWarning As Boolean)
        If IsWarning Then
            CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Teams message Summary", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
        Else
            CCCMessagePresentation.ShowMessage("Teams message(s) status successfully set to pending", "Resend Teams message Summary", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
    End Sub

    ''' <summary>
    ''' Enabled only when the base command allows it and at least one selected row is neither
    ''' Pending nor Sent.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = False
        If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
            For Each aRow As CCC_TeamsMessageRow In Me.Grid.SelectedRows
                If aRow.TeamsMessageStatusID.Value <> AzureADSendingStatus.Pending AndAlso aRow.TeamsMessageStatusID.Value <> AzureADSendingStatus.Sent Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return (MyBase.GetIsEnabled() AndAlso result)
    End Function
End Class
''' <summary>
''' Mirrors the Teams message command for envelopes, using EnvelopeSendingStatus in place of
''' AzureADSendingStatus. A change to one usually belongs in both.
''' </summary>
Public Class CCCResendEnvelopeCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Resend Envelope", "Resend the selected Envelope Message(s)", BrivaBexResourcesLibrary.Toolbar_SendEnvelope, {Keys.R Or Keys.Control Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Envelope messages?", "Confirm Resend Envelope", ctl.FindForm(), ctl) Then
            Dim EnvelopesToResend As CCC_EnvelopeDataTable = Me.GetSelectedRowsAsTable()
            Dim WarningMessage As New StringBuilder
            Dim EnvelopeSelectedCount = EnvelopesToResend.Count
            Dim EnvelopeTotalFailureCount As Integer = 0
            Dim IsWarning As Boolean = False
            Dim DataChanged As Boolean = False

            For Each aEnvelope In EnvelopesToResend.Select
                ' As with Teams messages, a status of Nothing or zero is reported, not reset, and
                ' a Pending row is set to Pending again.
                If (CType(aEnvelope.EnvelopeSendingStatusID, Boolean?) AndAlso Not aEnvelope.EnvelopeSendingStatusID = EnvelopeMessageSendingStatus.SentSuccessfully) Then
                    aEnvelope.EnvelopeSendingStatusID = EnvelopeMessageSendingStatus.Pending
                    DataChanged = True
                Else
                    IsWarning = True
                    Dim AddMessageInfo As String = $"- '{aEnvelope.GetRowDescription},{aEnvelope.RowDescription}' has a status of {aEnvelope.EnvelopeSendingStatusID}"
                    WarningMessage.AppendLine(AddMessageInfo)
                    EnvelopeTotalFailureCount += 1
                End If
            Next

            If DataChanged Then
                EnvelopesToResend.TableAdapter.Save(EnvelopesToResend, DataRowState.Modified)
            End If

            ' The header is shown only when at least one envelope was reported.
            WarningMessage.Insert(0, $"{EnvelopeTotalFailureCount} of the {EnvelopeSelectedCount} envelope(s) selected could not be set pending again for the following reason(s){vbCrLf & vbCrLf}")
            Dim FinalWarningMessage As String = WarningMessage.ToString
            InformUserOfResendOutcome(FinalWarningMessage, ctl, IsWarning)
            Me.Grid.ReloadListToShowChangedData()
        End If
    End Sub

    Protected Overridable Function GetSelectedRowsAsTable() As CCC_EnvelopeDataTable
        Dim IDListStr As New System.Text.StringBuilder()
        Dim SelectedRowList = Me.Grid.SelectedRows
        For i As Integer = 0 To SelectedRowList.Length - 1
            Dim aId = CType(SelectedRowList(i), CCC_EnvelopeRow).EnvelopeID.Value
            If IDListStr.Length > 0 Then IDListStr.Append(",")
            IDListStr.Append(aId.ToString)
        Next
        Dim Envelopes As CCC_EnvelopeDataTable = CCCObjectFactory.CreateObject(Of CCC_EnvelopeDataTable)(Me)
        Dim Vu = CCCDataViewDataSet.CreateDataView(Envelopes)
        Vu.Columns.AddAllColumns(False, True)
        Vu.Filters.SetColumnFilter(Envelopes.EnvelopeIDColumn, IDListStr.ToString, FilterOperator.OperatorInList)
        Envelopes.TableAdapter.Load(Envelopes, Vu)

        Return Envelopes
    End Function

    Protected Overridable Sub InformUserOfResendOutcome(ByVal WarningMessage As String, ByVal ctl As Control, ByVal IsWarning As Boolean)
        If IsWarning Then
            CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Envelope Summary", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
        Else
            CCCMessagePresentation.ShowMessage("Envelope(s) status successfully set to pending", "Resend Envelope Summary", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
    End Sub

    ''' <summary>
    ''' Enabled only when the base command allows it and at least one selected envelope is neither
    ''' Pending nor Sent.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = False
        If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
            For Each aRow As CCC_EnvelopeRow In Me.Grid.SelectedRows
                If aRow.EnvelopeSendingStatusID.Value <> EnvelopeMessageSendingStatus.Pending AndAlso aRow.EnvelopeSendingStatusID.Value <> EnvelopeMessageSendingStatus.SentSuccessfully Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return (MyBase.GetIsEnabled() AndAlso result)
    End Function
End Class
