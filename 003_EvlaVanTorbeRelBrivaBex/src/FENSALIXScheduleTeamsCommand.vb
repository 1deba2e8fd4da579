''' <summary>
''' Schedules the selected inactive teams to be created in Azure: each gets today as its due date,
''' which moves it from the inactive list to the scheduled list.
''' </summary>
Public Class FENSALIXScheduleTeamsCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Schedule Teams", "Schedule the selected Teams to be created in Azure", BrivaBexResourcesLibrary.Toolbar_SendTeams)
    End Sub

    Public Overrides Function GetIsEnabled() As Boolean
        Return MyBase.GetIsEnabled() AndAlso (Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected)
    End Function

    ''' <summary>Each selected team is read afresh and saved with its due date, all in one transaction.</summary>
    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If Not FENSALIXMessagePresentation.ShowAskQuestion("Do you really want to schedule the selected Teams to be created in Azure?", "Confirm Schedule Teams", ctl.FindForm(), ctl) Then Return
        Using objTrans As New FENSALIXTransactionScope(EvlaVan.TorbeRel.VallaDor.DataAccess.IsolationLevel.ReadCommitted)
            For Each aRow As FENSALIX_AzureADTeamsRow In Me.Grid.SelectedRows
                Dim tblTeam As FENSALIX_AzureADTeamsDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_AzureADTeamsDataTable)()
                tblTeam.TableAdapter.Load(tblTeam, aRow.GetRowFilter(True, False))
                If tblTeam.Count > 0 Then
                    tblTeam(0).DueDate = Now.Today.Date
                    tblTeam.TableAdapter.Save(tblTeam)
                End If
            Next
            objTrans.Complete()
        End Using
        Me.Grid.ReloadListToShowChangedData()
    End Sub

End Class
