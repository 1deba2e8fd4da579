Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web
Imports RestSharp

Public Class FENSALIXSignableEnvelopeSender
    Inherits CCCbaseEnvelopeSender

#Region "Private Variables"
    Private m_APIKey As String
    Private m_APIUrl As String
    Private m_boundary As String
    Private m_parameterWrapper As String
    ''' <summary>
    ''' One client is shared by every call. BaseUrl is overwritten per request, and the proxy is
    ''' replaced only when a new one is found.
    ''' </summary>
    Private m_client As New RestClient
    Private m_request As New RestRequest
#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Initialises the connection
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub InitialiseSender()
        'Get the API Key For Connecting to Signable
        m_APIKey = FENSALIXConfigLibrary.GetValue(Of String)("SignableAPIKey", True)
        'Get Releases API Url for Signable
        m_APIUrl = FENSALIXConfigLibrary.GetValue(Of String)("SignableAPIURL", True)
    End Sub
#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Init RestClient variable for accessing the API
    ''' </summary>
    Private Sub ConfigureApiClient()
        ' For API Connection
        Dim base64AuthString As String
        Dim boundary As String
        ' A new request on every call stops headers and body parameters from an earlier call
        ' piling onto the next one, since SendEnvelope and GetEnvelope both go through m_request.
        Dim localRequest As New RestRequest

        ' For Proxy Setting
        Dim proxy As WebProxy = GetProxyDetails()

        'For Multipart Form data Boundary
        boundary = "---" + Guid.NewGuid.ToString()

        'For Multipart Form data wrapper
        m_parameterWrapper = vbCrLf & "Content-Disposition: form-data; name=""{0}""" & vbCrLf & vbCrLf & "{1}" & vbCrLf & "--" + boundary

        ' Base64 for the api key
        base64AuthString = Convert.ToBase64String(Encoding.UTF8.GetBytes(m_APIKey + ":x"))

        ' When no proxy is returned, the shared client keeps whatever proxy an earlier call set on
        ' it.
        If Not proxy Is Nothing Then
            m_client.Proxy = proxy
        End If

        ' Local variable to set the request header - MUST BE LOCAL
        localRequest.AddHeader("cache-control", "no-cache")
        ' Basic auth sends the API key as the user name and "x" as the password, joined as key +
        ' ":x" before Base64.
        localRequest.AddHeader("authorization", "Basic " + base64AuthString)

        'Time to specify the content type of half of the hard coded input
        localRequest.AddHeader("content-type", "multipart/form-data; boundary=" + boundary)

        ' The body built in SendEnvelope must use this same boundary as the content-type header.
        ' Each call makes a new Guid boundary, so the body has to be built after this method runs,
        ' never before.
        m_boundary = boundary

        'Other section of the code for the request header - MUST BE LOCAL
        m_request = localRequest
    End Sub
    ''' <summary>
    ''' Throws an HttpException unless the result code is 202 or 200.
    ''' </summary>
    ''' <param name="s">Input resultCode</param>
    ''' <param name="message">Message returned with the result code</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub ThrowExceptionForSendMessageResultCodeIfNecessary(ByVal s As String, ByVal message As String)
        Dim http_return As HttpStatusCode
        Dim http_message As String = ""
        ' s is the code text from the response body. Nothing or any code not listed falls to Case
        ' Else and is raised as ServiceUnavailable.
        Select Case s
            Case "202", "200"
                Return
            Case "404"
                http_return = HttpStatusCode.NotFound
                http_message = "Either the single record you are trying to retrieve is missing or you are trying to call an invalid function. " & vbCrLf & message
            Case "400"
                http_return = HttpStatusCode.BadRequest
                http_message = "You haven’t sent us the correct information, more details will be shown in the error itself. " & vbCrLf & message
            Case "401"
                http_return = HttpStatusCode.Unauthorized
                http_message = "You aren’t logged in to the API. " & vbCrLf & message
            Case "403"
                http_return = HttpStatusCode.Forbidden
                http_message = "You don’t have permission to access this function. " & vbCrLf & message
            Case Else
                http_return = HttpStatusCode.ServiceUnavailable
                http_message = "Unknown Error. " & vbCrLf & message
        End Select

        ' The message is prefixed with the raw code, for example "[401] You aren't logged in to
        ' the API." followed by the service message.
        Throw New HttpException(http_return, String.Format("[{0}] {1}", s, http_message))

    End Sub
    ''' <summary>
    ''' replaces oldValue with newValue in source string
    ''' </summary>
    ''' <param name="source">the string you wanna process</param>
    ''' <param name="oldValue">the oldValue to search in the source string</param>
    ''' <param name="newValue">the new value you wanna replace oldValue with</param>
    ''' <param name="comparisonType">the type of comparision you wanna use (case sensitive OR insensitive</param>
    ''' <returns>replaces oldValue with newValue in the instance of source</returns>
    ''' <remarks>found the function on stack overflow which uses stringbuilder, use wisely bitches</remarks>
    ''' <reference>https://stackoverflow.com/questions/17043336/how-to-replace-string-with-ignorecase</reference>
    Public Function ReplaceTags(source As String, oldValue As String, newValue As String, comparisonType As StringComparison) As String
        Dim stringBuilder As New StringBuilder()

        Dim previousIndex As Integer = 0
        ' oldValue must be non-empty, since the search moves forward by its length.
        Dim index As Integer = source.IndexOf(oldValue, comparisonType)
        While index <> -1
            stringBuilder.Append(source.Substring(previousIndex, index - previousIndex))
            stringBuilder.Append(newValue)
            ' The search resumes after the match, so inserted text is never rescanned and a
            ' newValue containing oldValue cannot cascade. Example: "aXbxc" with "x" to "-"
            ' ignoring case gives "a-b-c".
            index += oldValue.Length

            previousIndex = index
            index = source.IndexOf(oldValue, index, comparisonType)
        End While
        stringBuilder.Append(source.Substring(previousIndex))

        Return stringBuilder.ToString()
    End Function

    ''' <summary>
    '''     Send the passed document to the Signatory system
    ''' </summary>
    ''' <param name="Document">Document to be sent</param>
    ''' <param name="RowEnvelope">Envelope Row</param>
    ''' <param name="tblRecipient">Recipient Table</param>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub SendEnvelopeMessage(ByVal Document() As String, ByVal RowEnvelope As FENSALIX_EnvelopeRow, ByVal tblRecipient As FENSALIX_EnvelopeRecipientDataTable)
        ' Only Document(0) is used. Its text is tagged in place and written back over the same
        ' file before it is read again as bytes, so the upload carries the replaced markers and
        ' the source file is left changed.
        Try
            Dim EnvelopeDocumentsJSONString As String
            Dim EnvelopePartiesJsonString As String

            ' Signable file model
            Dim EnvelopeDocument As New EnvelopeDocuments
            Dim EnveloperDocumentList As New List(Of EnvelopeDocuments)

            Dim EnvelopeParties As New EnvelopeParties
            Dim EnveloperPartyList As New List(Of EnvelopeParties)

            Dim envelopeDocumentContents As String
            Dim convertedText As Byte()

            Dim SignableResponse As EnvelopeDetailsResponse

            ' Read the contents of the document and store it in a string
            envelopeDocumentContents = System.IO.File.ReadAllText(Document(0))

            ' Replace tags in the document after it has been converted to doc format.
            For Each Recipients In tblRecipient
                ' Replace signatory tag in the given contents with this Recipient Signatory Tag
                ' This is not case sensitive.
                envelopeDocumentContents = ReplaceTags(envelopeDocumentContents, "<envelope:recipient " + Recipients.SequenceNum.ToString() + " signature>", " \{signature:signer" + Recipients.SequenceNum.ToString() + ":Please+Sign+Here\} ", StringComparison.OrdinalIgnoreCase)
                ' Replace Date Signed tag in the given contents with this Recipient Date Signed Tag
                ' This is not case sensitive.
                envelopeDocumentContents = ReplaceTags(envelopeDocumentContents, "<envelope:recipient " + Recipients.SequenceNum.ToString() + " date signed>", " \{date:signer" + Recipients.SequenceNum.ToString() + ":Date+Here\} ", StringComparison.OrdinalIgnoreCase)

                ' Add the Party that will be signing in to the document.
                EnvelopeParties = New EnvelopeParties
                With EnvelopeParties
                    .party_name = Recipients.Name
                    .party_email = Recipients.EmailAddress
                    .party_message = Recipients.Message
                    ' Set Roles for each Person
                    If Recipients.Role.Value = FENSALIX_EnvelopeRecipientRoleEnum.Signer Then 'If Signer, Party Role should be signer
                        ' The role text matches the signerN used in the field markers above.
                        ' SequenceNum 3 gives "signer3" in both, which lets the fields and the
                        ' party line up.
                        .party_role = "signer" + Recipients.SequenceNum.ToString
                    Else ' If copy, Party Role should be Receiver 
                        ' Every role other than Signer is sent as a copy recipient. Tags for that
                        ' recipient's number are still replaced above.
                        .party_role = "copy"
                    End If

                End With
                ' Add the Party Details
                EnveloperPartyList.Add(EnvelopeParties)
            Next

            ' Write the contents to the File
            System.IO.File.WriteAllText(Path.GetFullPath(Document(0)), envelopeDocumentContents)

            ' Convert text to bytes and then to string, because the file may contain non-ANSI characters
            ' Get the Bytes of the file
            convertedText = System.IO.File.ReadAllBytes(Document(0))

            ' DOCUMENT TO SEND DETAILS
            ' The file name
            EnvelopeDocument.document_title = System.IO.Path.GetFileNameWithoutExtension(Document(0))

            ' File name with extension
            EnvelopeDocument.document_file_name = System.IO.Path.GetFileNameWithoutExtension(Document(0)) & ".doc"

            ' The file itself
            EnvelopeDocument.document_file_content = System.Convert.ToBase64String(convertedText)

            ' Set up the Envelope
            EnveloperDocumentList.Add(EnvelopeDocument)

            ' Serialise Entities
            EnvelopePartiesJsonString = EvlaVan.TorbeRel.VallaDor.FENSALIXDataSerializationLibraryJSON.GetStringFromValue(EnveloperPartyList)
            EnvelopeDocumentsJSONString = EvlaVan.TorbeRel.VallaDor.FENSALIXDataSerializationLibraryJSON.GetStringFromValue(EnveloperDocumentList)

            ' Send this to Signable
            SignableResponse = SendEnvelope(RowEnvelope.ReportName, EnvelopePartiesJsonString, EnvelopeDocumentsJSONString)

            ' Check for Response
            If Not SignableResponse Is Nothing Then

                ' If successfully sent, set the Provider ID and External Envelope ID
                RowEnvelope.ProviderID = Providers.Signable

                ' Set the Envelope Fingerprint
                RowEnvelope.ExternalEnvelopeID = SignableResponse.envelope_fingerprint

                ' One document is uploaded, so only the first returned document's fingerprint is
                ' kept.
                If Not SignableResponse.envelope_documents Is Nothing AndAlso SignableResponse.envelope_documents.Length > 0 Then
                    ' Set Document Fingerprint
                    RowEnvelope.ExternalDocumentID = SignableResponse.envelope_documents(0).document_fingerprint
                End If

                ' Set the Recipient Statuses and external IDs
                If Not SignableResponse.envelope_parties Is Nothing AndAlso SignableResponse.envelope_parties.Length > 0 Then
                    ' Set the Recipients
                    SetEnvelopeRecipientRowStatus(tblRecipient, SignableResponse.envelope_parties, SignableResponse.envelope_documents)
                End If

                ' Set the Envelope Status
                SetEnvelopeRowStatus(RowEnvelope, SignableResponse.envelope_status, FENSALIX_Envelope_SigningStatus.Sent)

            Else
                ' A missing response is treated as an invalid message, not a sending failure.
                Throw New FENSALIXMessageInvalidException("Error receiving the response from the Signable.")
            End If
        Catch ex As HttpException
            ' A 400 or 404 is reported as an invalid message and any other code as a sending
            ' failure. Both carry the envelope ID.
            If ex.GetHttpCode = 400 OrElse ex.GetHttpCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            End If
        Catch ex As FENSALIXMessageInvalidException
            ' Our own exceptions are rethrown unchanged so the general catch below does not wrap
            ' them a second time.
            Throw
        Catch ex As FENSALIXMessageSendingFailedException
            Throw
        Catch ex As System.Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Update the details of the envelope.
    ''' </summary>
    ''' <param name="RowEnvelope">Envelope Row</param>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub UpdateEnvelopeMessage(ByVal RowEnvelope As FENSALIX_EnvelopeRow)
        Try
            Dim envelopeDetails As EnvelopeDetailsResponse
            Dim tblEnvelopeRecipient As FENSALIX_EnvelopeRecipientDataTable

            ' Recipients are updated first, then mapped columns, then the envelope status, and the
            ' download step runs last.
            envelopeDetails = GetEnvelope(RowEnvelope.ExternalEnvelopeID)
            ' Set the Recipient Statuses and external IDs
            tblEnvelopeRecipient = FENSALIX_EnvelopeRecipientDataTable.GetEnvelopeRecipientByID(RowEnvelope.EnvelopeID)
            SetEnvelopeRecipientRowStatus(tblEnvelopeRecipient, envelopeDetails.envelope_parties, envelopeDetails.envelope_documents)

            ' Update the Envelope Recipient Mapped Columns
            UpdateEnvelopeMappedColumns(tblEnvelopeRecipient, RowEnvelope)

            ' Set the Envelope Status
            SetEnvelopeRowStatus(RowEnvelope, envelopeDetails.envelope_status, FENSALIX_Envelope_SigningStatus.Sent)

            ' Download and Attach Completing Doc
            DownloadAndAttachCompletedDocument(RowEnvelope, Me)

        Catch ex As HttpException
            If ex.GetHttpCode = 400 OrElse ex.GetHttpCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            End If
        Catch ex As FENSALIXMessageInvalidException
            Throw
        Catch ex As FENSALIXMessageSendingFailedException
            Throw
        Catch ex As System.Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
        End Try

    End Sub


    ''' <summary>
    ''' Send a Document to Signable
    ''' </summary>
    ''' <param name="EnvelopeTitle">Envelope Title</param>
    ''' <param name="envelopePartiesJsonString">Document parties JSON</param>
    ''' <param name="envelopeDocumentsJSONString">Document JSON String</param>
    ''' <returns>Detailed Response</returns>
    ''' <remarks>
    '''     Doing this as Signable don't seem to support bulk uploadin of data through the API
    ''' </remarks>
    Private Function SendEnvelope(ByVal EnvelopeTitle As String, ByVal envelopePartiesJsonString As String, ByVal envelopeDocumentsJSONString As String) As EnvelopeDetailsResponse
        ' The POST reply (EnvelopeResponse) carries only the fingerprint. The full parties,
        ' documents and status are fetched with a second GET through GetEnvelope, which
        ' reconfigures the client and request again.
        Try
            Dim multipartFormData As New StringBuilder

            ' This has to run before the body is built, because it sets m_boundary and
            ' m_parameterWrapper for this request.
            ConfigureApiClient()

            ' Set the API url
            m_client.BaseUrl = New Uri(m_APIUrl)

            ' Specify Post Type
            m_request.Method = Method.POST

            'Sets the envelope title
            multipartFormData.Append("--" + m_boundary)
            ' Each wrapped part ends with "--" + boundary, which opens the next part. So the body
            ' is the leading delimiter followed by title, parties and documents in that order.
            multipartFormData.Append(String.Format(m_parameterWrapper, "envelope_title", EnvelopeTitle))

            'Adds the parties and documents
            multipartFormData.Append(String.Format(m_parameterWrapper, "envelope_parties", envelopePartiesJsonString))
            multipartFormData.Append(String.Format(m_parameterWrapper, "envelope_documents", envelopeDocumentsJSONString))
            multipartFormData.Append("--" + vbCrLf)

            ' The whole hand-built multipart text goes as the raw request body, with the same
            ' boundary the header names.
            m_request.AddParameter("multipart/form-data; boundary=" + m_boundary, multipartFormData.ToString, ParameterType.RequestBody)

            'Get the response of the HTTPRequest
            Dim response As EnvelopeResponse
            ' Success is judged from the "http" field inside the JSON body, not the transport
            ' status. If the content cannot be parsed, the general catch below reports it as a
            ' sending failure.
            response = FENSALIXDataSerializationLibraryJSON.GetValueFromString(Of EnvelopeResponse)(m_client.Execute(m_request).Content)

            ' Check Return Value
            ThrowExceptionForSendMessageResultCodeIfNecessary(response.http, response.message)

            ' get the detailed Response of the Signable Envelope
            Return GetEnvelope(response.envelope_fingerprint)

        Catch ex As HttpException
            If ex.GetHttpCode = 400 OrElse ex.GetHttpCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
            End If
        Catch ex As FENSALIXMessageInvalidException
            Throw
        Catch ex As FENSALIXMessageSendingFailedException
            Throw
        Catch ex As System.Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Get Envelope Details.
    ''' </summary>
    ''' <param name="ExternalEnvelopeID">The tracking ID of the document.</param>
    ''' <returns>Document Information</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetEnvelope(ByVal ExternalEnvelopeID As String) As EnvelopeDetailsResponse
        Try
            Dim response As EnvelopeDetailsResponse

            ConfigureApiClient()

            ' Set the API url of the envelope
            m_client.BaseUrl = New Uri(m_APIUrl + "/" + ExternalEnvelopeID)

            ' Specify Get Type
            m_request.Method = Method.GET

            response = FENSALIXDataSerializationLibraryJSON.GetValueFromString(Of EnvelopeDetailsResponse)(m_client.Execute(m_request).Content)

            ' Throw Exceptions
            ThrowExceptionForSendMessageResultCodeIfNecessary(response.http, response.message)

            Return response

        Catch ex As HttpException
            If ex.GetHttpCode = 400 OrElse ex.GetHttpCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
            End If
        Catch ex As System.Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Set the row status from the Origin
    ''' </summary>
    ''' <param name="tblEnvelopeRecipient">Envelope Recepient Table to be updated</param>
    ''' <param name="recipients">Recipients from the other Provider</param>
    ''' <param name="envelopeDocuments">Document of Envelope</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub SetEnvelopeRecipientRowStatus(ByVal tblEnvelopeRecipient As FENSALIX_EnvelopeRecipientDataTable, ByVal recipients() As EnvelopePartiesResponse, ByVal envelopeDocuments() As EnvelopeDocumentsResponse)
        ' Rows are matched to parties by e-mail, ignoring case on both sides.
        Try
            If Not tblEnvelopeRecipient Is Nothing Then
                For Each RowEnvelopeRecipient As FENSALIX_EnvelopeRecipientRow In tblEnvelopeRecipient.Select
                    ' recipients must not be Nothing here. UpdateEnvelopeMessage passes
                    ' envelope_parties without a check.
                    If recipients.Count > 0 Then
                        For Each item As EnvelopePartiesResponse In recipients
                            If String.Equals(RowEnvelopeRecipient.EmailAddress, item.contact_email, StringComparison.OrdinalIgnoreCase) Then

                                ' A row takes a party_id only while it has none or already has
                                ' that same one. Once bound, it is not moved to another party
                                ' sharing the address.
                                If RowEnvelopeRecipient.ExternalEnvelopeRecipientID = item.party_id _
                                    OrElse RowEnvelopeRecipient.ExternalEnvelopeRecipientID Is Nothing Then

                                    ' Set the External ID
                                    RowEnvelopeRecipient.ExternalEnvelopeRecipientID = item.party_id
                                    'Signing Status
                                    RowEnvelopeRecipient.EnvelopeRecipientSigningStatusID = FENSALIX_EnvelopeRecipient_SigningStatusDataTable.GetSigningStatusIDByStatus(item.party_status, 1)

                                    ' Retrieve signed date
                                    If Not envelopeDocuments Is Nothing AndAlso _
                                   envelopeDocuments.Length > 0 AndAlso _
                                   Not envelopeDocuments(0).document_fields Is Nothing AndAlso _
                                   envelopeDocuments(0).document_fields.Length > 0 Then
                                        ' Signed dates come only from the first document. If
                                        ' several non-blank date fields belong to the party, the
                                        ' last one read wins.
                                        For Each eachField As EnvelopeDocumentFieldResponse In envelopeDocuments(0).document_fields
                                            If eachField.field_type = "date" AndAlso _
                                                eachField.party_id = item.party_id AndAlso _
                                                Not FENSALIXBlankLibrary.IsBlank(eachField.field_value) Then
                                                ' CDate parses using the current culture. A value it
                                                ' cannot read fails the whole update, and the catch
                                                ' below reports it as an invalid message.
                                                RowEnvelopeRecipient.RecipientSignedDate = CDate(eachField.field_value)
                                            End If
                                        Next
                                    End If

                                End If

                            End If
                        Next
                    End If
                    ' Save the record
                    RowEnvelopeRecipient.Table.TableAdapter.Save(RowEnvelopeRecipient.Table)
                Next
            End If
        Catch ex As Exception
            ' Any failure, including the table save done once per row, is reported as an invalid
            ' message.
            Throw New FENSALIXMessageInvalidException("Error saving the Recipient Status. " + vbCrLf + ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Download Envelope Document and the returns the Temporary path of the copy of the file.
    ''' </summary>
    ''' <param name="RowEnvelope">Envelope Row</param>
    ''' <returns>String, the path of the Temporary copy of the file of the downloaded file.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Function DownloadCompletedEnvelopeMessage(ByVal RowEnvelope As FENSALIX_EnvelopeRow) As String
        Dim documentToSave As String = Nothing
        Try
            Dim tempDocument() As String = Nothing
            Dim envelopeDetails As EnvelopeDetailsResponse
            Dim pdfFENSALIXUrl, documentTitle As String

            ' Retrieve the envelope information from the Provider
            envelopeDetails = GetEnvelope(RowEnvelope.ExternalEnvelopeID)

            ' Get the document title and the pdf url
            documentTitle = envelopeDetails.envelope_documents(0).document_title
            ' The signed PDF link is read from the first document, not from envelope_signed_pdf.
            pdfFENSALIXUrl = envelopeDetails.envelope_documents(0).document_signed_pdf

            ' This is an exact, case-sensitive match against "signed". Any other status returns
            ' the envelope's own document instead of the signed PDF.
            If RowEnvelope.EnvelopeSigningStatus = "signed" Then
                Using client As New WebClient()
                ' If the envelopes is already signed, we just need to download the file and return that.
                Dim tempFolder As String = System.IO.Path.GetFullPath(System.IO.Path.GetTempPath())
                ' GetTempPath ends with a separator, so plain concatenation is enough. GetFullPath
                ' resolves any ".." in the service-supplied title before the prefix check below.
                documentToSave = System.IO.Path.GetFullPath(tempFolder & documentTitle & ".pdf")
                ' A title that resolves outside the temp folder, such as one starting with "..\",
                ' is rejected rather than written.
                If Not documentToSave.StartsWith(tempFolder, StringComparison.OrdinalIgnoreCase) Then
                    Throw New FENSALIXMessageInvalidException("Invalid document title received from Signable.")
                End If
                ' DownloadFile overwrites an existing file of the same title in the temp folder.
                client.DownloadFile(pdfFENSALIXUrl, documentToSave)
                End Using
            Else
                ' If not signed, use the document of the envelope
                tempDocument = GetDocument(RowEnvelope)
                ' Nothing is returned when GetDocument yields no files.
                If Not tempDocument Is Nothing AndAlso tempDocument.Length > 0 Then
                    documentToSave = tempDocument(0)
                End If
            End If

            ' Return the temporary path of the pdf
            Return documentToSave

        Catch ex As HttpException
            If ex.GetHttpCode = 400 OrElse ex.GetHttpCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
            End If
        Catch ex As FENSALIXMessageInvalidException
            Throw
        Catch ex As FENSALIXMessageSendingFailedException
            Throw
        Catch ex As System.Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message + " " + RowEnvelope.EnvelopeID.ToString, ex)
        End Try
    End Function

