''' <summary>
''' The password hashing settings new hashes are made with. A stored hash made another way is
''' rewritten with these after the password next matches it.
''' </summary>
Public Class CCCPasswordEncryptionSettings

    ''' <summary>
    ''' The algorithm new password hashes use: APHS2, the current hash function.
    ''' </summary>
    Public Shared ReadOnly Property EffectivePasswordEncryptionAlgorithm As PasswordEncryptionAlgorithm
        Get
            Return PasswordEncryptionAlgorithm.APHS2
        End Get
    End Property

    ''' <summary>
    ''' When set, the round count for round-based algorithms instead of the encryptor's default.
    ''' </summary>
    Public Shared Property PasswordEncryptionAlgorithmRoundsOverride As Integer?

End Class
