''' <summary>
''' Pairs a public and a private FENSALIXSecureKeyRSAKey, set once in the constructor without any
''' Nothing check and exposed only through read-only properties.
''' </summary>
Public Class FENSALIXSecureKeyRSAKeySet
    Inherits Object

    Public Sub New(ByVal PublicKey As FENSALIXSecureKeyRSAKey, ByVal PrivateKey As FENSALIXSecureKeyRSAKey)
        MyBase.new()
        _PublicKey = PublicKey
        _PrivateKey = PrivateKey
    End Sub

    Public ReadOnly Property PublicKey As FENSALIXSecureKeyRSAKey
    Public ReadOnly Property PrivateKey As FENSALIXSecureKeyRSAKey

End Class
