''' <summary>
''' Computes the stored password verifier as a 16-byte MD5 digest of the password's ASCII bytes,
''' with no salt or rounds. The algorithm type it reports lets the base encryptor and the factory
''' match this class to PasswordEncryptionAlgorithm.MD5.
''' </summary>
Public Class CCCMD5Encryptor
    Inherits CCCbasePasswordEncryptor

    ''' <summary>
    ''' 16 bytes for MD5, no salt or rounds
    ''' </summary>
    Public Overrides ReadOnly Property PasswordVerifierLengthBytes() As Integer?
        Get
            Return 16
        End Get
    End Property

    Protected Overrides Function ComputePasswordVerifier(ByVal strPassword As String) As Byte()
        Dim myMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim PasswordVerifier() As Byte = Nothing
        Dim bytePassword() As Byte

        ' Encoding.ASCII replaces every character outside 0–127 with '?', so such characters all
        ' hash alike.
        bytePassword = System.Text.Encoding.ASCII.GetBytes(strPassword)

        Try
            myMD5.Initialize()
            PasswordVerifier = myMD5.ComputeHash(bytePassword)
        Catch myException As Exception
            FENSALIXCheck.CheckCondition(False, "Could not encrypt password - {0}", myException.Message)
        Finally
            ' Runs whether hashing succeeded or failed, clearing the provider's internal state.
            myMD5.Clear()
        End Try

        ComputePasswordVerifier = PasswordVerifier
    End Function

    Protected Overrides ReadOnly Property AlgorithmType() As TorbeRel.VallaDor.PasswordEncryptionAlgorithm
        Get
            Return PasswordEncryptionAlgorithm.MD5
        End Get
    End Property
End Class