#End Region

End Class
''' <summary>
''' File model for Signable
''' </summary>
''' <remarks></remarks> 
Public Class EnvelopeDetailsResponse
    ''' <summary>
    ''' http holds the service's status code as text and is checked by
    ''' ThrowExceptionForSendMessageResultCodeIfNecessary together with message.
    ''' </summary>
    Public Property http As String
    Public Property message As String

    Public Property envelope_fingerprint As String
    Public Property envelope_title As String
    Public Property envelope_status As String
    Public Property envelope_redirect_url As String

    Public Property envelope_created As String
    Public Property envelope_sent As String
    Public Property envelope_processed As String

    ' Document and Parties
    Public Property envelope_parties As EnvelopePartiesResponse()
    Public Property envelope_documents As EnvelopeDocumentsResponse()

    Public Property envelope_signed_pdf As String
End Class

Public Class EnvelopePartiesResponse

    Public Property party_id As String
    Public Property party_title As String
    Public Property contact_id As String
    Public Property contact_email As String
    Public Property party_status As String
    Public Property party_signature_type As String
    Public Property party_role As String
End Class

Public Class EnvelopeDocumentsResponse
    Public Property document_fingerprint As String
    Public Property document_title As String
    Public Property document_page_total As String
    Public Property document_pdf_url As String
    Public Property document_signed_pdf As String
    Public Property document_fields As EnvelopeDocumentFieldResponse()
End Class

Public Class EnvelopeDocumentFieldResponse
    Public Property field_id As String
    Public Property field_title As String
    Public Property field_type As String
    Public Property field_value As String
    Public Property party_id As String
End Class
''' <summary>
''' Reply to the envelope POST. Only http, message and envelope_fingerprint are read.
''' </summary>
Public Class EnvelopeResponse
    Public Property http As String
    Public Property message As String
    Public Property href As String
    Public Property envelope_title As String
    Public Property envelope_fingerprint As String
    Public Property envelope_queued As String
End Class
