''' <summary>
''' Groups three user signature formats as an enum numbered 1 to 3.
''' </summary>
Public Class FENSALIXUserSignaturesCommon
    Public Enum UserSignatureFormat
        RichText = 1
        PlainText = 2
        HTML = 3
    End Enum

End Class
