' Wraps Microsoft Graph REST calls for teams, channels, members, calendar events, chats and mail,
' building JSON bodies by hand and sending them with HttpClient. Every request passes through
' SendRequestToGraphWithResponseAsync. That method gets either an app-only token (client secret)
' or a delegated token for the configured primary user (username and password) through MSAL. It
' retries failed status codes after a fixed delay and throws with the status and body once retries
' run out. Tokens and all configuration live in shared fields, which InitialiseSystemSettings
' reloads from the config table whenever a cached token is missing or expired, so the URL,
' authority and user name fields hold values only after a token request has run. Failures go
' through HandleAzureADException, which rethrows the library's own two exception types and wraps
' anything else.
Option Explicit On
Imports Microsoft.Graph
Imports Microsoft.Identity.Client
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Security
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class FENSALIXGraphServiceLibrary : Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXGraphServiceLibrary)
    ''' <summary>
    ''' The configured Graph base URL is used as a bare prefix: "v1.0", "beta" and ".default" are
    ''' appended with no separator, so the stored value must end with its own separator.
    ''' </summary>
    Private Shared m_GraphApiUrl As String
    Private Shared ReadOnly Property m_GraphApiUrlV1 As String
        Get
            Return String.Concat(m_GraphApiUrl, "v1.0")
        End Get
    End Property
    Private Shared ReadOnly Property m_GraphApiUrlBeta As String
        Get
            Return String.Concat(m_GraphApiUrl, "beta")
        End Get
    End Property
    ''' <summary>
    ''' Authority template whose {0} placeholder receives the tenant id in m_Authority.
    ''' InitialiseSystemSettings replaces this default with the config value each time it runs, so
    ''' the configured value also needs a {0} for the tenant to appear.
    ''' </summary>
    Private Shared m_InstanceApiUrl As String = "https://login.microsoftonline.com/{0}/v2.0"

    Private Shared m_TenantId As String
    Private Shared m_ClientId As String
    Private Shared m_RedirectUri As String
    Private Shared m_ClientSecret As String
    ''' <summary>
    ''' Cached token results shared by every caller in the process. Each is reused until its
    ''' ExpiresOn passes and is then replaced by a fresh acquisition.
    ''' </summary>
    Private Shared m_AuthResultApp As AuthenticationResult
    Private Shared m_AuthResultUser As AuthenticationResult
    ''' <summary>
    ''' Default retry count for the request helpers. Three retries means up to four attempts with
    ''' m_intRetryDelay milliseconds (5000) of sleep between them, so a request that keeps failing
    ''' waits about 15 seconds in total before it throws.
    ''' </summary>
    Private Const m_intRetries As Integer = 3
    Private Shared m_intRetryDelay As Integer = 5000 '5 seconds

    Private Shared ReadOnly Property m_Authority As String
        Get
            ' Invariant culture keeps the formatting independent of the thread culture. When the
            ' template holds {0}, the tenant id is substituted at that position.
            Return String.Format(System.Globalization.CultureInfo.InvariantCulture, m_InstanceApiUrl, m_TenantId)
        End Get
    End Property


    ''' <summary>
    ''' Primary user credentials for the delegated token flow; PostMessage also uses m_UserName as
    ''' the chat sender.
    ''' </summary>
    Private Shared m_UserName As String
    Private Shared m_Password As SecureString

    ''' <summary>
    ''' The parameterless constructor passes False to the base, the same as New(False).
    ''' </summary>
    Public Sub New()
        MyBase.New(False)
    End Sub
    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' Reloads every Azure AD setting from the config table into the shared fields. It runs before
    ''' each new token acquisition, so a config change takes effect at the next token refresh, not
    ''' immediately.
    ''' </summary>
    Private Shared Sub InitialiseSystemSettings()
        Try
            'Fetch The config items we will need fromthe config table.
            m_ClientSecret = FENSALIXConfigLibrary.GetValue(Of String)("AzureADClientSecret", False)
            m_RedirectUri = FENSALIXConfigLibrary.GetValue(Of String)("AzureADClientRedirectUri", True)
            m_ClientId = FENSALIXConfigLibrary.GetValue(Of String)("AzureADClientId", True)
            m_TenantId = FENSALIXConfigLibrary.GetValue(Of String)("AzureADTenantId", True)
            m_GraphApiUrl = FENSALIXConfigLibrary.GetValue(Of String)("AzureADGraphApiUrl", True)
            m_InstanceApiUrl = FENSALIXConfigLibrary.GetValue(Of String)("AzureADInstanceApiUrl", True)
            m_UserName = FENSALIXConfigLibrary.GetValue(Of String)("AzureADPrimaryUserUPN", True)
            Dim strPassword As String = FENSALIXConfigLibrary.GetValue(Of String)("AzureADPrimaryUserUPNPassword", True)
            ' The password comes from config as a plain string and is copied character by
            ' character into a SecureString, the form AcquireTokenByUsernamePassword takes.
            Dim Password As New SecureString()
            For Each ch As Char In strPassword
                Password.AppendChar(ch)
            Next
            m_Password = Password
        Catch ex As Exception
            ' Any config read failure surfaces as FENSALIXAzureADInvalidException, which both
            ' token methods let through unchanged.
            Throw New FENSALIXAzureADInvalidException("Failed to Initialise System Settings for API token. Error: " + ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Depends on InitialiseSystemSettings having loaded the client id, secret, authority and
    ''' redirect URI. Any builder failure is rethrown as FENSALIXAzureADInvalidException.
    ''' </summary>
    Public Shared Function BuildConfidentialClientApplication() As IConfidentialClientApplication
        Try
            Return ConfidentialClientApplicationBuilder.Create(m_ClientId) _
                                        .WithClientSecret(m_ClientSecret) _
                                        .WithAuthority(New Uri(m_Authority)) _
                                        .WithRedirectUri(m_RedirectUri) _
                                        .Build()
        Catch ex As Exception
            Throw New FENSALIXAzureADInvalidException(ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Deserializes a Graph collection envelope and returns its value array. Nothing content yields
    ''' an empty array. Any parse error goes to HandleAzureADException, which always throws, so the
    ''' final Return is reached only for Nothing content.
    ''' </summary>
    Public Shared Function ParseList(Of T)(content As String) As T()
        Try
            If content IsNot Nothing Then
                Return JsonConvert.DeserializeObject(Of TeamResultList(Of T))(content).value
            End If
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return New T() {}
    End Function
    ''' <summary>
    ''' Returns the escaped body of a JSON string literal without its surrounding delimiters, so it
    ''' can be spliced between quotes already in a template. JsonConvert.ToString adds the delimiter
    ''' at both ends and escapes the inside, and Substring drops the first and last characters.
    ''' Example: He said "hi" becomes "He said \"hi\"", returned as He said \"hi\". Pass "'"c for
    ''' templates that use single quotes. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function JsonEscape(value As String, Optional delimiter As Char = """"c) As String
        If value Is Nothing Then Return String.Empty
        Dim quoted As String = JsonConvert.ToString(value, delimiter)
        Return quoted.Substring(1, quoted.Length - 2)
    End Function
    ''' <summary>
    ''' Always throws. The checks compare exact runtime types: the library's two exception types
    ''' pass through unchanged, and anything else, including subclasses of those two, is wrapped in
    ''' FENSALIXAzureADSendingFailedException with the original message and inner exception. Every
    ''' helper calls this in its Catch, so an exception wrapped at the innermost layer keeps its
    ''' type through each outer layer instead of being wrapped again.
    ''' </summary>
    Public Shared Sub HandleAzureADException(ex As Exception)
        If ex.GetType() Is GetType(FENSALIXAzureADInvalidException) Then _
            Throw ex
        If ex.GetType() Is GetType(FENSALIXAzureADSendingFailedException) Then _
            Throw ex
        Throw New FENSALIXAzureADSendingFailedException(ex.Message, ex)
    End Sub
    ''' <summary>
    ''' Builds the attachments fragment for SendEmail from the email's attachment rows; rows without
    ''' a FileID are skipped. The result starts with a comma, e.g. one file gives ,"attachments" : [
    ''' {...} ], so it can be appended straight after the recipient arrays. With no usable rows it
    ''' returns an empty string, and the message has no attachments property.
    ''' </summary>
    Public Shared Function GetFileAttachment(EmailId As Guid) As String

        Dim EmailAttachmentDT As FENSALIX_EmailAttachmentDataTable = FENSALIX_EmailAttachmentDataTable.GetAttachmentByEmailId(EmailId)
        Dim oBodyBuilder As New Text.StringBuilder
        For Each FENSALIXEmailAttachment As FENSALIX_EmailAttachmentRow In EmailAttachmentDT

            If FENSALIXEmailAttachment.FileID IsNot Nothing Then

                Dim FileRow As FENSALIX_FileRow = FENSALIX_FileDataTable.FindFileByFileID(FENSALIXEmailAttachment.FileID)
                Dim Bytes() As Byte

                ' Stored bytes are used only when they are present and the URL is empty (Len of
                ' Nothing is 0). Otherwise the URL is read as a file path on disk, which also
                ' happens when both are set.
                If FileRow.File IsNot Nothing AndAlso Len(FileRow.URL) = 0 Then

                    Bytes = FileRow.File

                Else

                    Bytes = System.IO.File.ReadAllBytes(FileRow.URL)

                End If

                ' Only the file-name part of OriginalFileName is sent, escaped for the JSON
                ' string. The content is base64-encoded and always typed application/octet-stream.
                Dim attachmentFormat = "       
                                               {  ""@odata.type"" : ""#microsoft.graph.fileAttachment"",
                                                   ""name"" : """ & JsonEscape(System.IO.Path.GetFileName(FENSALIXEmailAttachment.OriginalFileName)) & """,
                                                   ""contentType"" : ""application/octet-stream"",
                                                   ""contentBytes"" : """ & Convert.ToBase64String(Bytes) & """ }
                                              "
                'Append attachment to attachments above
                If oBodyBuilder.Length > 0 Then

                    oBodyBuilder.Append("," & attachmentFormat)

                Else

                    oBodyBuilder.Append(attachmentFormat)

                End If
            End If
        Next

        If oBodyBuilder.Length > 0 Then
            Return String.Format(",""attachments"" : [ {0} ]", oBodyBuilder.ToString())
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Builds the JSON body for creating or patching an event. It fills placeholder templates and
    ''' merges each present field into strPayload through MergePayLoad, then wraps the result in
    ''' braces. A field whose source is Nothing (or False, for the two flags) is left out of the
    ''' payload entirely. With update True the transactionId is omitted.
    ''' </summary>
    Public Shared Function GetPayloadForEvents(objEvent As FENSALIXTeamsEvent, Optional update As Boolean = False) As String
        Dim strPayload As String = String.Empty
        Dim attendeeFormat = "{ ""emailAddress"": 
                                                    {
                                                        ""address"":""<Email>"",
                                                        ""name"": ""<Name>""
                                                      },
                                                      ""type"": ""<type>""
                                 }"
        Dim strSub As String = """subject"": ""<Subject>"""
        If objEvent.Subject IsNot Nothing Then
            strSub = strSub.Replace("<Subject>", JsonEscape(objEvent.Subject))
            strPayload = MergePayLoad(strPayload, strSub)
        End If

        Dim strBody As String = " ""body"": {
                                                    ""contentType"": ""<ContentType>"",                                                   
                                                    ""content"": ""<Content>""
                                                 }"
        If objEvent.Body IsNot Nothing Then
            ' ContentType is compared with Nothing, its default value. When it is unset, the whole
            ' contentType line, including its comma, is cut from the template.
            If objEvent.Body.ContentType <> Nothing Then
                strBody = strBody.Replace("<ContentType>", objEvent.Body.ContentType.ToString)
            Else
                strBody = strBody.Replace("""contentType"": ""<ContentType>"",", "")
            End If
            If objEvent.Body.Content IsNot Nothing Then
                strBody = strBody.Replace("<Content>", JsonEscape(objEvent.Body.Content))
            Else
                ' Without content, removing that line and then every comma leaves only the
                ' contentType pair, so no dangling comma remains.
                strBody = strBody.Replace("""content"": ""<Content>""", "").Replace(",", "")
            End If
            strPayload = MergePayLoad(strPayload, strBody)

        End If

        Dim strStart As String = "  ""start"": {
                                                  ""dateTime"": ""<DateTime>"",
                                                  ""timeZone"": ""<TimeZone>""
                                                 }
                                                  "
        If objEvent.Start IsNot Nothing Then
            ' DateTime <> Nothing tests against the default DateTime (year 1, midnight). A default
            ' value removes the dateTime pair together with its comma.
            If objEvent.Start.DateTime <> Nothing Then
                ' The text is ISO 8601 with a four-digit year and 24-hour time, formatted with the
                ' invariant culture so the thread culture does not affect it.
                strStart = strStart.Replace("<DateTime>", objEvent.Start.DateTime.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
            Else
                strStart = strStart.Replace("""dateTime"": ""<DateTime>"",", "")
            End If
            If objEvent.Start.TimeZone IsNot Nothing Then
                strStart = strStart.Replace("<TimeZone>", JsonEscape(objEvent.Start.TimeZone))
            Else
                ' With no time zone, the timeZone pair is removed and then every comma, so a
                ' present dateTime remains as the only pair with no trailing comma. With neither
                ' set, the start object becomes empty braces.
                strStart = strStart.Replace(" ""timeZone"": ""<TimeZone>""", "").Replace(",", "")
            End If
            strPayload = MergePayLoad(strPayload, strStart)
        End If

        Dim strEnd As String = " ""end"": {
                                                  ""dateTime"": ""<DateTime>"",
                                                  ""timeZone"": ""<TimeZone>""
                                                 }
                                                  "
        If objEvent.End IsNot Nothing Then
            ' The same default-value and format rules apply as for Start.
            If objEvent.End.DateTime <> Nothing Then
                strEnd = strEnd.Replace("<DateTime>", objEvent.End.DateTime.ToString("yyyy-MM-dd'T'HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
            Else
                strEnd = strEnd.Replace("""dateTime"": ""<DateTime>"",", "")
            End If
            If objEvent.End.TimeZone IsNot Nothing Then
                strEnd = strEnd.Replace("<TimeZone>", JsonEscape(objEvent.End.TimeZone))
            Else
                strEnd = strEnd.Replace(" ""timeZone"": ""<TimeZone>""", "").Replace(",", "")
            End If

            strPayload = MergePayLoad(strPayload, strEnd)
        End If


        Dim strLocation As String = " ""location"":{
                                                                ""displayName"":""<DisplayName>""
                                                                 }
                                            "
        If objEvent.Location IsNot Nothing Then
            ' A Location whose DisplayName is Nothing still produces "displayName":"", because
            ' JsonEscape returns an empty string.
            strLocation = strLocation.Replace("<DisplayName>", JsonEscape(objEvent.Location.DisplayName))
            strPayload = MergePayLoad(strPayload, strLocation)
        End If

        Dim strAllowNewTimeProposals As String = """allowNewTimeProposals"": ""<AllowNewTimeProposals>"""
        ' Only True is written, as the quoted text "True" from Boolean.ToString. False leaves the
        ' property out of the payload.
        If objEvent.AllowNewTimeProposals = True Then
            strAllowNewTimeProposals = strAllowNewTimeProposals.Replace("<AllowNewTimeProposals>", objEvent.AllowNewTimeProposals.ToString)
            strPayload = MergePayLoad(strPayload, strAllowNewTimeProposals)
        End If

        ' transactionId is sent only on create; UpdateEvent passes update True to leave it out.
        If Not update Then
            Dim strTransID As String = """transactionId"":""<TransactionID>"""
            If objEvent.TransactionId IsNot Nothing Then
                strTransID = strTransID.Replace("<TransactionID>", JsonEscape(objEvent.TransactionId))
                strPayload = MergePayLoad(strPayload, strTransID)
            End If
        End If

        Dim strisOnlineMeeting As String = """isOnlineMeeting"": ""<isOnlineMeeting>"""
        ' Same rule as allowNewTimeProposals: only True is written, as the quoted text "True".
        If objEvent.IsOnlineMeeting = True Then
            strisOnlineMeeting = strisOnlineMeeting.Replace("<isOnlineMeeting>", objEvent.IsOnlineMeeting.ToString)
            strPayload = MergePayLoad(strPayload, strisOnlineMeeting)
        End If

        Dim strOnlineMeetingProvider As String = """onlineMeetingProvider"": ""<TeamsForBusiness>"""
        If objEvent.OnlineMeetingProvider IsNot Nothing Then
            strOnlineMeetingProvider = strOnlineMeetingProvider.Replace("<TeamsForBusiness>", JsonEscape(objEvent.OnlineMeetingProvider))
            strPayload = MergePayLoad(strPayload, strOnlineMeetingProvider)
        End If

        Dim strAttendees As String = String.Empty
        Dim strAttendee As String
        ' When Attendees is not Nothing, the attendees array is always merged, giving "attendees"
        ' : [] for an empty collection. Each attendee needs a non-Nothing EmailAddress, and its
        ' Type is written through ToString.
        If objEvent.Attendees IsNot Nothing Then
            For Each attendee As Attendees In objEvent.Attendees
                strAttendee = attendeeFormat

                strAttendee = strAttendee.Replace("<Email>", JsonEscape(attendee.EmailAddress.Address))
                strAttendee = strAttendee.Replace("<Name>", JsonEscape(attendee.EmailAddress.Name))
                strAttendee = strAttendee.Replace("<type>", attendee.Type.ToString)

                If strAttendees.Length = 0 Then
                    strAttendees = strAttendee
                Else
                    strAttendees = strAttendees & "," & strAttendee
                End If
            Next
            strPayload = MergePayLoad(strPayload, """attendees"" : [" & strAttendees & "]")
        End If
        ' The merged text holds only the member pairs; the outer braces are added once, here at
        ' the end.
        strPayload = "{" & strPayload & "}"

        Return strPayload

    End Function
    ''' <summary>
    ''' Returns the app-only token from the client credentials flow, reusing m_AuthResultApp while
    ''' ExpiresOn has not passed. On refresh it reloads settings, builds a confidential client and
    ''' requests a token for the scope formed from the Graph base URL plus ".default". A
    ''' FENSALIXAzureADInvalidException from settings or the builder passes through; anything else
    ''' is wrapped in one with a descriptive message.
    ''' </summary>
    Public Shared Async Function GetAppTokenAsync() As Task(Of String)
        Try
            If m_AuthResultApp IsNot Nothing AndAlso m_AuthResultApp.ExpiresOn >= DateTime.UtcNow Then
                'we have token and it is still valid
                Return m_AuthResultApp.AccessToken
            End If
            InitialiseSystemSettings()
            Dim app As IConfidentialClientApplication = BuildConfidentialClientApplication()
            Dim scopes() As String = {String.Format("{0}.default", m_GraphApiUrl)}
            m_AuthResultApp = Await app.AcquireTokenForClient(scopes) _
                                    .ExecuteAsync()
        Catch ex As FENSALIXAzureADInvalidException
            Throw ex
        Catch ex As Exception
            Throw New FENSALIXAzureADInvalidException("Failed to get the Application API token. Error: " + ex.Message, ex)
        End Try
        Return m_AuthResultApp.AccessToken
    End Function
    ''' <summary>
    ''' Returns a delegated token for the primary user, reusing m_AuthResultUser while it is
    ''' unexpired. Setup errors (config or the public client builder) become
    ''' FENSALIXAzureADInvalidException in the first Try. Acquisition errors of every kind,
    ''' including the three MSAL exception types, are wrapped the same way in the second, each with
    ''' the "Failed to get the User API token" message.
    ''' </summary>
    Public Shared Async Function GetUserAccessTokenAsync() As Task(Of String)

        If m_AuthResultUser IsNot Nothing AndAlso m_AuthResultUser.ExpiresOn >= DateTime.UtcNow Then
            'we have token and it is still valid
            Return m_AuthResultUser.AccessToken
        End If
        Dim app As IPublicClientApplication
        Try
            InitialiseSystemSettings()
            ' The public client is rebuilt on every refresh, so the silent path below runs only if
            ' this new instance already lists an account. Otherwise the username and password from
            ' config are used.
            app = PublicClientApplicationBuilder.Create(m_ClientId) _
                                    .WithAuthority(New Uri(m_Authority)) _
                                    .WithRedirectUri(m_RedirectUri) _
                                    .Build()
        Catch ex As FENSALIXAzureADInvalidException
            Throw ex
        Catch ex As Exception
            Throw New FENSALIXAzureADInvalidException(ex.Message, ex)
        End Try
        Try
            'The permission scope required
            Dim scopes() As String = {String.Format("{0}.default", m_GraphApiUrl)}

            Dim accounts As IEnumerable(Of IAccount) = Await app.GetAccountsAsync()

            If accounts.Any() Then

                ' When several accounts are cached, the first is used.
                m_AuthResultUser = Await app.AcquireTokenSilent(scopes, accounts.FirstOrDefault).ExecuteAsync()
            Else
                ' Get the token fro the primary user who is in the users table - otherwise it may recurse ad infinitum
                m_AuthResultUser = Await app.AcquireTokenByUsernamePassword(scopes, m_UserName, m_Password).ExecuteAsync()
            End If
        Catch ex As MsalUiRequiredException
            Throw New FENSALIXAzureADInvalidException("Failed to get the User API token. Error: " + ex.Message, ex)
        Catch ex As MsalServiceException
            Throw New FENSALIXAzureADInvalidException("Failed to get the User API token. Error: " + ex.Message, ex)
        Catch ex As MsalClientException
            Throw New FENSALIXAzureADInvalidException("Failed to get the User API token. Error: " + ex.Message, ex)
        Catch ex As Exception
            Throw New FENSALIXAzureADInvalidException("Failed to get the User API token. Error: " + ex.Message, ex)
        End Try
        Return m_AuthResultUser.AccessToken
    End Function
    ''' <summary>
    ''' Sends one Graph request and returns the raw response. userDelegated picks the token kind and
    ''' useBetaApi the base URL, with endPoint appended directly, so it has to begin with "/".
    ''' String content is sent as-is and any other object is serialized with JsonConvert, both as
    ''' UTF-8 application/json. On a non-success status it sleeps m_intRetryDelay and recurses with
    ''' retries - 1. At zero it throws FENSALIXAzureADSendingFailedException with the status code
    ''' and response body, which HandleAzureADException passes through unchanged.
    ''' </summary>
    Public Shared Async Function SendRequestToGraphWithResponseAsync(method As HttpMethod, endPoint As String, Optional content As Object = Nothing, Optional userDelegated As Boolean = False, Optional retries As Integer = 0, Optional useBetaApi As Boolean = False) As Task(Of HttpResponseMessage)
        Dim resp As HttpResponseMessage = Nothing
        Try
            Using client As New HttpClient()
                Dim strToken As String
                If userDelegated Then
                    strToken = Await GetUserAccessTokenAsync()
                Else
                    strToken = Await GetAppTokenAsync()
                End If
                Dim strApiURL As String
                If useBetaApi = True Then
                    strApiURL = m_GraphApiUrlBeta
                Else
                    strApiURL = m_GraphApiUrlV1
                End If
                ' Example: with useBetaApi False and endPoint "/teams", the URL is the configured
                ' base followed by "v1.0/teams".
                Using request As New HttpRequestMessage(method, strApiURL & endPoint)
                    request.Headers.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
                    request.Headers.Authorization = New AuthenticationHeaderValue("Bearer", strToken)
                    Dim strContent As String
                    If content IsNot Nothing Then
                        If TypeOf content Is String Then
                            strContent = content
                        Else
                            strContent = JsonConvert.SerializeObject(content)
                        End If
                        request.Content = New StringContent(strContent, Text.Encoding.UTF8, "application/json")
                    End If

                    ' Every attempt, including each retry, asks for its token again; a new token
                    ' is fetched only when the cached one has expired.
                    resp = Await client.SendAsync(request)
                    If Not resp.IsSuccessStatusCode Then
                        If retries > 0 Then
                            ' Example with retries 3: attempts run with 3, 2, 1 and 0 remaining,
                            ' so a request that fails every time is sent four times and sleeps
                            ' three times before throwing. Thread.Sleep blocks the calling thread
                            ' for the whole delay.
                            System.Threading.Thread.Sleep(m_intRetryDelay)
                            ' The recursive call returns its own response; this attempt's request
                            ' and client are disposed when the Using blocks exit.
                            Return Await FENSALIXGraphServiceLibrary.SendRequestToGraphWithResponseAsync(method, endPoint, content, userDelegated, retries - 1, useBetaApi)
                        Else
                            Dim err = Await resp.Content.ReadAsStringAsync
                            Throw New FENSALIXAzureADSendingFailedException(String.Format("Failed to call the Graph API : {0}", resp.StatusCode) & vbNewLine & err)
                        End If
                    End If
                End Using
            End Using
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        ' SendAsync uses the default completion option, which buffers the body before returning,
        ' so the content can still be read after the client is disposed.
        Return resp
    End Function
    ''' <summary>
    ''' Returns the response body as text, with retries defaulting to m_intRetries (3). Any failure,
    ''' including exhausted retries, is rethrown through HandleAzureADException, so the initial
    ''' empty body is returned only when the response text itself is empty.
    ''' </summary>
    Public Shared Async Function SendRequestToGraphAsync(method As HttpMethod, endpoint As String, Optional content As Object = Nothing, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False, Optional retries As Integer = m_intRetries) As Task(Of String)
        Dim body As String = ""
        Try
            Dim resp As HttpResponseMessage = Await FENSALIXGraphServiceLibrary.SendRequestToGraphWithResponseAsync(method, endpoint, content, userDelegated, retries, useBetaApi)
            body = Await resp.Content.ReadAsStringAsync

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return body
    End Function
    ''' <summary>
    ''' Async variant for a response already in hand. A Nothing or non-success response yields an
    ''' empty array instead of an error; only success bodies are parsed as a collection envelope.
    ''' </summary>
    Public Shared Async Function ParseList(Of T)(response As HttpResponseMessage) As Task(Of IEnumerable(Of T))
        Try
            If response IsNot Nothing AndAlso response.IsSuccessStatusCode Then
                Dim val = Await response.Content.ReadAsStringAsync
                Return JsonConvert.DeserializeObject(Of TeamResultList(Of T))(val).value
            End If
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return New T() {}
    End Function
    ''' <summary>
    ''' Fetches and deserializes either a single resource or a collection. If the JSON root object
    ''' has a "value" property, as Graph collection responses do, only that property is passed to
    ''' FENSALIXDataTypeConverter.Convert. Otherwise the whole body is deserialized as T.
    ''' </summary>
    Public Shared Async Function HttpGet(Of T)(endpoint As String, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False, Optional retries As Integer = m_intRetries) As Task(Of T)
        Dim ret As T = Nothing
        Try
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(HttpMethod.Get, endpoint, userDelegated:=userDelegated, useBetaApi:=useBetaApi, retries:=retries)
            If TryCast(JsonConvert.DeserializeObject(val), JContainer).SelectToken("value") IsNot Nothing Then
                'Deserialise as the list type object and then return the value field
                Dim objDeserialised As JContainer = TryCast(JsonConvert.DeserializeObject(val), JContainer)
                If Not TypeOf objDeserialised Is JArray Then
                    Dim objValue As JObject = TryCast(objDeserialised, JObject)
                    If objValue.Item("value") IsNot Nothing Then
                        ret = FENSALIXDataTypeConverter.Convert(Of T)(objValue.Item("value"))
                    End If
                End If
            Else
                ret = JsonConvert.DeserializeObject(Of T)(val)
            End If

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' List variant: the body goes through ParseList, so the caller receives the envelope's value
    ''' array rather than the envelope.
    ''' </summary>
    Public Shared Async Function HttpGetList(Of T)(endpoint As String, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False, Optional retries As Integer = m_intRetries) As Task(Of T())
        Dim ret() As T = Nothing
        Try
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(HttpMethod.Get, endpoint, userDelegated:=userDelegated, useBetaApi:=useBetaApi, retries:=retries)
            ret = ParseList(Of T)(val)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' HttpPost, HttpPatch, HttpPut and HttpDelete follow one pattern: send through
    ''' SendRequestToGraphAsync with its default three retries, then deserialize the body text into
    ''' T.
    ''' </summary>
    Public Shared Async Function HttpPost(Of T)(endpoint As String, content As Object, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False) As Task(Of T)
        Dim ret As T = Nothing
        Try
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(HttpMethod.Post, endpoint, content, userDelegated, useBetaApi)
            ret = JsonConvert.DeserializeObject(Of T)(val)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    Public Shared Async Function HttpPatch(Of T)(endpoint As String, content As Object, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False) As Task(Of T)
        Dim ret As T = Nothing
        Try
            ' The PATCH method is built from its name.
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(New HttpMethod("PATCH"), endpoint, content, userDelegated, useBetaApi)
            ret = JsonConvert.DeserializeObject(Of T)(val)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    Public Shared Async Function HttpPut(Of T)(endpoint As String, content As Object, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False) As Task(Of T)
        Dim ret As T = Nothing
        Try
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(HttpMethod.Put, endpoint, content, userDelegated, useBetaApi)
            ret = JsonConvert.DeserializeObject(Of T)(val)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' No content is sent. DeleteGroup, DeleteChannel and RemoveChannelMember pass Task as T and
    ''' discard the result.
    ''' </summary>
    Public Shared Async Function HttpDelete(Of T)(endpoint As String, Optional userDelegated As Boolean = False, Optional useBetaApi As Boolean = False) As Task(Of T)
        Dim ret As T = Nothing
        Try
            Dim val As String = Await FENSALIXGraphServiceLibrary.SendRequestToGraphAsync(HttpMethod.Delete, endpoint, Nothing, userDelegated, useBetaApi)
            ret = JsonConvert.DeserializeObject(Of T)(val)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Creates a team from a teams template with the user for the given UPN as owner, then reads
    ''' the new team back. The three listed template types get a payload without "visibility"; all
    ''' others set it to Private. The user id lookup blocks on .Result before any await.
    ''' </summary>
    Public Shared Async Function CreateTeam(displayName As String, upn As String, templateType As String) As Task(Of Microsoft.Graph.Team)
        Dim Team As Team = Nothing

        Try
            Dim teamMemberId As String = GetUser(upn).Result.Id
            Dim jsonDisplayName As String = JsonEscape(displayName)
            Dim jsonTemplateType As String = JsonEscape(templateType)

            Dim payload As String
            If templateType = "educationClass" OrElse templateType = "retailStore" OrElse templateType = "retailManagerCollaboration" Then
                    payload = $"{{
								""template@odata.bind"": ""{m_GraphApiUrlV1}/teamsTemplates('{jsonTemplateType}')"",
								""displayName"":""{jsonDisplayName}"",
								""description"":""{jsonDisplayName}"",
								""guestSettings"":{{""allowCreatePrivateChannels"": false, ""allowCreateUpdateChannels"": false}},
								""isMembershipLimitedToOwners"": false,
								""members"":[
									{{
										""@odata.type"":""#microsoft.graph.aadUserConversationMember"",
										""roles"":[
										""owner""
										],
										""user@odata.bind"":""{m_GraphApiUrlV1}/users('{teamMemberId}')""
									}}
								]
							}}"
                Else
                    payload = $"{{
								""template@odata.bind"": ""{m_GraphApiUrlV1}/teamsTemplates('{jsonTemplateType}')"",
								""displayName"":""{jsonDisplayName}"",
								""description"":""{jsonDisplayName}"",
								""visibility"":""Private"",
								""guestSettings"":{{""allowCreatePrivateChannels"": false, ""allowCreateUpdateChannels"": false}},
								""isMembershipLimitedToOwners"": false,
								""members"":[
									{{
										""@odata.type"":""#microsoft.graph.aadUserConversationMember"",
										""roles"":[
										""owner""
										],
										""user@odata.bind"":""{m_GraphApiUrlV1}/users('{teamMemberId}')""
									}}
								]
							}}"
                End If
                ' The Post uses the app token and three retries. The new team's id is read from
                ' the response's Content-Location header, not from the body.
                Dim response As HttpResponseMessage = Await SendRequestToGraphWithResponseAsync(HttpMethod.Post, "/teams", payload, Nothing, m_intRetries)
                ' Split example: "/teams('abc')" splits on ', /, ( and ) into "teams" and "abc",
                ' and index 1 is "abc".
                Dim teamid As String = response.Content.Headers.ContentLocation.ToString().Split({"'"c, "/"c, "("c, ")"c}, StringSplitOptions.RemoveEmptyEntries)(1)
                ' GetTeam uses three retries with the 5-second delay, so a read that fails right
                ' after creation is attempted again.
                Team = Await GetTeam(teamid)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Team
    End Function
    ''' <summary>
    ''' Deletes the group with the given id using the app token. A ServiceException whose message
    ''' contains "Code: Request_ResourceNotFound" is reported with a message that names the group
    ''' id.
    ''' </summary>
    Public Shared Async Function DeleteGroup(groupId As String) As Task
        Try
            Await HttpDelete(Of Task)($"/groups/{groupId}")
        Catch ex As ServiceException
            If ex.Message.Contains("Code: Request_ResourceNotFound") Then
                Throw New FENSALIXAzureADSendingFailedException($"Group ('{groupId}') does not exists or one of its queried reference-property objects are not present.", ex)
            End If
            Throw New FENSALIXAzureADSendingFailedException(ex.Message, ex)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Looks up a user by UPN with no retries, so a missing user fails after one request instead of
    ''' waiting through about 15 seconds of retry delays.
    ''' </summary>
    Public Shared Async Function GetUser(upn As String) As Task(Of Microsoft.Graph.User)
        Dim ret As Microsoft.Graph.User = Nothing
        Try
            ret = Await HttpGet(Of Microsoft.Graph.User)($"/users/{upn}", retries:=0)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Adds the user as a plain team member: with no roles property the member has no owner role.
    ''' AddTeamOwner differs only by "roles": ['owner'].
    ''' </summary>
    Public Shared Async Function AddTeamMember(teamId As String, upn As String) As Task(Of Microsoft.Graph.ConversationMember)
        Dim Member As ConversationMember = Nothing
        Dim resp As ConversationMember
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Dim payload As String = $"{{   ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
                                            ""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{userID}')""
                                         }}"
            resp = Await HttpPost(Of ConversationMember)($"/teams/{teamId}/members", payload)
            Member = resp
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Member
    End Function
    Public Shared Async Function AddTeamOwner(teamId As String, upn As String) As Task(Of Microsoft.Graph.ConversationMember)
        Dim Member As ConversationMember = Nothing
        Dim resp As ConversationMember
        Try
            Dim sUPN_ID As String = GetUser(upn).Result.Id
            Dim payload As String = $"{{   ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
                                            ""roles"": ['owner'],
                                            ""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{sUPN_ID}')""
                                         }}"
            resp = Await HttpPost(Of ConversationMember)($"/teams/{teamId}/members", payload)
            Member = resp


        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Member
    End Function
    ''' <summary>
    ''' Both removals first resolve the UPN to an object id, then delete the $ref link from the
    ''' group with the team's id. This removes the membership or ownership but not the user object.
    ''' </summary>
    Public Shared Async Function RemoveTeamMember(teamId As String, upn As String) As Task
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Await HttpDelete(Of Microsoft.Graph.DirectoryObject)($"/groups/{teamId}/members/{userID}/$ref")
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
    End Function
    Public Shared Async Function RemoveTeamOwner(teamId As String, upn As String) As Task
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Await HttpDelete(Of Microsoft.Graph.DirectoryObject)($"/groups/{teamId}/owners/{userID}/$ref")
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Reads the primary user's mailbox settings, taking the UPN from config on each call rather
    ''' than from m_UserName.
    ''' </summary>
    Public Shared Async Function GetUserMailBoxSettings() As Task(Of Microsoft.Graph.MailboxSettings)
        Dim ret As Microsoft.Graph.MailboxSettings = Nothing
        Try
            Dim strUserId As String = FENSALIXConfigLibrary.GetValue(Of String)("AzureADPrimaryUserUPN", True)
            ret = Await HttpGet(Of Microsoft.Graph.MailboxSettings)($"/users/{strUserId}/mailboxSettings")
        Catch ex As ServiceException
            Throw New FENSALIXAzureADSendingFailedException(ex.Message, ex)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Creates a private channel whose only initial member is the given user, with the owner role.
    ''' The channel name is also used as its description.
    ''' </summary>
    Public Shared Async Function CreatePrivateChannel(teamId As String, channelName As String, upn As String) As Task(Of Microsoft.Graph.Channel)
        Dim Channel As Channel = Nothing

        Try
            Dim userId As String = GetUser(upn).Result.Id

            Dim payload As String = $"{{   ""@odata.type"": ""#Microsoft.Graph.channel"",
										   ""membershipType"": ""private"",
										   ""displayName"": ""{JsonEscape(channelName)}"",
										   ""description"": ""{JsonEscape(channelName)}"",
										   ""members"":
												[
													{{
														""@odata.type"":""#microsoft.graph.aadUserConversationMember"",
														""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{userId}')"",
														""roles"": ['owner']
													}}
												]
									  }}"

            ' Create the private channel
            Channel = Await HttpPost(Of Channel)($"/teams/{teamId}/channels", payload)


        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Channel
    End Function
    ''' <summary>
    ''' Creates a calendar event with the delegated token, so /me resolves to the primary user. The
    ''' payload is built before the Try, so a failure while building it reaches the caller
    ''' unwrapped.
    ''' </summary>
    Public Shared Async Function CreateEvent(objEvent As FENSALIXTeamsEvent) As Task(Of Microsoft.Graph.Event)
        Dim NewEvent As Microsoft.Graph.Event
        Dim payload As String = GetPayloadForEvents(objEvent)
        Try
            NewEvent = Await HttpPost(Of Microsoft.Graph.Event)("/me/events", payload, True)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try

        Return NewEvent
    End Function
    ''' <summary>
    ''' Patches an existing event by id. update True leaves transactionId out of the payload.
    ''' </summary>
    Public Shared Async Function UpdateEvent(objEvent As FENSALIXTeamsEvent, EventID As String) As Task(Of Microsoft.Graph.Event)
        Dim UpdatedEvent As Microsoft.Graph.Event

        Try
            Dim payload As String = GetPayloadForEvents(objEvent, True)
            UpdatedEvent = Await HttpPatch(Of Microsoft.Graph.Event)($"/me/events/{EventID}", payload, True)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try

        Return UpdatedEvent
    End Function
    ''' <summary>
    ''' Deletes the event with the delegated token. Nothing is assigned to the function's result, so
    ''' it completes with Nothing.
    ''' </summary>
    Public Shared Async Function DeleteEvent(EventID As String) As Task(Of Microsoft.Graph.Event)

        Try
            Await HttpDelete(Of Microsoft.Graph.Event)($"/me/events/{EventID}", True)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try

    End Function
    ''' <summary>
    ''' Same ServiceException message handling as DeleteGroup, naming the channel id instead.
    ''' </summary>
    Public Shared Async Function DeleteChannel(teamId As String, channelId As String) As Task
        Try
            Await HttpDelete(Of Task)($"/teams/{teamId}/channels/{channelId}")
        Catch ex As ServiceException
            If ex.Message.Contains("Code: Request_ResourceNotFound") Then
                Throw New FENSALIXAzureADSendingFailedException($"Channel ('{channelId}') does not exists or one of its queried reference-property objects are not present.", ex)
            End If
            Throw New FENSALIXAzureADSendingFailedException(ex.Message, ex)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
    End Function
    ''' <summary>
    ''' The two UPN overloads resolve the user id first, then call the four-argument overload,
    ''' differing only in the isOwner flag passed. Overload choice is by argument count.
    ''' </summary>
    Public Shared Async Function AddChannelOwner(teamId As String, channelId As String, upn As String) As Task(Of Microsoft.Graph.ConversationMember)
        Dim Member As ConversationMember = Nothing
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Member = Await AddChannelMember(teamId, channelId, userID, True)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Member
    End Function
    Public Shared Async Function AddChannelMember(teamId As String, channelId As String, upn As String) As Task(Of Microsoft.Graph.ConversationMember)
        Dim Member As ConversationMember = Nothing
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Member = Await AddChannelMember(teamId, channelId, userID, False)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return Member
    End Function
    ''' <summary>
    ''' Add a member or owner to the private channel
    ''' </summary>
    ''' <param name="teamId"></param>
    ''' <param name="channelId"></param>
    ''' <param name="userId"></param>
    ''' <param name="isOwner"></param>
    ''' <returns></returns>
    Public Shared Async Function AddChannelMember(teamId As String, channelId As String, userId As String, isOwner As Boolean) As Task(Of Microsoft.Graph.ConversationMember)
        Dim Member As ConversationMember = Nothing


        Try
            Dim payload As String
            If isOwner Then
                payload = $"{{  ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
							""roles"": ['owner'],
							""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{userId}')""
						}}"
            Else
                payload = $"{{  ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
							""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{userId}')""
						}}"
            End If

            Member = Await HttpPost(Of ConversationMember)($"/teams/{teamId}/channels/{channelId}/members", payload)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try

        Return Member
    End Function

    ''' <summary>
    ''' Takes the channel member's membership id, not a user id or UPN, so no user lookup is made.
    ''' </summary>
    Public Shared Async Function RemoveChannelMember(teamId As String, channelId As String, membershipId As String) As Task
        Try
            Await HttpDelete(Of Task)($"/teams/{teamId}/channels/{channelId}/members/{membershipId}")
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
    End Function
    ''' <summary>
    ''' Creates a one-on-one chat between the recipient and the primary user with the delegated
    ''' token, listing both as owners, then posts the message into it as HTML. The recipient lookup
    ''' runs first and blocks, so a token request has already loaded the settings, including
    ''' m_UserName, before the sender lookup reads it.
    ''' </summary>
    Public Shared Async Function PostMessage(upn As String, message As String) As Task(Of Microsoft.Graph.ChatMessage)

        'https://docs.microsoft.com/en-us/graph/api/chat-post-messages?view=graph-rest-beta&tabs=http
        Dim res As ChatMessage = Nothing
        Try
            Dim userID As String = GetUser(upn).Result.Id
            Dim SenderID As String = GetUser(m_UserName).Result.Id
            Dim _payload As String = $"{{	""chatType"": ""oneOnOne"",
										""members"": 
												[
													{{
													  ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
													  ""roles"": ['owner'],
													  ""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{userID}')""
													}},
													{{
													  ""@odata.type"": ""#microsoft.graph.aadUserConversationMember"",
													  ""roles"": ['owner'],
													  ""user@odata.bind"": ""{m_GraphApiUrlV1}/users('{SenderID}')""
													}}
												]
										}}"

            Dim objChat As Chat = Await HttpPost(Of Chat)("/Chats", _payload, True)
            Dim chatId As String = objChat.Id

            ' The body uses single-quoted JSON, so the message is escaped with "'" as the
            ' delimiter; a quote in the text becomes \' rather than ending the string.
            Dim payload As String = $"{{ 'body': {{ 'content' : '{JsonEscape(message, "'"c)}','contentType': 'html' }} }}"

            res = Await HttpPost(Of ChatMessage)($"/chats/{chatId}/messages", payload, True)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' Sends one email row through /me/sendMail with the delegated token, so it goes out as the
    ''' primary user. There is one To address and at most one CC address, added only when IsNotBlank
    ''' passes, and saveToSentItems is false. There is no Try here because errors already leave
    ''' HttpPost through HandleAzureADException.
    ''' </summary>
    Public Shared Async Function SendEmail(ByVal objEmail As FENSALIX_EmailRow) As Task(Of Microsoft.Graph.Message)
        Dim EmailSent As Message
        Dim strCCRecipient As String = String.Empty
        Dim CCEmailAttachmentDT As FENSALIX_EmailAttachmentDataTable = FENSALIX_EmailAttachmentDataTable.GetAttachmentByEmailId(objEmail.EmailID)
        If FENSALIXBlankLibrary.IsNotBlank(objEmail.CCRecipientAddress) Then
            strCCRecipient = String.Format(",
                            ""ccRecipients"" : [
                            {{
                             ""emailAddress"" : {{
                                ""address"" : ""{0}""
                                                }}
                            }}
                            ]", JsonEscape(objEmail.CCRecipientAddress))
        End If
        Dim AttachmentPayload As String = GetFileAttachment(objEmail.EmailID)

        ' {3} is the CC fragment and {4} the attachments fragment. Each is either empty or starts
        ' with a comma, so they append cleanly after toRecipients. Doubled braces are literal
        ' braces under String.Format.
        Dim payload As String = String.Format("{{""message"" : {{
                        ""subject"" : ""{0}"",
                        ""body"" : {{
                            ""contentType"" : ""text"",
                            ""content"":""{1}""
                                  }},
                            ""toRecipients"" : [
                            {{
                             ""emailAddress"" : {{
                                ""address"" : ""{2}""
                                                }}
                            }}
                            ]{3}{4}
                           }}, 
                               ""saveToSentItems"": ""false""
                            }}", JsonEscape(objEmail.Subject), JsonEscape(objEmail.Body), JsonEscape(objEmail.RecipientAddress), strCCRecipient, AttachmentPayload)
        EmailSent = Await HttpPost(Of Message)("/me/sendMail", payload, True)
        Return EmailSent
    End Function
    ''' <summary>
    ''' Sets both the display name and the description of the group with the team's id to teamName
    ''' through PATCH. The single-quoted template uses "'"-delimited escaping.
    ''' </summary>
    Public Shared Async Function UpdateTeamName(teamId As String, teamName As String) As Task(Of Microsoft.Graph.Group)
        Dim groups As Microsoft.Graph.Group = Nothing
        Try
            Dim strPayload As String = $"{{ 
                                        'Description': '{JsonEscape(teamName, "'"c)}',
                                         'DisplayName': '{JsonEscape(teamName, "'"c)}',
                                        }}"
            groups = Await HttpPatch(Of Microsoft.Graph.Group)($"/groups/{teamId}", strPayload)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return groups
    End Function
    ''' <summary>
    ''' These getters each call HttpGet with three retries. The collection-page types receive the
    ''' "value" part of the response through HttpGet's conversion branch.
    ''' </summary>
    Public Shared Async Function GetTeam(teamId As String) As Task(Of Microsoft.Graph.Team)
        Dim team As Microsoft.Graph.Team = Nothing
        Try
            team = Await HttpGet(Of Microsoft.Graph.Team)($"/teams/{teamId}", retries:=m_intRetries)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return team
    End Function
    Public Shared Async Function GetTeamMembers(teamId As String) As Task(Of Microsoft.Graph.ITeamMembersCollectionPage)
        Dim members As Microsoft.Graph.ITeamMembersCollectionPage = Nothing
        Try
            members = Await HttpGet(Of Microsoft.Graph.ITeamMembersCollectionPage)($"/teams/{teamId}/members", retries:=m_intRetries)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return members
    End Function
    Public Shared Async Function GetTeamChannels(teamId As String) As Task(Of Microsoft.Graph.ITeamChannelsCollectionPage)
        Dim channels As Microsoft.Graph.ITeamChannelsCollectionPage = Nothing
        Try
            channels = Await HttpGet(Of Microsoft.Graph.ITeamChannelsCollectionPage)($"/teams/{teamId}/channels", retries:=m_intRetries)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return channels
    End Function
    Public Shared Async Function GetChannelMembers(teamId As String, channelId As String) As Task(Of Microsoft.Graph.IChannelMembersCollectionPage)
        Dim channelMembers As Microsoft.Graph.IChannelMembersCollectionPage = Nothing
        Try
            channelMembers = Await HttpGet(Of Microsoft.Graph.IChannelMembersCollectionPage)($"/teams/{teamId}/channels/{channelId}/members", retries:=m_intRetries)
        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return channelMembers
    End Function
    ''' <summary>
    ''' Same pattern as UpdateTeamName, applied to the channel under the given team.
    ''' </summary>
    Public Shared Async Function UpdateChannelName(teamId As String, channelid As String, channelName As String) As Task(Of Microsoft.Graph.Channel)
        Dim channel As Microsoft.Graph.Channel = Nothing
        Try
            Dim strPayload As String = $"{{ 
                                        'Description': '{JsonEscape(channelName, "'"c)}',
                                         'DisplayName': '{JsonEscape(channelName, "'"c)}',
                                        }}"
            channel = Await HttpPatch(Of Microsoft.Graph.Channel)($"/teams/{teamId}/channels/{channelid}", strPayload)

        Catch ex As Exception
            HandleAzureADException(ex)
        End Try
        Return channel
    End Function

End Class
