''' <summary>
''' Maps a password-encryption algorithm to a new encryptor instance built through
''' FENSALIXObjectFactory. When the caller passes Nothing, the encryptor for
''' FENSALIXPasswordEncryptionSettings.EffectivePasswordEncryptionAlgorithm is used instead. Only
''' the four values MD5, None, APHS and APHS2 are handled; any other value raises
''' FENSALIXTechnicalException.
''' </summary>
Public Class FENSALIXPasswordEncryptorFactory

    Public Shared Function CreatePasswordEncryptor(ByVal Algorithm As TorbeRel.VallaDor.PasswordEncryptionAlgorithm?) As CCCbasePasswordEncryptor
        ' For example, passing MD5 yields a CCCMD5Encryptor, while passing Nothing defers the
        ' choice to the configured setting.
        If Algorithm.HasValue Then
            Return CreatePasswordEncryptorCore(Algorithm:=Algorithm.Value)
        Else
            Return CreatePasswordEncryptorCore(Algorithm:=FENSALIXPasswordEncryptionSettings.EffectivePasswordEncryptionAlgorithm)
        End If
    End Function

    Private Shared Function CreatePasswordEncryptorCore(ByVal Algorithm As TorbeRel.VallaDor.PasswordEncryptionAlgorithm) As CCCbasePasswordEncryptor

        Select Case Algorithm
            Case PasswordEncryptionAlgorithm.MD5
                Return FENSALIXObjectFactory.CreateObject(Of CCCMD5Encryptor)()
            Case PasswordEncryptionAlgorithm.None
                Return FENSALIXObjectFactory.CreateObject(Of FENSALIXPlainTextPasswordEncryptor)()
            Case PasswordEncryptionAlgorithm.APHS ' Obsolete hash function, old version
                Return FENSALIXObjectFactory.CreateObject(Of CCCAPHSEncryptor)()
            Case PasswordEncryptionAlgorithm.APHS2 ' Current hash function
                Return FENSALIXObjectFactory.CreateObject(Of CCCAPHS2Encryptor)()
            ' Catches any enum value not listed above, including an integer cast to the enum that
            ' matches no defined member.
            Case Else
                Throw New FENSALIXTechnicalException("Not a valid Algorithm type for Passwords")
        End Select

    End Function

End Class
