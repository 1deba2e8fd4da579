' Sends documents for electronic signature through the DocuSign eSign API and keeps the local
' envelope and recipient rows in step with DocuSign. InitialiseSender reads account settings and
' puts a shared ApiClient on Configuration.Default. Each later operation calls ConfigureAPI, which
' gets or reuses a JWT access token through AccessToken and returns an EnvelopesApi built on that
' shared client. SendEnvelopeMessage builds and sends an envelope, UpdateEnvelopeMessage refreshes
' recipient and envelope status, and DownloadCompletedEnvelopeMessage writes the documents to the
' temp folder. API errors with code 404 become FENSALIXMessageInvalidException, and most other
' failures become FENSALIXMessageSendingFailedException.
Imports System.IO
Imports System.Net
Imports System.Runtime
Imports DocuSign.eSign.Api
Imports DocuSign.eSign.Client
Imports DocuSign.eSign.Model

Partial Public Class FENSALIXDocuSignEnvelopeSender
    Inherits CCCbaseEnvelopeSender


#Region "Declarations"
    Private m_DocuSignAccountType As String
    Private m_IntegratorKey As String
    Private m_UserID As String
    Private m_accountID As String
    ''' <summary>
    ''' Despite its name, this holds the "DocuSignPrivateKeyBytes" setting as text; AccessToken
    ''' turns it into UTF-8 bytes before passing it to RequestJWTUserToken.
    ''' </summary>
    Private m_RSAKeyPair As String
    Private m_APIUrl As String
    Private m_AUTH_SERVER As String
    ''' <summary>
    ''' Cached bearer token, reused until m_expiresIn has passed; it is Nothing until the first
    ''' successful request.
    ''' </summary>
    Private m_AccessToken As String
    ''' <summary>
    ''' Local clock time set 45 minutes after a token is fetched; it is compared with DateTime.Now,
    ''' not with any expiry the server returns.
    ''' </summary>
    Private m_expiresIn As DateTime

#End Region

#Region "Core"
    ''' <summary>
    ''' Must run before any send, update or download, because ConfigureAPI and AccessToken read
    ''' these fields and the shared ApiClient set up here.
    ''' </summary>
    Public Overrides Sub InitialiseSender()
        m_DocuSignAccountType = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAccountType", True)
        m_IntegratorKey = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignIntegratorKey", True)
        m_UserID = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignUserID", True)
        m_RSAKeyPair = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignPrivateKeyBytes", True)
        m_accountID = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAccountID", True)
        ' The comparison is exact and case-sensitive, so any other value, such as "sandbox" or an
        ' empty setting, selects the Live auth server and API URL.
        If m_DocuSignAccountType = "Sandbox" Then
            m_AUTH_SERVER = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAuthServerSandbox", True)
            m_APIUrl = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAPIURLSandbox", True)
        Else
            m_AUTH_SERVER = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAuthServerLive", True)
            m_APIUrl = FENSALIXConfigLibrary.GetValue(Of String)("DocuSignAPIURLLive", True)
        End If

        ConfigureApiClient(m_APIUrl)

    End Sub


    ''' <summary>
    ''' The client is stored in the process-wide Configuration.Default, so every sender instance
    ''' shares it and the most recently initialised base path applies to all of them.
    ''' </summary>
    Private Sub ConfigureApiClient(ByVal basePath As String)
        Dim apiClient As ApiClient
        ' GetProxyDetails comes from the base class; a Nothing result means the client is built
        ' without a proxy.
        Dim proxy As WebProxy = GetProxyDetails()
        If proxy IsNot Nothing Then
            apiClient = New ApiClient(basePath, proxy)
        Else
            apiClient = New ApiClient(basePath)
        End If
        Configuration.Default.ApiClient = apiClient

    End Sub

#End Region

