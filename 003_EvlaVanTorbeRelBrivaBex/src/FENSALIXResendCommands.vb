Imports System.Text

''' <summary>
''' Sets the selected emails that were not sent back to pending, so the email service sends them
''' again, and reports each selected email it could not set. As the Teams and envelope resend
''' commands, on rows loaded afresh by their IDs.
''' </summary>
Public Class FENSALIXResendEmailCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Resend Email", "Resend the selected Email(s)", BrivaBexResourcesLibrary.Toolbar_SendEmail, {Keys.R Or Keys.Control Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If Not FENSALIXMessagePresentation.ShowAskQuestion("Do you really want to resend the selected emails?", "Confirm Resend Email", ctl.FindForm(), ctl) Then Return
        Dim IDs As New List(Of Object)
        For Each aRow As FENSALIX_EmailRow In Me.Grid.SelectedRows
            IDs.Add(aRow.EmailID.Value)
        Next
        Dim Emails As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
        Dim Vu = FENSALIXDataViewDataSet.CreateDataView(Emails)
        Vu.Columns.AddAllColumns(False, True)
        Vu.Filters.SetColumnFilter(Emails.EmailIDColumn, IDs, FilterOperator.OperatorInList)
        Emails.TableAdapter.Load(Emails, Vu)

        Dim Warning As New StringBuilder
        Dim Failures As Integer = 0
        For Each aEmail As FENSALIX_EmailRow In Emails.Select
            If aEmail.EmailMessageStatusID.HasValue AndAlso aEmail.EmailMessageStatusID.Value <> EmailMessageStatus.SentSuccessfully Then
                aEmail.EmailMessageStatusID = EmailMessageStatus.Pending
            Else
                Warning.AppendLine($"- '{aEmail.GetRowDescription}' has a status of {aEmail.EmailMessageStatusID}")
                Failures += 1
            End If
        Next
        If Failures < Emails.Count Then Emails.TableAdapter.Save(Emails, DataRowState.Modified)

        If Failures > 0 Then
            Warning.Insert(0, $"{Failures} of the {Emails.Count} email(s) selected could not be set pending again for the following reason(s){vbCrLf & vbCrLf}")
            FENSALIXMessagePresentation.ShowMessage(Warning.ToString, "Resend Email Summary", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("Email(s) status successfully set to pending", "Resend Email Summary", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
        Me.Grid.ReloadListToShowChangedData()
    End Sub

    ''' <summary>Enabled while at least one selected email is neither pending nor sent.</summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = False
        If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
            For Each aRow As FENSALIX_EmailRow In Me.Grid.SelectedRows
                If aRow.EmailMessageStatusID.HasValue AndAlso aRow.EmailMessageStatusID.Value <> EmailMessageStatus.Pending AndAlso aRow.EmailMessageStatusID.Value <> EmailMessageStatus.SentSuccessfully Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return MyBase.GetIsEnabled() AndAlso result
    End Function
End Class

''' <summary>
''' Sets the selected text messages that were not sent back to pending, so the SMS service sends
''' them again, and reports each selected message it could not set.
''' </summary>
Public Class FENSALIXResendSMSCommand
    Inherits CCCbaseGridCommand

    Public Sub New()
        SetProperties("Resend SMS", "Resend the selected SMS message(s)", BrivaBexResourcesLibrary.Toolbar_SendSMS, {Keys.R Or Keys.Control Or Keys.Alt})
    End Sub

    Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
        If Not FENSALIXMessagePresentation.ShowAskQuestion("Do you really want to resend the selected SMS messages?", "Confirm Resend SMS", ctl.FindForm(), ctl) Then Return
        Dim IDs As New List(Of Object)
        For Each aRow As FENSALIX_SMSRow In Me.Grid.SelectedRows
            IDs.Add(aRow.SMSID.Value)
        Next
        Dim Messages As FENSALIX_SMSDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SMSDataTable)(Me)
        Dim Vu = FENSALIXDataViewDataSet.CreateDataView(Messages)
        Vu.Columns.AddAllColumns(False, True)
        Vu.Filters.SetColumnFilter(Messages.SMSIDColumn, IDs, FilterOperator.OperatorInList)
        Messages.TableAdapter.Load(Messages, Vu)

        Dim Warning As New StringBuilder
        Dim Failures As Integer = 0
        For Each aMessage As FENSALIX_SMSRow In Messages.Select
            If aMessage.SMSStatusID.HasValue AndAlso aMessage.SMSStatusID.Value <> SMSMessageStatus.SentSuccessfully Then
                aMessage.SMSStatusID = SMSMessageStatus.Pending
            Else
                Warning.AppendLine($"- '{aMessage.GetRowDescription}' has a status of {aMessage.SMSStatusID}")
                Failures += 1
            End If
        Next
        If Failures < Messages.Count Then Messages.TableAdapter.Save(Messages, DataRowState.Modified)

        If Failures > 0 Then
            Warning.Insert(0, $"{Failures} of the {Messages.Count} SMS message(s) selected could not be set pending again for the following reason(s){vbCrLf & vbCrLf}")
            FENSALIXMessagePresentation.ShowMessage(Warning.ToString, "Resend SMS Summary", ctl.FindForm(), ctl, MessageIconType.WarningMessage, MessageType.PersistantMessage)
        Else
            FENSALIXMessagePresentation.ShowMessage("SMS message(s) status successfully set to pending", "Resend SMS Summary", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        End If
        Me.Grid.ReloadListToShowChangedData()
    End Sub

    ''' <summary>Enabled while at least one selected message is neither pending nor sent.</summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim result As Boolean = False
        If Me.Grid.IsSingleRecordSelected OrElse Me.Grid.AreMultipleRecordsSelected Then
            For Each aRow As FENSALIX_SMSRow In Me.Grid.SelectedRows
                If aRow.SMSStatusID.HasValue AndAlso aRow.SMSStatusID.Value <> SMSMessageStatus.Pending AndAlso aRow.SMSStatusID.Value <> SMSMessageStatus.SentSuccessfully Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return MyBase.GetIsEnabled() AndAlso result
    End Function
End Class
