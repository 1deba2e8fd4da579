Option Strict On
Option Explicit On

''' <summary>
''' Inherits the XML escaping of &amp;, &lt; and &gt;. Page and section separators are plain line
''' breaks.
''' </summary>
Public Class FENSALIXDocumentHTMLTextParser : Inherits FENSALIXDocumentXMLParser
	Public Overrides Function FormatImage(ByVal ImageData() As Byte, ByVal Width As Integer, ByVal Height As Integer) As String
		' Images are resized, then embedded inline as a base64 data URI.
		ImageData = ResizeImageIfNeeded(ImageData, Width, Height)
		Return String.Format("<IMG src='data:image/jpg;base64,{0}'>", Convert.ToBase64String(ImageData))
	End Function

	''' <summary>
	''' Any of these break forms is treated as a line break.
	''' </summary>
	Public Overrides Function GetNewLineSeparator() As String()
		Return New String() {"<br>", "<br />", "<br/>"}
	End Function

	Public Overrides Function GetPageSeparator() As String
		Return "<br>"
	End Function

	Public Overrides Function GetSectionSeparator() As String
		Return "<br>"
	End Function

	Public Overrides Function RemoveInitialNewLine(ByVal str As String) As String
		'HTML ignores multiple newlines - so dont need to keep the code dropping the prepending lf/cr
		'Don't want to get rid of invisible newline/font tags - e.g. Saveline subreports

		Return str
	End Function

	Public Overrides Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
		'This is an HTML document. So the 'body' portion will be contained by the <BODY></BODY> tags
		Dim BodyMatches As Text.RegularExpressions.MatchCollection = CCCHTMLRegExLibrary.OpeningBODYTagRegEx.Matches(DocText)
		Dim EndBodyMatches As Text.RegularExpressions.MatchCollection = CCCHTMLRegExLibrary.ClosingBODYTagRegEx.Matches(DocText)

		' Needs exactly one <body> and one </body>, in that order. The range excludes both tags.
		FENSALIXCheck.CheckCondition(BodyMatches.Count = 1, "This does not appear to be an HTML document, Could not find the <BODY> tag")
		FENSALIXCheck.CheckCondition(EndBodyMatches.Count = 1, "This does not appear to be an HTML document, Could not find the </BODY> tag")

		FENSALIXCheck.CheckCondition(BodyMatches(0).Index < EndBodyMatches(0).Index, "This does not appear to be an HTML document, <body> and </body> tags not in correct order")
		Return New FENSALIXStringLocation(DocText, BodyMatches(0).Index + BodyMatches(0).Length, EndBodyMatches(0).Index - 1)
	End Function

	Public Overrides Function FixValueFormatting(ByVal ValueText As String) As String
		Dim strRet As String = MyBase.FixValueFormatting(ValueText)
		'Need to handle standalone LFs in HTML as these are treated as whitespace - replace pairs of LF and CR, and standalone LFs, w/ break
		'Clearing preceeeding/suffixed CRs for each LF unecessary - as these are suppressed
		strRet = strRet.Replace(vbCrLf, "<br />")
		strRet = strRet.Replace(vbLf, "<br />")
		Return strRet
	End Function
End Class
