' Lets a user pause or resume five kinds of background work (email, SMS, tasks and scripts,
' Envelope messages and Teams messages), each with one checkbox. On load, each checkbox is filled
' from FENSALIX_ServicePausedDataTable, enabled according to feature flags, and its starting state
' is saved in a snapshot field. When OK is pressed, GetChanges compares the checkboxes with that
' snapshot and describes each change. The five states are written back only if the user confirms.
' Cancel, or OK when nothing changed, closes the form without saving.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Text

Public Class FENSALIXPauseResumeServiceForm

    ''' <summary>
    ''' These snapshot fields are set at the end of LoadSettings. GetChanges compares against them
    ''' to tell which checkboxes the user toggled. When loading is skipped at design time they stay
    ''' False.
    ''' </summary>
    Private m_blnWereEmailMessagesOriginallyPaused As Boolean
    Private m_blnWereSMSMessagesOriginallyPaused As Boolean
    Private m_blnWereTasksAndScriptsOriginallyPaused As Boolean
    Private m_blnWereEnvelopeMessagesOriginallyPaused As Boolean
    Private m_blnWereTeamsMessagesOriginallyPaused As Boolean

    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' At design time LoadSettings is skipped, so the checkboxes and snapshot fields keep their
    ''' default values.
    ''' </summary>
    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)

        If Not FENSALIXEnvironmentLibrary.IsDesignTime Then LoadSettings()

        picWarning.Image = BrivaBexResourcesLibrary.Critical

    End Sub

    ''' <summary>
    ''' Each checkbox shows the stored paused flag for its service type. For the messaging channels,
    ''' Enabled needs both the general messaging flag and that channel's own flag. Tasks and scripts
    ''' need only the tasks flag. A disabled checkbox still shows the stored state.
    ''' </summary>
    Private Sub LoadSettings()

        chkEmailPaused.Checked = FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.Email)
        chkEmailPaused.Enabled = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageEmailEnabled

        chkSMSPaused.Checked = FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.SMS)
        chkSMSPaused.Enabled = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageSMSEnabled

        chkTasksAndScriptsPaused.Checked = FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.TasksAndScripts)
        chkTasksAndScriptsPaused.Enabled = FENSALIXFeatures.IsTasksFeatureEnabled

        chkEnvelopePaused.Checked = FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.Envelope)
        chkEnvelopePaused.Enabled = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsMessageEnvelopeEnabled

        chkTeamsMessagePaused.Checked = FENSALIX_ServicePausedDataTable.GetTaskPausedByServiceType(ServiceType.TeamsMessage)
        chkTeamsMessagePaused.Enabled = FENSALIXFeatures.IsMessagingEnabled AndAlso FENSALIXFeatures.IsTeamsMessageEnabled

        ' The snapshot must be taken after every Checked value is set. Taken earlier, it would
        ' hold defaults, and GetChanges would report changes the user never made.
        m_blnWereEmailMessagesOriginallyPaused = chkEmailPaused.Checked
        m_blnWereSMSMessagesOriginallyPaused = chkSMSPaused.Checked
        m_blnWereTasksAndScriptsOriginallyPaused = chkTasksAndScriptsPaused.Checked
        m_blnWereEnvelopeMessagesOriginallyPaused = chkEnvelopePaused.Checked
        m_blnWereTeamsMessagesOriginallyPaused = chkTeamsMessagePaused.Checked

    End Sub

    ''' <summary>
    ''' All five states are written, whether or not they changed and whether or not their checkbox
    ''' is enabled. Only btnOK_Click calls this, after the user confirms.
    ''' </summary>
    Private Sub SaveSettings()

        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.TasksAndScripts, chkTasksAndScriptsPaused.Checked)
        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.Email, chkEmailPaused.Checked)
        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.SMS, chkSMSPaused.Checked)
        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.Envelope, chkEnvelopePaused.Checked)
        FENSALIX_ServicePausedDataTable.UpdatePausedStatus(ServiceType.TeamsMessage, chkTeamsMessagePaused.Checked)

    End Sub

    ''' <summary>
    ''' A line is added only for a checkbox that is visible and whose state differs from its
    ''' snapshot, so a hidden checkbox is never reported even if its value differs. For example, if
    ''' email loaded as paused (True) and the user unticks it, the comparison is True &lt;&gt; False
    ''' and the "resumed" line is added.
    ''' </summary>
    Private Function GetChanges() As String

        Dim lstMessages As New List(Of String)

        If chkEmailPaused.Visible AndAlso (m_blnWereEmailMessagesOriginallyPaused <> chkEmailPaused.Checked) Then
            If chkEmailPaused.Checked Then
                lstMessages.Add(String.Format(" - The sending of email messages will be paused - This means that no email messages will be sent until the sending of email messages is enabled again"))
            Else
                lstMessages.Add(String.Format(" - The sending of email messages will be resumed - This means that email messages will be able to be sent again which may include email messages that were generated while email processing was paused"))
            End If
        End If

        If chkSMSPaused.Visible AndAlso (m_blnWereSMSMessagesOriginallyPaused <> chkSMSPaused.Checked) Then
            If chkSMSPaused.Checked Then
                lstMessages.Add(String.Format(" - The sending of SMS messages will be paused - This means that no SMS messages will be sent until the sending of SMS messages is enabled again"))
            Else
                lstMessages.Add(String.Format(" - The sending of SMS messages will be resumed - This means that SMS messages will be able to be sent again which may include SMS messages that were generated while SMS processing was paused"))
            End If
        End If

        If chkTasksAndScriptsPaused.Visible AndAlso (m_blnWereTasksAndScriptsOriginallyPaused <> chkTasksAndScriptsPaused.Checked) Then
            If chkTasksAndScriptsPaused.Checked Then
                lstMessages.Add(String.Format(" - The processing of tasks and scripts will be paused - This means that no tasks or scripts will be processed until the processing of tasks and scripts is enabled again. Scheduled tasks can still be queued just not run"))
            Else
                lstMessages.Add(String.Format(" - The processing of tasks and scripts will be resumed - This means that tasks and scripts will be processed which may include tasks and scripts that were queued while task and script processing was paused"))
            End If
        End If

        If chkEnvelopePaused.Visible AndAlso (m_blnWereEnvelopeMessagesOriginallyPaused <> chkEnvelopePaused.Checked) Then
            If chkEnvelopePaused.Checked Then
                lstMessages.Add(String.Format(" - The sending of Envelope messages will be paused - This means that no Envelope messages will be sent until the sending of Envelope messages is enabled again"))
            Else
                lstMessages.Add(String.Format(" - The sending of Envelope messages will be resumed - This means that Envelope messages will be able to be sent again which may include Envelope messages that were generated while Envelope processing was paused"))
            End If
        End If

        If chkTeamsMessagePaused.Visible AndAlso (m_blnWereTeamsMessagesOriginallyPaused <> chkTeamsMessagePaused.Checked) Then
            If chkTeamsMessagePaused.Checked Then
                lstMessages.Add(String.Format(" - The sending of Teams messages will be paused - This means that no Teams messages will be sent until the sending of Teams messages is enabled again"))
            Else
                lstMessages.Add(String.Format(" - The sending of Teams messages will be resumed - This means that Teams messages will be able to be sent again which may include Teams messages that were generated while Teams message processing was paused"))
            End If
        End If

        ' With no differences the caller gets an empty string. Otherwise each message ends up on
        ' its own line, with a newline after the last one.
        If lstMessages.Count = 0 Then

            Return String.Empty

        Else
            Dim sbResult As New StringBuilder

            For Each strChange As String In lstMessages
                sbResult.AppendLine(strChange)
            Next strChange

            Return sbResult.ToString

        End If

    End Function

    ''' <summary>
    ''' GetChanges decides the path: with no changes the form closes with OK and nothing is saved;
    ''' with changes the user must confirm before SaveSettings runs.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        Dim strChanges As String = GetChanges

        If Len(strChanges) > 0 Then

            Dim sb As New StringBuilder

            sb.AppendLine("You are about to make the following changes:")
            sb.AppendLine("")
            sb.AppendLine("")
            ' Append is used rather than AppendLine because strChanges already ends with a
            ' newline. The AppendLine that follows adds the blank line before the question.
            sb.Append(strChanges)
            sb.AppendLine()
            sb.AppendLine("Do you want to continue?")

            ' If the user declines, Exit Sub skips setting DialogResult and closing, so the form
            ' stays open with the user's edits intact for adjusting or cancelling.
            If FENSALIXMessagePresentation.ShowAskQuestion(sb.ToString, "Confirm changes", Me, Me.btnOK) Then
                SaveSettings()
            Else
                Exit Sub
            End If

        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Closing with Cancel never reaches SaveSettings, so the stored paused states are left as they
    ''' were loaded.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
