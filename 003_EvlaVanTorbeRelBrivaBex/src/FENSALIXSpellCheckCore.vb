''' <summary>
''' Moves text between a source control and FENSALIXSpelling. Hosts can override the caption, the
''' text read and the text write-back through the Get and Set events.
''' </summary>
Public Class FENSALIXSpellCheckCore
	''' <summary>
	''' Used only to find the parent form for the spell checker and the message boxes.
	''' </summary>
	Private m_Owner As System.Windows.Forms.Control = Nothing
	''' <summary>
	''' Declared WithEvents so the SpellCheckingComplete handler below can write the corrected text
	''' back to the source.
	''' </summary>
	Private WithEvents m_SpellChecker As FENSALIXSpelling = Nothing
	Public ReadOnly Property InternalSpellChecker() As FENSALIXSpelling
		Get
			Return m_SpellChecker
		End Get
	End Property

	''' <summary>
	''' Recomputed on every read, not cached: the source-type default is passed to any
	''' GetSpellCheckFieldCaption handler, then trimmed, and Nothing or DBNull becomes an empty
	''' string.
	''' </summary>
	Public ReadOnly Property SpellCheckFieldCaption() As String
		Get
			Return TorbeRel.VallaDor.FENSALIXBlankLibrary.NoBlank(OnGetSpellCheckFieldCaption(m_SpellCheckSource), "") 'Thusly if the referenced paramenter is nothing or DBNull then "" will be returned, otherwise the Text formatting will be returned.
		End Get
	End Property

	Private m_SpellCheckSource As System.Windows.Forms.Control = Nothing
	Public Property SpellCheckSource As System.Windows.Forms.Control
		Get
			Return m_SpellCheckSource
		End Get
		Set(value As System.Windows.Forms.Control)
			' Raising PropertyChanged lets an owning FENSALIXSpellCheckButton re-evaluate its
			' enabled state and tooltip for the new source.
			m_SpellCheckSource = value
			OnPropertyChanged()
		End Set
	End Property

	Private m_strSpellCheckDictionary As String = Nothing
	Public Property SpellCheckDictionary() As String
		Get
			Return m_strSpellCheckDictionary
		End Get
		Set(value As String)
			m_strSpellCheckDictionary = value
			' The value goes straight into the checker's dictionary, so a change takes effect on
			' the next spell check.
			m_SpellChecker.Dictionary.DictionaryFile = value
			OnPropertyChanged()
		End Set
	End Property

	Public Sub New(Owner As System.Windows.Forms.Control)
		m_Owner = Owner
		m_SpellCheckSource = Nothing
		m_SpellChecker = New FENSALIXSpelling()

		' The field is still Nothing here, so the checker has no dictionary file until
		' SpellCheckDictionary is assigned.
		m_SpellChecker.Dictionary.DictionaryFile = m_strSpellCheckDictionary
	End Sub

	Public Event PropertyChanged(sender As Object, e As EventArgs)
	Protected Overridable Sub OnPropertyChanged()
		RaiseEvent PropertyChanged(Me, New EventArgs())
	End Sub

	''' <summary>
	''' The default caption is put into the event args before the event fires, so a handler can
	''' keep, replace or clear it. For example, a handler setting "  Notes " yields "Notes", and one
	''' setting Nothing yields "".
	''' </summary>
	Protected Overridable Function OnGetSpellCheckFieldCaption(SourceControl As System.Windows.Forms.Control) As String
		Dim e As New FENSALIXSpellCheckGetSpellCheckFieldCaptionEventArgs(SourceControl) _
			With {.Caption = TryGetSpellCheckFieldCaptionFromSourceControl(SourceControl)}
		RaiseEvent GetSpellCheckFieldCaption(Me, e)

		If e.Caption Is Nothing Then
			Return ""
		Else
			Return e.Caption.Trim()
		End If
	End Function
	Public Event GetSpellCheckFieldCaption(sender As Object, e As FENSALIXSpellCheckGetSpellCheckFieldCaptionEventArgs)

	''' <summary>
	''' Follows the same pattern as the caption: GetTextFromSource handlers receive the type-based
	''' default, and the result is trimmed, with Nothing becoming "". For RichTextBox and
	''' FENSALIXRichTextEditorControl sources the default is RTF markup, and for HTMLEditBox it is
	''' HTML.
	''' </summary>
	Protected Overridable Function OnGetTextFromSource(SourceControl As System.Windows.Forms.Control) As String
		Dim e As New FENSALIXSpellCheckGetTextFromSourceEventArgs(SourceControl) _
			With {.TextToSpellCheck = TryGetTextToSpellCheckFromSourceControl(SourceControl)}
		RaiseEvent GetTextFromSource(Me, e)

		If e.TextToSpellCheck Is Nothing Then
			Return ""
		Else
			Return e.TextToSpellCheck.Trim()
		End If
	End Function
	Public Event GetTextFromSource(sender As Object, e As FENSALIXSpellCheckGetTextFromSourceEventArgs)

	''' <summary>
	''' Handled starts as False. A SetTextInSource handler that sets it to True takes over the
	''' write-back entirely. A handler that only changes e.Text still has that text written by the
	''' type-based default.
	''' </summary>
	Protected Overridable Sub OnSetTextInSource(SourceControl As System.Windows.Forms.Control, strText As String)
		Dim e As New FENSALIXSpellCheckSetTextToSourceEventArgs(SourceControl) _
			With {.Text = strText, .Handled = False}

		RaiseEvent SetTextInSource(Me, e)
		If e.Handled = False Then
			TryToSetTextInSourceControl(SourceControl, e.Text)
		End If
	End Sub
	Public Event SetTextInSource(sender As Object, e As FENSALIXSpellCheckSetTextToSourceEventArgs)

	''' <summary>
	''' Returns True when the user chooses Yes to truncate; the owner's form, when there is one, is
	''' the parent of the question.
	''' </summary>
	Private Function ShowTextWillBeTruncatedMessage() As Boolean
		Dim frmParent As System.Windows.Forms.Form = Nothing
		If m_Owner IsNot Nothing Then frmParent = m_Owner.FindForm()
		Return FENSALIXMessagePresentation.ShowAskQuestion("The result of the spell checking is tool long for the field and will be truncated. Continue? Choose Yes to truncate the text or No to cancel the spell check and leave the text unchanged", "Text too long for field", frmParent, m_Owner)
	End Function

	''' <summary>
	''' Value is ByRef so the caller writes the possibly shortened text, and a MaxLength of zero or
	''' less means unconstrained. For example, MaxLength 10 with a 14-character Value asks the user.
	''' Yes cuts Value with TruncateText and returns True; No returns False, so the caller writes
	''' nothing.
	''' </summary>
	Private Function TruncateTextIfNecessary(ByRef Value As String, MaxLength As Integer) As Boolean
		If (MaxLength > 0) AndAlso (Len(Value) > MaxLength) Then
			If ShowTextWillBeTruncatedMessage() = True Then
				Value = TorbeRel.VallaDor.CCCStringLibrary.TruncateText(MaxLength, Value, False)
				Return True
			Else
				Return False
			End If
		End If
		Return True 'Thusly 'If the max length is not constrained or the length of the text is less than the max length, then true is returned
	End Function

	Protected Overridable Sub SetResultText_FENSALIXField(Control As FENSALIXField, Value As String)
		' Nothing is written when the user declines truncation, so the field keeps its current
		' value.
		If TruncateTextIfNecessary(Value, Control.MaxTextLength) Then
			Control.Value = Value
		End If
	End Sub

	Protected Overridable Sub SetResultText_JanusEditBox(Control As Janus.Windows.GridEX.EditControls.EditBox, Value As String)
		If TruncateTextIfNecessary(Value, Control.MaxLength) Then
			Control.Text = Value
		End If
	End Sub

	''' <summary>
	''' The length compared against MaxLength is that of the plain text the RTF markup displays.
	''' </summary>
	Protected Overridable Sub SetResultText_RichTextBox(Control As System.Windows.Forms.RichTextBox, Value As String)
		' A throwaway RichTextBox turns the RTF into its displayed text, so MaxLength is compared
		' with characters rather than markup.
		Using rtbResult As New System.Windows.Forms.RichTextBox()
			rtbResult.Rtf = Value
			Dim strPlainText As String = rtbResult.Text
			Dim intOriginalLength As Integer = strPlainText.Length
			If TruncateTextIfNecessary(strPlainText, Control.MaxLength) Then
				' Truncation shortened only the plain text, so the cut-off tail is deleted inside
				' the temporary box to keep the remaining formatting. For example, if 100 of 120
				' characters remain, characters 100 to 119 are selected and removed, and the
				' remaining RTF is copied to the control.
				If Len(strPlainText) < intOriginalLength Then
					rtbResult.Select(Len(strPlainText), intOriginalLength - Len(strPlainText))
					rtbResult.SelectedText = ""
				End If
				Control.Rtf = rtbResult.Rtf
			End If
		End Using
	End Sub

	''' <summary>
	''' No length limit is checked for this editor; the result replaces its HTML as it is.
	''' </summary>
	Protected Overridable Sub SetResultText_HTMLEditBox(Control As HTMLEditBox, Value As String)
		Control.HtmlText = Value
	End Sub

	''' <summary>
	''' No length limit is checked here either; the result RTF is assigned directly.
	''' </summary>
	Protected Overridable Sub SetResultText_FENSALIXRichTextEditorControl(Control As FENSALIXRichTextEditorControl, Value As String)
		Control.Rtf = Value
	End Sub

	''' <summary>
	''' The type tests run in this order and the first match wins. A Nothing source, or a source of
	''' any other type, is left untouched, so such sources need a SetTextInSource handler to receive
	''' the result.
	''' </summary>
	Private Sub TryToSetTextInSourceControl(SourceControl As System.Windows.Forms.Control, strText As String)
		If SourceControl IsNot Nothing Then
			If TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXField)) Then
				SetResultText_FENSALIXField(DirectCast(SourceControl, FENSALIXField), strText)
			ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(Janus.Windows.GridEX.EditControls.EditBox)) Then
				SetResultText_JanusEditBox(DirectCast(SourceControl, Janus.Windows.GridEX.EditControls.EditBox), strText)
			ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(System.Windows.Forms.RichTextBox)) Then
				SetResultText_RichTextBox(DirectCast(SourceControl, System.Windows.Forms.RichTextBox), strText)
			ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(HTMLEditBox)) Then
				SetResultText_HTMLEditBox(DirectCast(SourceControl, HTMLEditBox), strText)
			ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXRichTextEditorControl)) Then
				SetResultText_FENSALIXRichTextEditorControl(DirectCast(SourceControl, FENSALIXRichTextEditorControl), strText)
			End If
		End If
	End Sub

	'Determine the text to spell check based on the type of this control
	Private Function TryGetTextToSpellCheckFromSourceControl(SourceControl As System.Windows.Forms.Control) As String
		' Returning Nothing here, and for unsupported types, leaves the text to a
		' GetTextFromSource handler; a FENSALIXField with no value gives "" instead.
		If SourceControl Is Nothing Then
			Return Nothing
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXField)) Then
			If DirectCast(SourceControl, FENSALIXField).Value Is Nothing Then Return ""
			Return DirectCast(SourceControl, FENSALIXField).Value.ToString()
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(Janus.Windows.GridEX.EditControls.EditBox)) Then
			Return DirectCast(SourceControl, Janus.Windows.GridEX.EditControls.EditBox).Text
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(System.Windows.Forms.RichTextBox)) Then
			Return DirectCast(SourceControl, System.Windows.Forms.RichTextBox).Rtf
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(HTMLEditBox)) Then
			Return DirectCast(SourceControl, HTMLEditBox).HtmlText
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXRichTextEditorControl)) Then
			Return DirectCast(SourceControl, FENSALIXRichTextEditorControl).Rtf
		Else
			Return Nothing
		End If
	End Function

	'Determine the field caption to use with spell check from the source control
	Private Function TryGetSpellCheckFieldCaptionFromSourceControl(SourceControl As System.Windows.Forms.Control) As String
		If SourceControl Is Nothing Then
			Return Nothing
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXField)) Then
			' Only FENSALIXField supplies a real caption; the other supported types fall back to
			' the control's Name.
			Return DirectCast(SourceControl, FENSALIXField).GetCaption()
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(Janus.Windows.GridEX.EditControls.EditBox)) Then
			Return DirectCast(SourceControl, Janus.Windows.GridEX.EditControls.EditBox).Name
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(System.Windows.Forms.RichTextBox)) Then
			Return DirectCast(SourceControl, System.Windows.Forms.RichTextBox).Name
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(HTMLEditBox)) Then
			Return DirectCast(SourceControl, HTMLEditBox).Name
		ElseIf TorbeRel.VallaDor.FENSALIXTypeLibrary.IsSameOrInheritedFrom(SourceControl.GetType, GetType(FENSALIXRichTextEditorControl)) Then
			Return DirectCast(SourceControl, FENSALIXRichTextEditorControl).Name
		Else
			Return Nothing
		End If
	End Function

	''' <summary>
	''' Both outcomes are shown as a fading information message, parented to the owner's form when
	''' there is one.
	''' </summary>
	Public Overridable Sub DisplaySpellCheckCompleteMessage(IsComplete As Boolean)

		Dim strMessage As String
		If IsComplete = True Then
			strMessage = "Spell check complete"
		Else
			strMessage = "Spell check finished but not complete"
		End If

		'Display the summary message to the user
		Dim frmParentForm As System.Windows.Forms.Form = Nothing
		If m_Owner IsNot Nothing Then frmParentForm = m_Owner.FindForm()
		BrivaBex.FENSALIXMessagePresentation.ShowMessage(strMessage, "Spell Checker", frmParentForm, m_Owner, MessageIconType.InfoMessage, MessageType.FadingMessage)
	End Sub

	''' <summary>
	''' Does nothing without a source. Otherwise the source text goes to the checker, and SpellCheck
	''' runs with the owner's form as a CCCbaseForm, or Nothing when the form is not one.
	''' </summary>
	Public Sub InitiateSpellChecking()
		If m_SpellCheckSource IsNot Nothing Then
			m_SpellChecker.Text = TorbeRel.VallaDor.FENSALIXBlankLibrary.NoBlank(OnGetTextFromSource(m_SpellCheckSource), "") 'Thusly if the referenced paramenter is nothing or DBNull then "" will be returned, otherwise the Text formatting will be returned.
			' When SpellCheck itself returns SpellingOK, the completion message is shown here; the
			' corrected text is written back only by the SpellCheckingComplete handler.
			If m_SpellChecker.SpellCheck(TryCast(m_Owner.FindForm(), CCCbaseForm)) = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.SpellingOK Then
				DisplaySpellCheckCompleteMessage(True)
			End If
		End If
	End Sub

	Public Sub m_SpellChecker_SpellCheckingComplete(sender As Object, e As FENSALIXSpellingCompleteEventArgs) Handles m_SpellChecker.SpellCheckingComplete
		Dim eStatus As FENSALIXSpelling.FENSALIXSpellCheckStatusEnum = m_SpellChecker.Status
		If eStatus = FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.SpellingOK Then
			' Only a SpellingOK result is written back, through OnSetTextInSource so that host
			' handlers can intercept it.
			OnSetTextInSource(m_SpellCheckSource, m_SpellChecker.Text)
		End If
		' A cancelled check shows no message and, since it failed the status test above, writes
		' nothing back.
		If eStatus <> FENSALIXSpelling.FENSALIXSpellCheckStatusEnum.Cancelled Then
			DisplaySpellCheckCompleteMessage(e.IsComplete)
		End If
	End Sub
End Class

''' <summary>
''' Carries the source control to GetTextFromSource handlers. TextToSpellCheck starts as "", but
''' OnGetTextFromSource overwrites it at once with the type-based default, which can be Nothing.
''' </summary>
Public Class FENSALIXSpellCheckGetTextFromSourceEventArgs
	Inherits EventArgs

	Private m_SourceControl As System.Windows.Forms.Control = Nothing
	Public Sub New(SourceControl As System.Windows.Forms.Control)
		m_SourceControl = SourceControl
		m_TextToSpellCheck = ""
	End Sub

	Public ReadOnly Property SourceControl As System.Windows.Forms.Control
		Get
			Return m_SourceControl
		End Get
	End Property

	Private m_TextToSpellCheck As String
	Public Property TextToSpellCheck As String
		Get
			Return m_TextToSpellCheck
		End Get
		Set(value As String)
			m_TextToSpellCheck = value
		End Set
	End Property
End Class
