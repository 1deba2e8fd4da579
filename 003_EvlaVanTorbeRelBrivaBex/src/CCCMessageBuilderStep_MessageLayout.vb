' Provides the wizard step that edits a Teams message, reusing the SMS layout step's controls but
' hiding the SMS text box and showing the Teams box instead. On arrival it reloads the field and
' command lookups and copies the saved recipient and HTML message onto the screen. StoreData
' copies them back, and both cancel and validate call it. Data fields, commands, repeat sections
' and subreport tokens all reach the message through the TeamsMessageSelectedText setter.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCMessageBuilderStep_MessageLayout
    Inherits CCCMessageBuilderStep_SMSLayout

    Public Sub New()
        txtSMSMessage.Visible = False
        txtTeamsMessage.Visible = True
        Me.StepName = "Message Layout"
        Me.StepDescription = "Specify the template and data fields for the Teams message that will be produced"
    End Sub

    ''' <summary>
    ''' The getter returns the plain text currently selected in the Teams box, while the setter
    ''' passes the value to AddPlainText, so reading and then writing the property feeds the
    ''' selection back through AddPlainText.
    ''' </summary>
    Public Property TeamsMessageSelectedText() As String
        Get
            Return txtTeamsMessage.GetSelectedPlainText
        End Get
        Set(ByVal value As String)
            txtTeamsMessage.AddPlainText(value)
        End Set
    End Property

    ''' <summary>
    ''' Runs on every arrival at the step, so fields added to the report definition since the last
    ''' visit show up in the data field combo.
    ''' </summary>
    Private Sub InitialiseDropDownLists()
        btnAddDataField.DropDownContextMenu = UiContextMenu1
        SetStandardFormAppearance(btnAddDataField)

        'load the list of all the available data fields in this projectdefinition
        Dim FieldList() As String = CCCDocumentLibrary.GetListOfFields(Me.MyReportDefinition, True, True)
        Me.cboDataField.Lookup = CCCLookupFactory.GetSimpleLookup("Field", FieldList)

        Dim CommandList() As String = CCCMessageLibrary.GetListOfMessageCommands
        Me.cboCommand.Lookup = CCCLookupFactory.GetSimpleLookup("Command", CommandList)
    End Sub

    Protected Overrides Sub OnWizardArriveAtStep(sender As Object, e As WizardArgs)
        'load the combos with the latest lookup contents
        InitialiseDropDownLists()
        If ShouldMarkToPhoneNumberAsRequired() Then
            If Not lblSMSRecipientField.Font.Style = FontStyle.Bold Then
                lblSMSRecipientField.Font = New Font(GetScaledDefaultFont, FontStyle.Bold)
            End If
        Else
            lblSMSRecipientField.Font = GetScaledDefaultFont()
        End If
        Me.TimerCalculateMinMsgLength.Enabled = False

        'transfer data from the report to the on-screen controls
        With Me.MyReportDefinition.Report(0)

            'only populate the recipient field from the saved data if it is not blank
            If Len(.SMSRecipientText) > 0 Then
                txtToPhoneNumber.Text = .SMSRecipientText
            Else
                ' The guess is made only when moving forward with a blank saved recipient, so
                ' going back never replaces what the user has typed.
                If Me.ToPhoneNumberIsRequired = AutoBoolean.True AndAlso e.Direction = NavigationDirection.Forward Then
                    'going forwards - we should try to guess which column holds the recipient phone number
                    GuessReportColumnHoldingRecipientPhoneNumber()
                End If
            End If

            txtTeamsMessage.Focus()
            txtTeamsMessage.HtmlText = .SMSText
        End With
    End Sub

    Protected Overrides Sub OnWizardCancelStep(sender As Object, e As WizardArgs)
        StoreData()
    End Sub

    Protected Overrides Sub StoreData()
        With Me.MyReportDefinition.ReportRow
            .BrokenRules.Clear()
            ' Doubled, leading and trailing semicolons are removed before saving, so a recipient
            ' list that is stored and reloaded stays clean.
            .SMSRecipientText = ReplaceDuplicateEmailSeparatorText(txtToPhoneNumber.Text, ";"c)
            .SMSText = txtTeamsMessage.HtmlText
        End With
    End Sub

    ''' <summary>
    ''' A single Replace is not enough, because it turns ";;;" into ";;", so the loop repeats until
    ''' no pair is left. Example: "a;;;b;" becomes "a;;b;", then "a;b;", and the end trim gives
    ''' "a;b". An empty string is returned unchanged.
    ''' </summary>
    Protected Overridable Function ReplaceDuplicateEmailSeparatorText(Text As String, Separator As Char) As String
        Dim Pattern As String = Separator & Separator

        If Text.Contains(Pattern) Then
            'clean up any doubled separator
            Do Until Not Text.Contains(Pattern)
                Text = Text.Replace(Pattern, Separator)
            Loop
        End If
        If Text.StartsWith(Separator) Then
            Text = Text.TrimStart(Separator)
        End If
        If Text.EndsWith(Separator) Then
            Text = Text.TrimEnd(Separator)
        End If
        Return Text
    End Function

    Protected Overrides Sub OnWizardValidateStep(sender As Object, e As WizardArgs)
        'save the data from the screen into the report
        StoreData()

        If e.Direction = NavigationDirection.Forward Then
            With Me.MyReportDefinition.ReportRow
                ' When a recipient is required, a blank one is a strict failure; otherwise a blank
                ' one only adds a warning and the step can still be left.
                If Me.ShouldMarkToPhoneNumberAsRequired Then
                    CCCValidationLibrary.ValidateNotBlank(.SMSRecipientText, "Recipient", EnforcementLevel.StrictEnforcement, e.BrokenRules, False)
                Else
                    If CCCBlankLibrary.IsBlank(.SMSRecipientText) Then
                        e.BrokenRules.Add("Recipient is blank, the end user of the message will have to fill in the Recipient field manually in order to send messages", EnforcementLevel.WarningEnforcement)
                    End If
                End If
            End With
            ' Message field checks are added only when the recipient checks raised nothing, so a
            ' missing recipient is reported on its own.
            If e.BrokenRules.IsAllValid Then
                e.BrokenRules.AppendRules(Me.MyReportDefinition.ValidateMessageFields)
            End If
        End If
        ' Set on every validation, whatever the direction, so the saved message is always marked
        ' as HTML.
        Me.MyReportDefinition.Report(0).EmailFormatID = TextFormat.Html
    End Sub

    Protected Overrides Sub AddDataField()
        If Not cboDataField.SelectedValue Is Nothing Then
            Me.TeamsMessageSelectedText = cboDataField.SelectedValue
        End If
    End Sub

    Protected Overrides Sub AddCommand()
        If Not Me.cboCommand.SelectedValue Is Nothing Then
            Me.TeamsMessageSelectedText = Me.cboCommand.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' Each TryCast matches only its own form type, so a closed child form is handled by at most
    ''' one of the two branches.
    ''' </summary>
    Private Sub CCCMessageBuilderStep_MessageLayout_ChildFormClosed(sender As Object, e As CCCFormClosedEventArgs) Handles Me.ChildFormClosed
        Dim AddSectionForm As CCCReportBuilder_DocumentAddRepeatSection = TryCast(sender, CCCReportBuilder_DocumentAddRepeatSection)
        If AddSectionForm IsNot Nothing AndAlso AddSectionForm.DialogResult = DialogResult.OK Then
            'user confirmed that they wanted to add a repeat section of that type
            Me.TeamsMessageSelectedText = CCCDocumentLibrary.GenerateRepeatSectionText(Me.TeamsMessageSelectedText, AddSectionForm.chkPageBreak.Checked, AddSectionForm.SelectedReportColumns)
        End If

        Dim frm As CCCReportBuilder_SubReportList = TryCast(sender, CCCReportBuilder_SubReportList)
        If frm IsNot Nothing Then
            'the subreport list closed
            Me.SubReportListClosed(frm)
        End If
    End Sub

    Private Sub SubReportListClosed(frm As CCCReportBuilder_SubReportList)
        If frm.DialogResult = DialogResult.OK Then
            'add the selected subreport to the body content of the current report
            Dim SubReport As CCC_Report_AllocatedSubReportRow = frm.SelectedSubReport
            If SubReport IsNot Nothing Then
                ' For example, a subreport named Sales is added as the token "<SubReport:Sales>".
                Me.TeamsMessageSelectedText = String.Format("<SubReport:{0}>", SubReport.ReportName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The base step calls this to insert text, and the override sends that text to the Teams box
    ''' instead of the hidden SMS box.
    ''' </summary>
    Public Overrides Sub SetSMSSelectedText(ByVal Text As String)

        Me.TeamsMessageSelectedText = Text

    End Sub

End Class
