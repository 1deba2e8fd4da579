' Puts selected channel owner or channel member rows whose sending status is Complete back to
' Pending, to resend them. GetIsEnabled offers the command only when at least one selected row is
' Complete. ExecuteCore asks for confirmation, loads the selected rows by ID through
' GetSelectedRowsAsTable and flips the Complete ones. It then saves, reports through
' InformUserOfResendOutcome and reloads the grid. The m_IsChannelOwner flag changes only the
' wording, never the data path.
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class CCCResendChannelObjectCommand
    Inherits CCCbaseGridCommand

    Private m_IsChannelOwner As Boolean = False

	''' <summary>
	''' Starts in member mode; calling InitialiseCommand(True) afterwards switches the flag and the
	''' toolbar text to owner mode.
	''' </summary>
	Sub New()
        InitialiseCommand(False)
	End Sub

    ''' <summary>
    ''' Both modes share the icon and the Ctrl+Alt+R shortcut, so only the text tells them apart.
    ''' </summary>
    Public Sub InitialiseCommand(IsChannelOwner As Boolean)
        m_IsChannelOwner = IsChannelOwner

        If m_IsChannelOwner Then
            SetProperties("Resend Channel Owner", "Resend the selected Channel Owner object(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, Keys.Control Or Keys.Alt Or Keys.R)
        Else
            SetProperties("Resend Channel Member", "Resend the selected Channel Member object(s)", BrivaBexResourcesLibrary.Toolbar_SendTeams, Keys.Control Or Keys.Alt Or Keys.R)
        End If
    End Sub

	Protected Overrides Sub ExecuteCore(ctl As Control)
        Dim ConfirmResend As Boolean
        If m_IsChannelOwner Then
            ConfirmResend = CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Channel Owner object(s)?", "Confirm Resend Channel Owner", ctl.FindForm, ctl)
        Else
            ConfirmResend = CCCMessagePresentation.ShowAskQuestion("Do you really want to resend the selected Channel Member object(s)?", "Confirm Resend Channel Member", ctl.FindForm, ctl)
        End If

        If ConfirmResend = True Then
            ' ObjectCount is the number of rows loaded by ID, which becomes the 'of the N' figure
            ' in the summary.
            Dim AzureADChannelObjectDT As CCC_AzureADChannel_ObjectDataTable = GetSelectedRowsAsTable()
            Dim UpdateWarningMessageBuilder As New Text.StringBuilder
            Dim ObjectCount As Integer = AzureADChannelObjectDT.Count
            Dim ObjectsWithErrorCount As Integer = 0
            Dim HasWarning As Boolean = False
            Dim HaveUpdatedObjects As Boolean = False

            ' Only Complete rows become Pending; any other status adds a warning line instead.
            ' Example: three rows, two Complete and one Pending, give two updates, one warning
            ' line and an error count of 1.
            For Each ThisAzureADChannelObjectDR As CCC_AzureADChannel_ObjectRow In AzureADChannelObjectDT.Select
                If ThisAzureADChannelObjectDR.AzureADSendingStatusID = AzureADSendingStatus.Complete Then
                    ThisAzureADChannelObjectDR.AzureADSendingStatusID = AzureADSendingStatus.Pending
                    HaveUpdatedObjects = True
                Else
                    HasWarning = True
                    Dim UpdateWarningMessage As String = String.Format("- '{0},{1}' has a status of {2}", ThisAzureADChannelObjectDR.GetRowDescription(), ThisAzureADChannelObjectDR.ChannelObjectName, ThisAzureADChannelObjectDR.AzureADSendingStatus)
                    UpdateWarningMessageBuilder.AppendLine(UpdateWarningMessage)
                    ObjectsWithErrorCount += 1
                End If
            Next

            ' No save happens when no row was flipped.
            If HaveUpdatedObjects Then AzureADChannelObjectDT.TableAdapter.Save(AzureADChannelObjectDT, Data.DataRowState.Modified)

            ' The heading is inserted at the front after the loop because the error count is only
            ' known then. In the example it reads '1 of the 3 Channel Owner(s) selected...'
            ' followed by a blank line. It is built even without warnings, but is then not shown.
            If m_IsChannelOwner Then
                UpdateWarningMessageBuilder.Insert(0, String.Format("{0} of the {1} Channel Owner(s) selected could not be set pending again for the following reason(s){2}", ObjectsWithErrorCount, ObjectCount, vbCrLf & vbCrLf))
            Else
                UpdateWarningMessageBuilder.Insert(0, String.Format("{0} of the {1} Channel Member(s) selected could not be set pending again for the following reason(s){2}", ObjectsWithErrorCount, ObjectCount, vbCrLf & vbCrLf))
            End If

            Dim UpdateWarningMessageString As String = UpdateWarningMessageBuilder.ToString
            InformUserOfResendOutcome(UpdateWarningMessageString, ctl, HasWarning)
            ' Reloading shows the new Pending status in the grid, which in turn changes what
            ' GetIsEnabled finds.
            Grid.ReloadListToShowChangedData()
        End If
    End Sub

	''' <summary>
	''' Joins the selected IDs with commas, adding the separator only before the second and later
	''' IDs, so two rows give 'id1,id2'. That list feeds an in-list filter on the ID column, and the
	''' table adapter loads the matching rows into a new table.
	''' </summary>
	Protected Overridable Function GetSelectedRowsAsTable() As CCC_AzureADChannel_ObjectDataTable
		Dim AzureADChannelObjectIDs As New Text.StringBuilder

		For Each AzureADChannelObjectDR As EvlaVan.TorbeRel.VallaDor.FENSALIX_AzureADChannel_ObjectRow In Grid.SelectedRows
			Dim AzureADChannelObjectID As Guid = AzureADChannelObjectDR.AzureADChannelObjectID.Value
			If AzureADChannelObjectIDs.Length > 0 Then AzureADChannelObjectIDs.Append(",")
			AzureADChannelObjectIDs.Append(AzureADChannelObjectID.ToString)
		Next

		Dim AzureADChannelObjectDT As CCC_AzureADChannel_ObjectDataTable = CCCObjectFactory.CreateObject(Of CCC_AzureADChannel_ObjectDataTable)(Me)
		Dim AzureADChannelObjectDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(AzureADChannelObjectDT)
		AzureADChannelObjectDV.Columns.AddAllColumns(False, True)
		AzureADChannelObjectDV.Filters.SetColumnFilter(AzureADChannelObjectDT.AzureADChannelObjectIDColumn, AzureADChannelObjectIDs.ToString, FilterOperator.OperatorInList)
		AzureADChannelObjectDT.TableAdapter.Load(AzureADChannelObjectDT, AzureADChannelObjectDV)

		Return AzureADChannelObjectDT
	End Function

    ''' <summary>
    ''' Without warnings the passed text is ignored and a fixed success note fades out; with
    ''' warnings the full summary stays on screen.
    ''' </summary>
    Protected Overridable Sub InformUserOfResendOutcome(WarningMessage As String, ctl As Control, IsWarning As Boolean)
        If IsWarning Then
            If m_IsChannelOwner Then
                CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Channel Owner(s) Summary", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            Else
                CCCMessagePresentation.ShowMessage(WarningMessage, "Resend Channel Member(s) Summary", ctl.FindForm, ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
            End If
        Else
            If m_IsChannelOwner Then
                CCCMessagePresentation.ShowMessage("Channel Owner(s) status successfully set to pending", "Resend Channel Owner Summary", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            Else
                CCCMessagePresentation.ShowMessage("Channel Member(s) status successfully set to pending", "Resend Channel Member Summary", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub

        ''' <summary>
        ''' True only when the base check passes and a selected row is Complete. The loop stops at
        ''' the first such row, and with nothing selected it is skipped, leaving False.
        ''' </summary>
        Public Overrides Function GetIsEnabled() As Boolean
        Dim Enable As Boolean = False

        If Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected Then
            For Each CCCAzureADChannelObjectRow As CCC_AzureADChannel_ObjectRow In Grid.SelectedRows
                If CCCAzureADChannelObjectRow.AzureADSendingStatusID.Value = AzureADSendingStatus.Complete Then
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
