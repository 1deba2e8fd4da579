Option Strict On
Option Explicit On


''' <summary>
''' Base for XML-family parsers. Tags are delimited by &amp;lt; and &amp;gt;, because literal &lt;
''' and &gt; would be markup.
''' </summary>
Public MustInherit Class FENSALIXDocumentXMLParser : Inherits FENSALIXDocumentParser
	Public Overrides Function GetNewLineSeparator() As String()
		' Holds a single empty string, so no marker the writer compares against it ever matches.
		Return New String() {""}
	End Function

	Public Overrides Function GetPageSeparator() As String
		Return ""
	End Function

	Public Overrides Function GetSectionSeparator() As String
		Return ""
	End Function

	'Format Specific image data
	Public Overrides Function FormatImage(ByVal ImageData() As Byte, ByVal Width As Integer, ByVal Height As Integer) As String
		Return ""
	End Function

	Public Overrides Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
		'For storing a word document in the database, nothing extra is required: seems to work.
		Return New FENSALIXStringLocation(DocText, 0, Len(DocText) - 1)
	End Function

	Public Overrides Function RemoveInitialNewLine(ByVal str As String) As String
		Return str
	End Function

	#Region " TagEnd property "
	Public Overrides ReadOnly Property TagEnd() As String
	    Get
	        Return "&gt;"
	    End Get
	End Property
	#End Region

	#Region " TagStart property "
	Public Overrides ReadOnly Property TagStart() As String
	    Get
	        Return "&lt;"
	    End Get
	End Property
	#End Region

	Public Overrides Function CleanTag(ByVal Tag As String) As String
		' First jobs to remove all the funny bits that find themselves in the XML 
		Tag = CCCXMLRegExLibrary.XMLTextRegEx.Replace(Tag, "")


		Tag = Tag.Replace(vbCr, "")
		Tag = Tag.Replace(vbLf, "")
		Return MyBase.CleanTag(Tag)

	End Function

	Public Overrides Function GetTagFormatting(ByVal Tag As String, ByVal blnIgnoreTabsAndCRLF As Boolean) As String
		'Format Class used to append formatting text onto tag objects
		Dim MatchMatch As System.Text.RegularExpressions.Match
		Dim MatchesCollection As System.Text.RegularExpressions.MatchCollection
		Dim sbFormatting As New Text.StringBuilder
		'Extract XML formatting out of tag
		MatchesCollection = CCCXMLRegExLibrary.XMLTextRegEx.Matches(Tag)
		For Each MatchMatch In MatchesCollection
			' When True, CR, LF, CRLF and tab matches are dropped and all other formatting is
			' kept.
			If blnIgnoreTabsAndCRLF Then
				'Backwards compatibility mode - Pre ticket 93
				Select Case MatchMatch.Value
					Case vbCr, vbLf, vbCrLf, vbTab
					Case Else
						sbFormatting.Append(MatchMatch.Value)
				End Select
			Else
				sbFormatting.Append(MatchMatch.Value)
			End If
		Next
		Return sbFormatting.ToString()

	End Function

	Public Overrides Function FixValueFormatting(ByVal ValueText As String) As String
		' & must be escaped first, or the & in &lt; and &gt; would be escaped again. For example
		' "a<b" becomes "a&lt;b".
		ValueText = ValueText.Replace("&", "&amp;")
		ValueText = ValueText.Replace("<", "&lt;")
		ValueText = ValueText.Replace(">", "&gt;")
		Return MyBase.FixValueFormatting(ValueText)
	End Function
End Class
