Option Strict On

Imports System.Security.Cryptography

''' <summary>
''' Used by applications to load the FENSALIX Secure Key and generate responses to challenges issued by clients. It can also be used by clients
''' to generate challenges and verify responses
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXSecureKeyVerifyGenerate
    Inherits Object

    ''' <summary>
    ''' Keys are held by KeyID so a response generator can pick the private key named inside a
    ''' challenge. A client instance holds exactly one entry.
    ''' </summary>
    Private m_clnKeys As New Dictionary(Of Guid, FENSALIXSecureKeyRSAKey)
    Private m_blnIsClient As Boolean

    ''' <summary>
    ''' Shared constructor for both roles. Client mode takes exactly one public-only key.
    ''' Generator mode takes one or more private keys with distinct IDs. Any failed check stops
    ''' construction, so an instance never has an empty key set.
    ''' </summary>
    Private Sub New(ByVal IsClient As Boolean, ByVal ParamArray Keys() As FENSALIXSecureKeyRSAKey)
        MyBase.New()

        FENSALIXCheck.CheckCondition((Keys IsNot Nothing) AndAlso (Keys.Length > 0), "No keys specified")
        If (IsClient) Then
            'Should only contain a single public key
            FENSALIXCheck.CheckCondition((Keys IsNot Nothing) AndAlso (Keys.Length = 1), "Clients can only have a single public key")
            FENSALIXCheck.CheckCondition(Keys(0) IsNot Nothing, "A key cannot be nothing")
            FENSALIXCheck.CheckCondition(Keys(0).IsPublicOnly, "The key that is loaded for a client should be public only and not contain a private key")

            m_clnKeys.Add(Keys(0).KeyID, Keys(0))
        Else
            'Load up the various sets of keys 
            For Each Key As FENSALIXSecureKeyRSAKey In Keys
                FENSALIXCheck.CheckCondition(Key IsNot Nothing, "A key cannot be nothing")
                FENSALIXCheck.CheckCondition(Not Key.IsPublicOnly, "The key that is loaded for CAF Sewcure Key should be a private key")
                ' A repeated KeyID is rejected here with a readable message, instead of
                ' leaving Dictionary.Add to throw its own exception.
                FENSALIXCheck.CheckCondition(Not m_clnKeys.ContainsKey(Key.KeyID), "The key with ID '{0}' is already loaded", Key.KeyID.ToString)
                m_clnKeys.Add(Key.KeyID, Key)
            Next
        End If

        ' The role is only recorded after every key check has passed.
        m_blnIsClient = IsClient
    End Sub

    ''' <summary>
    ''' Creates an instance of FENSALIXSecureKeyVerifyGenerate that is used by applications to generate responses to challenges
    ''' </summary>
    ''' <param name="PrivateKeys">One or more private keys should be provided. Generally there should be a single private key per
    ''' product to access</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateCAFSecureKeyResponseGenerator(ByVal ParamArray PrivateKeys() As FENSALIXSecureKeyRSAKey) As FENSALIXSecureKeyVerifyGenerate
        Return New FENSALIXSecureKeyVerifyGenerate(False, PrivateKeys)
    End Function

    ''' <summary>
    ''' Creates an instance of FENSALIXSecureKeyVerifyGenerate that can be used by a client to generate challenges and verify responses
    ''' </summary>
    ''' <param name="PublicKey">The public key of one of the keys used by the CAF Secure Key</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function CreateClientVerifier(ByVal PublicKey As FENSALIXSecureKeyRSAKey) As FENSALIXSecureKeyVerifyGenerate
        ' The key is wrapped in a one-element array so the client path goes through the
        ' constructor's single-key checks. A Nothing key fails there.
        Return New FENSALIXSecureKeyVerifyGenerate(True, New FENSALIXSecureKeyRSAKey() {PublicKey})
    End Function

    ''' <summary>
    ''' Used by clients to generate challenges to verify whether the CAF Secure Key has a specific key
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateChallenge() As String
        ' Only the client side issues challenges, because the challenge names the client's
        ' single public key.
        FENSALIXCheck.CheckCondition(m_blnIsClient, "GenerateChallenge() can only be called by a client")

        ' The layout built here is 1 version byte, 16 KeyID bytes and 32 random bytes, 49
        ' bytes in all, which ChallengeToHashedBytes requires exactly. 49 bytes encode to a
        ' 68-character Base64 string.
        Dim ChallengeBuf As New List(Of Byte)
        Dim RandomBytes(31) As Byte
        Dim KeyID() As Byte

        'Generate the random data used to generate the challenge
        Using rndSilly As New RNGCryptoServiceProvider()
            ' The random part comes from a cryptographic generator, so challenges differ from
            ' call to call and cannot be predicted from earlier ones.
            rndSilly.GetBytes(RandomBytes)
        End Using

        'Get the key ID to try and verify - starting with the first key should be enough
        KeyID = m_clnKeys.Values(0).KeyID.ToByteArray()

        'Build up the challenge - it would need to change if the format of the challenge ever changes but at the moment the challenge
        'string is Base64(Version + KeyID + RandomDigits)
        '
        'There is no hash here, just the random digits
        'There is no signature here, just the random digits
        ChallengeBuf.Add(1)
        ' Guid.ToByteArray here must stay paired with the Guid(Byte()) constructor used when
        ' the challenge is parsed, or the KeyID will not round-trip.
        ChallengeBuf.AddRange(KeyID)
        ChallengeBuf.AddRange(RandomBytes)

        Return System.Convert.ToBase64String(ChallengeBuf.ToArray())
    End Function

    ''' <summary>
    ''' Parses a challenge into its version, its KeyID and a hash of all 49 bytes. Any failure,
    ''' including bad Base64 or the wrong length, surfaces as the same "Invalid challenge"
    ''' exception. The version is not checked here; callers check it.
    ''' </summary>
    Private Function ChallengeToHashedBytes(ByVal Challenge As String) As FENSALIXSecureKeyHashedChallenge
        Dim FinalBytes() As Byte

        Try
            'Decode from base64
            FinalBytes = System.Convert.FromBase64String(Trim(Challenge))

            'Length - Version + KeyID + RandomDigits
            If (FinalBytes Is Nothing) OrElse (FinalBytes.Length <> 49) Then
                Throw New Exception("Invalid challenge")
            End If

            'Get the buffer - Version is the first byte
            Dim Version As Byte = FinalBytes(0)

            'Next 16 bytes are the GUID
            Dim KeyBytes(15) As Byte
            ' Bytes 1 to 16 hold the KeyID, and byte 0 is the version.
            Array.Copy(FinalBytes, 1, KeyBytes, 0, KeyBytes.Length)
            Dim KeyID As New Guid(KeyBytes)

            'Now generate the hash
            Dim hash() As Byte = HashChallenge(FinalBytes)

            'Return
            Return New FENSALIXSecureKeyHashedChallenge(Version, KeyID, hash)
        Catch ex As Exception
            ' The inner error is dropped, so every malformed challenge gives one uniform
            ' message.
            Throw New Exception("Invalid challenge")
        End Try
    End Function

    ''' <summary>
    ''' Hashes the whole decoded challenge, version and KeyID included, so a signature covers
    ''' all 49 bytes. Signer and verifier must both go through this same function.
    ''' </summary>
    Private Function HashChallenge(ByVal Challenge() As Byte) As Byte()
        Dim hash() As Byte
        Using ripe As New Security.Cryptography.RIPEMD160Managed()
            ripe.Initialize()
            hash = ripe.ComputeHash(Challenge)
        End Using
        Return hash
    End Function

    ''' <summary>
    ''' Verify that the response that was generated for the challenge is the correct one
    ''' </summary>
    ''' <param name="Challenge">The original challenge</param>
    ''' <param name="Response">The response presented</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function VerifyResponse(ByVal Challenge As String, ByVal Response As String) As Boolean
        FENSALIXCheck.CheckCondition(m_blnIsClient, "GenerateChallenge() can only be called by a client")

        'As the challenge is a shortened challenge we need to convert to the full hash first
        Try
            ' Parsing throws on malformed input. The catch below turns that into False rather
            ' than an exception.
            Dim hashedChallenge As FENSALIXSecureKeyHashedChallenge = ChallengeToHashedBytes(Challenge)
            Dim responseBytes() As Byte = System.Convert.FromBase64String(Trim(Response))

            'Get the key to use
            Dim key As FENSALIXSecureKeyRSAKey = m_clnKeys.Values(0)

            'Verify
            FENSALIXCheck.CheckCondition(hashedChallenge.Version = 1, "Unknown challenge format")
            ' The challenge must name the client's only key, so a challenge issued for another
            ' key fails here.
            FENSALIXCheck.CheckCondition(key.KeyID = hashedChallenge.KeyID, "Challenge KeyID mismatch")

            ' The response is passed on as the Base64 string, and VerifyHash decodes it
            ' itself.
            Return key.VerifyHash(hashedChallenge, Response)
        Catch ex As Exception
            'If something failed then the hash could not have been verified
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Used by CAF Secure Key to generate a response to a specific challenge
    ''' </summary>
    ''' <param name="Challenge">The original challenge produced by the client</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GenerateResponse(ByVal Challenge As String) As String
        ' Only the side holding private keys may sign.
        FENSALIXCheck.CheckCondition(m_blnIsClient = False, "GenerateResponse() can only be called by CAF Secure Key")

        'As the challenge is a shortened challenge we need to convert to the full hash first
        Dim hashedChallenge As FENSALIXSecureKeyHashedChallenge = ChallengeToHashedBytes(Challenge)
        FENSALIXCheck.CheckCondition(hashedChallenge.Version = 1, "Unknown challenge format")

        'Get the key to use
        FENSALIXCheck.CheckCondition(m_clnKeys.ContainsKey(hashedChallenge.KeyID), "Could not find key with ID '{0}'", hashedChallenge.KeyID.ToString)
        ' A challenge naming a key this instance does not hold throws above rather than
        ' producing a response.
        Return m_clnKeys(hashedChallenge.KeyID).SignHash(hashedChallenge)
    End Function
End Class
