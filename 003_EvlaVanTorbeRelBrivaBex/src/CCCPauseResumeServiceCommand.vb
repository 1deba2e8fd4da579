' Provides a command that opens the pause/resume form from whatever base form hosts the control.
' Its description lists only the message kinds whose features are enabled, and it is shown only to
' users with the pause permission.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPauseResumeServiceCommand
    Inherits CCCbaseCommand
    Private m_strDescription As String = Nothing

    Public Sub New()
        ' The field starts as Nothing, so Len returns 0 and the description is always built here.
        If Len(m_strDescription) = 0 Then
            m_strDescription = BuildDescription()
        End If
        SetProperties("Pause/Resume", m_strDescription, Nothing)
    End Sub

    Private Function BuildDescription() As String
        Dim sb As New Text.StringBuilder
        Dim List As New List(Of String)
        If CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageEmailEnabled Then
            List.Add("emails")
        End If
        If CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageSMSEnabled Then
            List.Add("SMS messsages")
        End If
        If CCCFeatures.IsTasksFeatureEnabled AndAlso CCCFeatures.IsAdvancedTasksFeatureEnabled Then
            List.Add("tasks/scripts")
        End If
        If CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsMessageEnvelopeEnabled Then
            List.Add("envelopes")
        End If
        If CCCFeatures.IsMessagingEnabled AndAlso CCCFeatures.IsTeamsMessageEnabled Then
            List.Add("Teams messages")
        End If
        If List.Count = 0 Then
            Return ""
        Else
            ' A separator is added only before the second and later items: " and " before the last
            ' one, ", " before the others. For example, emails, tasks/scripts and Teams give
            ' "emails, tasks/scripts and Teams messages", and one item gets no separator.
            For count As Integer = 0 To List.Count - 1
                If sb.Length > 0 Then
                    If count = List.Count - 1 Then
                        sb.Append(" and ")
                    Else
                        sb.Append(", ")
                    End If
                End If
                sb.Append(List(count))
            Next
            sb.Insert(0, "Pause or resume the processing of ")
            Return sb.ToString
        End If
    End Function

    Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

        ' Nothing opens unless the control sits on a CCCbaseForm, since the child form is opened
        ' through that form.
        Dim cl As CCCbaseForm = TryCast(ctl.FindForm, CCCbaseForm)
        If (cl IsNot Nothing) Then
            Dim Service As CCCPauseResumeServiceForm = CCCObjectFactory.CreateObject(Of CCCPauseResumeServiceForm)(Me)
            cl.OpenChildForm(Service, "CCCPauseResumeSendingMessagesForm", Nothing)
        End If

    End Sub

    Public Overrides Function GetIsVisible() As Boolean
        ' Both the base visibility and the current user's "AllowPauseServiceProcessing" permission
        ' must allow it.
        Return MyBase.GetIsVisible AndAlso CCCPermissionsLibrary.DoesUserHavePermission(CCCAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowPauseServiceProcessing", "Allow", "Action", True)
    End Function

End Class
