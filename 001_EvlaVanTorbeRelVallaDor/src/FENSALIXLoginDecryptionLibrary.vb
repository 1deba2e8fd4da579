Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' The inverse of FENSALIXLoginEncryptionLibrary: the cipher text does not say which seed
''' encrypted it, so each seed is tried in turn with the salt, iterations, vector and key size
''' the encryption uses, and the first that decrypts is taken. A text that no seed decrypts is
''' taken as a password already in plain text (a connection info copied from another hands on
''' the decrypted password) and returned as it is.
''' </summary>
Public Class FENSALIXLoginDecryptionLibrary

	Private Shared Function DecryptText(ByVal cipherText As String _
									, ByVal passPhrase As String _
									, ByVal saltValue As String _
									, ByVal passwordIterations As Integer _
									, ByVal initVector As String _
									, ByVal keySize As Integer) As String
		Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
		Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)
		Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

		Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
		Dim keyBytes As Byte() = password.GetBytes(keySize \ 8)
		Dim symmetricKey As New RijndaelManaged()

		symmetricKey.Mode = CipherMode.CBC

		Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)
		Using memoryStream As New MemoryStream(cipherTextBytes)
			Using cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)
				Using reader As New StreamReader(cryptoStream, Encoding.UTF8)
					Return reader.ReadToEnd()
				End Using
			End Using
		End Using
	End Function

	Public Shared Function PerformDecrypt(ByVal cipherText As String) As String
		Dim Seeds() As String = FENSALIXLoginEncryptionLibrary.m_Seeds
		For Seed As Integer = 0 To Seeds.GetLength(0) - 1
			Dim salt As Integer = Seed
			If salt = 0 Then salt = 1
			Try
				Return DecryptText(cipherText _
				   , Seeds(Seed) _
				   , (salt * 10000000).ToString() _
				   , FENSALIXLoginEncryptionLibrary.m_passwordIterations _
				   , FENSALIXLoginEncryptionLibrary.m_initVector _
				   , FENSALIXLoginEncryptionLibrary.m_keySize)
			Catch ex As Exception When TypeOf ex Is CryptographicException OrElse TypeOf ex Is FormatException
			End Try
		Next
		Return cipherText
	End Function
End Class
