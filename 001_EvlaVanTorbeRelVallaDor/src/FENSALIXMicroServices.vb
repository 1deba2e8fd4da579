''' <summary>
''' Keeps one process-wide map from service keys to URLs. Re-adding a key keeps the first URL, and
''' looking up an unknown key throws a business exception.
''' </summary>
Public Class FENSALIXMicroServices
	Public Shared MicroServiceURLs As New Dictionary(Of String, String)

	Public Shared Sub AddMicroServiceURL(Key As String, URL As String)
		If Not MicroServiceURLs.ContainsKey(Key) Then
			MicroServiceURLs.Add(Key, URL)
		End If
	End Sub

	Public Shared Function GetMicroServiceURL(Key As String) As String
		If Not MicroServiceURLs.ContainsKey(Key) Then Throw New FENSALIXBusinessException("Unable to find URL for MicroService key '" & Key & "'")
		Return MicroServiceURLs(Key)
	End Function
End Class
