''' <summary>
''' Collects the font references found in RTF text. For each font-index regex match, the code looks
''' for exactly one run of digits. The value of that run and its position in the full text become a
''' CCCRTFFontReference. Matches with no digit run or with several are skipped. Entries build up
''' across calls until ClearFontReferences runs.
''' </summary>
Public Class CCCRTFFontReferenceList

	Private m_RTFFontReferenceList As New List(Of CCCRTFFontReference)

	Public Sub New()
		ClearFontReferences()
	End Sub

	Public ReadOnly Property FontReferences() As List(Of CCCRTFFontReference)
		Get
			Return m_RTFFontReferenceList
		End Get
	End Property

	Public Sub ClearFontReferences()
		m_RTFFontReferenceList.Clear()
	End Sub

	Public Sub AddFontReferencesFromRTFDoc(ByVal strRTF As String)
		Dim FontReferenceMatches As System.Text.RegularExpressions.MatchCollection = CCCRTFRegExLibrary.FontIndexRegEx.Matches(strRTF)
		For Each FontReferenceMatch As System.Text.RegularExpressions.Match In FontReferenceMatches
			Dim FontIndexText As String = strRTF.Substring(FontReferenceMatch.Index, FontReferenceMatch.Length)
			Dim FontIndexDigitMatches As System.Text.RegularExpressions.MatchCollection = FENSALIXGeneralRegExLibrary.DigitRegEx.Matches(FontIndexText)
			If FontIndexDigitMatches.Count = 1 Then
				' Digit offsets are relative to the matched text, so the match's own index is
				' added to them. A match at 100 with digits at offset 2 records 102.
				Dim FontIndexNumberIndex As Integer = FontIndexDigitMatches(0).Index + FontReferenceMatch.Index
				Try
					Dim intFontIndex As Integer = CType(FontIndexText.Substring(FontIndexDigitMatches(0).Index, FontIndexDigitMatches(0).Length), Integer)
					If (intFontIndex >= 0) Then
						m_RTFFontReferenceList.Add(New CCCRTFFontReference(intFontIndex, FontIndexNumberIndex, FontIndexDigitMatches(0).Length))
					End If
					'Processing for negative indices borks existing tests
				Catch ex As Exception
					'No font index specified in RTF
				End Try
			End If
		Next
	End Sub

End Class
