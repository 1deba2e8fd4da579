' Parser settings for Word XML text. A new line is recognised as any of three w:br forms, page and
' section breaks are both written as a page-type w:br, and images produce no output. The
' repeatable region is the text between <w:body> and </w:body>.
Option Strict On
Option Explicit On

Public Class FENSALIXDocumentXMLDocTextParser : Inherits FENSALIXDocumentXMLParser
	Public Overrides Function FormatImage(ByVal ImageData() As Byte, ByVal Width As Integer, ByVal Height As Integer) As String
		Return ""
	End Function

	Public Overrides Function GetNewLineSeparator() As String()
		Return New String() {"<w:br w:type=""text-wrapping""/>", "<w:br/>", "<w:br />"}
	End Function

	Public Overrides Function GetPageSeparator() As String
		Return "<w:br w:type=""page""/>"
	End Function

	Public Overrides Function GetSectionSeparator() As String
		Return "<w:br w:type=""page""/>"
	End Function

	Public Overrides Function GetRepeatableTextFromDoc(ByVal DocText As String) As FENSALIXStringLocation
		Dim TextLocation As FENSALIXStringLocation
		Dim StartPos As Integer
		Dim EndPos As Integer

		StartPos = DocText.IndexOf("<w:body>")
		If StartPos >= 0 Then
			StartPos = StartPos + Len("<w:body>")
			' Only the first <w:body> and the first </w:body> are used. EndPos is the last
			' character before the closing tag.
			EndPos = DocText.IndexOf("</w:body>") - 1
			TextLocation = New FENSALIXStringLocation(DocText, StartPos, EndPos)
			Return TextLocation
		Else
			Throw New FENSALIXTechnicalException("Could not find main body of document, the document does not appear to be a Word XML document.")
		End If
	End Function

End Class
