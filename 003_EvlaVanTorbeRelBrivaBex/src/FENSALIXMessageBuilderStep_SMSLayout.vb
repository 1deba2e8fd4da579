' Provides a wizard step for laying out an SMS: a recipient text box and a message body, both
' saved to the first Report row of the report definition. On arrival it builds the field and
' command lookups, bolds the recipient label when the number is required, and loads saved text,
' guessing a phone column if none is saved. Buttons, a context menu and child forms insert field
' codes, commands, repeat sections and sub-report tags at the current selection. Validate and
' cancel write the text back, and forward validation runs recipient, field and repeat-section
' checks in turn. A one-shot timer recounts the message length after typing pauses.
Imports EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXMessageBuilderStep_SMSLayout
	Inherits FENSALIXBaseWizardStep


	Private m_blnAllowSendMeAnEmailOnErrorCheckBox As Boolean = False
	Private m_blnRestrictedFeaturesMode As Boolean = False
	''' <summary>
	''' Auto leaves the requirement to the report's CanModifyMessageTemplate flag; see
	''' ShouldMarkToPhoneNumberAsRequired.
	''' </summary>
	Private m_ToPhoneNumberIsRequired As TorbeRel.VallaDor.AutoBoolean = VallaDor.AutoBoolean.Auto


#Region "Initialisation"

	Public Sub New()
		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

	''' <summary>
	''' Shadows hides the base Initialise; going through the property runs SetupControls so button
	''' visibility changes at once.
	''' </summary>
	Public Shadows Sub Initialise(ByVal RestrictedFeaturesMode As Boolean)
		Me.RestrictedFeaturesMode = RestrictedFeaturesMode
	End Sub

	Public Shadows Sub Initialise()
		Initialise(False)
	End Sub

	Public Property AllowSendMeAnEmailOnErrorCheckBox() As Boolean
		Get
			Return m_blnAllowSendMeAnEmailOnErrorCheckBox
		End Get
		Set(value As Boolean)
			m_blnAllowSendMeAnEmailOnErrorCheckBox = value
			' Re-applies visibility so the checkbox appears or hides as soon as the flag changes.
			SetupControls()
		End Set
	End Property

	Public Property SendMeAnEmailOnError() As Boolean
		Get
			' While the checkbox is not allowed this reads False whatever its check state, and the
			' setter below discards the value.
			Return m_blnAllowSendMeAnEmailOnErrorCheckBox AndAlso chkSendMeAnEmailOnError.Checked
		End Get
		Set(value As Boolean)
			If m_blnAllowSendMeAnEmailOnErrorCheckBox Then
				chkSendMeAnEmailOnError.Checked = Value
			End If
		End Set
	End Property

	Public Property RestrictedFeaturesMode() As Boolean
		Get
			Return m_blnRestrictedFeaturesMode
		End Get
		Set(value As Boolean)
			m_blnRestrictedFeaturesMode = Value
			SetupControls()
		End Set
	End Property

	Public ReadOnly Property MyWizard() As ICCCMessageWizard
		Get
			Return MyBase.MyWizard
		End Get
	End Property
	Public ReadOnly Property MyReportDefinition() As TorbeRel.VallaDor.CCCReportDataSet
		Get
			Return MyWizard.ReportDefinition
		End Get
	End Property

#End Region

#Region "Add Item Behaviour"

	Public Overridable Sub SetSMSSelectedText(ByVal Text As String)
		SMSSelectedText = Text
	End Sub

	Public Property SMSSelectedText() As String
		Get
			Return Me.txtSMSMessage.SelectedText
		End Get
		Set(ByVal Value As String)
			' Assigning SelectedText puts the text in place of the user's selection, so every
			' insert helper lands where the user is working; focus then returns to the box.
			Me.txtSMSMessage.SelectedText = value
			Me.txtSMSMessage.Focus()
		End Set
	End Property

	Public Property RecipientSelectedText() As String
		Get
			Return Me.txtToPhoneNumber.SelectedText
		End Get
		Set(ByVal Value As String)
			Me.txtToPhoneNumber.SelectedText = value
			Me.txtToPhoneNumber.Focus()
		End Set
	End Property

#End Region