#Region "Connection"

    ''' <summary>
    ''' Gives a ready EnvelopesApi with a current token. Non-API failures get exactly one retry
    ''' through the IsSecondAttempt flag, and a second failure is wrapped as a sending failure.
    ''' </summary>
    Private Function ConfigureAPI(Optional ByVal IsSecondAttempt As Boolean = False) As EnvelopesApi

        Try

            Dim apiClient As ApiClient = Configuration.Default.ApiClient

            AccessToken() ' Gets an OAuth access token and sets the expiration date

            ' The header goes on the shared client's configuration, and the EnvelopesApi returned
            ' below is built from that configuration, so its calls carry the token fetched just
            ' above.
            apiClient.Configuration.AddDefaultHeader("Authorization", "Bearer " & m_AccessToken)

            Return New EnvelopesApi(apiClient.Configuration)

        Catch ex As ApiException

            If ex.ErrorCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
            End If

        Catch ex As FENSALIXMessageInvalidException
            ' Exceptions that AccessToken has already translated are rethrown unchanged, so the
            ' general handler below does not wrap or retry them.
            Throw

        Catch ex As FENSALIXMessageSendingFailedException
            Throw

        Catch ex As Exception

            ' Only the first attempt retries; the recursive call passes True, so a failure on the
            ' retry falls through to the throw.
            If Not IsSecondAttempt Then
                Return ConfigureAPI(True)
            End If
            Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)

        End Try

    End Function

#End Region

