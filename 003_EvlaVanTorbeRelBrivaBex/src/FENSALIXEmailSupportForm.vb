' Shows a support-email dialog and sends what the user enters, or falls back to opening the user's
' mail client through a mailto link. The shared ShowEmailSupportForm overloads pick the route. The
' built-in route creates the form, may capture a JPEG of the main form as an attachment, calls
' Initialise to fill the fields and technical details, and then shows the form modally. The
' external route builds a subject and a short body and starts a mailto URL. Initialise must run
' before the form is shown, because it sets m_ToAddress and m_ProductEmailAddress, which
' btnSend_Click reads later.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Text
Imports System.IO

Public Class FENSALIXEmailSupportForm

    Inherits CCCbaseForm

    ''' <summary>
    ''' Trimmed support address read in Initialise; it is the recipient of the sent email and stays
    ''' Nothing if Initialise was not called or found no setting.
    ''' </summary>
    Private m_ToAddress As String

    ''' <summary>
    ''' Product address read in Initialise; btnSend_Click compares it with m_ToAddress, ignoring
    ''' case, to decide whether a forwarding note is added to the body.
    ''' </summary>
    Private m_ProductEmailAddress As String

    ''' <summary>
    ''' Set in Initialise to True when the caller passed non-blank technical details after trimming.
    ''' </summary>
    Private m_blnHasErrorMessage As Boolean = False

    ''' <summary>
    ''' The base constructor runs first, then the designer controls are built, so they exist before
    ''' OnLoad or Initialise touch them.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        InitializeComponent()

    End Sub

    '-----------------------------------------------------------
    ' method for initialising the form
    '-----------------------------------------------------------
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        '---------------------------------------------------
        ' set the values of any images on the form
        '---------------------------------------------------
        lblWarningIcon.Image = BrivaBexResourcesLibrary.Exclamation

        '---------------------------------------------------
        ' limit field lengths to the maximum value
        '---------------------------------------------------
        Dim objMaxLengthHelper As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)(Me)
        ' A DataColumn reports -1 when it has no length limit, so the positive check keeps the
        ' text box's own default in that case and copies only a real column limit.
        If objMaxLengthHelper.FromAddressColumn.MaxLength > 0 Then txtFromAddress.MaxLength = objMaxLengthHelper.FromAddressColumn.MaxLength

    End Sub

    '-----------------------------------------------------------
    ' method for handling when this form is activated
    '-----------------------------------------------------------
    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)

        MyBase.OnGotFocus(e)
        ' Focus goes to the first field that still needs input: a blank or space-only subject gets
        ' focus, otherwise the message box does, e.g. a caller title of "Crash" puts the cursor in
        ' the message.
        If Len(Trim(txtSubject.Text)) = 0 Then
            txtSubject.Focus()
        Else
            txtMessage.Focus()
        End If

    End Sub

    '----------------------------------------------------------
    ' show the email support dialog
    '----------------------------------------------------------
    Public Overloads Shared Sub ShowEmailSupportForm(ByVal CallingForm As Form)

        ' Passes no title, no extra details and an empty attachment, so the built-in route tries a
        ' screenshot; True lets the route depend only on the feature flag.
        ShowEmailSupportForm(Nothing, Nothing, "", CallingForm, True)

    End Sub

    '-----------------------------------------------------------
    ' adds the technical details to the specified message body
    '-----------------------------------------------------------
    Public Shared Function GetTechnicalDetails(ByVal rowUser As FENSALIX_SystemUserRow) As String

        Dim sMessage As String = ""
        ' Builds the text block in this order: active form and control info, the user description
        ' plus a blank line when a row is given, recent trace messages or a note on how to enable
        ' them, and application info. Initialise calls this with the row found for the current
        ' user, which may be Nothing.
        sMessage = "Active Form.Control: " & FENSALIXApplicationContext.GetCurrentContextChildFormInfo() & vbNewLine

        '---------------------------------------------------------------
        ' show logged on user details
        '---------------------------------------------------------------
        If Not rowUser Is Nothing Then
            sMessage = sMessage & "Logged on System User: " & FENSALIX_SystemUserDataTable.GetUserDescription(rowUser) & vbNewLine & vbNewLine
        End If
        '---------------------------------------------------------------
        ' add any recent trace error messages
        '---------------------------------------------------------------
        Dim sRecentTraceMessages As String = FENSALIXTrace.GetRecentTraceMessages
        ' Len returns 0 for Nothing as well as for an empty string, so both take the "(None)"
        ' branch.
        If Len(sRecentTraceMessages) > 0 Then
            sMessage = sMessage & "Recent trace messages:" & vbNewLine & sRecentTraceMessages
        Else
            sMessage = sMessage & "Recent trace messages: (None)" & vbNewLine & _
                                  "NOTE: Trace messages is not enabled. It can be enabled by ticking the Application Log File Options from the About Box->Advanced tab."
        End If
        '---------------------------------------------------------------
        ' add application information
        '---------------------------------------------------------------
        Dim sApplicationInfo As String = FENSALIXApplicationLoggingLibrary.GetApplicationInfo
        ' The application info section, including its two leading blank lines, is left out
        ' entirely when there is no info.
        If Len(sApplicationInfo) > 0 Then
            sMessage = sMessage & vbNewLine & vbNewLine & _
                              "Application Info:" & vbNewLine & _
                              sApplicationInfo
        End If

        '---------------------------------------------------------------
        ' return the technical details
        '---------------------------------------------------------------
        GetTechnicalDetails = sMessage

    End Function

    '----------------------------------------------------------
    ' show the email support dialog
    '----------------------------------------------------------
    Public Overloads Shared Sub ShowEmailSupportForm(ByVal EmailTitle As String, ByVal AdditionalTechnicalDetailsText As String, ByVal AttachmentFilename As String, ByVal CallingForm As Form, ByVal AllowUseOutlook As Boolean)

        ' Route choice: the built-in form is used when the feature flag allows sending error
        ' messages, or when the caller passes False for AllowUseOutlook. The mail client is used
        ' only when the flag is off and the caller allows it, e.g. flag False with True passed
        ' goes external.
        If FENSALIXFeatures.AllowSendingErrorMessagesToSupport OrElse Not AllowUseOutlook Then
            ShowEmailSupportFormFENSALIX(EmailTitle, AdditionalTechnicalDetailsText, AttachmentFilename, CallingForm)
        Else
            ShowEmailSupportFormExternal(EmailTitle, AdditionalTechnicalDetailsText, AttachmentFilename, CallingForm)
        End If

    End Sub

    '-----------------------------------------------------------
    ' sends an email to the support address from the system
    ' email account.
    ' This method gathers extra technical details and
    ' displays a user interface to the user.
    '-----------------------------------------------------------
    Private Shared Sub ShowEmailSupportFormFENSALIX(ByVal EmailTitle As String, ByVal AdditionalTechnicalDetailsText As String, ByVal AttachmentFilename As String, _
                                               ByVal CallingForm As Form)

        '---------------------------------------------------------------
        ' get the support email address
        '---------------------------------------------------------------
        Const sSetting_SupportEmailAddress As String = "Send Support Emails To Email Address"
        ' VB Trim returns an empty string for Nothing, so a missing setting and one made only of
        ' spaces both fall into the first case.
        Dim sSupportEmailAddress As String = Trim(FENSALIXFeatures.SendSupportEmailsToEmailAddress)
        Select Case sSupportEmailAddress
            Case Nothing, Is = ""
                '======================================================================
                ' cannot show a support form if there is no email address to send to
                '======================================================================

                FENSALIXMessagePresentation.ShowMessage("Please set system setting: '" & sSetting_SupportEmailAddress & "' first to send support email!", _
                            "Support Email System Setting Not Available", _
                            CallingForm, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)
            Case Else
                'show the email dialog
                FENSALIXMessagePresentation.RemoveAnyMessages()
                ' The form is created through the object factory with the calling form, and
                ' Initialise below must run on it before it is shown.
                Dim FENSALIXEmailSupportForm As FENSALIXEmailSupportForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXEmailSupportForm)(CallingForm)
                ' A screenshot is taken only when the caller supplied no attachment. It is taken
                ' of the application's main form, not of CallingForm.
                If Len(AttachmentFilename) = 0 Then
                    Dim frm As Form = BrivaBexLibrary.MainForm
                    If Not frm Is Nothing Then
                        ' A new GUID for the temp file name keeps repeated support requests from
                        ' overwriting each other's screenshots.
                        AttachmentFilename = FENSALIXTempFilesLibrary.GetTempFilePath(System.Guid.NewGuid.ToString, "jpg")
                        ' A capture failure is ignored. AttachmentFilename still holds the path,
                        ' but Initialise checks File.Exists, so a failed capture leaves the
                        ' attachment field blank.
                        Try
                            BrivaBexLibrary.CaptureImageOfControl(frm, AttachmentFilename, System.Drawing.Imaging.ImageFormat.Jpeg)
                        Catch e As Exception
                            '--------------------------------------------------------
                            ' do not try to take image if it can't be done
                            '--------------------------------------------------------
                        End Try
                    End If
                End If
                ' Fills the fields before showing, so the form opens with subject, addresses,
                ' technical details and preview already set.
                FENSALIXEmailSupportForm.Initialise(EmailTitle, AdditionalTechnicalDetailsText, AttachmentFilename)
                ' IsSubclassOf is False when the type is CCCbaseForm itself. Only derived forms go
                ' through the form opener; other forms get scaling applied here and are shown with
                ' ShowDialog, which blocks until the dialog closes.
                If CallingForm.GetType.IsSubclassOf(GetType(CCCbaseForm)) Then
                    FENSALIXFormOpener.OpenFormModal(FENSALIXEmailSupportForm, CallingForm)
                Else
                    BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(FENSALIXEmailSupportForm)
                    FENSALIXEmailSupportForm.ShowDialog(CallingForm)
                    FENSALIXEmailSupportForm.Refresh()
                End If
        End Select

    End Sub

    '-----------------------------------------------------------
    ' opens the user's email client with the minimum details
    ' required to send an email
    '-----------------------------------------------------------
    Private Shared Sub ShowEmailSupportFormExternal(ByVal EmailTitle As String, ByVal AdditionalTechnicalDetailsText As String, ByVal AttachmentFilename As String, _
                                                    ByVal CallingForm As Form)

        ' The Try covers the whole route, so a failure to start a mail client, such as no handler
        ' for mailto, is shown as a message instead of propagating.
        Try
            '---------------------------------------------------------------
            ' get the support email address
            '---------------------------------------------------------------
            Const sSetting_SupportEmailAddress As String = "Send Support Emails To Email Address"
            Dim sSupportEmailAddress As String = Trim(FENSALIXFeatures.SendSupportEmailsToEmailAddress)
            Select Case sSupportEmailAddress
                Case Nothing, Is = ""
                    '======================================================================
                    ' cannot show a support form if there is no email address to send to
                    '======================================================================
                    FENSALIXMessagePresentation.ShowMessage("Please set system setting: '" & sSetting_SupportEmailAddress & "' first to send support email!", _
                                "Support Email System Setting Not Available", _
                                CallingForm, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)

                Case Else

                    ' "Support Email" is passed as the alternative to EmailTitle for the subject.
                    Dim sEmailSubject As String = FENSALIXBlankLibrary.NoBlank(EmailTitle, "Support Email")

                    Dim sAdditionalTechnicalDetailsText As String = ""
                    ' Through the public overload this route is reached only when this flag is
                    ' off, so the note pointing to the built-in support email is expected to
                    ' appear.
                    If Not FENSALIXFeatures.AllowSendingErrorMessagesToSupport Then
                        sAdditionalTechnicalDetailsText = sAdditionalTechnicalDetailsText & _
                                "NOTE: If you have entered the 'SendSupportEmailsToEmailAddress' system setting then it will enable the built in support email that contains important technical details." & vbNewLine
                    End If
                    ' The log path is added as it is, because the subject and body are escaped
                    ' as a whole before they go into the mailto URL.
                    sAdditionalTechnicalDetailsText = sAdditionalTechnicalDetailsText & _
                    "Please enter a description of your support issue here, don't forget to attach the log file if there was an error message, see " & FENSALIXApplicationLoggingLibrary.ApplicationLogLocation & " ... " & vbNewLine & _
                    "------------"
                    Dim sBody As String = sAdditionalTechnicalDetailsText

                    ' Only the subject and body are escaped. EscapeDataString turns spaces into
                    ' %20 and each new line into %0D%0A, e.g. "Support Email" becomes
                    ' "Support%20Email". Process.Start hands the mailto URL to whatever program
                    ' the system has registered for it.
                    Process.Start("mailto:" & sSupportEmailAddress & "?subject=" & Uri.EscapeDataString(sEmailSubject) & "&body=" & Uri.EscapeDataString(sBody))
            End Select

        Catch ex As Exception
            ' Shows the exception text under a hint to copy the address by hand, so the user still
            ' learns where to write.
            FENSALIXMessagePresentation.ShowMessage("Could not open your email client to send an email. Please make sure you have an email client setup, if not then you can copy the email address in to your email client manually" & _
                        "Error" & _
                        ": " & vbNewLine & ex.Message, _
                        "No Email Client Available", CallingForm, Nothing, MessageIconType.ErrorMessage, MessageType.DialogMessage)
        End Try

    End Sub

    '-----------------------------------------------------------
    ' disable all controls if necessary
    '-----------------------------------------------------------
    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

        ' This runs after the form is first displayed, so the controls are disabled and the
        ' warning is shown over a visible form. An empty reason leaves everything enabled.
        MyBase.OnShown(e)
        Dim sMessage As String = FENSALIXFeatures.EmailSupportFormDisabledReason
        If Len(sMessage) > 0 Then
            DisableAll(sMessage)
        End If

    End Sub

    '-----------------------------------------------------------
    ' disable all the controls (except for cancel)
    '-----------------------------------------------------------
    Private Sub DisableAll(ByVal MessageToDisplay As String)

        ' Every child control except Cancel is disabled, so the user can still close the dialog
        ' but cannot edit or send.
        For Each ctrl As Control In FENSALIXFormLibrary.GetAllChildControls(Me, True)
            If Not ctrl Is Nothing AndAlso ctrl IsNot btnCancel Then
                ctrl.Enabled = False
            End If
        Next
        ' OnShown only calls this with a non-empty reason, but the check lets callers disable the
        ' form without showing a message.
        If Len(MessageToDisplay) > 0 Then
            FENSALIXMessagePresentation.ShowMessage(MessageToDisplay, "Email Support Feature Not Enabled", Me, Me, MessageIconType.WarningMessage, MessageType.DialogMessage)
        End If

    End Sub


    '---------------------------------------------------------------
    ' handles the user pressing the cancel button
    '---------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        '-------------------------------------------------------
        ' close the form
        '-------------------------------------------------------
        Me.Close()

    End Sub

    '-----------------------------------------------------------
    ' set the screenshot file name
    '-----------------------------------------------------------
    Public Sub Initialise(ByVal EmailTitle As String, ByVal AdditionalTechnicalDetails As String, ByVal ScreenshotFileName As String)

        '---------------------------------------------------------------
        ' get the support email address
        '---------------------------------------------------------------
        m_ToAddress = Trim(FENSALIXFeatures.SendSupportEmailsToEmailAddress)
        ' When no support address is set, nothing is filled in and the controls keep their
        ' designer values. The shared show method already refuses in that case, so this affects
        ' direct callers.
        Select Case m_ToAddress
            Case Nothing, ""
            Case Else


                txtSubject.Text = EmailTitle
                '-------------------------------------------------------
                ' set the additional technical details
                '-------------------------------------------------------
                AdditionalTechnicalDetails = Trim(AdditionalTechnicalDetails)
                ' VB Trim removes spaces only, so details made solely of line breaks still count
                ' as present here.
                m_blnHasErrorMessage = (Len(AdditionalTechnicalDetails) > 0)

                ' add any technical details text passed from the calling dialog
                Dim sTechnicalDetails As String = AdditionalTechnicalDetails
                ' Makes the caller's details end with exactly one blank line before the generated
                ' section, e.g. "Error X" becomes "Error X" plus two line breaks, and "Error X"
                ' plus one line break gets one more.
                If Len(sTechnicalDetails) > 0 Then
                    If Not sTechnicalDetails.EndsWith(vbNewLine) Then sTechnicalDetails = sTechnicalDetails & vbNewLine
                    sTechnicalDetails = sTechnicalDetails & vbNewLine
                End If

                ' Looks up the current user's row. It may be Nothing, in which case the technical
                ' details omit the user line and the From field is cleared below.
                Dim rowUser As FENSALIX_SystemUserRow = FENSALIX_SystemUserDataTable.FindUserRow(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing))
                FENSALIXPermissionsLibrary.DoesUserHavePermission(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), "AllowEmailSupportDirectly", "Allow", PermissionObjectType.Action, True)
                sTechnicalDetails = sTechnicalDetails & GetTechnicalDetails(rowUser)

                txtCAFGeneratedMessage.Text = sTechnicalDetails

                '-------------------------------------------------------
                ' show a warning message if the email system is disabled
                '-------------------------------------------------------
                m_ProductEmailAddress = FENSALIXFeatures.GetProductEmailAddress
                ' The warning icon and text appear only when the email writer reports a non-empty
                ' availability message. Otherwise both are hidden.
                Dim sEmailServiceAvailability As String = FENSALIXEmailMessageWriter.GetEmailServiceAvailabilityMessage
                If Len(sEmailServiceAvailability) > 0 Then
                    lblWarningIcon.Visible = True
                    lblWarningText.Visible = True
                    lblWarningText.Text = sEmailServiceAvailability
                Else
                    lblWarningIcon.Visible = False
                    lblWarningText.Visible = False
                End If

                '-------------------------------------------------------
                ' set the values of the various controls
                '-------------------------------------------------------
                txtTo.Text = m_ToAddress
                ' The Send button follows the disabled flag; btnSend_Click checks the flag again.
                btnSend.Enabled = Not FENSALIXFeatures.EmailSupportFormDisabled

                '-------------------------------------------------------
                ' set the screen shot file name
                '-------------------------------------------------------
                If Len(ScreenshotFileName) = 0 OrElse Not File.Exists(ScreenshotFileName) Then
                    txtFilename.Text = ""
                Else
                    txtFilename.Text = ScreenshotFileName
                    FensalixFilePreview1.PreviewFile(ScreenshotFileName)
                End If


                '-------------------------------------------------------
                ' specify the from address
                '-------------------------------------------------------
                If Not rowUser Is Nothing AndAlso Len(rowUser.EmailAddress) > 0 Then
                    txtFromAddress.Text = rowUser.EmailAddress
                Else
                    txtFromAddress.Clear()
                End If

        End Select

    End Sub

    '-----------------------------------------------------------
    ' handles the user pressing the send button
    '-----------------------------------------------------------
    Private Sub btnSend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSend.Click

        ' Repeats the disabled check so a click cannot send even if the button became enabled some
        ' other way.
        If FENSALIXFeatures.EmailSupportFormDisabled Then Exit Sub

        '-------------------------------------------------------
        ' validate all input on form
        '-------------------------------------------------------
        Dim objBrokenRules As New FENSALIXBrokenRulesList
        ' A blank From address and an invalid one each add a strict broken rule. Only the trimmed
        ' value is checked and later sent.
        Dim sFromAddress As String = Trim(txtFromAddress.Text)
        If Len(sFromAddress) > 0 Then
            If Not FENSALIXValidationLibrary.IsValidEmailAddress(sFromAddress) Then objBrokenRules.Add("The From Email Address, '" & sFromAddress & "', is not valid", EnforcementLevel.StrictEnforcement)
        Else
            objBrokenRules.Add("From Email Address cannot be blank", EnforcementLevel.StrictEnforcement)
        End If
        FENSALIXValidationLibrary.ValidateNotBlank(txtSubject.Text, "Subject", EnforcementLevel.StrictEnforcement, objBrokenRules)
        FENSALIXValidationLibrary.ValidateNotBlank(txtMessage.Text, "Message", EnforcementLevel.StrictEnforcement, objBrokenRules)

        ' The attachment is optional: a blank name passes, but a named file must still exist at
        ' click time, e.g. a screenshot deleted from the temp folder fails here.
        Dim sFilename As String = Trim(txtFilename.Text)
        If Len(sFilename) > 0 AndAlso Not File.Exists(sFilename) Then
            objBrokenRules.Add("The attachment file '" & sFilename & "' could not be found", EnforcementLevel.StrictEnforcement)
        End If

        ' All rules are collected before any is reported, so the user sees every problem in one
        ' message rather than one at a time.
        If objBrokenRules.IsAllValid Then

            '--------------------------------------------------------------
            ' send support email
            '--------------------------------------------------------------
            Dim sEmailBody As New StringBuilder()
            Dim sSubject As String = Trim(txtSubject.Text)
            ' Fallback subject made from the product name, used when the trimmed subject is empty.
            If Len(sSubject) = 0 Then sSubject = "Support Request [" & FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName & "]"

            '----------------------------------------------
            ' set body information
            '----------------------------------------------
            If Not String.Equals(m_ToAddress, m_ProductEmailAddress, StringComparison.OrdinalIgnoreCase) Then
                sEmailBody.Append("(NOTE: Please forward this email to Contoso ").Append(m_ProductEmailAddress).AppendLine(" if you need assistance.)")
            End If

            ' The body is laid out as: optional note, blank line, the user's message or a
            ' placeholder, three blank lines, a separator, a heading, a blank line, then the
            ' generated technical text.
            sEmailBody.AppendLine()
            If Len(Trim(txtMessage.Text)) = 0 Then
                sEmailBody.AppendLine("NOTE: No comments from user")
            Else
                sEmailBody.AppendLine(txtMessage.Text)
            End If
            sEmailBody.AppendLine()
            sEmailBody.AppendLine()
            sEmailBody.AppendLine()
            sEmailBody.AppendLine("--------------------------------------------------------------")
            sEmailBody.AppendLine("Auto generated technical details:")
            sEmailBody.AppendLine()
            sEmailBody.Append(txtCAFGeneratedMessage.Text)

            ' Sends plain text to the support address with the validated From address, and passes
            ' the trimmed attachment path, which may be empty. The form closes only after this
            ' call returns.
            FENSALIXEmailMessageWriter.SendAdHocEmail(m_ToAddress, sFromAddress, "", "", sSubject, sEmailBody.ToString, Nothing, TextFormat.PlainTextFile, sFilename)

            '--------------------------------------------------------------
            ' close the form
            '--------------------------------------------------------------
            Me.Close()

        Else

            '--------------------------------------------------------------
            ' report broken rules
            '--------------------------------------------------------------
            FENSALIXMessagePresentation.ShowValidationMessage(objBrokenRules, "", "", Me, btnSend, False)

        End If

    End Sub

    '-----------------------------------------------------------
    ' handles the user pressing the browse for file button
    '-----------------------------------------------------------
    Private Sub btnSelectFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelectFile.Click

        ' A non-empty result replaces the attachment and refreshes the preview. An empty result
        ' leaves the current attachment and preview unchanged.
        Dim sFilename As String = TorbeRelDialogLibrary.BrowseForSingleFile("*.*", "All Files", txtFilename.Text, Me.FindForm, Nothing)
        If Len(sFilename) > 0 Then
            txtFilename.Text = sFilename
            FensalixFilePreview1.PreviewFile(sFilename)
        End If

    End Sub

    '-----------------------------------------------------------
    ' handles the user pressing the clear file button
    '-----------------------------------------------------------
    Private Sub btnClearFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClearFile.Click

        ' Clears both the name and the preview, so the next Send goes without an attachment.
        txtFilename.Clear()
        FensalixFilePreview1.Clear()

    End Sub

    '-----------------------------------------------------------
    ' open attachment
    '-----------------------------------------------------------
    Private Sub btnOpenAttachment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenAttachment.Click

        ' Opens the attachment with the program the system associates with its file type. A blank
        ' name or a missing file gives a fading warning near the button instead.
        Dim sFilename As String = txtFilename.Text
        If Len(sFilename) > 0 Then
            If File.Exists(sFilename) Then
                Process.Start(sFilename)
            Else
                FENSALIXMessagePresentation.ShowMessage("File '" & sFilename & "' does not exist", "Cannot Open Attachment", Me, Me.btnOpenAttachment, MessageIconType.WarningMessage, MessageType.FadingMessage, FENSALIXMessagePresentation.FENSALIXCustomMessageType.None, Nothing)
            End If
        Else
            FENSALIXMessagePresentation.ShowMessage("There is no attachment to open", "Cannot Open Attachment", Me, Me.btnOpenAttachment, MessageIconType.WarningMessage, MessageType.FadingMessage, FENSALIXMessagePresentation.FENSALIXCustomMessageType.None, Nothing)
        End If

    End Sub

End Class
