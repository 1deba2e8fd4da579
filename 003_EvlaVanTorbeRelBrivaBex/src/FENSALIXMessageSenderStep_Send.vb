''' <summary>
''' Final send step of the message sender wizard: on arrival it locks every navigation button, runs
''' the message writer's sending task and then moves the wizard on.
''' </summary>
Public Class FENSALIXMessageSenderStep_Send
    Inherits FENSALIXBaseWizardStep

    Public ReadOnly Property MyWizard As FENSALIXMessageSender
        Get
            Return CType(MyBase.MyWizard, FENSALIXMessageSender)
        End Get
    End Property

    Public ReadOnly Property MyReportDefinition() As VallaDor.CCCReportDataSet
        Get
            Return MyWizard.ReportDefinition
        End Get
    End Property

    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        'As we are about to display, disable buttons...
        Application.DoEvents()
        MyWizard.btnNext.Enabled = False
        MyWizard.btnFinish.Enabled = False
        MyWizard.btnCancel.Enabled = False
        MyWizard.btnPrevious.Enabled = False

        prgSending.Maximum = 100
        prgSending.Value = 0

        Try
            'Do our sending...
            Dim MySendDate As Date

            ' With no SendDate set, the library's current time is used.
            If MyWizard.SendDate.HasValue Then
                MySendDate = MyWizard.SendDate.Value
            Else
                MySendDate = VallaDor.FENSALIXDateTimeLibrary.Now
            End If

            MyWizard.MessageWriter.ExecuteMessageSendingTask(MySendDate)

        Catch ex As Exception
            ' A failure is recorded as a strictly enforced sending rule rather than raised, so the
            ' bar still reaches 100 and NextStep still runs.
            MyWizard.SendingRules.Add(ex.Message, VallaDor.EnforcementLevel.StrictEnforcement)
        End Try

        prgSending.Value = 100
        MyWizard.NextStep()
    End Sub

End Class
