' Drives a wizard form, built on CCCbaseWizardForm, for sending a message described by a report
' dataset. InitialiseMessageSender must run before anything that reads ReportDefinition: it makes
' the dataset editable, stores it with the two user-view datasets and creates the message writer
' from it. OnWizardInitialise then adds every step page in a fixed order, and
' OnWizardShouldStepOccur decides per step whether it is shown, using the channel flags on the
' first report row. The email and SMS layout steps are kept in fields so that UseUserSignature and
' SendMeAnEmailOnError can forward to them. Closing drops the user-view references, and cancelling
' also discards pending messages and reloads the report's attachments.
Imports EvlaVan.TorbeRel.VallaDor

Imports Janus.Data
Imports Janus.Windows.GridEX
Imports Janus.Windows.UI
Imports Janus.Windows.UI.Dock
Imports Janus.Windows.UI.CommandBars
Imports Janus.Windows.UI.TabbedMDI

Public Class FENSALIXMessageSender
    Inherits CCCbaseWizardForm
    Implements ICCCMessageWizard

#Region "Variables"
    ''' <summary>
    ''' Plain backing fields for the properties below, which store whatever they are given without
    ''' checks; m_ReportDefinition has no public setter and is assigned only in
    ''' InitialiseMessageSender.
    ''' </summary>
    Private m_SMSDeliveryReportRequired As Boolean = False
    ''' <summary>
    ''' Starts as an empty list rather than Nothing, so SendingRules returns a usable list until a
    ''' caller replaces it.
    ''' </summary>
    Private m_lstSendingRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList
    Private m_SendDate As Date? = Nothing
    Private m_ReportDefinition As FENSALIXReportDataSet
    Private m_dstUserViewReport As FENSALIXDataViewDataSet
    Private m_dstUserViewDataSource As FENSALIXDataViewDataSet
    Private m_MessageWriter As CCCbaseMessageWriter
#End Region

#Region "Properties"
    Public Property SMSDeliveryReportRequired() As Boolean
        Get
            Return m_SMSDeliveryReportRequired
        End Get
        Set(ByVal value As Boolean)
            m_SMSDeliveryReportRequired = value
        End Set
    End Property

    Public Property SendingRules() As FENSALIXBrokenRulesList
        Get
            Return m_lstSendingRules
        End Get
        Set(ByVal value As FENSALIXBrokenRulesList)
            m_lstSendingRules = value
        End Set
    End Property

    Public Property SendDate() As Date?
        Get
            Return m_SendDate
        End Get
        Set(ByVal value As Date?)
            m_SendDate = value
        End Set
    End Property

    ''' <summary>
    ''' This is the same dataset object that was passed to InitialiseMessageSender, made editable
    ''' there, so edits made by the wizard steps change the caller's dataset.
    ''' </summary>
    Public ReadOnly Property ReportDefinition() As FENSALIXReportDataSet Implements ICCCMessageWizard.ReportDefinition
        Get
            Return m_ReportDefinition
        End Get
    End Property

    ''' <summary>
    ''' Assigned by InitialiseMessageSender and set back to Nothing by ClearWizardObjects when the
    ''' wizard closes or is cancelled.
    ''' </summary>
    Public Property UserViewReport() As FENSALIXDataViewDataSet
        Get
            Return m_dstUserViewReport
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            m_dstUserViewReport = value
        End Set
    End Property

    Public Property UserViewDataSource() As FENSALIXDataViewDataSet
        Get
            Return m_dstUserViewDataSource
        End Get
        Set(ByVal value As FENSALIXDataViewDataSet)
            m_dstUserViewDataSource = value
        End Set
    End Property

    ''' <summary>
    ''' Created from ReportDefinition in InitialiseMessageSender; OnWizardCancel asks it to clear
    ''' its pending messages.
    ''' </summary>
    Public Property MessageWriter() As CCCbaseMessageWriter
        Get
            Return m_MessageWriter
        End Get
        Set(ByVal value As CCCbaseMessageWriter)
            m_MessageWriter = value
        End Set
    End Property

    ''' <summary>
    ''' Reference to the email layout step
    ''' </summary>
    ''' <remarks>Used for the Use user signature</remarks>
    Protected m_EmailLayoutStep As FENSALIXMessageBuilderStep_EmailLayout = Nothing
    ''' <summary>
    ''' Reference to the SMS layout step
    ''' </summary>
    Protected m_SMSLayoutStep As FENSALIXMessageBuilderStep_SMSLayout = Nothing


    ''' <summary>
    ''' Forwards to the email layout step. Until OnWizardInitialise has created that step, reading
    ''' gives False and writing has no effect, which is why OnWizardInitialise sets this only after
    ''' storing the step.
    ''' </summary>
    Public Property UseUserSignature() As Boolean
        Get
            If m_EmailLayoutStep IsNot Nothing Then
                Return m_EmailLayoutStep.UseUserSignature
            End If
            Return False
        End Get
        Set(ByVal value As Boolean)
            If m_EmailLayoutStep IsNot Nothing Then
                m_EmailLayoutStep.UseUserSignature = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Reads the first report row, so ReportDefinition must already be set. SMS takes priority: if
    ''' IsMessage and IsSMS are both True the SMS step is used even when IsEmail is also True;
    ''' otherwise IsMessage with IsEmail selects the email step. A missing flag counts as False
    ''' through GetValueOrDefault.
    ''' </summary>
    Public Property SendMeAnEmailOnError() As Boolean
        Get
            If ReportDefinition.Report.Item(0).IsMessage.GetValueOrDefault() AndAlso
                ReportDefinition.Report.Item(0).IsSMS.GetValueOrDefault() Then
                If m_SMSLayoutStep IsNot Nothing Then
                    Return m_SMSLayoutStep.SendMeAnEmailOnError
                End If
            ElseIf ReportDefinition.Report.Item(0).IsMessage.GetValueOrDefault() AndAlso
                ReportDefinition.Report.Item(0).IsEmail.GetValueOrDefault() Then
                If m_EmailLayoutStep IsNot Nothing Then
                    Return m_EmailLayoutStep.SendMeAnEmailOnError
                End If
            End If

            ' Reached when neither channel matches or the matching step has not been created yet.
            Return False
        End Get
        Set(ByVal value As Boolean)
            ' Uses the same routing as the getter, so a value written here reads back unchanged;
            ' if no channel matches or the step is missing, the value is dropped.
            If ReportDefinition.Report.Item(0).IsMessage.GetValueOrDefault() AndAlso
                ReportDefinition.Report.Item(0).IsSMS.GetValueOrDefault() Then
                If m_SMSLayoutStep IsNot Nothing Then
                    m_SMSLayoutStep.SendMeAnEmailOnError = value
                End If
            ElseIf ReportDefinition.Report.Item(0).IsMessage.GetValueOrDefault() AndAlso
                ReportDefinition.Report.Item(0).IsEmail.GetValueOrDefault() Then
                If m_EmailLayoutStep IsNot Nothing Then
                    m_EmailLayoutStep.SendMeAnEmailOnError = value
                End If
            End If
        End Set

    End Property

#End Region

#Region "Constructors"
    ''' <summary>
    ''' Default constuctor
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

#End Region

#Region "Methods"
    ''' <summary>
    ''' Initialise the message sender
    ''' </summary>
    Public Overridable Sub InitialiseMessageSender(ByVal Message As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet)
        ' Each argument goes through FENSALIXCheck.CheckNotNothing before anything is stored, so
        ' nothing is assigned from a partly valid call.
        FENSALIXCheck.CheckNotNothing(Message, "ReportDefinition")
        FENSALIXCheck.CheckNotNothing(UserViewReport, "UserViewReport")
        FENSALIXCheck.CheckNotNothing(UserViewDataSource, "UserViewDataSource ")

        Dim dst As FENSALIXReportDataSet
        dst = Message

        ' The dataset is made editable in place and then stored, so the caller's object and
        ' ReportDefinition are one and the same.
        FENSALIXDataSetLibrary.MakeDataSetEditable(dst)
        Me.m_ReportDefinition = dst

        With Me.ReportDefinition.Report(0)
            ' Len returns 0 for both Nothing and an empty string, so either gives the plain title;
            ' a name of "Weekly" gives "Message Sender Wizard (Weekly)".
            If Len(.ReportName) > 0 Then
                Me.Text = "Message Sender Wizard" & " (" & .ReportName & ")"
            Else
                Me.Text = "Message Sender Wizard"
            End If
        End With
        Me.m_dstUserViewReport = UserViewReport
        Me.m_dstUserViewDataSource = UserViewDataSource

        ' Has to follow the assignment of m_ReportDefinition, because the writer is built from
        ' ReportDefinition.
        Me.m_MessageWriter = EvlaVan.TorbeRel.VallaDor.FENSALIXMessageLibrary.CreateMessageWriter(Me.ReportDefinition)

    End Sub

    ''' <summary>
    ''' Initialise the message writer
    ''' </summary>
    Public Overrides Sub OnWizardInitialise()
        ' Cleared first so that, until the new steps are created below, the forwarding properties
        ' never reach steps from an earlier initialisation.
        m_EmailLayoutStep = Nothing
        m_SMSLayoutStep = Nothing

        With Me.ReportDefinition.Report(0)

            ''--------------------------------------------------------------------------------------------
            ''start the code to display the different message types on different pages
            ''----1. Preview Data


            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewData)(Me))


            ''----2. recipents

            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_Envelope_Recipients)(Me))

            ''----3. Email layout
            Dim ctlEmailLayout As FENSALIXMessageBuilderStep_EmailLayout
            ctlEmailLayout = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_EmailLayout)(Me)
            Me.m_EmailLayoutStep = ctlEmailLayout

            ctlEmailLayout.IsEnvelopeClickFromMessageSender = CBool(.IsEnvelope)
            ' Advanced options are restricted unless CanAccessAdvancedEmailOptions is explicitly
            ' True; Nothing counts as False.
            ctlEmailLayout.RestrictedFeaturesMode = Not .CanAccessAdvancedEmailOptions.GetValueOrDefault()
            ctlEmailLayout.ToAddressIsRequired = AutoBoolean.Yes

            'Check to see if this user has a signature.
            'If so make the start asking if they wish to use a signature
            If (.EmailFormatID) IsNot Nothing Then
                If FENSALIX_SystemUserDataTable.HasSignatureOfType(.EmailFormatID) Then
                    ctlEmailLayout.AllowUserSignatureCheckBox = True
                Else
                    ctlEmailLayout.AllowUserSignatureCheckBox = False
                End If
            Else
                ctlEmailLayout.AllowUserSignatureCheckBox = False
            End If

            ctlEmailLayout.AllowSendMeAnEmailOnErrorCheckBox = True

            ' Works only because m_EmailLayoutStep was assigned above; placed before that
            ' assignment, the setter would silently do nothing.
            Me.UseUserSignature = .UseUserSignatureByDefault

            Me.AddWizardStep(ctlEmailLayout)

            Dim objDocumentLayoutStep As FENSALIXReportBuilderStep_DocumentLayout
            objDocumentLayoutStep = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilderStep_DocumentLayout)(Me)
            ' The document layout step is always added in restricted mode here, with no per-user
            ' check like the one applied to the email step.
            objDocumentLayoutStep.RestrictedFeaturesMode = True
            Me.AddWizardStep(objDocumentLayoutStep)

            ''----5. SMS layout
            Dim ctlSMSLayout As FENSALIXMessageBuilderStep_SMSLayout
            ctlSMSLayout = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_SMSLayout)(Me)
            Me.m_SMSLayoutStep = ctlSMSLayout

            ctlSMSLayout.AllowSendMeAnEmailOnErrorCheckBox = True
            ' The SMS step is always restricted, and a phone number is always required.
            ctlSMSLayout.RestrictedFeaturesMode = True
            ctlSMSLayout.ToPhoneNumberIsRequired = AutoBoolean.Yes

            Me.AddWizardStep(ctlSMSLayout)

            Dim ctlNotificationLayout As FENSALIXMessageBuilderStep_NotificationLayout
            ctlNotificationLayout = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_NotificationLayout)(Me)

            Me.AddWizardStep(ctlNotificationLayout)


            ''start the code to add new pages to the step
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewEmails)(Me))
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewDocument)(Me))
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewSMS)(Me))
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageBuilderStep_MessageLayout)(Me))
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewMessage)(Me))
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewNotifications)(Me))

            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_PreviewEnvelope)(Me))

            ''Add the sending step
            Dim ctlSend As FENSALIXMessageSenderStep_Send
            ctlSend = FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_Send)(Me)

            ' The checks run in order, so notification wins over envelope: a row with both
            ' IsNotification and IsEnvelope True gets "Sending Messages". Missing flags count as
            ' False.
            If .IsNotification.GetValueOrDefault() Then
                ctlSend.StepDescription = "Sending Messages (posting notifications to web server) - Please wait..."
                ctlSend.StepName = "Sending Messages"
            ElseIf .IsEnvelope.GetValueOrDefault() Then
                ctlSend.StepDescription = "Saving Envelopes ready for Sending/Printing - Please wait..."
                ctlSend.StepName = "Saving Envelopes"
            Else
                ctlSend.StepDescription = "Saving Messages ready for Sending/Printing - Please wait..."
                ctlSend.StepName = "Saving Messages"
            End If

            Me.AddWizardStep(ctlSend)

            ''Add the final step
            Me.AddWizardStep(FENSALIXObjectFactory.CreateObject(Of FENSALIXMessageSenderStep_FinalStep)(Me))

            ' Set last, once both the email and SMS layout steps exist, so the value reaches
            ' whichever step the setter routes to.
            Me.SendMeAnEmailOnError = .ByDefaultSendEmailToUserOnError.GetValueOrDefault()

        End With

    End Sub
    ''' <summary>
    ''' Called once per step to decide whether it is shown. Only the step types tested below have
    ''' e.ShouldStepOccur set; the send and final steps keep whatever value e arrives with.
    ''' IsSameOrInheritedFrom also matches subclasses of each step type. Most flags are read with
    ''' .Value, which throws on a Nullable that has no value, so those flags must be filled in on
    ''' the first report row.
    ''' </summary>
    Public Overrides Sub OnWizardShouldStepOccur(ByVal sender As Object, ByVal e As WizardOccurArgs)
        With Me.ReportDefinition.Report(0)
            ''Should we display this step?
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewData)) Then
                ' CanModifyMessageData being Nothing hides the data preview, the same as False.
                If .CanModifyMessageData IsNot Nothing Then
                    e.ShouldStepOccur = .CanModifyMessageData.Value
                Else
                    e.ShouldStepOccur = False
                End If
            End If

            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_Envelope_Recipients)) Then
                'Do not display this step if the report is not an envelope.
                If .IsEnvelope.Value Then
                    e.ShouldStepOccur = .IsEnvelope.Value
                Else
                    e.ShouldStepOccur = False
                End If
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_EmailLayout)) Then
                ' The email layout step is shown for email or envelope reports, and then only if
                ' CanModifyMessageTemplate is True; for example IsEmail False, IsEnvelope True and
                ' CanModifyMessageTemplate True shows the step, while CanModifyMessageTemplate
                ' Nothing hides it.
                If .IsEmail.Value OrElse .IsEnvelope.Value Then ''Must be email of envelope to get here
                    If .CanModifyMessageTemplate IsNot Nothing Then
                        e.ShouldStepOccur = (.CanModifyMessageTemplate.Value)
                    Else
                        e.ShouldStepOccur = False
                    End If

                Else
                    e.ShouldStepOccur = False
                End If

            End If

            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXReportBuilderStep_DocumentLayout)) Then
                ' Uses the same rule as the email layout step, but with IsDocument in place of
                ' IsEmail.
                If .IsDocument.Value OrElse .IsEnvelope.Value Then
                    If .CanModifyMessageTemplate IsNot Nothing Then
                        e.ShouldStepOccur = (.CanModifyMessageTemplate.Value)
                    Else
                        e.ShouldStepOccur = False
                    End If
                Else
                    e.ShouldStepOccur = False
                End If

            End If

            ' These three checks form one ElseIf chain, so a step matching the notification layout
            ' type is never tested against the message or SMS layout types.
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_NotificationLayout)) Then
                'This step always occurs for notifications or Teams messages
                If .IsNotification.Value Then
                    If .CanModifyMessageTemplate IsNot Nothing Then
                        e.ShouldStepOccur = (.CanModifyMessageTemplate.Value)
                    Else
                        e.ShouldStepOccur = False
                    End If
                Else
                    e.ShouldStepOccur = False
                End If
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_MessageLayout)) Then
                'This step always occurs for notifications or Teams messages
                If .IsTeams.Value Then
                    If .CanModifyMessageTemplate IsNot Nothing Then
                        e.ShouldStepOccur = (.CanModifyMessageTemplate.Value)
                    Else
                        e.ShouldStepOccur = False
                    End If
                Else
                    e.ShouldStepOccur = False
                End If
            ElseIf FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageBuilderStep_SMSLayout)) Then
                ' This step always occurs for SMS messages
                If .IsSMS.Value Then
                    If .CanModifyMessageTemplate IsNot Nothing Then
                        e.ShouldStepOccur = (.CanModifyMessageTemplate.Value)
                    Else
                        e.ShouldStepOccur = False
                    End If
                Else
                    e.ShouldStepOccur = False
                End If
            End If

            ' Preview steps depend only on their format flag, with no template-permission check,
            ' so for example an email report with CanModifyMessageTemplate False skips the layout
            ' step but still shows the email preview.
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewEmails)) Then
                e.ShouldStepOccur = .IsEmail.Value
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewDocument)) Then
                e.ShouldStepOccur = .IsDocument.Value
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewMessage)) Then
                e.ShouldStepOccur = .IsTeams.Value
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewSMS)) Then

                e.ShouldStepOccur = .IsSMS.Value
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewNotifications)) Then

                e.ShouldStepOccur = .IsNotification.Value
            End If
            If FENSALIXTypeLibrary.IsSameOrInheritedFrom(e.WizardStep, GetType(FENSALIXMessageSenderStep_PreviewEnvelope)) Then

                e.ShouldStepOccur = .IsEnvelope.Value

            End If

        End With
    End Sub

    ''' <summary>
    ''' Clear all the wizard objects 
    ''' </summary>
    Protected Overridable Sub ClearWizardObjects()
        ' Only the user-view datasets are released; ReportDefinition and MessageWriter stay in
        ' place, which OnWizardCancel relies on since it uses both after calling this.
        Me.m_dstUserViewDataSource = Nothing
        Me.m_dstUserViewReport = Nothing

    End Sub


    ''' <summary>
    ''' When the wizard is closed this is executed
    ''' </summary>
    ''' <param name="Sender">The Calling object</param>
    ''' <param name="e">The Event Arguments</param>
    ''' <remarks></remarks>
    Public Overrides Sub OnWizardClosed(ByVal Sender As Object, ByVal e As EventArgs)
        ' The base handler runs before the references are dropped, so it can still use the
        ' user-view datasets.
        MyBase.OnWizardClosed(Sender, e)
        ClearWizardObjects()
    End Sub

    ''' <summary>
    ''' If the wizard is cancelled reject all the changes
    ''' </summary>
    ''' <param name="Sender">The object calling the wizard</param>
    ''' <param name="e">Event arguments</param>
    ''' <remarks></remarks>
    Public Overrides Sub OnWizardCancel(ByVal Sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        ' The writer can be Nothing if InitialiseMessageSender never ran, so it is only asked to
        ' clear its pending messages when present.
        If MessageWriter IsNot Nothing Then
            Me.MessageWriter.ClearAllPendingMessages()
        End If
        Me.ClearWizardObjects()
        ''Now reset the attachment and signature on the message
        Me.ReportDefinition.MessageAttachments.Clear()
        Dim dtMessageAttachments As FENSALIX_Report_MessageAttachmentDataTable

        dtMessageAttachments = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_MessageAttachmentDataTable)()

        Dim dvEmailAttachments As FENSALIXDataViewDataSet
        dvEmailAttachments = FENSALIXDataViewDataSet.CreateDataView(dtMessageAttachments)
        dvEmailAttachments.Columns.AddAllColumns()
        ' The filter limits the load to attachment rows whose report ID equals
        ' ReportDefinition.ReportID.
        dvEmailAttachments.Filters.SetColumnFilter(dtMessageAttachments.ReportIDColumn, Me.ReportDefinition.ReportID)

        dtMessageAttachments.TableAdapter.Load(dtMessageAttachments, dvEmailAttachments)

        For Each drCurrent As FENSALIX_Report_MessageAttachmentRow In dtMessageAttachments.Rows
            ' ImportRow copies each loaded row into the report's own attachment table; the
            ' temporary table itself is not kept.
            Me.ReportDefinition.MessageAttachments.ImportRow(drCurrent)
        Next

    End Sub

    ''' <summary>
    ''' The replacement is case-sensitive and runs in two passes: "Report report" becomes "Message
    ''' message" and "Reports" becomes "Messages", but "REPORT" is left unchanged.
    ''' </summary>
    Protected Overridable Function SetTextBasedOnWizardType(ByVal Text As String) As String
        Return Text.Replace("Report", "Message").Replace("report", "message")
    End Function

    ''' <summary>
    ''' The interface member is private and forwards to the overridable method, so a subclass
    ''' changes the wording by overriding SetTextBasedOnWizardType, and calls through the interface
    ''' pick that up.
    ''' </summary>
    Private Function SetTextBasedOnWizardType1(Text As String) As String Implements ICCCMessageWizard.SetTextBasedOnWizardType
        Return Me.SetTextBasedOnWizardType(Text)
    End Function
#End Region

End Class
