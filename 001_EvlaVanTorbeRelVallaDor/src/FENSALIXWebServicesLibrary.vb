' Posts a string to a web address and parses the reply as XML. A shared flag remembers across
' calls whether the proxy has failed. The first WebException whose message mentions "proxy" sets
' the flag and retries once without a proxy, and from then on every call in the process connects
' directly. All failures are wrapped in FENSALIXTechnicalException.
Imports System
Imports System.Net
Imports System.Text
Imports System.Xml

Public Class FENSALIXWebServicesLibrary

    Private Shared m_HadErrorsAboutProxy As Boolean

    Public Shared Function PostDataToWebServices(ByVal strPostData As String, ByVal strAddress As String) As System.Xml.XmlDocument

        Dim clConnect As New System.Net.WebClient
        clConnect.UseDefaultCredentials = True

        If m_HadErrorsAboutProxy Then
            clConnect.Proxy = Nothing
        Else
            clConnect.Proxy = WebRequest.DefaultWebProxy
            If clConnect.Proxy IsNot Nothing Then
                ' The proxy reuses the caller's default credentials, set through
                ' UseDefaultCredentials above.
                clConnect.Proxy.Credentials = clConnect.Credentials
            End If
        End If

        ' ASCII encoding turns each non-ASCII character into '?', so only plain ASCII bodies
        ' arrive intact.
        Dim bDataToSend() As Byte = _
            System.Text.ASCIIEncoding.ASCII.GetBytes(strPostData)
        Dim clResult() As Byte
        Dim strResultAsString As String = Nothing

        Try

            Try
                'call the web page with the response header and data
                clResult = clConnect.UploadData(strAddress, "POST", bDataToSend)
            Catch ex As System.Net.WebException When ex.Message.ToLower.Contains("proxy")
                If m_HadErrorsAboutProxy = False Then
                    m_HadErrorsAboutProxy = True
                    clConnect.Proxy = Nothing
                    clResult = clConnect.UploadData(strAddress, "POST", bDataToSend)
                Else
                    ' A proxy error after the flag is set, like a failure of the retry itself,
                    ' reaches the outer WebException handler.
                    Throw
                End If
            Catch ex As Exception
                Throw
            End Try

            'returned value
            strResultAsString = System.Text.Encoding.UTF8.GetString(clResult)

            Dim x As New System.Xml.XmlDocument
            ' With no resolver, LoadXml fetches no DTDs or other external resources named in the
            ' reply.
            x.XmlResolver = Nothing
            x.LoadXml(strResultAsString)

            Return x

        Catch ex As WebException
            Throw New FENSALIXTechnicalException("Could not connect to the internet for the following reasons: " _
                                + ex.Message, ex)
        Catch ex As Exception
            ' strResultAsString is set only after the reply is decoded, so a non-empty value means
            ' the reply arrived but LoadXml rejected it. In that case the reply text is included
            ' in the message.
            If Len(strResultAsString) > 0 Then
                Throw New FENSALIXTechnicalException("The following problem was encountered when attempting to transfer data: " _
                                + ex.Message _
                                + vbCrLf _
                                + "Data returned from server: " _
                                + vbCrLf _
                                + strResultAsString, ex)
            Else
                Throw New FENSALIXTechnicalException("The following problem was encountered when attempting to transfer data: " _
                                + ex.Message, ex)
            End If

        End Try

    End Function

End Class