#Region "Text to Phone Number"

	''' <summary>
	''' Indicates whether the PhoneNumber field must be filled in by the user,
	''' and therefore, should be marked as a required field (see ShouldMarkField property)
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ToPhoneNumberIsRequired() As VallaDor.AutoBoolean
		Get
			Return m_ToPhoneNumberIsRequired
		End Get
		Set(value As VallaDor.AutoBoolean)
			m_ToPhoneNumberIsRequired = Value
		End Set
	End Property

	''' <summary>
	''' Indicates whether the PhoneNumber field must be filled in by the user,
	''' and should therefore, be marked as a required field 
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overridable ReadOnly Property ShouldMarkToPhoneNumberAsRequired() As Boolean
		Get
			' True always marks the field; False never does; Auto marks it only when
			' CanModifyMessageTemplate is False or null, because GetValueOrDefault turns null into
			' False.
			Return (m_ToPhoneNumberIsRequired = VallaDor.AutoBoolean.True) OrElse ((m_ToPhoneNumberIsRequired = VallaDor.AutoBoolean.Auto) AndAlso Not MyReportDefinition.ReportRow.CanModifyMessageTemplate.GetValueOrDefault)
		End Get
	End Property

#End Region

	Private Sub SetupControls()
		' Restricted mode hides only the repeat-section button; the other insert buttons stay.
		Me.btnAddSection.Visible = Not m_blnRestrictedFeaturesMode
		Me.chkSendMeAnEmailOnError.Visible = m_blnAllowSendMeAnEmailOnErrorCheckBox
	End Sub

	Private Sub InitialiseDropDownLists()
		btnAddDataField.DropDownContextMenu = UiContextMenu1
		BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(btnAddDataField)

		' The field names listed here feed the data-field lookup, and the same values are inserted
		' as field codes by AddDataField.
		Dim mFields() As String = VallaDor.FENSALIXDocumentLibrary.GetListOfFields(MyReportDefinition, True, True)
		cboDataField.Lookup = VallaDor.FENSALIXLookupFactory.GetSimpleLookup("Field", mFields)
		Dim mCommands() As String = VallaDor.FENSALIXMessageLibrary.GetListOfMessageCommands
		cboCommand.Lookup = VallaDor.FENSALIXLookupFactory.GetSimpleLookup("Command", mCommands)
	End Sub

	Protected Overridable Sub GuessReportColumnHoldingRecipientPhoneNumber()
		' Captions containing "mobile" win; "phone" is tried only when none match. The first hit
		' becomes a field code, e.g. caption "Mobile Phone" gives "<data:Mobile Phone>".
		Dim mResult() As TorbeRel.VallaDor.FENSALIX_Report_ColumnRow = _
				MyReportDefinition.Columns.Select(MyReportDefinition.Columns.CaptionColumn.ColumnName & " Like '%mobile%'")
		If mResult.Length = 0 Then
			mResult = MyReportDefinition.Columns.Select(MyReportDefinition.Columns.CaptionColumn.ColumnName & " Like '%phone%'")
		End If
		If mResult.Length > 0 Then
			txtToPhoneNumber.Text = "<data:" & mResult(0).Caption & ">"
		End If
	End Sub

	Protected Overridable Sub StoreData()
		' Both texts go to the first Report row; nothing is validated here.
		With MyReportDefinition.Report(0)
			.SMSRecipientText = txtToPhoneNumber.Text
			.SMSText = txtSMSMessage.Text
		End With
	End Sub

	Private Sub AddDataContextMenu_CommandClick(ByVal sender As Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick

		' Nothing happens without a selected field. "Add to recipient" inserts into the phone box,
		' while "Add with format" opens a format dialog whose OK event reaches
		' SystemValueFormatForm_OKButton_Clicked.
		If Not cboDataField.SelectedValue Is Nothing Then

			If e.Command Is cmdAddToRecipient Then
				RecipientSelectedText = cboDataField.SelectedValue
			ElseIf e.Command Is cmdAddWithFormat Then

				' Kept in the WithEvents field so its OKButton_Clicked event is handled below.
				m_SystemUserFormatForm = New FENSALIXReportBuilder_SystemValueFormat( _
						FENSALIXDocumentLibrary.GetFieldCodeDataType(MyReportDefinition, True, cboDataField.SelectedValue), _
						cboDataField.SelectedValue, MyReportDefinition)
				OpenChildForm(m_SystemUserFormatForm)
			End If
		End If


	End Sub

	Protected Overridable Sub AddDataField()

		If Not cboDataField.SelectedValue Is Nothing Then
			SetSMSSelectedText(cboDataField.SelectedValue)
		End If

	End Sub

	Private Sub btnAddDataField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDataField.Click
		AddDataField()
	End Sub

	Protected Overridable Sub AddCommand()

		If Not cboCommand.SelectedValue Is Nothing Then
			SetSMSSelectedText(cboCommand.SelectedValue)
		End If

	End Sub

	Private Sub btnAddCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCommand.Click
		AddCommand()
	End Sub

	Private Sub btnAddSection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSection.Click
		AddRepeatSection()
	End Sub

	Protected Overridable Sub AddSubReport()
		' The form is only opened here; its chosen sub-report is inserted later by
		' SubReportListClosed via ChildFormClosed.
		Dim frmReport As FENSALIXReportBuilder_SubReportList = FENSALIXObjectFactory.CreateObject(Of FENSALIXReportBuilder_SubReportList)(Me)
		frmReport.Initialise(MyReportDefinition, Nothing, True, TorbeRel.VallaDor.FENSALIX_Report_AllocatedSubReportDataTable.SubReportFilterType.NoFilter)
		OpenChildForm(frmReport)

	End Sub

	Protected Overridable Sub AddRepeatSection()
		Dim frmText As New FENSALIXReportBuilder_DocumentAddRepeatSection(MyReportDefinition)
		OpenChildForm(frmText)
	End Sub

	Private Sub btnSubReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubReports.Click
		AddSubReport()
	End Sub

	Private Sub SubReportListClosed(ByVal frm As FENSALIXReportBuilder_SubReportList)
		If frm.DialogResult = DialogResult.OK Then
			Dim sr As FENSALIX_Report_AllocatedSubReportRow = frm.SelectedSubReport
			If Not sr Is Nothing Then
				' A report named "Sales" inserts "<SubReport:Sales>" at the selection.
				SetSMSSelectedText(String.Format("<SubReport:{0}>", sr.ReportName))
			End If
		End If
	End Sub

	''' <summary>
	''' The closed child arrives as sender, and each TryCast picks out the form type it handles, so
	''' other children pass through untouched.
	''' </summary>
	Private Sub FENSALIXMessageBuilderStep_SMSLayout_ChildFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.ChildFormClosed
		Dim repeatSectionForm = TryCast(sender, FENSALIXReportBuilder_DocumentAddRepeatSection)
		If repeatSectionForm IsNot Nothing AndAlso repeatSectionForm.DialogResult = DialogResult.OK Then
			' The current selection is handed to GenerateRepeatSectionText and replaced by its
			' result.
			SetSMSSelectedText(FENSALIXDocumentLibrary.GenerateRepeatSectionText(SMSSelectedText, repeatSectionForm.chkPageBreak.Checked, repeatSectionForm.SelectedReportColumns))
		End If
		Dim subReportList = TryCast(sender, FENSALIXReportBuilder_SubReportList)
		If subReportList IsNot Nothing Then
			SubReportListClosed(subReportList)
		End If
	End Sub


	Protected Overrides Sub OnWizardArriveAtStep(ByVal sender As Object, ByVal e As WizardArgs)

		InitialiseDropDownLists()

		'Sets this label to BOLD letters if the ToPhoneNumber is Required
		If ShouldMarkToPhoneNumberAsRequired Then
			' Only builds a new bold font when the label is not already bold; the Else branch
			' restores the default font.
			If lblSMSRecipientField.Font.Style <> Drawing.FontStyle.Bold Then
				lblSMSRecipientField.Font = New Drawing.Font(BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont, Drawing.FontStyle.Bold)
			End If
		Else
			lblSMSRecipientField.Font = BrivaBexStandardAppearanceLibrary.GetScaledDefaultFont
		End If
		' Any pending recount is dropped; the count is computed directly at the end of this
		' method.
		TimerCalculateMinMsgLength.Enabled = False

		With MyReportDefinition.Report(0)

			' Saved recipient text wins. The column guess runs only when nothing is saved, the
			' requirement is Auto, and the user arrived moving forward.
			If Len(.SMSRecipientText) > 0 Then
				txtToPhoneNumber.Text = .SMSRecipientText
			Else
				If ToPhoneNumberIsRequired = VallaDor.AutoBoolean.Auto AndAlso e.Direction = NavigationDirection.Forward Then
					GuessReportColumnHoldingRecipientPhoneNumber()
				End If
			End If

			txtSMSMessage.Text = .SMSText
		End With

		UpdateMinimumTextMessageLength()

	End Sub

	Protected Overrides Sub OnWizardCancelStep(ByVal sender As Object, ByVal e As WizardArgs)
		' Cancelling still stores the edits into the report definition.
		StoreData()
	End Sub

	Protected Overrides Sub OnWizardValidateStep(ByVal sender As Object, ByVal e As WizardArgs)
		StoreData()


		' Moving back only stores; the checks run only when moving forward.
		If e.Direction = NavigationDirection.Forward Then

			'Ensure As data field is supplied
			Dim mReportDefinitionRow As TorbeRel.VallaDor.FENSALIX_ReportRow = MyReportDefinition.ReportRow
			If ShouldMarkToPhoneNumberAsRequired Then
				FENSALIXValidationLibrary.ValidateNotBlank(mReportDefinitionRow.SMSRecipientText, "Recipient", VallaDor.EnforcementLevel.StrictEnforcement, e.BrokenRules, False)
			Else
				If FENSALIXBlankLibrary.IsBlank(mReportDefinitionRow.SMSRecipientText) Then
					' A blank optional recipient adds only a warning-level rule.
					e.BrokenRules.Add("Recipient is blank, the end user of the message will have to fill in the Recipient field manually in order to send messages", VallaDor.EnforcementLevel.WarningEnforcement)
				End If
			End If

			'Also ensure that field codes used in the report match up with the columns defined in the report
			If e.BrokenRules.IsAllValid Then
				e.BrokenRules.AppendRules(MyReportDefinition.ValidateMessageFields)
			End If

			'Validate repeat section
			If e.BrokenRules.IsAllValid Then
				e.BrokenRules.AppendRules(MyReportDefinition.ValidateRepeatSection)
			End If
		End If

	End Sub

	Protected Overrides Sub OnWizardLeaveStep(ByVal sender As Object, ByVal e As CancelWizardArgs)
		MyBase.OnWizardLeaveStep(sender, e)
		' Stops a pending recount from firing after the step is left.
		TimerCalculateMinMsgLength.Enabled = False
	End Sub

#Region "System Field Value"
	Private WithEvents m_SystemUserFormatForm As FENSALIXReportBuilder_SystemValueFormat
	Private m_CustomSystemValue As String = String.Empty
	''' <summary>
	''' With no custom value the raw selected field code is returned; otherwise the format dialog's
	''' formatted text.
	''' </summary>
	Private Function GetSystemValue_Value() As String

		If FENSALIXBlankLibrary.IsBlank(m_CustomSystemValue) Then
			Return CType(cboDataField.SelectedValue, String)
		Else
			Return m_SystemUserFormatForm.TextAfterBeenFormatted
		End If

	End Function

	Private Sub SystemValueFormatForm_OKButton_Clicked() Handles m_SystemUserFormatForm.OKButton_Clicked


		' Set first so GetSystemValue_Value returns the formatted text; if the dialog produced
		' blank text it falls back to the raw field code.
		m_CustomSystemValue = m_SystemUserFormatForm.TextAfterBeenFormatted
		SetSMSSelectedText(GetSystemValue_Value())


	End Sub

#End Region

#Region "Calculate Minimum Text message length"

	Private Sub UpdateMinimumTextMessageLength()

		' The label says data fields are excluded, so the figure is a minimum for the sent
		' message.
		Dim MinLength As Integer = CCCSMSMessageWriter.GetMinimumTextMessageLength(txtSMSMessage.Text)
		lblMinimumTextMessageLength.Text = String.Format("Number of Chars: {0} (Excluding data fields)", MinLength)

	End Sub

	Private Sub TimerCalculateMinMsgLength_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCalculateMinMsgLength.Tick
		' Disabling on the first tick makes the timer one-shot.
		TimerCalculateMinMsgLength.Enabled = False
		UpdateMinimumTextMessageLength()
	End Sub


	Private Sub txtSMSMessage_PlainTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSMSMessage.PlainTextChanged
		UpdateMinimumTextMessageLengthDelay()
	End Sub

	Private Sub UpdateMinimumTextMessageLengthDelay()
		' Turning the timer off then on restarts its interval, so the recount runs once after
		' typing pauses for one interval rather than on every keystroke.
		TimerCalculateMinMsgLength.Enabled = False
		TimerCalculateMinMsgLength.Enabled = True
	End Sub
#End Region

End Class
