' Provides the wizard step where the email for a report-driven message is laid out: From, To, Cc
' and Bcc addresses, subject, a plain-text or HTML body, and file attachments, all read from and
' written back to the wizard's report definition dataset. The controls come in a normal set and an
' _Envelope set that offers only subject, body and attachments, and IsEnvelopeOptionSelected
' decides which set is read or written. Arriving at the step copies Report(0) into the controls,
' loads attached files from the file store and turns cid: image links in an HTML body back into
' local files; cancelling or validating copies the controls back through StoreData. A forward
' validation then checks required fields and, for HTML bodies, stores each embedded image in the
' file store, rewrites its src to a cid: link and records it as an embedded attachment row.
' m_PreviousEmailFormat tracks the body's current format so switching between plain text and HTML
' converts the existing text.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Imports System.Text

Public Class CCCMessageBuilderStep_EmailLayout
    Inherits CCCBaseWizardStep

    ''' <summary>
    ''' Set to True by grpEmailFormat_BindableValueChanged each time the format changes after the
    ''' control has been created.
    ''' </summary>
    Private m_HasRtfBeenEdited As Boolean = False
    ''' <summary>
    ''' Warnings collected while the step loads attachments and embedded images.
    ''' OnWizardArriveAtStep resets it to Nothing, LoadAttachments may replace it with a new list,
    ''' and LoadEmbeddedImages creates it if it is still Nothing. Any broken rule in it is shown
    ''' once the step has finished loading.
    ''' </summary>
    Private m_lstLoadAttachmentErrors As CCCBrokenRulesList
    ''' <summary>
    ''' Fallback envelope flag, used only when Report(0).IsEnvelope is not True;
    ''' IsEnvelopeOptionSelected clears it once the report itself is marked as an envelope.
    ''' </summary>
    Private m_isEnvelopeFromMessageSender As Boolean = False
    ''' <summary>
    ''' Visibility flags for the two optional checkboxes. Their property setters re-run
    ''' SetupControls, and while a flag is False the matching getter reports False whatever the
    ''' checkbox shows.
    ''' </summary>
    Private m_blnAllowUserSignatureCheckBox As Boolean = False
    Private m_blnAllowSendMeAnEmailOnErrorCheckBox As Boolean = False
    Private m_blnRestrictedFeaturesMode As Boolean = False
    ''' <summary>
    ''' Tri-state rule for the To address. True and False force the outcome, and Auto defers to the
    ''' report's CanModifyMessageTemplate (see ShouldMarkToAddressAsRequired).
    ''' </summary>
    Private m_ToAddressIsRequired As AutoBoolean = AutoBoolean.Auto

#Region " Properties "

    ''' <summary>
    ''' RestrictedFeaturesMode is assigned through its property first, so the SetupControls call
    ''' that assignment triggers still sees the previous signature flag. The new signature flag
    ''' takes effect on the next SetupControls call, such as the one at the end of
    ''' OnWizardArriveAtStep.
    ''' </summary>
    Public Sub Initialise(ByVal RestrictedFeaturesMode As Boolean, ByVal blnAllowUserSignatureCheckBox As Boolean)
        Me.RestrictedFeaturesMode = RestrictedFeaturesMode
        m_blnAllowUserSignatureCheckBox = blnAllowUserSignatureCheckBox
    End Sub

    ''' <summary>
    ''' Shorter overloads; any flag they do not take defaults to False.
    ''' </summary>
    Public Sub Initialise(ByVal RestrictedFeaturesMode As Boolean)
        Initialise(RestrictedFeaturesMode, False)
    End Sub

    Public Sub Initialise()
        Initialise(False, False)
    End Sub

    Public Property IsEnvelopeClickFromMessageSender() As Boolean
        Get
            Return m_isEnvelopeFromMessageSender
        End Get
        Set(ByVal value As Boolean)
            m_isEnvelopeFromMessageSender = value
        End Set
    End Property

    ''' <summary>
    ''' A report whose Report(0).IsEnvelope is True always counts as envelope mode, and reading the
    ''' property then clears the sender flag as a side effect. In every other case, including
    ''' IsEnvelope being Nothing or explicitly False, the result is the sender flag. For example,
    ''' with the flag set to True and IsEnvelope False the result is True. With no report
    ''' definition, only the flag is consulted.
    ''' </summary>
    Public ReadOnly Property IsEnvelopeOptionSelected() As Boolean
        Get
            If Not MyReportDefinition Is Nothing Then
                If MyReportDefinition.Report(0).IsEnvelope.HasValue Then
                    If MyReportDefinition.Report(0).IsEnvelope.Value Then
                        IsEnvelopeClickFromMessageSender = False 'reset the value here after envelope main message is running
                        Return True
                    End If
                End If
            End If
            Return m_isEnvelopeFromMessageSender
        End Get
    End Property

    ''' <summary>
    ''' Changing this refreshes checkbox visibility straight away through SetupControls.
    ''' </summary>
    Public Property AllowUserSignatureCheckBox() As Boolean
        Get
            Return m_blnAllowUserSignatureCheckBox
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowUserSignatureCheckBox = value
            SetupControls()
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as AllowUserSignatureCheckBox, for the send-on-error checkbox.
    ''' </summary>
    Public Property AllowSendMeAnEmailOnErrorCheckBox() As Boolean
        Get
            Return m_blnAllowSendMeAnEmailOnErrorCheckBox
        End Get
        Set(ByVal value As Boolean)
            m_blnAllowSendMeAnEmailOnErrorCheckBox = value
            SetupControls()
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the Signature checkbox is selected
    ''' </summary>
    ''' <value>True if the Signature option is selected</value>
    Public Property UseUserSignature() As Boolean
        Get
            ' Reads the checkbox of the active control set; when the feature is not allowed the
            ' result is False even if the box is ticked.
            If IsEnvelopeOptionSelected() Then
                Return m_blnAllowUserSignatureCheckBox AndAlso chkIncludeSignature_Envelope.Checked
            Else
                Return m_blnAllowUserSignatureCheckBox AndAlso chkIncludeSignature.Checked
            End If
        End Get
        Set(ByVal value As Boolean)
            ' Writes are ignored while the checkbox is not allowed, so a hidden box keeps whatever
            ' state it had.
            If m_blnAllowUserSignatureCheckBox Then
                If IsEnvelopeOptionSelected() Then
                    chkIncludeSignature_Envelope.Checked = value
                Else
                    chkIncludeSignature.Checked = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Indicates whether the checkbox is selected if user wants to Send Me An Email on Error
    ''' </summary>
    ''' <value>True if the SendMeAnEmailOnError option is selected</value>
    Public Property SendMeAnEmailOnError() As Boolean
        Get
            ' Same active-set and allowed-flag rules as UseUserSignature.
            If IsEnvelopeOptionSelected() Then
                Return m_blnAllowSendMeAnEmailOnErrorCheckBox AndAlso chkSendMeAnEmailOnError_Envelope.Checked
            Else
                Return m_blnAllowSendMeAnEmailOnErrorCheckBox AndAlso chkSendMeAnEmailOnError.Checked
            End If
        End Get
        Set(ByVal value As Boolean)
            If m_blnAllowSendMeAnEmailOnErrorCheckBox Then
                If IsEnvelopeOptionSelected() Then
                    chkSendMeAnEmailOnError_Envelope.Checked = value
                Else
                    chkSendMeAnEmailOnError.Checked = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the Advanced tab depends on this, and only in non-envelope mode, where SetupControls
    ''' hides that tab while the mode is on.
    ''' </summary>
    Public Property RestrictedFeaturesMode() As Boolean
        Get
            Return m_blnRestrictedFeaturesMode
        End Get
        Set(ByVal value As Boolean)
            m_blnRestrictedFeaturesMode = value
            SetupControls()
        End Set
    End Property

    ''' <summary>
    ''' Does nothing at design time. In envelope mode only the Envelope Details tab is shown.
    ''' Otherwise Message Details is shown, Advanced is shown unless restricted, and the envelope
    ''' tab is hidden. Only the active set's checkbox visibility is updated, but both sets are
    ''' repositioned below.
    ''' </summary>
    Private Sub SetupControls()
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            If IsEnvelopeOptionSelected() Then
                chkIncludeSignature_Envelope.Visible = m_blnAllowUserSignatureCheckBox
                chkSendMeAnEmailOnError_Envelope.Visible = m_blnAllowSendMeAnEmailOnErrorCheckBox
                setUpTab(False, False, True)
            Else
                chkIncludeSignature.Visible = m_blnAllowUserSignatureCheckBox
                chkSendMeAnEmailOnError.Visible = m_blnAllowSendMeAnEmailOnErrorCheckBox
                setUpTab(True, Not m_blnRestrictedFeaturesMode, False)
            End If

            ' When the signature checkbox is hidden, the send-on-error checkbox moves left to x=6
            ' to take its place; otherwise it sits beside it at x=161. The two layouts use
            ' different rows (127 and 124).
            If Not chkIncludeSignature_Envelope.Visible Then
                chkSendMeAnEmailOnError_Envelope.Location = New System.Drawing.Point(6, 127)
            Else
                chkSendMeAnEmailOnError_Envelope.Location = New System.Drawing.Point(161, 127)
            End If

            If Not chkIncludeSignature.Visible Then
                chkSendMeAnEmailOnError.Location = New System.Drawing.Point(6, 124)
            Else
                chkSendMeAnEmailOnError.Location = New System.Drawing.Point(161, 124)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each argument is the TabVisible value for the page of the same position: message details,
    ''' advanced, envelope details.
    ''' </summary>
    Private Sub setUpTab(ByVal tabMessageDetail As Boolean, ByVal tabAdvanced As Boolean, ByVal tabEnvelopeDetail As Boolean)
        pagMessageDetails.TabVisible = tabMessageDetail
        pagAdvanced.TabVisible = tabAdvanced
        pagEnvelopeDetails.TabVisible = tabEnvelopeDetail
    End Sub

    ''' <summary>
    ''' Narrows the base wizard to the message wizard interface. CType throws InvalidCastException
    ''' if the wizard does not implement ICCCMessageWizard.
    ''' </summary>
    Public Shadows ReadOnly Property MyWizard() As ICCCMessageWizard
        Get
            Return CType(MyBase.MyWizard, ICCCMessageWizard)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing when there is no wizard. IsEnvelopeOptionSelected guards against this, but
    ''' most other members here dereference the result directly and so need a wizard.
    ''' </summary>
    Public ReadOnly Property MyReportDefinition() As CCCReportDataSet
        Get
            If MyWizard Is Nothing Then
                Return Nothing
            Else
                Return MyWizard.ReportDefinition
            End If
        End Get
    End Property

    ''' <summary>
    ''' The format radio groups store the TextFormat as its integer value; the getter converts it
    ''' back to a nullable enum, and the setter casts the other way. The group of the active control
    ''' set is used.
    ''' </summary>
    Public Property SelectedEmailFormat() As Nullable(Of TextFormat)
        Get
            If IsEnvelopeOptionSelected() Then
                Return CCCDataTypeConverter.Convert(Of TextFormat?)(grpEmailFormat_Envelope.BindableValue)
            Else
                Return CCCDataTypeConverter.Convert(Of TextFormat?)(grpEmailFormat.BindableValue)
            End If

        End Get
        Set(ByVal value As Nullable(Of TextFormat))
            If IsEnvelopeOptionSelected() Then
                grpEmailFormat_Envelope.BindableValue = CType(value, Integer?)
            Else
                grpEmailFormat.BindableValue = CType(value, Integer?)
            End If
        End Set
    End Property

    Public Property ToAddressIsRequired() As AutoBoolean
        Get
            Return m_ToAddressIsRequired
        End Get
        Set(ByVal value As AutoBoolean)
            m_ToAddressIsRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Worked cases for Auto: CanModifyMessageTemplate True gives False (not required), while False
    ''' or Nothing gives True, because GetValueOrDefault turns Nothing into False before the
    ''' negation.
    ''' </summary>
    Private ReadOnly Property ShouldMarkToAddressAsRequired() As Boolean
        Get
            Select Case m_ToAddressIsRequired
                Case AutoBoolean.True : Return True
                Case AutoBoolean.False : Return False
                Case Else
                    'If ToAddress is always generated then don't mark as required
                    Return Not MyReportDefinition.ReportRow.CanModifyMessageTemplate.GetValueOrDefault
            End Select
        End Get
    End Property

#End Region

#Region " Wizard Step Event Handlers "

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>
    ''' Binds the From combo to the email-from-address table and selects the stored address. Len of
    ''' Nothing is 0, so a missing address also selects the "&lt;SystemEmail&gt;" entry.
    ''' </summary>
    Private Sub LoadEmailFromAddressCombo(ByVal CurrentEmailFromAddress As String)
        Dim EmailFromAddressDT As CCC_EmailFromAddressDataTable = CCCObjectFactory.CreateObject(Of CCC_EmailFromAddressDataTable)()

        Dim EmailFromAddressDV As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataViewDefault(EmailFromAddressDT)

        EmailFromAddressDV.Columns.AddAllColumns(False, False)

        ' Sorted with IsFixed descending, so fixed addresses (True) come before others, then each
        ' group alphabetically by address.
        EmailFromAddressDV.SortOrders.SetColumnSortOrder(SortDirection.Descending, EmailFromAddressDT.IsFixedColumn)
        EmailFromAddressDV.SortOrders.SetColumnSortOrder(SortDirection.Ascending, EmailFromAddressDT.EmailAddressColumn)
        Dim EmailFromAddressLookup As New CCCLookup(EmailFromAddressDT, EmailFromAddressDV, EmailFromAddressDT.EmailAddressColumn)

        cboFromEmailAddress.Lookup = EmailFromAddressLookup

        If Len(CurrentEmailFromAddress) > 0 Then
            cboFromEmailAddress.SelectedValue = CurrentEmailFromAddress
        Else
            cboFromEmailAddress.SelectedValue = "<SystemEmail>"
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Attachment errors are reset and LoadAttachments may start a new list,
    ''' which SetEmailText's embedded-image pass then appends to. The format is settled before
    ''' SetEmailText because the body goes to whichever editor matches SelectedEmailFormat.
    ''' SetupEditControls and SetupControls run last so visibility reflects the loaded values.
    ''' </summary>
    Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)
        m_lstLoadAttachmentErrors = Nothing
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            LoadAttachments()
        End If

        Call InitialiseDropDownLists()

        If Not IsEnvelopeOptionSelected() Then
            If ShouldMarkToAddressAsRequired Then
                ' Only replaces the font when it is not already bold, so repeated arrivals do not
                ' swap in a new Font each time.
                If lblToAddress.Font.Style <> FontStyle.Bold Then
                    lblToAddress.Font = New Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont, FontStyle.Bold)
                End If
            Else
                lblToAddress.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
            End If
        End If

        ' CopyEmailTextBetweenFormats treats the HTML code tab as holding text not yet pushed into
        ' the browser document. Starting on the design tab avoids that state when the body is
        ' loaded into the editor.
        If HtmlTextBox1.tabView.SelectedTab Is HtmlTextBox1.pagHTMLCode Then
            HtmlTextBox1.tabView.SelectedTab = HtmlTextBox1.pagDesign
        End If

        With MyReportDefinition.Report(0)
            ' A stored format of Nothing defaults to plain text.
            If IsNothing(.EmailFormatID) Then
                .EmailFormatID = TextFormat.PlainTextFile
            End If

            ' Per the message shown, ID 1 is the RTF format. The user is warned, the format
            ' becomes plain text, and any body text is stripped of RTF markup before it is loaded.
            If .EmailFormatID = 1 Then
                CCCMessagePresentation.ShowMessage( _
                    "Rich Text Format emails not yet supported. Click 'Ok' to continue and the wizard will change the original 'RTF' to 'Plain Text' format.", "RTF Not Supported", FindForm, Me, MessageIconType.WarningMessage, MessageType.DialogMessage)

                .EmailFormatID = TextFormat.PlainTextFile

                If Len(.EmailBodyText) > 0 Then .EmailBodyText = CCCDocumentLibrary.ConvertRichtextToPlainText(.EmailBodyText)
            End If

            ' Recorded before the radio group is set. If setting the group raises
            ' BindableValueChanged, CopyEmailTextBetweenFormats sees equal previous and selected
            ' formats and converts nothing.
            m_PreviousEmailFormat = .EmailFormatID.GetValueOrDefault

            SelectedEmailFormat = .EmailFormatID

            ' Envelope mode loads only the subject; addresses, From and Cc-to-user exist only in
            ' the normal control set.
            If IsEnvelopeOptionSelected() Then
                If Len(.EmailSubject) > 0 Then txtEmailSubject_Envelope.Text = .EmailSubject
                txtEmailSubject_Envelope.MaxLength = MyReportDefinition.Report.EmailSubjectColumn.MaxLength
            Else
                Call LoadEmailFromAddressCombo(.EmailFromAddress)
                chkCcUser.Checked = .CcMessageToUser

                ' Existing text is kept with the caret at its end. A guess is only made when the
                ' rule is Auto and the user is moving forward, so a blank To address reached by
                ' going Back stays blank.
                If Len(.EmailToAddressText) > 0 Then
                    txtToAddress.Text = .EmailToAddressText
                    txtToAddress.SelectionStart = Len(txtToAddress.Text)
                ElseIf ToAddressIsRequired = AutoBoolean.Auto AndAlso e.Direction = NavigationDirection.Forward Then
                    'Make a guess on which field is the "To address"
                    Call GuessReportColumnHoldingEmailAddress()
                End If

                If Len(.EmailSubject) > 0 Then
                    txtEmailSubject.Text = .EmailSubject
                    txtEmailSubject.SelectionStart = Len(txtEmailSubject.Text)
                End If
                ' Subject length is capped at the dataset column's MaxLength, as is the envelope
                ' subject above.
                txtEmailSubject.MaxLength = MyReportDefinition.Report.EmailSubjectColumn.MaxLength

                If Len(.EmailCCAddressText) > 0 Then
                    txtCC.Text = .EmailCCAddressText
                    txtCC.SelectionStart = Len(txtCC.Text)
                End If

                If Len(.EmailBCCAddressText) > 0 Then
                    txtBCC.Text = .EmailBCCAddressText
                    txtBCC.SelectionStart = Len(txtBCC.Text)
                End If
            End If

            ' Runs after SelectedEmailFormat is set, because SetEmailText picks the plain or HTML
            ' editor from it.
            Call SetEmailText(.EmailBodyText)

        End With

        SetupEditControls()

        ' Shows in one message the warnings from LoadAttachments and from loading embedded images.
        If m_lstLoadAttachmentErrors IsNot Nothing AndAlso Not m_lstLoadAttachmentErrors.IsAllValid Then

            'display warning message
            CCCMessagePresentation.ShowMessage( _
                m_lstLoadAttachmentErrors.GetBrokenRulesText, _
                "Files not Found", _
                FindForm, Me.CccFileAttachmentPicker1)
        End If

        ' For a CCCMessageSender wizard the checkbox caption says "Me" rather than "User"; once
        ' replaced, later arrivals find no "User" and leave the text unchanged.
        If (TypeOf (MyWizard) Is CCCMessageSender) Then
            chkCcUser.Text = Replace(chkCcUser.Text, "User", "Me")
        End If

        SetupControls()
    End Sub

    ''' <summary>
    ''' Cancelling still copies the controls into the report definition, so edits are kept in the
    ''' dataset.
    ''' </summary>
    Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)

        StoreData()

    End Sub

    ''' <summary>
    ''' If the typed From address is not in the list, nothing is stored in either direction, and
    ''' moving forward is also blocked by a broken rule. Otherwise StoreData runs first, and only a
    ''' forward move is validated. The later checks run one after another and each runs only while
    ''' all earlier rules are valid: required fields, then message fields, then embedded images for
    ''' HTML, then repeat sections.
    ''' </summary>
    Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
        'If the user has 'typed' the from address and we drop-down and click Next,
        'give the combobox a chance to lose the focus and for the click event to 'complete first
        If Not IsEnvelopeOptionSelected() AndAlso cboFromEmailAddress.NotInList Then
            If e.Direction = NavigationDirection.Forward Then
                'user must choose one of the selectable From Addresses
                e.BrokenRules.Add("The From address specified is not a valid selection from the list")
            End If
        Else

            StoreData()

            If e.Direction = NavigationDirection.Forward Then
                With MyReportDefinition.ReportRow
                    If Not IsEnvelopeOptionSelected() Then

                        ' Make sure all mandatory fields are filled in
                        If ShouldMarkToAddressAsRequired Then
                            Call CCCValidationLibrary.ValidateNotBlank(.EmailToAddressText, _
                                                                  "To Address", EnforcementLevel.StrictEnforcement, _
                                                                  e.BrokenRules, False)

                        Else
                            'Do not enforce a 'To Address'
                            If CCCBlankLibrary.IsBlank(.EmailToAddressText) Then
                                ' With the To address not required, a blank value only adds a
                                ' warning-level rule rather than a strict one.
                                e.BrokenRules.Add( _
                                    "To Address is blank, the end user of the message " & _
                                    "will have to fill in the To Address field manually in order to send messages", _
                                    EnforcementLevel.WarningEnforcement _
                                )
                            End If
                        End If

                        ' The From address is strictly required only outside envelope mode; the
                        ' subject below is required in both modes.
                        Call CCCValidationLibrary.ValidateNotBlank(.EmailFromAddress, _
                                                                  "From", EnforcementLevel.StrictEnforcement, _
                                                                  e.BrokenRules)
                    End If

                    Call CCCValidationLibrary.ValidateNotBlank(.EmailSubject, _
                                                                  "Subject", EnforcementLevel.StrictEnforcement, _
                                                                  e.BrokenRules)

                    If e.BrokenRules.IsAllValid Then
                        ' Step names are compared with spaces removed; for example "Email Layout"
                        ' becomes "EmailLayout", which matches the enum member's name.
                        If (((e.CurrentStep.StepName IsNot Nothing) AndAlso _
                        (e.CurrentStep.StepName.Replace(" ", "") = MessageWizardArrivedStep.EmailLayout.ToString()))) Then

                            .MessageBuilderWizardArrivedStep = MessageWizardArrivedStep.EmailLayout
                        End If
                        e.BrokenRules.AppendRules(MyReportDefinition.ValidateMessageFields())
                    End If

                    'only check embedded images for HTML email
                    If e.BrokenRules.IsAllValid Then
                        ' A Nothing format compares as not equal, so embedded images are only
                        ' processed for an explicit HTML selection.
                        If SelectedEmailFormat = TextFormat.Html Then
                            e.BrokenRules.AppendRules(AddEmbeddedImages())
                        End If
                    End If

                    If e.BrokenRules.IsAllValid Then
                        e.BrokenRules.AppendRules(MyReportDefinition.ValidateRepeatSection())
                    End If
                End With
            End If
        End If

    End Sub

#Region " Control Event Handlers "

    ''' <summary>
    ''' Copies the step's controls into ReportRow after clearing its broken rules. In envelope mode
    ''' only the subject is copied, but the From address, Cc-to-user flag, format and body are
    ''' written in both modes. The non-embedded attachment rows are then rebuilt from the file
    ''' picker.
    ''' </summary>
    Private Sub StoreData()
        With MyReportDefinition.ReportRow
            .BrokenRules.Clear()
            .EmailFormatID = SelectedEmailFormat

            If IsEnvelopeOptionSelected() Then
                .EmailSubject = txtEmailSubject_Envelope.Text
            Else
                .EmailSubject = txtEmailSubject.Text
                ' Pasted address lists are normalised, for example ";;a@x;;;b@y;" becomes
                ' "a@x;b@y".
                .EmailToAddressText = ReplaceDuplicateEmailSeparatorText(txtToAddress.Text, ";"c)
                .EmailCCAddressText = ReplaceDuplicateEmailSeparatorText(txtCC.Text, ";"c)
                .EmailBCCAddressText = ReplaceDuplicateEmailSeparatorText(txtBCC.Text, ";"c)
            End If

            .EmailBodyText = GetEmailText()

            ' A missing or empty combo value is stored as Nothing rather than an empty string.
            If Not cboFromEmailAddress.SelectedValue Is Nothing AndAlso _
                    Len(CStr(cboFromEmailAddress.SelectedValue)) > 0 Then
                .EmailFromAddress = CStr(cboFromEmailAddress.SelectedValue)
            Else

                .EmailFromAddress = Nothing
            End If


            .CcMessageToUser = chkCcUser.Checked

        End With

        Call AttachFilesToMessage()
    End Sub

    ''' <summary>
    ''' Uses a DataTable filter expression with LIKE, so any caption containing "email" matches,
    ''' such as "Manager Email". The first match, in Select's order, whose CodeDataType contains
    ''' "String" becomes a data reference, for example "&lt;data:Manager Email&gt;". If no column
    ''' qualifies, the To address is left as it was.
    ''' </summary>
    Private Sub GuessReportColumnHoldingEmailAddress()
        'Look for any report column whose caption contains the word 'Email'
        'We cannot use the Lookup-combo as we might be looking for an alternative email address like MGR_EMAIL
        Dim EmailColumns() As CCC_Report_ColumnRow = MyReportDefinition.Columns.Select(MyReportDefinition.Columns.CaptionColumn.ColumnName & " Like '%email%'")

        If EmailColumns.Length > 0 Then
            For Each ccol As CCC_Report_ColumnRow In EmailColumns
                'Check the EmailColumn is a string column
                If ccol.CodeDataType.Contains("String") Then
                    'The user can then modify the column to use data from a different column if necessary
                    txtToAddress.Text = "<data:" & ccol.Caption & ">"
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Shows the editor that matches the format. With no format selected neither branch runs and
    ''' visibility stays as it was.
    ''' </summary>
    Private Sub SetupEditControls()
        Select Case SelectedEmailFormat
            Case TextFormat.PlainTextFile
                txtPlainText.Visible = True
                HtmlTextBox1.Visible = False

            Case TextFormat.Html
                HtmlTextBox1.Visible = True
                HtmlTextBox1.Focus()
                HtmlTextBox1.Enabled = False
                HtmlTextBox1.Enabled = True
                txtPlainText.Visible = False

        End Select
    End Sub

    ''' <summary>
    ''' Both branches fill the same lists: report fields from GetListOfFields and message commands.
    ''' They differ only in which control set receives the lookups and the add-field drop-down menu.
    ''' </summary>
    Private Sub InitialiseDropDownLists()
        Dim message_commands() As String = CCCMessageLibrary.GetListOfMessageCommands()

        If IsEnvelopeOptionSelected() Then
            Dim fields() As String = CCCDocumentLibrary.GetListOfFields(MyReportDefinition, True, False)
            cboDataField_Envelope.Lookup = CCCLookupFactory.GetSimpleLookup("Field", fields)
            cboCommand_Envelope.Lookup = CCCLookupFactory.GetSimpleLookup("Command", message_commands)
            btnAddDataField_Envelope.DropDownContextMenu = Me.AddDataContextMenu
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnAddDataField_Envelope)
        Else
            Dim fields() As String = CCCDocumentLibrary.GetListOfFields(MyReportDefinition, True, False)

            cboDataField.Lookup = CCCLookupFactory.GetSimpleLookup("Field", fields)

            cboCommand.Lookup = CCCLookupFactory.GetSimpleLookup("Command", message_commands)

            btnAddDataField.DropDownContextMenu = Me.AddDataContextMenu

            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnAddDataField)
        End If

    End Sub

    ''' <summary>
    ''' Inserts the selected field name into the body through EmailSelectedText; with no field
    ''' selected nothing is inserted.
    ''' </summary>
    Private Sub btnAddDataField_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddDataField.Click, btnAddDataField_Envelope.Click
        If IsEnvelopeOptionSelected() Then
            If cboDataField_Envelope.SelectedValue IsNot Nothing Then
                EmailSelectedText = CType(cboDataField_Envelope.SelectedValue, String)
            End If
        Else
            If cboDataField.SelectedValue IsNot Nothing Then
                EmailSelectedText = CType(cboDataField.SelectedValue, String)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Declared WithEvents so SystemValueFormatForm_OKButton_Clicked receives the form's OK event;
    ''' a new form is created each time "add with format" is chosen.
    ''' </summary>
    Private WithEvents m_SystemUserFormatForm As CCCReportBuilder_SystemValueFormat
    ''' <summary>
    ''' Once non-blank, GetSystemValue_Value returns the format form's formatted text instead of the
    ''' selected field name.
    ''' </summary>
    Private m_CustomSystemValue As String = String.Empty

    ''' <summary>
    ''' Returns the raw selected field name while m_CustomSystemValue is blank, otherwise the format
    ''' form's formatted text.
    ''' </summary>
    Private Function GetSystemValue_Value() As String
        If CCCBlankLibrary.IsBlank(m_CustomSystemValue) Then
            If IsEnvelopeOptionSelected() Then
                Return CStr(cboDataField_Envelope.SelectedValue)
            Else
                Return CStr(cboDataField.SelectedValue)
            End If
        Else
            Return m_SystemUserFormatForm.TextAfterBeenFormatted
        End If
    End Function

    ''' <summary>
    ''' The formatted text is stored first, so GetSystemValue_Value returns it for insertion. If the
    ''' formatted text is blank, the raw field name from the combo is inserted instead.
    ''' </summary>
    Private Sub SystemValueFormatForm_OKButton_Clicked() Handles m_SystemUserFormatForm.OKButton_Clicked
        'Get the text after being formatted
        m_CustomSystemValue = m_SystemUserFormatForm.TextAfterBeenFormatted
        EmailSelectedText = GetSystemValue_Value()
    End Sub


    ''' <summary>
    ''' Inserts the selected message command into the body at the cursor of the active editor.
    ''' </summary>
    Private Sub btnAddCommand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddCommand.Click, btnAddCommand_Envelope.Click
        If IsEnvelopeOptionSelected() Then
            If cboCommand_Envelope.SelectedValue IsNot Nothing Then
                EmailSelectedText = CStr(cboCommand_Envelope.SelectedValue)
            End If
        Else
            If cboCommand.SelectedValue IsNot Nothing Then
                EmailSelectedText = CStr(cboCommand.SelectedValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Add1 command inserts the field name directly. AddWithFormat1 opens the format form for
    ''' the field's data type, and insertion then happens later in the OK handler. Nothing happens
    ''' when no field is selected.
    ''' </summary>
    Private Sub AddDataContextMenu_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles AddDataContextMenu.CommandClick
        If IsEnvelopeOptionSelected() Then
            If cboDataField_Envelope.SelectedValue IsNot Nothing Then
                If e.Command Is Add1 Then
                    EmailSelectedText = CType(cboDataField_Envelope.SelectedValue, String)

                ElseIf e.Command Is AddWithFormat1 Then
                    m_SystemUserFormatForm = New CCCReportBuilder_SystemValueFormat(CCCDocumentLibrary.GetFieldCodeDataType(MyReportDefinition, True, CStr(cboDataField_Envelope.SelectedValue)), CStr(cboDataField_Envelope.SelectedValue), MyReportDefinition)

                    OpenChildForm(m_SystemUserFormatForm)
                End If
            End If
        Else
            If cboDataField.SelectedValue IsNot Nothing Then
                If e.Command Is Add1 Then
                    EmailSelectedText = CType(cboDataField.SelectedValue, String)

                ElseIf e.Command Is AddWithFormat1 Then
                    m_SystemUserFormatForm = New CCCReportBuilder_SystemValueFormat(CCCDocumentLibrary.GetFieldCodeDataType(MyReportDefinition, True, CStr(cboDataField.SelectedValue)), CStr(cboDataField.SelectedValue), MyReportDefinition)

                    OpenChildForm(m_SystemUserFormatForm)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The result is applied when the child form closes; see the ChildFormClosed handler.
    ''' </summary>
    Private Sub btnAddSection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAddSection.Click, btnAddSection_Envelope.Click
        Dim rpt As New CCCReportBuilder_DocumentAddRepeatSection(MyReportDefinition)
        OpenChildForm(rpt)
    End Sub

    ''' <summary>
    ''' Lists sub-reports only. The chosen one is handled in SubReportListClosed when the child form
    ''' closes.
    ''' </summary>
    Private Sub btnSubReports_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubReports.Click, btnSubReports_Envelope.Click
        Dim frmSubRptList As CCCReportBuilder_SubReportList = CCCObjectFactory.CreateObject(Of CCCReportBuilder_SubReportList)(Me)
        frmSubRptList.Initialise(MyReportDefinition, Nothing, True, CCC_Report_AllocatedSubReportDataTable.SubReportFilterType.SubReports)

        OpenChildForm(frmSubRptList)
    End Sub


    ''' <summary>
    ''' Only OK with a selection counts. Sub-reports flagged as attachments are not inserted, and
    ''' IsAttachment Nothing is treated as not an attachment.
    ''' </summary>
    Private Sub SubReportListClosed(ByVal frm As CCCReportBuilder_SubReportList)
        If frm.DialogResult = DialogResult.OK Then
            Dim rptxt As CCC_Report_AllocatedSubReportRow = frm.SelectedSubReport
            If rptxt IsNot Nothing Then
                If rptxt.IsAttachment.GetValueOrDefault = False Then
                    'Not an attachment
                    EmailSelectedText = rptxt.GetSubReportName()
                End If
            End If
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Ignored until the control has been created, so format values set while the step is being
    ''' built do not trigger a text conversion. After a conversion the matching editor is shown.
    ''' </summary>
    Private Sub grpEmailFormat_BindableValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles grpEmailFormat.BindableValueChanged, grpEmailFormat_Envelope.BindableValueChanged
        If Me.Created Then

            Call CopyEmailTextBetweenFormats()

            m_HasRtfBeenEdited = True
            SetupEditControls()
        End If
    End Sub

#Region " Miscellaneous "

    ''' <summary>
    ''' Only the Html to PlainTextFile and PlainTextFile to Html transitions convert text; any other
    ''' pair leaves both editors alone. Switching to HTML clears the HTML editor and adds the plain
    ''' text into it. The previous format is updated whenever a format is selected, and with no
    ''' selection nothing changes.
    ''' </summary>
    Protected Overridable Sub CopyEmailTextBetweenFormats()
        If Not SelectedEmailFormat Is Nothing Then
            If m_PreviousEmailFormat = TextFormat.Html AndAlso SelectedEmailFormat = TextFormat.PlainTextFile Then
                'Get the document body plain text from the WebBrowser control, it
                'gives us a reasonable plain test equivalent
                If HtmlTextBox1.tabView.SelectedTab Is HtmlTextBox1.pagHTMLCode Then
                    ' Edits made on the code tab live in txtHTMLCode, so they are written into the
                    ' browser document before its body's InnerText is read.
                    HtmlTextBox1.SetDocumentHtmlText(HtmlTextBox1.txtHTMLCode.Text)
                    Dim strText As String = HtmlTextBox1.webBrowserBody.Document.Body.InnerText
                    SetEmailText(strText)
                Else
                    Dim strText As String = HtmlTextBox1.GetAllPlainText()
                    SetEmailText(strText)
                End If
            ElseIf m_PreviousEmailFormat = TextFormat.PlainTextFile AndAlso SelectedEmailFormat = TextFormat.Html Then
                'Instead of trying to correct a 'dodgy' 'clean' (HTML) version of the fields,
                'Why not simply clear out the html version (the results at any rate) and
                'store the plain text version:
                Dim strText As String = txtPlainText.Text
                HtmlTextBox1.ResetText()
                HtmlTextBox1.SwitchToHtmlTextInHtmlEditor()


                If Len(strText) > 0 Then HtmlTextBox1.AddPlainText(strText)
            End If

            m_PreviousEmailFormat = SelectedEmailFormat.Value
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The format the body text is currently in. It is set on arrival and after each conversion,
    ''' and it decides the direction of the next conversion.
    ''' </summary>
    Private m_PreviousEmailFormat As TextFormat

    ''' <summary>
    ''' Handles child forms only while this step is the current one, and tells them apart by type.
    ''' For a repeat section closed with OK, the current selection is passed to
    ''' GenerateRepeatSectionText with the page-break option and chosen columns, and the generated
    ''' text is inserted back through EmailSelectedText.
    ''' </summary>
    Private Sub CCCMessageBuilderStep_EmailLayout_ChildFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.ChildFormClosed
        If IsCurrentStep() Then
            Dim frmRepeatSection As CCCReportBuilder_DocumentAddRepeatSection

            frmRepeatSection = TryCast(sender, CCCReportBuilder_DocumentAddRepeatSection)
            If frmRepeatSection IsNot Nothing Then
                If frmRepeatSection.DialogResult = DialogResult.OK Then
                    EmailSelectedText = CCCDocumentLibrary.GenerateRepeatSectionText(EmailSelectedText, frmRepeatSection.chkPageBreak.Checked, frmRepeatSection.SelectedReportColumns)
                End If
            End If

            Dim frmSubReportList As CCCReportBuilder_SubReportList

            frmSubReportList = TryCast(sender, CCCReportBuilder_SubReportList)
            If frmSubReportList IsNot Nothing Then
                SubReportListClosed(frmSubReportList)
            End If
        End If
    End Sub

#Region "reading and writing email text"

    ''' <summary>
    ''' Len treats Nothing as 0, so a missing body becomes "". For HTML the text is also written to
    ''' Report(0).EmailBodyText before it goes to the editor, and cid: images are then resolved to
    ''' local files. A Nothing format falls to the plain-text branch.
    ''' </summary>
    Private Sub SetEmailText(ByVal EmailBodyText As String)
        If Len(EmailBodyText) = 0 Then EmailBodyText = ""

        Select Case SelectedEmailFormat
            Case TextFormat.Html

                MyReportDefinition.Report(0).EmailBodyText = EmailBodyText
                HtmlTextBox1.HtmlText = EmailBodyText

                'find embedded images and display them in the HTML editor
                LoadEmbeddedImages()

            Case Else 'TextFormat.PlainText                    
                txtPlainText.Text = EmailBodyText

        End Select
    End Sub

    ''' <summary>
    ''' Reads from the editor that matches the format, so the result depends on SelectedEmailFormat
    ''' being the same as when the text was set.
    ''' </summary>
    Private Function GetEmailText() As String
        Select Case SelectedEmailFormat
            Case TextFormat.Html
                Return HtmlTextBox1.HtmlText

            Case Else 'TextFormat.PlainText
                Return txtPlainText.Text

        End Select
    End Function

    ''' <summary>
    ''' Every insert button writes through this property. In HTML mode the value is added as plain
    ''' text by the HTML editor, and the getter returns the selection as plain text. In plain-text
    ''' mode the setter replaces the selection and refocuses the box.
    ''' </summary>
    Public Property EmailSelectedText() As String
        Get
            Select Case SelectedEmailFormat
                Case TextFormat.Html
                    Return HtmlTextBox1.GetSelectedPlainText

                Case Else 'TextFormat.PlainText                    
                    Return txtPlainText.SelectedText
            End Select
        End Get
        Set(ByVal value As String)
            Select Case SelectedEmailFormat
                Case TextFormat.Html
                    HtmlTextBox1.AddPlainText(value)
                Case Else 'TextFormat.PlainText                    
                    txtPlainText.SelectedText = value
                    txtPlainText.Focus()
            End Select
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Strips out duplicate instances of email separator text, such as ";;" 
    ''' from the supplied Text
    ''' </summary>
    ''' <param name="Text">The data gathered from the email TO,CC or BCC fields</param>
    ''' <param name="Separator">The separator character being used</param>
    ''' <returns>A copy of the supplied string with duplicate separators removed</returns>
    ''' <remarks></remarks>
    Protected Overridable Function ReplaceDuplicateEmailSeparatorText(ByVal Text As String, ByVal Separator As Char) As String
        'It is convenient for us to allow the user to paste emails from other different email sources
        'e.g. Outlook copy a list of email addresses then paste into the CC Address
        '(Outlook inserts ;; after each name)
        'However we need to strip out unwanted unbound separator characters
        Dim possibleDoubleSeparator As String = Separator & Separator
        ' The loop is needed because one Replace pass does not collapse runs longer than two:
        ' ";;;" becomes ";;" and then ";", and ";;;;" becomes ";;" and then ";".
        If Text.Contains(possibleDoubleSeparator) Then
            While Text.Contains(possibleDoubleSeparator)
                Text = Text.Replace(possibleDoubleSeparator, CStr(Separator))
            End While
        End If
        ' After collapsing, at most one separator is left at each end and it is trimmed, so
        ' ";a;b;" becomes "a;b". Separators split by spaces, such as "a; ;b", are left as they
        ' are.
        If Text.StartsWith(CStr(Separator)) Then Text = Text.TrimStart(Separator)
        If Text.EndsWith(CStr(Separator)) Then Text = Text.TrimEnd(Separator)
        Return Text
    End Function

#Region "Export and import email."

    ''' <summary>
    ''' Saves the current body to a file with the extension for the selected format. The filter
    ''' reads "Name (*.ext)|*.ext|All files (*.*)|*.*", where Name is the friendly form of the
    ''' format's enum name. The text is written as UTF-8 and overwrites any existing file.
    ''' </summary>
    Private Sub btnExportEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExportEmail.Click

        SaveFileDialog1.AddExtension = True
        SaveFileDialog1.CheckPathExists = True
        Dim ext As String = CCCMessageLibrary.GetFileExtension(SelectedEmailFormat.GetValueOrDefault)
        Dim typename As String = CCCStringLibrary.ChangeNameToFriendlyName(SelectedEmailFormat.GetValueOrDefault.ToString)
        SaveFileDialog1.DefaultExt = ext
        SaveFileDialog1.Filter = typename & " (*." & ext & ")|*." & ext & "|All files (*.*)|*.*"
        SaveFileDialog1.Title = "Select location of email to save as"
        ' The file name is pre-filled from the report name.
        SaveFileDialog1.FileName = MyReportDefinition.Report(0).ReportName

        If SaveFileDialog1.ShowDialog(FindForm) = DialogResult.OK Then
            My.Computer.FileSystem.WriteAllText(SaveFileDialog1.FileName, GetEmailText(), False, System.Text.Encoding.UTF8)

            Dim action_open As New CCCButtonOption("Open", "Open with the default editor")
            Dim action_openwith As New CCCButtonOption("Open With...", "Choose the program you want to open this file with")
            Dim action_close As New CCCButtonOption("Close", "Don't open the file now")

            Dim sb As New StringBuilder
            sb.AppendFormat("Email saved to '{0}'.", SaveFileDialog1.FileName)
            sb.AppendLine.AppendLine()
            sb.AppendLine("Click 'Open' or 'Open with' to open the file now for editing.")
            sb.AppendLine("Click 'Close' to not open the file now.")
            ' The chosen option comes back as one of the CCCButtonOption objects and is matched by
            ' reference. Close, or any other answer, leaves the file unopened.
            Dim action As CCCButtonOption = CCCMessagePresentation.ShowAskCustomQuestion( _
                sb.ToString, "Edit Exported Email?", _
                FindForm, btnExportEmail, MessageIconType.QuestionMessage, _
                action_open, action_openwith, action_close, Nothing, Nothing _
            )

            If action Is action_open Then
                CCCShellLibrary.OpenFile(SaveFileDialog1.FileName)
            ElseIf action Is action_openwith Then
                CCCShellLibrary.OpenFileWith(SaveFileDialog1.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The file's text is loaded into the editor for the currently selected format without
    ''' conversion. Image paths are then fixed up against the file's folder. Any exception from
    ''' reading, loading or fixing paths is reported in an error message, and the step stays as it
    ''' was left.
    ''' </summary>
    Private Sub btnImportEmail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportEmail.Click

        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.CheckPathExists = True
        Dim ext As String = CCCMessageLibrary.GetFileExtension(SelectedEmailFormat.GetValueOrDefault)
        Dim typename As String = CCCStringLibrary.ChangeNameToFriendlyName(SelectedEmailFormat.GetValueOrDefault.ToString)
        OpenFileDialog1.Filter = typename & " (*." & ext & ")|*." & ext & "|All files (*.*)|*.*"

        OpenFileDialog1.Title = "Select email to load"
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog(FindForm) = DialogResult.OK Then
            Try
                SetEmailText(CCCFileEncodingLibrary.ReadAllText(OpenFileDialog1.FileName))
                'Since embedded images are stored in a temp folder, the relative path of imported files will not resolve
                'the original image path. We'll need to update the image paths for all embedded images in the imported file
                'to compensate for that.
                UpdateEmbeddedImagesInImportedFile(OpenFileDialog1.FileName)
                CCCMessagePresentation.ShowMessage("File imported from '" & OpenFileDialog1.FileName & "'", "Import Success", FindForm(), _
                                                   btnImportEmail, MessageIconType.InfoMessage, MessageType.FadingMessage)
            Catch ex As Exception
                CCCMessagePresentation.ShowMessage("Error during importing email file: " & ex.Message, "Error importing file", FindForm(), _
                                                   btnImportEmail, MessageIconType.ErrorMessage)
            End Try

        End If

    End Sub
#End Region

#Region "Embedded Images"

    ''' <summary>
    ''' For img elements and v:imagedata elements, a src that CCCValidationLibrary.URLIsValid
    ''' rejects is read as a path relative to the imported file's folder and replaced by an absolute
    ''' file URI. For example, a relative image path p in a file imported from folder D becomes the
    ''' file URI of D\p. Path.Combine returns p unchanged when p is already rooted.
    ''' </summary>
    Private Sub UpdateEmbeddedImagesInImportedFile(ByVal strPathOfImportedFile As String)
        'Reading embedded resource again from the dropped HTML file.
        'Convert file paths to be relative to the payload file
        Dim doc As HtmlDocument = HtmlTextBox1.webBrowserBody.Document

        'Because .Images/img doesn't hold any reference to <v:imagedata ...> in MSO,
        'we'll need to see images from here, and repeat them in the .All/v:imagedata routine
        For Each iHTML As HtmlElement In doc.Images
            Dim src As String = iHTML.GetAttribute("src")
            Dim strPath As String = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(src, False).LocalPath

            If Not CCCValidationLibrary.URLIsValid(strPath) Then
                Dim strNewPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strPathOfImportedFile), strPath)
                Dim uriValue As New Uri(strNewPath)
                If uriValue.IsFile Then iHTML.SetAttribute("src", uriValue.AbsoluteUri)
            End If
        Next

        'This is required because image.Images will not show v:imagedata images in MSO.
        'Convert file paths to be relative to the payload file
        For Each item As HtmlElement In doc.All
            If Trim(LCase(item.TagName)) = "imagedata" Then
                Dim src As String = item.GetAttribute("src")
                Dim strPath As String = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(src, False).LocalPath

                If Not CCCValidationLibrary.URLIsValid(strPath) Then
                    Dim strNewPath As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strPathOfImportedFile), strPath)
                    Dim uriValue As New Uri(strNewPath)
                    If uriValue.IsFile Then item.SetAttribute("src", uriValue.AbsoluteUri)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds an attachment row flagged as an embedded resource. AddEmbeddedImages deletes all such
    ''' rows before walking the images, so these rows are rebuilt on every validation.
    ''' </summary>
    Private Sub AddNewFileAsEmbeddedAttachment(ByVal FileID As Guid)
        With MyReportDefinition
            Dim row As CCC_Report_MessageAttachmentRow = .MessageAttachments.NewCCC_Report_MessageAttachmentRow()

            row.FileID = FileID
            row.IsEmbeddedResource = True

            .MessageAttachments.AddRow(row)
        End With
    End Sub

    ''' <summary>
    ''' Finds the local and file as a GUID
    ''' </summary>
    ''' <param name="LocalFilename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FindLocalFileasGuid(ByVal LocalFilename As String) As Nullable(Of Guid)
        ' Any conversion failure gives Nothing, so a local file name that is not a GUID is treated
        ' as an image that has not yet been stored.
        Try
            'The temp file has been renamed locally as the FileID of 
            'the corresponding row in the central FileStore repository
            'So we get the corresponding row from there.
            Dim FileID As Guid = CCCDataTypeConverter.Convert(LocalFilename, GetType(Guid))
            Return New Guid?(FileID)
        Catch ex As Exception
            'Unable to convert into a guid
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Takes an image element which can either be an <img> or a <v:imagedata> 
    ''' element.
    ''' Stores the embedded image into the repository and replaces the SRC 
    ''' attribute with a file ID
    ''' If the image has already been stored then it gets its FileID from 
    ''' the temp file which was renamed to the FileID
    ''' If the file has been moved from the temp location and could not be found
    ''' then the file is stored only and does not reference the previous FileID 
    ''' (if any)
    ''' </summary>
    ''' <param name="imgElement">The IMAGE or <v:IMAGEDATA> element</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ProcessHtmlImageElementToSave(ByVal imgElement As HtmlElement) As CCCBrokenRulesList
        ' Images whose src CCCValidationLibrary.URLIsValid accepts are left untouched and not
        ' stored. A file named by a GUID with an existing file-store row reuses that row, and one
        ' whose row is gone is added again under a new FileID. Any other local file is added if it
        ' exists. Each stored image gets an embedded attachment row, its src becomes "cid:"
        ' followed by the FileID, and a copy in the temp folder is deleted. Missing files are
        ' reported in the returned list.
        Dim lst As New CCCBrokenRulesList
        Dim strPath As String = imgElement.GetAttribute("src")

        If Not CCCValidationLibrary.URLIsValid(strPath) Then
            Dim uriValue As Uri = FENSALIX_HelpTopicFileDataTable.GetURIFromImageSRCTag(strPath, True)
            Dim strLocalPath As String = uriValue.LocalPath
            Dim strLocalFileNameWithoutExt As String = Path.GetFileNameWithoutExtension(strLocalPath)
            Dim FileID As Nullable(Of Guid) = FindLocalFileasGuid(strLocalFileNameWithoutExt)

            ' Continues only if the file name is a GUID or the src resolves to a file URI;
            ' anything else is left as it is.
            If (FileID IsNot Nothing OrElse uriValue.IsFile) Then
                'File may have already been stored into FileStore payload and renamed to the FileID.ext

                If FileID Is Nothing AndAlso Not System.IO.File.Exists(strLocalPath) Then
                    lst.Add(String.Format("The embedded image File '{0}' was not found.", strLocalPath))

                Else
                    'Store the file - copy the image file over
                    Dim ResultsFileRow As CCC_FileRow
                    ' The FileID came from a file name such as a GUID plus ".jpg", which is the
                    ' form ProcessHtmlImageElementToLoad gives to images read back from the store.
                    If FileID IsNot Nothing Then
                        'Eg. 333e4567-e89b-12d3-a456-426655440777.jpg
                        Dim ExistingFileRow As CCC_FileRow = CCC_FileDataTable.FindFileByFileID(FileID.Value)

                        If ExistingFileRow Is Nothing Then
                            'That row was removed from FileStore
                            'We give it a new FileID
                            ResultsFileRow = AddEmbeddedImageToFileStore(strLocalPath)
                            If ResultsFileRow Is Nothing Then
                                lst.Add(String.Format("The embedded image File '{0}' was not found.", strLocalPath))
                                Return lst
                            End If
                            AddNewFileAsEmbeddedAttachment(ResultsFileRow.FileID.Value)
                        Else
                            'File already exists. Use them.
                            ResultsFileRow = ExistingFileRow
                            AddNewFileAsEmbeddedAttachment(ResultsFileRow.FileID.Value)
                        End If
                    Else
                        ResultsFileRow = AddEmbeddedImageToFileStore(strLocalPath)
                        AddNewFileAsEmbeddedAttachment(ResultsFileRow.FileID.Value)
                    End If
                    ' The body now refers to the image by FileID, which is how it is looked up
                    ' again when the message is loaded.
                    imgElement.SetAttribute("src", String.Format("cid:{0}", ResultsFileRow.FileID.ToString))

                    'Now delete temp file from disk
                    If Path.GetDirectoryName(strLocalPath) & "\" = Path.GetTempPath AndAlso System.IO.File.Exists(strLocalPath) Then
                        'delete it
                        System.IO.File.Delete(strLocalPath)
                    End If
                End If
            End If
        End If

        Return lst
    End Function

    ''' <summary>
    ''' Switches to the design tab so the browser document is the copy being walked. Images are
    ''' processed in two passes because doc.Images does not include v:imagedata elements. The
    ''' rewritten HTML, with cid: links, is then copied back to Report(0).EmailBodyText. A warning
    ''' is added whenever any image element was seen, including ones left untouched.
    ''' </summary>
    Private Function AddEmbeddedImages() As CCCBrokenRulesList
        Dim blnHasAtLeastOneImage As Boolean = False

        If HtmlTextBox1.tabView.SelectedTab IsNot HtmlTextBox1.pagDesign Then
            HtmlTextBox1.tabView.SelectedTab = HtmlTextBox1.pagDesign
        End If

        Dim lst As New CCCBrokenRulesList

        'Empty EmbeddedResouce CCC_Message_Attachment rows
        For Each row As CCC_Report_MessageAttachmentRow In MyReportDefinition.MessageAttachments.Select(MyReportDefinition.MessageAttachments.IsEmbeddedResourceColumn.ColumnName & "=True")
            MyReportDefinition.MessageAttachments.RemoveRow(row)
        Next

        'Loop through the embedded images and extract the HTML images into the file store
        Dim doc As HtmlDocument = HtmlTextBox1.webBrowserBody.Document

        'Because .Images/img doesn't hold any reference to <v:imagedata ...> in MSO,
        'we'll need to see images from here, and repeat them in the .All/v:imagedata routine
        For Each iHTML As HtmlElement In doc.Images
            blnHasAtLeastOneImage = True
            lst.AddRange(ProcessHtmlImageElementToSave(iHTML))
        Next

        'Loop through the elements and extract the MSO images into the file store
        For Each item As HtmlElement In doc.All
            If Trim(LCase(item.TagName)) = "imagedata" Then
                blnHasAtLeastOneImage = True
                lst.AddRange(ProcessHtmlImageElementToSave(item))
            End If
        Next

        'Now the HTML body contains FILEID
        MyReportDefinition.Report(0).EmailBodyText = GetEmailText()

        If blnHasAtLeastOneImage Then
            'Warning: the email contains an image.
            '         The image may be not visible in
            '         Gmail, Yahoo, Hotmail, ... email clients.
            lst.Add( _
            "This message contains at least one embedded image which may not be visible in some email clients, especially web based clients (GMail, Yahoo! Mail, Hotmail, etc...)", EnforcementLevel.WarningEnforcement)

        End If

        Me.ResumeLayout()

        Return lst
    End Function

    ''' <summary>
    ''' Returns Nothing when the file does not exist, which the caller at the re-add branch checks
    ''' before using the row.
    ''' </summary>
    Private Function AddEmbeddedImageToFileStore(ByVal strFileName As String) As CCC_FileRow
        If System.IO.File.Exists(strFileName) Then
            Return CCCFileLibrary.AddFileIncludingThumbnailAndGetFileRow(strFileName)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Reverses the cid: rewrite made on save. The GUID after "cid:" is looked up, and the file is
    ''' written out with CCCFileLibrary.WriteFile. In the returned path, the base name is replaced
    ''' by the FileID text, so the src ends in FileID plus the original extension, the form
    ''' FindLocalFileasGuid recognises on the next save. A src without "cid:" is left alone.
    ''' </summary>
    Private Sub ProcessHtmlImageElementToLoad(ByVal img As HtmlElement)
        Dim strPath As String = img.GetAttribute("src")

        If strPath.Contains("cid:") Then
            'Because the temp HTML file was moved to a new location, only the 
            ' FILEID is reliable to find back the original file.
            'We'll replace the original src="cid:" link by src="<untitled>.<FILEID>.jpg)
            '<IMG src='cid:FILEID.jpg'/> is converted into <img src="<anystringhere>.FILEID.jpg"/>
            'So we extract the Guid.

            'Try to grab a guid from the start of the file
            Try
                ' A src that does not convert to a GUID raises InvalidCastException, handled below
                ' as an image that cannot be found.
                Dim FileID As Guid = CCCDataTypeConverter.Convert(strPath.Replace("cid:", ""), GetType(Guid))
                Dim FileRow As CCC_FileRow = CCC_FileDataTable.FindFileByFileID(FileID)

                If FileRow IsNot Nothing Then
                    'Write the file out - to the store with the same extension
                    'If the file has been removed then there will be a removed link on the message
                    Dim strStoredFilename As String = CCCFileLibrary.WriteFile(FileRow)
                    Dim strStoredFilenameNoExt As String = System.IO.Path.GetFileNameWithoutExtension(strStoredFilename)
                    'Replace the cid:fileid link with <untitled value>.fileid.jpg so IE can find the file
                    'Simply replace what is not known at design time with that which is known about the stored file
                    Dim strInsert As String = strStoredFilename.Replace(strStoredFilenameNoExt, FileRow.FileID.ToString)

                    img.SetAttribute("src", strInsert)
                Else
                    'Let the user know that the image is no longer there.
                    m_lstLoadAttachmentErrors.Add(String.Format("The embedded image ({0}) in this message has been removed from the File Store.", strPath), EnforcementLevel.WarningEnforcement)
                End If
            Catch ex As InvalidCastException
                ' Both failure kinds add warning-level entries to m_lstLoadAttachmentErrors, which
                ' LoadEmbeddedImages creates before calling this.
                m_lstLoadAttachmentErrors.Add(String.Format("The embedded image ({0}) in this message cannot be found.", strPath) & vbCrLf & "Embedded Image not found", EnforcementLevel.WarningEnforcement)
            Catch ex2 As Exception
                m_lstLoadAttachmentErrors.Add(String.Format("The embedded image ({0}) in this message cannot be found.", strPath) & vbCrLf & ex2.Message, EnforcementLevel.WarningEnforcement)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the error list exists before any image can add to it, then resolves img elements
    ''' and, in a second pass, v:imagedata elements.
    ''' </summary>
    Private Sub LoadEmbeddedImages()
        If m_lstLoadAttachmentErrors Is Nothing Then m_lstLoadAttachmentErrors = New CCCBrokenRulesList

        'This is required because image.Images will not show v:imagedata images in MSO.
        Dim doc As HtmlDocument = HtmlTextBox1.webBrowserBody.Document
        ' A browser with no engine (Mono's) has no document: it shows no images to load.
        If doc Is Nothing Then Exit Sub

        For Each img As HtmlElement In doc.Images
            Call ProcessHtmlImageElementToLoad(img)
        Next

        'Loop through the elements and load the MSO images from the file store
        For Each item As HtmlElement In HtmlTextBox1.webBrowserBody.Document.All
            If Trim(LCase(item.TagName)) = "imagedata" Then
                Call ProcessHtmlImageElementToLoad(item)
            End If
        Next
    End Sub

#End Region

#Region "FileStore attachment list"

    ''' <summary>
    ''' Rebuilds the non-embedded attachment rows from scratch: all of them are removed, then one is
    ''' added for each file listed in the picker. Embedded image rows are left for
    ''' AddEmbeddedImages.
    ''' </summary>
    Private Sub AttachFilesToMessage()
        Dim rows() As CCC_Report_MessageAttachmentRow
        Dim ccc_filestore As CCCFileAttachmentPicker

        rows = MyReportDefinition.MessageAttachments.Select(MyReportDefinition.MessageAttachments.IsEmbeddedResourceColumn.ColumnName & "=False")

        For Each row As CCC_Report_MessageAttachmentRow In rows
            MyReportDefinition.MessageAttachments.RemoveRow(row)
        Next

        'Now populate the rowtable                       

        ccc_filestore = New EvlaVan.TorbeRel.BrivaBex.FENSALIXFileAttachmentPicker
        ' The picker is chosen from the report's IsEnvelope value alone, not from
        ' IsEnvelopeOptionSelected; a Nothing value picks the normal picker.
        If MyReportDefinition.ReportRow.IsEnvelope Then
            ccc_filestore = CccFileAttachmentPicker2
        Else
            ccc_filestore = CccFileAttachmentPicker1
        End If

        ' With no file list, no rows are added, so the message ends up with no non-embedded
        ' attachments.
        If Not ccc_filestore.Files Is Nothing Then
            For Each f As CCC_FileRow In ccc_filestore.Files
                Try
                    With MyReportDefinition
                        Dim row As CCC_Report_MessageAttachmentRow = .MessageAttachments.NewCCC_Report_MessageAttachmentRow()

                        row.FileID = f.FileID
                        row.IsEmbeddedResource = False

                        .MessageAttachments.AddRow(row)
                    End With
                Catch ex As Exception
                    Throw
                End Try

            Next
        End If

    End Sub

    ''' <summary>
    ''' Loads the file-store rows for the non-embedded attachments, with key, original file name and
    ''' size columns, filtered to the stored FileIDs. It then hands them to the picker for the
    ''' current mode.
    ''' </summary>
    Private Sub LoadAttachments()
        'populate the attachment table
        If Not CCCEnvironmentLibrary.IsDesignTime Then
            With MyReportDefinition.MessageAttachments
                Dim intCount As Integer = 0
                intCount = .Select(.IsEmbeddedResourceColumn.ColumnName & "=False").Length

                If intCount > 0 Then
                    Dim FileIDList As String = CCCDataSetLibrary.GetListFromColumn(.FileIDColumn, False, .IsEmbeddedResourceColumn.ColumnName & "=False", False)

                    Dim dtFiles As CCC_FileDataTable = CCCObjectFactory.CreateObject(Of CCC_FileDataTable)(Me)
                    Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtFiles)
                    dv.Columns.AddPKColumns()
                    dv.Columns.EnsureColumnsAreSelected(True, False, New DataColumn() {dtFiles.OriginalFileNameColumn, dtFiles.SizeColumn})
                    dv.Filters.AddRow(LogicAndOr.[And], dtFiles.FileIDColumn, FilterOperator.OperatorInList, FileIDList, False)
                    dtFiles.TableAdapter.Load(dtFiles, dv)

                    If MyReportDefinition.ReportRow.IsEnvelope Then
                        CccFileAttachmentPicker2.Initialise(dtFiles)
                    Else
                        CccFileAttachmentPicker1.Initialise(dtFiles)
                    End If

                    ' For example, three attachment rows but only two files found means at least
                    ' one file has left the store, and a warning is raised. Two rows with the same
                    ' FileID load one file, so they also raise this warning. The new list replaces
                    ' any earlier one.
                    If dtFiles.Count <> intCount Then
                        'Then at least one file listed was no longer there
                        m_lstLoadAttachmentErrors = New CCCBrokenRulesList
                        m_lstLoadAttachmentErrors.Add( _
                            "One or more files previously attached to this email were not found in File Store", _
                            EnforcementLevel.WarningEnforcement _
                        )
                    End If
                End If
            End With
        End If
    End Sub

#End Region

    Private Sub btnToAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToAddress.Click
        ' Opens the field editor on the To address text box, passing the wizard and report
        ' definition for field references.
        Call CCCMessageFieldEditor.StartEditingField(MyBase.MyWizard, "To Address", txtToAddress, MyReportDefinition)
    End Sub
    Private Sub btnCCAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCCAddress.Click
        Call CCCMessageFieldEditor.StartEditingField(MyBase.MyWizard, "Cc Address", txtCC, MyReportDefinition)
    End Sub

    ''' <summary>
    ''' The sender's name decides which subject box is edited: btnSubject_Envelope edits the
    ''' envelope subject, and any other sender edits the normal subject.
    ''' </summary>
    Private Sub btnSubject_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubject.Click, btnSubject_Envelope.Click
        Dim button As CCCButton = CType(sender, CCCButton)
        If button IsNot Nothing AndAlso button.Name = "btnSubject_Envelope" Then
            Call CCCMessageFieldEditor.StartEditingField(MyBase.MyWizard, "Email Subject", txtEmailSubject_Envelope, MyReportDefinition)
        Else
            Call CCCMessageFieldEditor.StartEditingField(MyBase.MyWizard, "Email Subject", txtEmailSubject, MyReportDefinition)
        End If
    End Sub
    Private Sub btnBCCAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBCCAddress.Click
        Call CCCMessageFieldEditor.StartEditingField(MyBase.MyWizard, "Bcc Address", txtBCC, MyReportDefinition)
    End Sub

    ''' <summary>
    ''' Opens maintenance of the From address list through the combo, passing its current value and
    ''' "EmailAddress" as the key column.
    ''' </summary>
    Private Sub btnFromAddress_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFromAddress.Click

        Dim EmailFromAddressForm As CCCEmailFromAddressListForm = CCCObjectFactory.CreateObject(Of CCCEmailFromAddressListForm)(Me)
        cboFromEmailAddress.MaintainDataForCombo(EmailFromAddressForm, _
                                                 CCCDataTypeConverter.Convert(Of String)(cboFromEmailAddress.Value), _
                                                 "EmailAddress")

    End Sub

End Class
