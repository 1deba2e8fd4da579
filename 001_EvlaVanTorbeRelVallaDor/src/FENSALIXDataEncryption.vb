Imports System.IO
Imports System.Security.Cryptography

Public Class FENSALIXDataEncryption

    Private Const cnstEncryptCode As String = "ThisStringIsUsedToEncrptThingsWith"

    ''' <summary>
    ''' Single algorithm instance shared by all four AES methods, so every call encrypts and
    ''' decrypts with the same key, IV and settings from the shared constructor.
    ''' </summary>
    Shared Sym As SymmetricAlgorithm
    Shared Sub New()
        Sym = New RijndaelManaged
        With Sym
            .BlockSize = 128
            .FeedbackSize = 128
            .KeySize = 256
            .Mode = CipherMode.CBC
            .Padding = PaddingMode.PKCS7
            .Key = New Byte(31) {} 'placeholder: supply the 32-byte key
            .IV = New Byte(15) {} 'placeholder: supply the 16-byte IV
        End With
    End Sub
    Public Shared Function AESEncrypt(ByVal Data() As Byte) As Byte()
        ' A fresh transform for each call keeps calls independent of each other's stream state.
        Dim Encryptor As ICryptoTransform = Sym.CreateEncryptor
        Dim outputStream As New MemoryStream
        Dim encStream As New CryptoStream(outputStream, Encryptor, CryptoStreamMode.Write)
        encStream.Write(Data, 0, Data.Length)
        ' Writes the last PKCS7-padded block; without it the returned bytes would miss the final
        ' block, e.g. 5 input bytes give one 16-byte block only after this flush.
        encStream.FlushFinalBlock()
        Return outputStream.ToArray
    End Function

    Public Shared Function AESEncryptString(Message As String) As Byte()
        Dim bData As Byte() = Text.Encoding.UTF8.GetBytes(Message)
        Return AESEncrypt(bData)
    End Function
    Public Shared Function AESDecrypt(ByVal Message() As Byte) As Byte()
        ' Null input gives Nothing here, while AESDecryptString returns an empty string instead.
        If Message Is Nothing Then
            Return Nothing
        End If
        Dim DecMS As New MemoryStream(Message)
        Dim DecCS As New CryptoStream(DecMS, Sym.CreateDecryptor(), CryptoStreamMode.Read)
        Dim OutputMS As New MemoryStream()
        DecCS.CopyTo(OutputMS)
        Return OutputMS.ToArray
    End Function
    Public Shared Function AESDecryptString(Message() As Byte) As String
        If Message Is Nothing Then
            Return ""
        End If
        Dim DecMS As New MemoryStream(Message)
        Dim DecCS As New CryptoStream(DecMS, Sym.CreateDecryptor(), CryptoStreamMode.Read)
        ' Reads the decrypted bytes back as text, matching the UTF-8 bytes that AESEncryptString
        ' encrypts.
        Dim rdr As New StreamReader(DecCS)
        Return rdr.ReadToEnd()
    End Function

    Public Shared Function Encrypt(ByVal StringToEncrypt As String) As String
        'Encry on a char by char basis
        Dim s As String
        Dim code As String
        Dim result As String
        Dim i As Integer
        s = StringToEncrypt
        code = cnstEncryptCode
        result = Space(Len(s))
        For i = 1 To Len(s)
            ' Each character is XORed with one key character; positions 1 to 34 use the same key
            ' position, beyond that i Mod 35 wraps, e.g. i=36 uses 1, and multiples of 35 use i/35
            ' rounded, e.g. i=35 uses 1 and i=70 uses 2.
            Mid$(result, i, 1) = Chr(Asc(Mid$(s, i, 1)) Xor Asc(Mid$(code, IIf(i > 34, IIf(i Mod 35 = 0, i Mod 35 + Math.Round(i / 35), i Mod 35), i), 1)))
        Next i

        Return result
    End Function

    Public Shared Function Decrypt(ByVal StringToDecrypt As String) As String
        Dim s As String
        Dim code As String
        Dim result As String
        Dim i As Integer
        s = StringToDecrypt
        code = cnstEncryptCode
        result = Space(Len(s))
        For i = 1 To Len(s)
            ' Same XOR as Encrypt, and XOR undoes itself, so Decrypt(Encrypt(s)) gives back s.
            Mid$(result, i, 1) = Chr(Asc(Mid$(s, i, 1)) Xor Asc(Mid$(code, IIf(i > 34, IIf(i Mod 35 = 0, i Mod 35 + Math.Round(i / 35), i Mod 35), i), 1)))
        Next i

        Return result
    End Function

End Class
