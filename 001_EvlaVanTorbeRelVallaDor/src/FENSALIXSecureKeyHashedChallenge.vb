''' <summary>
''' Carries the version byte, key ID and RIPEMD160 hash that ChallengeToHashedBytes derives from a
''' decoded challenge, all fixed at construction.
''' </summary>
Public Class FENSALIXSecureKeyHashedChallenge
    Inherits Object

    Public Sub New(ByVal Version As Byte, ByVal KeyID As System.Guid, ByVal Hash() As Byte)
        MyBase.New()
        _Version = Version
        _KeyID = KeyID
        _Hash = Hash
    End Sub

    Public ReadOnly Property Version As Byte
    Public ReadOnly Property KeyID As Guid
    Public ReadOnly Property Hash As Byte()

End Class
