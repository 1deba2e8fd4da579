Option Strict On
Option Explicit On
Imports EvlaVan.TorbeRel.VallaDor.Enums
''' <summary>
''' This class extend to the basic documnent combiner and overrides Range Text and Header to give XML Document type
''' </summary>
''' <remarks>
''' Ticket 352
''' </remarks>
Public Class FENSALIXDocumentXMLTextCombiner : Inherits FENSALIXBaseDocumentCombiner


	''' <summary>
	''' Combines documents as Word 2003 XML.
	''' </summary>
	Public Overrides Function GetDocumentType() As TextFormat
		Return TextFormat.XML
	End Function

	''' <summary>
	''' Closes the body and wordDocument elements that GetHeader leaves open; the two must stay
	''' paired.
	''' </summary>
	Public Overrides Function GetFooter() As String
		Return vbCrLf & "</w:body></w:wordDocument>"
	End Function

	''' <summary>
	''' Ends with an open &lt;w:body&gt;, so that each combined body is placed inside it.
	''' </summary>
	Public Overrides Function GetHeader() As String
		Dim strHeader As New Text.StringBuilder
		strHeader.AppendLine("<?xml version=""1.0"" encoding=""UTF-8"" standalone=""yes""?>")
		strHeader.AppendLine("<?mso-application progid=""Word.Document""?>")
		strHeader.AppendLine("<w:wordDocument xmlns:w=""http://schemas.microsoft.com/office/word/2003/wordml"" ")
		strHeader.AppendLine("xmlns:v=""urn:schemas-microsoft-com:vml"" xmlns:w10=""urn:schemas-microsoft-com:office:word"" ")
		strHeader.AppendLine("xmlns:sl=""http://schemas.microsoft.com/schemaLibrary/2003/core"" xmlns:aml=""http://schemas.microsoft.com/aml/2001/core"" ")
		strHeader.AppendLine("xmlns:wx=""http://schemas.microsoft.com/office/word/2003/auxHint"" xmlns:o=""urn:schemas-microsoft-com:office:office"" ")
		strHeader.AppendLine("xmlns:dt=""uuid:C2F41010-65B3-11d1-A29F-00AA00C14882"" xmlns:wsp=""http://schemas.microsoft.com/office/word/2003/wordml/sp2"" ")
		strHeader.AppendLine("w:macrosPresent=""no"" w:embeddedObjPresent=""no"" w:ocxPresent=""no"" xml:space=""preserve"">")

		strHeader.AppendLine("<w:docPr>")
		strHeader.AppendLine("<w:view w:val=""print""/>")
		strHeader.AppendLine("<w:zoom w:percent=""100""/><w:attachedTemplate w:val=""""/><w:defaultTabStop w:val=""720""/>")
		strHeader.AppendLine("<w:punctuationKerning/><w:characterSpacingControl w:val=""DontCompress""/><w:optimizeForBrowser/><w:validateAgainstSchema/>")
		strHeader.AppendLine("<w:saveInvalidXML w:val=""off""/><w:ignoreMixedContent w:val=""off""/><w:alwaysShowPlaceholderText w:val=""off""/>")
		strHeader.AppendLine("<w:compat><w:breakWrappedTables/><w:snapToGridInCell/><w:wrapTextWithPunct/><w:useAsianBreakRules/><w:dontGrowAutofit/></w:compat>")
		strHeader.AppendLine("<wsp:rsids><wsp:rsidRoot wsp:val=""000C2462""/><wsp:rsid wsp:val=""000C2462""/><wsp:rsid wsp:val=""00250286""/><wsp:rsid wsp:val=""00475C22""/><wsp:rsid wsp:val=""00B5187B""/><wsp:rsid wsp:val=""00BF6F3D""/><wsp:rsid wsp:val=""00C01928""/><wsp:rsid wsp:val=""00D71C33""/><wsp:rsid wsp:val=""00DE5271""/><wsp:rsid wsp:val=""00EB25B9""/></wsp:rsids>")
		strHeader.AppendLine("</w:docPr>")
		strHeader.AppendLine("<w:body>")
		Return strHeader.ToString
	End Function

	''' <summary>
	''' A page break inside the body, the same text the Word XML parser uses as its page separator.
	''' </summary>
	Public Overrides Function GetSectionBreak() As String
		Return "<w:br w:type=""page""/>"
	End Function
	''' <summary>
	''' Overridable function as needed to extract the Body from an existent Word xml doc rather the a generated one
	''' </summary>
	''' <param name="BodyText"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Protected Overrides Function GetCustomisedBodyText(ByVal BodyText As String) As String
		' Each source is already a full Word XML document, so only its body content is kept for
		' combining.
		Return ExtractBodyText(BodyText)
	End Function

	Private Function ExtractBodyText(ByVal BodyText As String) As String
		' Extraction needs exactly one opening and one closing body match. With none, or with
		' several, the whole text is returned unchanged.
		Dim BodyMatches As System.Text.RegularExpressions.MatchCollection = CCCXMLRegExLibrary.OpeningBODYTagRegEx.Matches(BodyText)
		Dim EndBodyMatches As System.Text.RegularExpressions.MatchCollection = CCCXMLRegExLibrary.ClosingBODYTagRegEx.Matches(BodyText)

		'Nested Word XML docs (with a <w:body> within a <w:body>) not supported
		'All documents loaded from FENSALIX do not contain a <w:body> element
		'Those that do should be related to nested documents
		'Currently if you try to nest documents you end up supporting them as families
		'This is the later equivalent of these reg exes returning many results in a nested doc
		If BodyMatches.Count = 1 AndAlso EndBodyMatches.Count = 1 Then
			' For "<w:body>abc</w:body>", FromStart is 8 and FromEnd is 10, which returns "abc".
			Dim FromStart As Integer = BodyMatches(0).Index + BodyMatches(0).Length
			Dim FromEnd As Integer = EndBodyMatches(0).Index - 1

			' For an empty body such as "<w:body></w:body>", FromStart is 8 and FromEnd is 7.
			If FromStart > FromEnd Then
				'No info in here
				Return ""
			End If

			Return BodyText.Substring(FromStart, FromEnd - FromStart + 1)
		Else
			' The body tag was not found extract all the document
			Return BodyText
		End If


	End Function

End Class
