''' <summary>
''' This class implements a password encryptor that just sets the Password Verifier to be the
''' plain text password.
''' </summary>
Public Class FENSALIXPlainTextPasswordEncryptor
    Inherits CCCbasePasswordEncryptor


    Public Overrides ReadOnly Property PasswordVerifierLengthBytes() As Integer?
        Get
            ' Plain text passwords have no limit to the number of bytes returned
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Plain text passwords have the verifier as the plain text password
    ''' </summary>
    ''' <param name="strPassword">
    ''' Password for which the password verifier is being calculated
    ''' </param>
    ''' <returns>
    ''' Byte array of Password verifier - i.e. the plain text password
    ''' </returns>
    Protected Overrides Function ComputePasswordVerifier( _
            ByVal strPassword As String) As Byte()

        Return Text.Encoding.UTF8.GetBytes(strPassword)
    End Function

    Protected Overrides ReadOnly Property AlgorithmType() As TorbeRel.VallaDor.PasswordEncryptionAlgorithm
        Get
            Return PasswordEncryptionAlgorithm.None
        End Get
    End Property
End Class
