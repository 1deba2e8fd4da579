''' <summary>
''' Renders the A tag as HTML. A closing tag gives "&lt;/A&gt;". Otherwise the opening tag takes
''' HREF and TITLE from the tag's attributes, each HTML-encoded before being placed inside quotes.
''' </summary>
Public Class CCCHyperLinkCAFTag
	Inherits CCCbaseCAFTagProcessor

	Protected Overrides ReadOnly Property CAFTagExpectedName As String
		Get
			Return "A"
		End Get
	End Property

	Protected Overrides ReadOnly Property CAFTagHasClosingTag As Boolean
		Get
			Return True
		End Get
	End Property

	Protected Overrides Function GetHTMLForCAFTagCore() As String

		If CAFTag.IsClosingTag Then

			Return "</A>"

		Else

			Return String.Format("<A HREF=""{0}"" TITLE=""{1}"">", System.Net.WebUtility.HtmlEncode(Convert.ToString(CAFTag("HREF"))), System.Net.WebUtility.HtmlEncode(Convert.ToString(CAFTag("TITLE"))))

		End If

	End Function

End Class
