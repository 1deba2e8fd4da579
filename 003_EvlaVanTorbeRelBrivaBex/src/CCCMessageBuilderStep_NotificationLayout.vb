''' <summary>
''' Adapts the inherited SMS layout wizard step to notifications. The constructor relabels the
''' recipient field and its add button as a title and hides that field's required icon. Validation
''' stores the form data first. It then runs the report definition's message-field checks and, only
''' while no rules are broken, its repeat-section checks. Recipient phone-number guessing is
''' disabled, and the phone field is never marked required.
''' </summary>
Public Class CCCMessageBuilderStep_NotificationLayout
    Inherits CCCMessageBuilderStep_SMSLayout

#Region " UserInterface Initialization "

    Public Sub New()

        Me.lblSMSRecipientField.Text = "Title"
        Me.FensalixRequiredFieldIcon1.Visible = False
        Me.cmdAddToRecipient.Text = "Add to Title"

        Me.StepName = "Notification Layout"
        Me.StepDescription = "Specify the template and data fields for the Notification that will be produced"


    End Sub

    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)

        Me.StoreData()

        If e.Direction = NavigationDirection.Forward Then
            ' Perform  validation rules
            '
            If e.BrokenRules.IsAllValid() Then
                e.BrokenRules.AppendRules(Me.MyReportDefinition.ValidateMessageFields())
            End If

            If e.BrokenRules.IsAllValid() Then
                e.BrokenRules.AppendRules(Me.MyReportDefinition.ValidateRepeatSection())
            End If

        End If

    End Sub

#End Region


#Region " Overridden Methods "

    Protected Overrides Sub GuessReportColumnHoldingRecipientPhoneNumber()
    End Sub

#End Region


#Region " Overridden Properties "

    Protected Overrides ReadOnly Property ShouldMarkToPhoneNumberAsRequired() As Boolean
        Get
            Return False
        End Get
    End Property

#End Region

End Class
