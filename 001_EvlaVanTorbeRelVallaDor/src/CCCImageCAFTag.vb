''' <summary>
''' Renders the IMG tag as a single HTML element with no closing tag. It takes SRC and ALT from the
''' tag's attributes and HTML-encodes each before placing it inside quotes.
''' </summary>
Public Class CCCImageCAFTag
	Inherits CCCbaseCAFTagProcessor

	Protected Overrides ReadOnly Property CAFTagExpectedName As String
		Get
			Return "IMG"
		End Get
	End Property

	Protected Overrides ReadOnly Property CAFTagHasClosingTag As Boolean
		Get
			Return False
		End Get
	End Property

	Protected Overrides Function GetHTMLForCAFTagCore() As String

		Return String.Format("<IMG SRC=""{0}"" ALT=""{1}"">", System.Net.WebUtility.HtmlEncode(Convert.ToString(CAFTag("SRC"))), System.Net.WebUtility.HtmlEncode(Convert.ToString(CAFTag("ALT"))))

	End Function

End Class