#Region "Sending"

    ''' <summary>
    ''' Fetches a JWT user token only when none is cached or the cached one is past m_expiresIn;
    ''' otherwise it does nothing. Callers get the result through m_AccessToken rather than a return
    ''' value.
    ''' </summary>
    Private Sub AccessToken(Optional IsSecondAttempt As Boolean = False)

        Try

            If m_AccessToken Is Nothing OrElse DateTime.Now > m_expiresIn Then

                Dim tokenData As Auth.OAuth.OAuthToken = Configuration.Default.ApiClient.RequestJWTUserToken(m_IntegratorKey, m_UserID, m_AUTH_SERVER, System.Text.Encoding.UTF8.GetBytes(m_RSAKeyPair), 1, Nothing)

                ' Save the token and its lifespan
                m_AccessToken = tokenData.access_token
                ' For example, a token fetched at 10:00 is reused until 10:45, and the first call
                ' after that requests a new one.
                m_expiresIn = DateTime.Now.AddMinutes(45)
            End If


        Catch ex As DocuSign.eSign.Client.ApiException

            If ex.ErrorCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message, ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)
            End If


        Catch ex As Exception

            ' One silent retry for non-API errors; if the retry succeeds the method returns
            ' normally, and otherwise the second call throws.
            If Not IsSecondAttempt Then
                AccessToken(True)
                Return
            End If
            Throw New FENSALIXMessageSendingFailedException(ex.Message, ex)

        End Try


    End Sub



    ''' <summary>
    ''' Only Document(0) is read and sent, as document "1". Its extension is always declared as
    ''' "rtf", whatever the file's real extension is.
    ''' </summary>
    Public Overrides Sub SendEnvelopeMessage(Document() As String, RowEnvelope As FENSALIX_EnvelopeRow, tblRecipient As FENSALIX_EnvelopeRecipientDataTable)
        Try

            Dim eheader As New CarbonCopy
            Dim eSign As New SignHere
            Dim eDate As New DateSigned()

            ' Read the file contents
            Dim fileBytes As Byte() = File.ReadAllBytes(Document(0))

            Dim envDef As New EnvelopeDefinition()

            ' Create approval.  
            Dim doc1 As New Document() With {
                .DocumentBase64 = Convert.ToBase64String(fileBytes),
                .Name = Path.GetFileNameWithoutExtension(Document(0)),
                .DocumentId = "1",
                .FileExtension = "rtf"}

            'Add document to envelope 
            envDef.Documents = New List(Of Document)() From {doc1}


            ' Create Primary Recipient.  
            Dim signer1 As New Signer() With {
                .Tabs = New Tabs With {
                .SignHereTabs = New List(Of SignHere)
                    }
                }

            'add recipients to the envelope.  
            envDef.Recipients = New Recipients() With {
            .Signers = New List(Of Signer)(),
            .CarbonCopies = New List(Of CarbonCopy)()
                }


            ' Each recipient row becomes either a signer with signature and date tabs or a carbon
            ' copy. Its local EnvelopeRecipientID becomes the DocuSign RecipientId, which
            ' SetEnvelopeRecipientRowStatus later matches on.
            For Each row As FENSALIX_EnvelopeRecipientRow In tblRecipient

                ' Rows with the NeedsToSign role become signers with signature and date fields;
                ' every other role becomes a carbon copy with no fields.
                Select Case row.Role.Value

                    Case EnvelopeRecipientRole.NeedsToSign
                        Dim Message As String = String.Empty

                        ' When the message looks like HTML in any letter case, CR and LF
                        ' characters are removed from it; plain-text messages keep their line
                        ' breaks.
                        If row.Message.ToUpper().Contains("<HTML>") OrElse row.Message.ToUpper().Contains("<BODY>") Then
                            Message = row.Message.Replace(vbLf, "").Replace(vbCr, "")
                        Else
                            Message = row.Message
                        End If

                        ' Assign Recipient Roles
                        signer1 = New Signer() With {
                    .Email = row.EmailAddress,
                    .Name = row.Name
                        }

                        signer1.RecipientId = row.EnvelopeRecipientID.ToString()
                        signer1.EmailNotification = New RecipientEmailNotification() With {
                        .EmailBody = Message,
                        .EmailSubject = row.Subject
                            }

                        signer1.Tabs = New Tabs With {
                        .SignHereTabs = New List(Of SignHere),
                        .DateSignedTabs = New List(Of DateSigned)
                            }


                        'Create a signers of the Envelope
                        eSign = New SignHere() With {
                            .DocumentId = "1",
                            .RecipientId = row.EnvelopeRecipientID.ToString(),
                            .AnchorString = String.Concat("<envelope:recipient ", row.SequenceNum.ToString(), " signature>"),
                            .AnchorXOffset = "0",
                            .AnchorYOffset = "-15",
                            .AnchorIgnoreIfNotPresent = "false",
                            .AnchorUnits = "pixels"
                            }

                        eDate = New DateSigned() With {
                            .DocumentId = "1",
                            .RecipientId = row.EnvelopeRecipientID.ToString(),
                            .AnchorString = String.Concat("<envelope:recipient", row.SequenceNum.ToString(), " date signed>"),
                            .AnchorXOffset = "0",
                            .AnchorYOffset = "-15",
                            .AnchorIgnoreIfNotPresent = "true",
                            .AnchorUnits = "pixels"
                            }


                        signer1.Tabs.SignHereTabs.Add(eSign)
                        signer1.Tabs.DateSignedTabs.Add(eDate)
                        envDef.Recipients.Signers.Add(signer1)


                    Case Else
                        Dim Message As String = String.Empty

                        If row.Message.ToUpper().Contains("<HTML>") OrElse row.Message.ToUpper().Contains("<BODY>") Then
                            Message = row.Message.Replace(vbLf, "").Replace(vbCr, "")
                        Else
                            Message = row.Message
                        End If

                        ' Assign Recipient Roles
                        eheader = New CarbonCopy() With {
                        .Email = row.EmailAddress,
                        .Name = row.Name
                            }
                        eheader.RecipientId = row.EnvelopeRecipientID.ToString()
                        eheader.EmailNotification = New RecipientEmailNotification() With {
                        .EmailBody = Message,
                        .EmailSubject = row.Subject
                            }

                        envDef.Recipients.CarbonCopies.Add(eheader)
                End Select

            Next row

            ' Create the DocuSign Envelope
            envDef.Status = "sent" ' requests that the envelope be created and sent.  

            'Send the envelope request.  
            Dim eApi As EnvelopesApi = ConfigureAPI() ' ConfigureAPI() must be called before any other API routine, to ensure that the Global ApiClient.Configuration has the required access token.
            Dim envelope As EnvelopeSummary = eApi.CreateEnvelope(m_accountID, envDef)

            ' The documents and recipients are read back after creation to get the GUIDs DocuSign
            ' assigned, which the envelope and recipient rows store.
            Dim listDocs As EnvelopeDocumentsResult = eApi.ListDocuments(m_accountID, envelope.EnvelopeId)
            Dim listRecip As Recipients = eApi.ListRecipients(m_accountID, envelope.EnvelopeId)

            RowEnvelope.ProviderID = Providers.DocuSign
            RowEnvelope.ExternalEnvelopeID = envelope.EnvelopeId

            ' The signing certificate is skipped; if the envelope held several documents, the last
            ' non-certificate one would set ExternalDocumentID.
            For Each doc In listDocs.EnvelopeDocuments
                If doc.DocumentId <> "certificate" Then
                    RowEnvelope.ExternalDocumentID = doc.DocumentIdGuid
                End If
            Next
            SetEnvelopeRecipientRowStatus(tblRecipient, listRecip)
            SetEnvelopeRowStatus(RowEnvelope, envDef.Status, Providers.DocuSign)

        Catch ex As DocuSign.eSign.Client.ApiException

            ' A duplicate-recipient rejection is treated as invalid input rather than a sending
            ' failure. The local EnvelopeID is appended to the message in every case so the
            ' failing row can be found.
            If ex.ErrorCode = 404 OrElse ex.Message.Contains("ENVELOPE_HAS_DUPLICATE_RECIPIENTS") Then
                Throw New FENSALIXMessageInvalidException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            End If

        Catch ex As FENSALIXMessageInvalidException
            Throw

        Catch ex As FENSALIXMessageSendingFailedException
            Throw

        Catch ex As Exception

            Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)

        End Try


    End Sub

    ''' <summary>
    ''' Order matters: recipient statuses are saved and mapped columns updated before the envelope
    ''' status is set and the completed document is downloaded and attached.
    ''' </summary>
    Public Overrides Sub UpdateEnvelopeMessage(RowEnvelope As FENSALIX_EnvelopeRow)
        Try

            Dim eApi As EnvelopesApi = ConfigureAPI() ' ConfigureAPI() must be called before any other API routine, to ensure that the Global ApiClient.Configuration has the required access token.
            Dim listRecip As Recipients = eApi.ListRecipients(m_accountID, RowEnvelope.ExternalEnvelopeID)
            Dim tblRecipient As FENSALIX_EnvelopeRecipientDataTable = FENSALIX_EnvelopeRecipientDataTable.GetEnvelopeRecipientByID(RowEnvelope.EnvelopeID)
            SetEnvelopeRecipientRowStatus(tblRecipient, listRecip)
            UpdateEnvelopeMappedColumns(tblRecipient, RowEnvelope)
            Dim envelope As Envelope = eApi.GetEnvelope(m_accountID, RowEnvelope.ExternalEnvelopeID)
            SetEnvelopeRowStatus(RowEnvelope, envelope.Status, Providers.DocuSign)

            ' Passes this sender to the base-class routine, which can call back into
            ' DownloadCompletedEnvelopeMessage.
            DownloadAndAttachCompletedDocument(RowEnvelope, Me)

        Catch ex As DocuSign.eSign.Client.ApiException

            If ex.ErrorCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            End If

        Catch ex As FENSALIXMessageInvalidException
            Throw

        Catch ex As FENSALIXMessageSendingFailedException
            Throw

        Catch ex As Exception

            Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)

        End Try
    End Sub


    ''' <summary>
    ''' Copies each DocuSign signer's GUID, signing status and signed date onto the local row whose
    ''' EnvelopeRecipientID text equals the signer's RecipientId. Carbon-copy recipients are never
    ''' matched, and any error is wrapped as FENSALIXMessageInvalidException.
    ''' </summary>
    Public Sub SetEnvelopeRecipientRowStatus(tblEnvelopeRecipient As FENSALIX_EnvelopeRecipientDataTable, recipients As Recipients)
        Try
            If tblEnvelopeRecipient IsNot Nothing Then


                For Each RecipientRow In tblEnvelopeRecipient.Select

                    ' With no signers, nothing is matched or saved for any row.
                    If recipients.Signers.Count > 0 Then
                        For Each Signer In recipients.Signers

                            If RecipientRow.EnvelopeRecipientID.ToString() = Signer.RecipientId Then
                                RecipientRow.ExternalEnvelopeRecipientID = Signer.RecipientIdGuid
                                RecipientRow.EnvelopeRecipientSigningStatusID = FENSALIX_EnvelopeRecipient_SigningStatusDataTable.GetSigningStatusIDByStatus(Signer.Status, Providers.DocuSign)

                                ' A signer who has not signed has no SignedDateTime, so the stored
                                ' date is left as it was.
                                If Signer.SignedDateTime IsNot Nothing Then
                                    RecipientRow.RecipientSignedDate = Signer.SignedDateTime
                                End If
                            End If
                        Next

                        ' The row's whole table is saved once for every row in the loop.
                        RecipientRow.Table.TableAdapter.Save(RecipientRow.Table)
                    End If

                Next

            End If

        Catch ex As Exception
            Throw New FENSALIXMessageInvalidException("Error saving the Recipient Status. " & vbNewLine & ex.Message, ex)
        End Try

    End Sub


