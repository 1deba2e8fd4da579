Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Makes the HS256 web tokens that FENSALIXWebAPICallLibrary sends as the bearer token for a user.
''' The signing key is the config value JWTSigningKey, which the API checking the tokens shares.
''' </summary>
Public NotInheritable Class CCCJWTManager

    Public Shared Function GenerateToken(UserName As String, DisplayName As String, Email As String, DBSuffix As String, Expiry As Date?, TenantID As Integer?, Roles As IEnumerable(Of String), SystemUserID As Integer) As String
        Dim claims As New Dictionary(Of String, Object) From {
            {"sub", UserName}, {"name", DisplayName}, {"email", Email}, {"dbsuffix", DBSuffix},
            {"tenant", TenantID}, {"systemuserid", SystemUserID},
            {"iat", CLng((FENSALIXDateTimeLibrary.UtcNow - New Date(1970, 1, 1)).TotalSeconds)}}
        If Expiry.HasValue Then claims("exp") = CLng((Expiry.Value - New Date(1970, 1, 1)).TotalSeconds)
        If Roles IsNot Nothing Then claims("roles") = Roles.ToArray()

        Dim unsigned As String = Base64Url(JsonConvert.SerializeObject(New Dictionary(Of String, String) From {{"alg", "HS256"}, {"typ", "JWT"}})) & "." & Base64Url(JsonConvert.SerializeObject(claims))
        Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(FENSALIXConfigLibrary.GetValue("JWTSigningKey", True)))
            Return unsigned & "." & Base64Url(hmac.ComputeHash(Encoding.UTF8.GetBytes(unsigned)))
        End Using
    End Function

    Private Shared Function Base64Url(Text As String) As String
        Return Base64Url(Encoding.UTF8.GetBytes(Text))
    End Function

    Private Shared Function Base64Url(Bytes As Byte()) As String
        Return Convert.ToBase64String(Bytes).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
    End Function
End Class
