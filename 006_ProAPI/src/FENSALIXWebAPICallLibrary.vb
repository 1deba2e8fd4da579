Imports System.Net.Http
Imports System.Web.Http

Public Class FENSALIXWebAPICallLibrary
    ''' <summary>
    ''' Removed from the start of the request path in MakeRequest before the product address is
    ''' applied.
    ''' </summary>
    Public Shared Property PrefixPart1 As String = String.Concat("http://localhost/")
    Public Shared Property DefaultProProduct As ProProduct = ProProduct.ProSolution

    ''' <summary>
    ''' When True, MakeRequest hands the built request to MockAPICallCoreGetResponse instead of
    ''' sending it over the network.
    ''' </summary>
    Public Shared Property UseMockAPICallsToProProducts As Boolean

    ''' <summary>
    ''' Shared by every caller: tests queue canned responses here, and MockRequests keeps every
    ''' request the mock path received.
    ''' </summary>
    Public Shared MockResponses As New List(Of System.Net.Http.HttpResponseMessage)
    Public Shared MockRequests As New List(Of System.Net.Http.HttpRequestMessage)

    ''' <summary>
    ''' Keys are matched against the request URI from "/api/" onward, and the first matching entry
    ''' in dictionary enumeration order wins.
    ''' </summary>
    Public Shared ProProductUrlMappings As New Dictionary(Of String, ProProduct)

    Public Shared Function MockAPICallCoreGetResponse(request As System.Net.Http.HttpRequestMessage) As System.Net.Http.HttpResponseMessage
        ' Every request is recorded, including ones answered by the 200 OK fallback.
        MockRequests.Add(request)

        Dim ReturnValue As System.Net.Http.HttpResponseMessage = Nothing

        If MockResponses IsNot Nothing AndAlso MockResponses.Count > 0 Then
            ' Responses are taken from the end, so if A then B were queued, the first call gets B;
            ' Remove drops that same instance so it is not returned again.
            ReturnValue = MockResponses.LastOrDefault
            MockResponses.Remove(ReturnValue)
        End If

        ' With no queued response, or a queued Nothing entry, the caller gets an empty 200 OK,
        ' which MakeRequest treats as success.
        If ReturnValue Is Nothing Then
            ReturnValue = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.OK)
        End If

        Return ReturnValue
    End Function

    Public Shared Function GetProProductAPIAddress(Product As ProProduct?) As String
        ' A null or Unknown product yields Nothing rather than an exception; only a known product
        ' with a blank configured address throws.
        If Product IsNot Nothing AndAlso Product.HasValue AndAlso Product.Value <> ProProduct.Unknown Then
            Dim ReturnValue As String = ProSuiteSettings.GetAPIAddress(Product.Value)

            If String.IsNullOrWhiteSpace(ReturnValue) Then
                Throw New Exception($"No URL present in config for {Product}")
            End If

            ReturnValue = FENSALIXStringLibrary.EnsureStringIsEnclosed(ReturnValue, "", "/")

            Return ReturnValue
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' It loops **through**: ProProductUrlMappings, checks if the ProAPI request is requesting something for this product
    ''' </summary>
    Public Shared Function GetProProductFromUrlPath(ProAPIRequest As System.Net.Http.HttpRequestMessage) As ProProduct?
        For Each Item As KeyValuePair(Of String, ProProduct) In ProProductUrlMappings
            Dim indexOfApi = ProAPIRequest.RequestUri.ToString.IndexOf("/api/", StringComparison.OrdinalIgnoreCase)
            If indexOfApi > 0 AndAlso ProAPIRequest.RequestUri.ToString.Substring(indexOfApi).StartsWith(Item.Key, StringComparison.OrdinalIgnoreCase) Then
                Return Item.Value
            End If
        Next

        Return Nothing
    End Function

    Public Shared Sub ValidateAdvancedAccessToken(ProAPIRequest As HttpRequestMessage, Product As ProProduct?)
        Try
            ' Authorization is Nothing when the header is absent, so ToString throws here and the
            ' outer Catch answers with the generic 401 message.
            Dim encodedToken = ProAPIRequest.Headers.Authorization.ToString
            encodedToken = encodedToken.Replace("Bearer ", "")
            ' An empty value left after the Bearer prefix is removed goes to the Else branch and
            ' gets the same 401 "Invalid Token" response.
            If Not encodedToken Is Nothing AndAlso Not String.IsNullOrEmpty(encodedToken) Then
                Try
                    Dim TokenHandler As New Microsoft.IdentityModel.JsonWebTokens.JsonWebTokenHandler()
                    Dim jwt As Microsoft.IdentityModel.JsonWebTokens.JsonWebToken = TokenHandler.ReadJsonWebToken(encodedToken)
                    ' The token is parsed, not validated by the handler; a missing exp claim shows
                    ' up as Date.MinValue and is passed as Nothing, and with RequireExpirationTime
                    ' False that case passes the lifetime check.
                    Microsoft.IdentityModel.Tokens.Validators.ValidateLifetime(jwt.ValidFrom, If(jwt.ValidTo = Date.MinValue, New Date?, jwt.ValidTo), jwt, New Microsoft.IdentityModel.Tokens.TokenValidationParameters With {.RequireExpirationTime = False})
                    ValidateTokenClaims(jwt, ProAPIRequest, Product)

                    ' Continue with further processing if token is valid
                    ' (e.g., authorize user, grant access to resource)
                Catch ex As HttpResponseException
                    ' Lets the 401 responses built by ValidateTokenClaims through unchanged
                    ' instead of being rewrapped by the general Catch below.
                    Throw
                Catch ex As Microsoft.IdentityModel.Tokens.SecurityTokenExpiredException
                    ' Handle expired token gracefully
                    Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                            .Content = New Net.Http.StringContent($"Token has expired. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                            .ReasonPhrase = "Error"
                        }
                    ' This Catch must stay above the SecurityTokenException one, because the
                    ' expired exception derives from SecurityTokenException and would otherwise
                    ' get the generic invalid-token message.
                    Throw New HttpResponseException(responseMessage)
                Catch ex As Microsoft.IdentityModel.Tokens.SecurityTokenException
                    ' Handle other security token errors
                    Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                            .Content = New Net.Http.StringContent($"Invalid Token. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                            .ReasonPhrase = "Error"
                        }
                    Throw New HttpResponseException(responseMessage)
                Catch ex As Exception
                    ' Handle other potential errors
                    Dim responseMessageerror = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                            .Content = New Net.Http.StringContent($"An error occurred. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                            .ReasonPhrase = "Error"
                        }
                    ' Any other failure, such as a token that cannot be parsed, still ends as a
                    ' 401 so callers only ever see HttpResponseException from this method.
                    Throw New HttpResponseException(responseMessageerror)
                End Try
            Else
                ' No token present
                Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                        .Content = New Net.Http.StringContent($"Invalid Token. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                        .ReasonPhrase = "Error"
                    }
                Throw New HttpResponseException(responseMessage)
            End If
        Catch ex As HttpResponseException
            Throw
        Catch ex As Exception
            ' Reached only for errors outside the inner Try, such as a missing Authorization
            ' header; the type is matched by its name string.
            If ex.GetType().Name = "SecurityTokenExpiredException" Then
                Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                            .Content = New Net.Http.StringContent($"Security Token has expired. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}. Error:{ex.Message}"),
                            .ReasonPhrase = "Error"
                        }
                Throw New HttpResponseException(responseMessage)
            Else
                Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                            .Content = New Net.Http.StringContent($"System facing issue while authentication user. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}. Error:{ex.Message}"),
                            .ReasonPhrase = "Error"
                        }
                Throw New HttpResponseException(responseMessage)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Requires each of the iss, organisation_reference and azp claims to be present; their values
    ''' are not compared with anything, and Product is not used in the checks.
    ''' </summary>
    Public Shared Sub ValidateTokenClaims(jwtToken As Microsoft.IdentityModel.JsonWebTokens.JsonWebToken, ProAPIRequest As HttpRequestMessage, Product As ProProduct?)
        If jwtToken Is Nothing Then
            Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                      .Content = New Net.Http.StringContent($"Invalid Token. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                      .ReasonPhrase = "Error"
                  }
            Throw New HttpResponseException(responseMessage)

        End If
        ' FirstOrDefault with ?. yields Nothing when the claim is absent, which the check below
        ' turns into a 401.
        Dim issuer = jwtToken.Claims.FirstOrDefault(Function(c) c.Type = "iss")?.Value
        Dim OrganisationReference = jwtToken.Claims.FirstOrDefault(Function(c) c.Type = "organisation_reference")?.Value
        Dim ClientId = jwtToken.Claims.FirstOrDefault(Function(c) c.Type = "azp")?.Value

        If issuer Is Nothing OrElse OrganisationReference Is Nothing OrElse ClientId Is Nothing Then
            Dim responseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.Unauthorized) With {
                      .Content = New Net.Http.StringContent($"Invalid token claims. Please contact Contoso support administrator. {ProAPIRequest.RequestUri.AbsoluteUri}."),
                      .ReasonPhrase = "Error"
                  }
            Throw New HttpResponseException(responseMessage)

        End If

    End Sub

    ''' <summary>
    ''' Forwards an incoming request to the resolved product's API and returns only a 200 response;
    ''' a non-200 upstream response is thrown as-is inside HttpResponseException, and any other
    ''' failure is wrapped in a 400 response.
    ''' </summary>
    Public Shared Async Function MakeRequest(method As System.Net.Http.HttpMethod, OriginalRequest As System.Net.Http.HttpRequestMessage, Optional Product As ProProduct? = Nothing, Optional requestAPIUri As String = Nothing, Optional Content As String = Nothing) As Task(Of System.Net.Http.HttpResponseMessage)
        Try
            ' Len of Nothing is 0, so an omitted URI falls back to the incoming request's absolute
            ' URI.
            If Len(requestAPIUri) = 0 AndAlso OriginalRequest IsNot Nothing Then
                requestAPIUri = OriginalRequest.RequestUri.AbsoluteUri
            End If

            Dim indexOfApi = requestAPIUri.LastIndexOf("api/", StringComparison.OrdinalIgnoreCase)
            If indexOfApi > 0 Then
                requestAPIUri = requestAPIUri.Substring(indexOfApi)
            End If

            requestAPIUri = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(requestAPIUri, PrefixPart1, "")

            If Product Is Nothing Then
                ' An explicit Product argument always wins; otherwise the URL mappings decide, and
                ' no match leads to the exception below.
                Product = GetProProductFromUrlPath(OriginalRequest)
            End If

            Dim ProductUrlPrefix As String = Nothing

            If Product IsNot Nothing AndAlso Product.HasValue Then
                ProductUrlPrefix = GetProProductAPIAddress(Product)
                requestAPIUri = FENSALIXStringLibrary.EnsureStringIsNotEnclosed(requestAPIUri, "/", "")
                requestAPIUri = FENSALIXStringLibrary.EnsureStringIsEnclosed(requestAPIUri, ProductUrlPrefix, "")

                ' The token is checked only after the product address has been resolved, so
                ' configuration errors surface before authentication errors.
                ValidateAdvancedAccessToken(OriginalRequest, Product)

            Else
                Throw New Exception("Unable to retrieve which ProProduct this API is for (Please configure mappings in ProAPI).")
            End If

            ' Add ProAPI version number to the querystring to aid support diagnose issues:  
            Dim requestUri = New Uri(requestAPIUri)
            ' Rebuilding the query keeps any existing parameters and adds or overwrites
            ' _ProAPIVersion, so "?x=1" becomes "?x=1&_ProAPIVersion=" followed by the assembly
            ' version.
            Dim sb As System.UriBuilder = New System.UriBuilder(requestUri)
            Dim query = System.Web.HttpUtility.ParseQueryString(sb.Query)

            Dim ProAPIVersion As String = My.Application.Info.Version.ToString()
            query.Item("_ProAPIVersion") = ProAPIVersion
            sb.Query = query.ToString

            requestUri = sb.Uri

            Dim apiClient As System.Net.Http.HttpClient

            ' The choice depends on the incoming request's URL; the callback then accepts a
            ' certificate when there are no policy errors or when the outgoing request targets a
            ' loopback address.
            If OriginalRequest.RequestUri.AbsoluteUri.Contains("://localhost") Then
                Dim handler = New System.Net.Http.HttpClientHandler()
                'Relaxes SSL validation in the development mode for loopback targets only.
                handler.ServerCertificateCustomValidationCallback = Function(message As HttpRequestMessage, cert As System.Security.Cryptography.X509Certificates.X509Certificate2, chain As System.Security.Cryptography.X509Certificates.X509Chain, policyErrors As System.Net.Security.SslPolicyErrors) policyErrors = System.Net.Security.SslPolicyErrors.None OrElse (message IsNot Nothing AndAlso message.RequestUri IsNot Nothing AndAlso message.RequestUri.IsLoopback)
                apiClient = New System.Net.Http.HttpClient(handler)
            Else
                apiClient = New System.Net.Http.HttpClient
            End If
            ' Set this to something sensible in accordance with the API documentation! 
            apiClient.DefaultRequestHeaders.Accept.Clear()
            ' Because Accept and User-Agent are set here first, the header copy loop below skips
            ' the incoming request's values for those two headers.
            apiClient.DefaultRequestHeaders.Accept.Add(New Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))

            ' Setting the UserAgent to Mozilla ensures PRO Solution API treats this application as a browser
            ' thus returning messages to return 200 codes when calls fail.
            apiClient.DefaultRequestHeaders.UserAgent.ParseAdd("Mozilla/5.0 (Windows NT 10.0; Win64; x64)")
            Dim request As New System.Net.Http.HttpRequestMessage(method, requestUri)

            ' Without explicit content, the incoming body is reused for non-GET calls; if reading
            ' it fails, Content stays empty and the request goes out with no body.
            If method <> Net.Http.HttpMethod.Get AndAlso Len(Content) = 0 AndAlso OriginalRequest.Content IsNot Nothing Then
                Try
                    Content = OriginalRequest.Content.ReadAsStringAsync().Result
                Catch ex As Exception

                End Try
            End If

            ' GET requests never carry a body, even when Content was passed in.
            If method <> Net.Http.HttpMethod.Get AndAlso Len(Content) > 0 Then
                request.Content = New Net.Http.StringContent(Content, System.Text.Encoding.UTF8, "application/json")
            End If

            ' Copy ProAPI Request headers over to this calling request
            ' Loop through the headers in the source object
            For Each headerPair As KeyValuePair(Of String, IEnumerable(Of String)) In OriginalRequest.Headers
                ' Every other incoming header, Authorization included, is forwarded; Host is
                ' skipped so the outgoing host comes from requestUri, and headers the client
                ' rejects are silently dropped.
                Try
                    ' Check if destination object already has the header
                    If Not apiClient.DefaultRequestHeaders.Contains(headerPair.Key) AndAlso headerPair.Key.ToLower <> "host" Then
                        ' Add the header if it doesn't exist
                        apiClient.DefaultRequestHeaders.Add(headerPair.Key, headerPair.Value)
                    End If
                Catch ex As Exception
                    'Error to copy headers. Headers already existing in the request.
                End Try
            Next

            Dim responseMessage As Net.Http.HttpResponseMessage

            Try
                If UseMockAPICallsToProProducts Then
                    ' The mock path still passes through the status check below, so a queued
                    ' non-200 response is thrown like a real one.
                    responseMessage = MockAPICallCoreGetResponse(request)
                Else
                    responseMessage = Await apiClient.SendAsync(request)
                End If
            Finally
                ' The client is disposed once the response is received; the response object itself
                ' is still returned to the caller.
                apiClient.Dispose()
            End Try

            ' Only 200 counts as success; a 201 or 204 from the product is thrown as
            ' HttpResponseException carrying that response.
            If responseMessage.StatusCode = Net.HttpStatusCode.OK Then
                Return responseMessage
            Else
                Throw New HttpResponseException(responseMessage)
            End If
        Catch ex As HttpResponseException
            Throw
        Catch ex As Exception
            ' Everything not already an HttpResponseException, including a missing product mapping
            ' or configured address, becomes a 400 whose text includes the incoming URI and the
            ' error message.
            Dim errorResponseMessage = New System.Net.Http.HttpResponseMessage(Net.HttpStatusCode.BadRequest) With {
                    .Content = New Net.Http.StringContent($"Error encountered running {OriginalRequest.RequestUri.AbsoluteUri}. Error:{ex.Message}"),
                    .ReasonPhrase = "Error"
                }
            Throw New HttpResponseException(errorResponseMessage)
        End Try
    End Function
End Class
