' Calls the application's own web API over HTTP with bearer tokens, and keeps a SignalR hub
' connection for notifications. Static entry points such as MakeAPICall go through GetInstance()
' to overridable instance methods, which pick a token, build a disposable HttpClient and send the
' request synchronously. Token requests reuse MakeAPICall with NeedsToken False, and
' GetTokenFromResponse turns the replies into APIToken objects. The hub connection and proxy are
' shared static fields, created lazily by EnsureNotificationsIsSetup at most once per retry
' interval. NotificationMessage posts a notification row and, when the call fails, saves the row
' through its table adapter instead.
Imports System.Net
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Web
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Imports Microsoft.AspNet.SignalR.Client

Public Class FENSALIXWebAPICallLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXWebAPICallLibrary)

    Public Sub New()
        MyBase.New(False)
    End Sub

    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' 1440 minutes is 24 hours. It sets the expiry used by GetExpiryDate and by the tokens
    ''' generated in MakeAPICallCore.
    ''' </summary>
    Public Shared Property LifeTimeOfWebTokenInMinutes As Decimal = 1440

    Public Shared Function GetExpiryDate() As Date
        Return FENSALIXDateTimeLibrary.UtcNow.AddMinutes(Convert.ToDouble(LifeTimeOfWebTokenInMinutes))
    End Function

    ''' <summary>
    ''' 525600 = 365 × 24 × 60 minutes.
    ''' </summary>
    Public Shared Property LifeTimeOfPublicLongTermWebTokenInMinutes As Decimal = 525600 ' One year

    Public Shared Property CompassSystemAPIUserPassword As String = "<API_USER_PASSWORD>"
    Public Shared Property CompassSystemAPIUserName As String = "IntegrationApiUser"

    Public Class APIToken
        Public Property TokenString As String
        Public Property LifeTimeOfWebTokenInMinutes As System.Nullable(Of Double)
        Public Property CreatedDateTime As System.Nullable(Of Date) = FENSALIXDateTimeLibrary.Now
        ''' <summary>
        ''' Without both a lifetime and a creation time, the token counts as not expired. For
        ''' example, a token created at 10:00 with a lifetime of 60 expires after 11:00; both times
        ''' come from FENSALIXDateTimeLibrary.Now.
        ''' </summary>
        Public ReadOnly Property ExpectHasExpired As Boolean
            Get
                If Me.LifeTimeOfWebTokenInMinutes.HasValue AndAlso Me.CreatedDateTime.HasValue Then
                    Return FENSALIXDateTimeLibrary.Now > Me.CreatedDateTime.Value.AddMinutes(Me.LifeTimeOfWebTokenInMinutes.Value)
                Else
                    Return False
                End If
            End Get
        End Property
    End Class

    Public Shared Function GetTokenFromResponse(response As String) As APIToken
        Try
            Dim tok = New APIToken

            ' Non-JSON text or a missing access_token throws. The catch then returns the raw
            ' response as the token string with no lifetime, so that token never reports itself as
            ' expired.
            Dim jo As JObject = TryCast(JsonConvert.DeserializeObject(response), JObject)
            tok.TokenString = jo.Property("access_token").Value.Value(Of String)
            ' expires_in is stored as minutes, the unit that MakeResponseForToken writes.
            tok.LifeTimeOfWebTokenInMinutes = jo.Value(Of System.Nullable(Of Double))("expires_in")
            Return tok
        Catch ex As Exception
            Return New APIToken With {.TokenString = response}
        End Try
    End Function

    Public Shared Function MakeResponseForToken(strToken As String, expiryDateTime As System.Nullable(Of DateTime)) As JObject
        Dim result = New JObject()
        result.Add("access_token", strToken)
        result.Add("token_type", "bearer")
        If expiryDateTime.HasValue Then
            ' Minutes remaining are measured against UtcNow, so expiryDateTime is expected in UTC.
            ' An expiry 30 minutes ahead gives about 30, and a past expiry gives a negative value.
            Dim timeFromNow = expiryDateTime.Value.Subtract(FENSALIXDateTimeLibrary.UtcNow).TotalMinutes
            result.Add("expires_in", timeFromNow)
            result.Add("expires_at", expiryDateTime)
        End If

        Return result
    End Function

    Public Shared Function GetAPIURIForCompassSystemAPIUserToken(OriginalUserName As String) As String
        Dim Password As String = CompassSystemAPIUserPassword
        Dim UserName As String = CompassSystemAPIUserName
        Dim result = "Token?username=" & Uri.EscapeDataString(UserName) & "&password=" & Uri.EscapeDataString(Password)
        If Len(Trim(OriginalUserName)) > 0 Then
            result = result & "&originalusername=" & Trim(OriginalUserName)
        End If
        ' MakeAPICall_GetToken appends this relative URI to the base URL that ends in api/.
        Return FENSALIXStringLibrary.EnsureStringIsNotEnclosed(FENSALIXStringLibrary.EnsureStringIsNotEnclosed(result, "/", ""), "api/", "")
    End Function

    Private Shared hubConnection As HubConnection
    Private Shared hubProxy As IHubProxy
    Private Shared lastTimeAttemptedToCheckNotificationSetup As System.Nullable(Of Date)
    ''' <summary>
    ''' At 600 seconds, setup is attempted at most once every ten minutes.
    ''' </summary>
    Private Shared NumberOfSecondsToRetryNotificationSetup As Integer = 600

    Public Shared Sub EnsureNotificationsIsSetup(broadcastMessage As Action(Of Object))
        If FENSALIXFeatures.IsNotificationEnabled Then
            Dim LocalNow As Date = FENSALIXDateTimeLibrary.Now
            ' The timestamp is set before trying, so a failed setup waits the full interval. Once
            ' hubProxy exists, no further setup runs.
            If Not lastTimeAttemptedToCheckNotificationSetup.HasValue OrElse LocalNow.Subtract(lastTimeAttemptedToCheckNotificationSetup.Value).TotalSeconds >= NumberOfSecondsToRetryNotificationSetup Then
                lastTimeAttemptedToCheckNotificationSetup = LocalNow
                If hubProxy Is Nothing Then
                    SetupNotifications(broadcastMessage)
                End If
            End If
        End If
    End Sub

    Public Shared Sub SetupNotifications(broadcastMessage As Action(Of Object))
        Try
            Dim url = GetApplicationFullBaseURL()
            Dim qs = "username=" & FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing)

            hubConnection = New HubConnection(url, qs)
            hubProxy = hubConnection.CreateHubProxy("FENSALIXNotificationHub")
            ' Blocks until the connection has started; the handler is attached afterwards.
            hubConnection.Start().Wait()


            hubProxy.On(Of Object)("broadcastMessage", broadcastMessage)
        Catch ex As Exception
            ' Both fields are cleared on any failure, so the next due EnsureNotificationsIsSetup
            ' call tries again.
            hubConnection = Nothing
            hubProxy = Nothing
        End Try
    End Sub


    Public Shared Sub NotificationMessage(NotificationRow As FENSALIX_NotificationRow, Optional OptionalApplicationBaseURI As String = "")
        Dim APIURL As String = ""
        ' GetApplicationFullBaseURL throws when no URL is configured. The exception is swallowed
        ' here so the optional base URI can be used instead.
        Try
            APIURL = GetApplicationFullBaseURLWithAPI()
        Catch ex As Exception

        End Try

        If Len(APIURL) = 0 AndAlso Len(OptionalApplicationBaseURI) > 0 Then
            OptionalApplicationBaseURI = FENSALIXStringLibrary.EnsureStringIsEnclosed(OptionalApplicationBaseURI, "", "/")
            OptionalApplicationBaseURI = FENSALIXStringLibrary.EnsureStringIsEnclosed(OptionalApplicationBaseURI, "", "api/")
            APIURL = OptionalApplicationBaseURI
        End If


        ' If neither source gives a URL, this address is relative. Sending it without a base
        ' address throws, and the row is saved instead.
        Dim strAPIURI As String = APIURL & "Notification"

        Dim request = New HttpRequestMessage(HttpMethod.Post, strAPIURI)

        Dim body = FENSALIXDataSerializationLibraryJSON.GetJSONFromValue(NotificationRow, Nothing)

        request.Content = New StringContent(body.ToString(), System.Text.Encoding.UTF8, "application/json")


        Dim response As HttpResponseMessage
        Try
            ' Any non-success status or exception stores the row in the database. A failure while
            ' saving propagates to the caller.
            response = MakeAPICall(request, True, Nothing)
            If Not response.IsSuccessStatusCode Then
                ' We have an error. Try saving on the database
                SaveNotificationMessage(NotificationRow)
            End If
        Catch ex As Exception
            ' We have an error. Try saving on the database
            SaveNotificationMessage(NotificationRow)
        End Try

    End Sub

    ''' <summary>
    ''' Saves just this row through its own table's adapter, so the row must belong to a
    ''' FENSALIX_NotificationDataTable.
    ''' </summary>
    Public Shared Sub SaveNotificationMessage(NotificationRow As FENSALIX_NotificationRow)
        Dim NotificationDataTable As FENSALIX_NotificationDataTable = NotificationRow.Table
        NotificationDataTable.TableAdapter.Save(NotificationDataTable, New System.Data.DataRow() {NotificationRow})
    End Sub

    Public Shared Function GetApplicationFullBaseURL() As String
        ' The override setting wins unless it is blank. If both settings are empty, a business
        ' exception is raised.
        Dim BaseAppURL As String = FENSALIXConfigLibrary.GetValue(Of String)("ProApplicationUIURLOverride")
        If FENSALIXBlankLibrary.IsBlank(BaseAppURL) Then
            BaseAppURL = FENSALIXConfigLibrary.GetValue(Of String)("ProApplicationUIURL")
        End If
        If Len(BaseAppURL) = 0 Then
            Throw New FENSALIXBusinessException("Could not find URL for main web site to make API calls. (Comes from ProApplicationUIURL or ProApplicationUIURLOverride system settings)")
        End If
        BaseAppURL = FENSALIXStringLibrary.EnsureStringIsEnclosed(BaseAppURL, "", "/")
        Return BaseAppURL
    End Function

    Public Shared Function GetApplicationFullBaseURLWithAPI() As String
        Dim BaseAppURL As String = GetApplicationFullBaseURL()
        Return FENSALIXStringLibrary.EnsureStringIsEnclosed(BaseAppURL, "", "api/")
    End Function

    Public Shared Function MakeAPICall(request As HttpRequestMessage, Optional NeedsToken As Boolean = True, Optional UserProps As FENSALIXUserProps = Nothing) As HttpResponseMessage
        ' Routes through GetInstance() so that the returned instance's MakeAPICallCore handles the
        ' call.
        Return GetInstance().MakeAPICallCore(request, NeedsToken, UserProps)
    End Function

    Public Overridable Function MakeAPICallCore(request As HttpRequestMessage, Optional NeedsToken As Boolean = True, Optional UserProps As FENSALIXUserProps = Nothing) As HttpResponseMessage
        Dim tok As APIToken = Nothing
        ' Token precedence is: the caller's own token string, else a JWT generated for the
        ' caller's user, tenant and DB suffix, else the shared system token from
        ' MakeAPICall_GetToken.
        If NeedsToken Then
            If UserProps IsNot Nothing AndAlso Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(UserProps.TokenString) Then
                tok = New APIToken()
                tok.TokenString = UserProps.TokenString
            ElseIf UserProps IsNot Nothing Then
                tok = New APIToken()
                Dim ExpiryDate As Date = FENSALIXDateTimeLibrary.UtcNow.AddMinutes(Convert.ToDouble(LifeTimeOfWebTokenInMinutes))
                tok.TokenString = CCCJWTManager.GenerateToken(UserProps.UserName, UserProps.UserName, "", UserProps.DBSuffix, New System.Nullable(Of Date)(ExpiryDate), UserProps.TenantID, Nothing, 0)
                tok.LifeTimeOfWebTokenInMinutes = CDbl(LifeTimeOfWebTokenInMinutes)
            Else
                tok = MakeAPICall_GetToken()
                FENSALIXCheck.CheckNotNothing(tok, "token")
            End If
        End If

        ' A new client is created for each call and disposed on leaving the Using block. Only the
        ' Accept and Authorization headers are set on it.
        Using client As HttpClient = New HttpClient()
            client.DefaultRequestHeaders.Accept.Add(New MediaTypeWithQualityHeaderValue("application/json"))
            If tok IsNot Nothing AndAlso Len(tok.TokenString) > 0 Then
                client.DefaultRequestHeaders.Add("Authorization", "Bearer " & tok.TokenString)
            End If

            Return MakeAPICallCoreGetResponse(client, request)
        End Using

    End Function

    Public Overridable Function MakeAPICallCoreGetResponse(client As HttpClient, request As HttpRequestMessage) As HttpResponseMessage
        Dim response As HttpResponseMessage = Nothing
        ' GET requests send only the absolute URI, so any headers or content on the request are
        ' not used. Other methods send the whole request.
        If request.Method = HttpMethod.Get Then
            ' .Result blocks the calling thread until the response arrives.
            response = client.GetAsync(request.RequestUri.AbsoluteUri).Result
        Else
            response = client.SendAsync(request).Result
        End If
        Return response
    End Function

    Private Shared m_Token As APIToken

    Public Overridable Function MakeAPICall_GetToken() As APIToken
        ' The shared cached token is reused while ExpectHasExpired is false.
        If m_Token IsNot Nothing AndAlso Not m_Token.ExpectHasExpired Then
            Return m_Token
        Else
            Dim strAPIURI = GetApplicationFullBaseURLWithAPI() & GetAPIURIForCompassSystemAPIUserToken("")

            Dim request = New HttpRequestMessage(HttpMethod.Get, strAPIURI)

            ' NeedsToken False stops the token request from asking for a token itself, which would
            ' recurse.
            Dim response As HttpResponseMessage = MakeAPICall(request, False, Nothing)

            ' Only 200 OK yields a token. Returning Nothing makes CheckNotNothing in
            ' MakeAPICallCore reject the call.
            If response.StatusCode = HttpStatusCode.OK Then
                Return FENSALIXWebAPICallLibrary.GetTokenFromResponse(response.Content.ReadAsStringAsync.Result)
            Else
                Return Nothing
            End If
        End If

    End Function

End Class