#End Region

#Region "Receiving"

    ''' <summary>
    ''' Downloads every non-certificate document of the envelope into the temp folder and returns
    ''' the path of the last one written, or Nothing when there is none.
    ''' </summary>
    Public Overrides Function DownloadCompletedEnvelopeMessage(RowEnvelope As FENSALIX_EnvelopeRow) As String
        Try
            Dim attachmentPath As String = Nothing
            Dim fileStream As FileStream = Nothing
            Dim download As MemoryStream

            Dim eApi As EnvelopesApi = ConfigureAPI() ' ConfigureAPI() must be called before any other API routine, to ensure that the Global ApiClient.Configuration has the required access token.

            Dim listDocs As EnvelopeDocumentsResult = eApi.ListDocuments(m_accountID, RowEnvelope.ExternalEnvelopeID)
            For Each doc In listDocs.EnvelopeDocuments
                If doc.DocumentId <> "certificate" Then
                    download = eApi.GetDocument(m_accountID, listDocs.EnvelopeId, doc.DocumentId)

                    ' The file name is the document name plus ".pdf", so a second document with
                    ' the same name overwrites the first, and an existing temp file is replaced by
                    ' FileMode.Create.
                    attachmentPath = Path.GetTempPath() & doc.Name & ".pdf"

                    Try
                        fileStream = New FileStream(attachmentPath, FileMode.Create)

                        ' Rewinds the downloaded stream so the whole document is copied from its
                        ' first byte.
                        download.Seek(0, SeekOrigin.Begin)
                        download.CopyTo(fileStream)
                    Finally
                        If fileStream IsNot Nothing Then
                            fileStream.Close()
                            fileStream.Dispose()
                        End If
                        ' Both streams are closed in the Finally block, so a failed copy leaves no
                        ' open handles before the exception reaches the handlers below.
                        download.Close()
                        download.Dispose()
                    End Try
                End If

            Next

            Return attachmentPath


        Catch ex As DocuSign.eSign.Client.ApiException

            If ex.ErrorCode = 404 Then
                Throw New FENSALIXMessageInvalidException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            Else
                Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)
            End If

        Catch ex As FENSALIXMessageInvalidException
            Throw

        Catch ex As FENSALIXMessageSendingFailedException
            Throw

        Catch ex As Exception
            Throw New FENSALIXMessageSendingFailedException(ex.Message & " " & RowEnvelope.EnvelopeID.ToString(), ex)

        End Try

    End Function


#End Region

End Class
