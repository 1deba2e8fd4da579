Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts a login string with Rijndael in CBC mode, using a key derived by PBKDF2 from a
''' passphrase picked at random from the shared seed table. PerformEncrypt picks the table index and
''' builds a numeric salt from it. EncryptText then derives the key and returns Base64 ciphertext.
''' The Friend shared settings let the decryption class reproduce the same key and vector.
''' </summary>
Public Class FENSALIXLoginEncryptionLibrary

	''StackOverflow discusses the password iterations and initial vector issue at: https://stackoverflow.com/questions/23712403/aes-encryption-decryption-problem
	Friend Shared m_Seeds() As String _
	= {"SEED_PLACEHOLDER_01" _
	, "SEED_PLACEHOLDER_02" _
	, "SEED_PLACEHOLDER_03" _
	, "SEED_PLACEHOLDER_04" _
	, "SEED_PLACEHOLDER_05" _
	, "SEED_PLACEHOLDER_06" _
	, "SEED_PLACEHOLDER_07" _
	, "SEED_PLACEHOLDER_08" _
	, "SEED_PLACEHOLDER_09" _
	, "SEED_PLACEHOLDER_10" _
	, "SEED_PLACEHOLDER_11" _
	, "SEED_PLACEHOLDER_12" _
	, "SEED_PLACEHOLDER_13" _
	, "SEED_PLACEHOLDER_14" _
	, "SEED_PLACEHOLDER_15" _
	, "SEED_PLACEHOLDER_16" _
	, "SEED_PLACEHOLDER_17" _
	, "SEED_PLACEHOLDER_18" _
	, "SEED_PLACEHOLDER_19" _
	, "SEED_PLACEHOLDER_20"}

	''' <summary>
	''' Any change to these shared values alters the derived key or vector, so decryption must use
	''' identical ones.
	''' </summary>
	Friend Shared m_passwordIterations As Integer = 2
	''' <summary>
	''' Its 16 ASCII characters give the 16-byte vector that a 128-bit Rijndael block requires.
	''' </summary>
	Friend Shared m_initVector As String = "@1B2c3D4e5F6g7H8"
	Friend Shared m_keySize As Integer = 256
	Private Shared m_Random As New Random()

	Private Shared Function EncryptText(ByVal plainText As String _
									, ByVal passPhrase As String _
									, ByVal saltValue As String _
									, ByVal passwordIterations As Integer _
									, ByVal initVector As String _
									, ByVal keySize As Integer) As String
		Dim initVectorBytes As Byte()
		Dim saltValueBytes As Byte()
		Dim plainTextBytes As Byte()

		initVectorBytes = Encoding.ASCII.GetBytes(initVector)
		saltValueBytes = Encoding.ASCII.GetBytes(saltValue)
		plainTextBytes = Encoding.UTF8.GetBytes(plainText)

		Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)
		' keySize is in bits, so 256 asks the derivation for 32 key bytes.
		Dim keyBytes As Byte() = password.GetBytes(keySize \ 8)
		Dim symmetricKey As New RijndaelManaged()

		symmetricKey.Mode = CipherMode.CBC

		Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)
		Dim memoryStream As MemoryStream
		Dim cryptoStream As CryptoStream
		Dim cipherTextBytes As Byte()

		memoryStream = New MemoryStream()
		cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
		cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
		' The padded final block is only written here, so reading the MemoryStream before this
		' would lose it.
		cryptoStream.FlushFinalBlock()

		cipherTextBytes = memoryStream.ToArray()
		memoryStream.Close()
		cryptoStream.Close()

		Dim cipherText As String
		cipherText = Convert.ToBase64String(cipherTextBytes)

		Return cipherText
	End Function

	Public Shared Function PerformEncrypt(ByVal plainText As String) As String
		Dim Result As String = plainText
		' The upper bound is exclusive, so Seed spans the table's indices 0 to 19.
		Dim Seed As Integer = m_Random.Next(0, m_Seeds.GetLength(0))
		Dim salt As Integer = Seed
		' Index 0 borrows salt 1, so the salt is never "0". For example, Seed 3 gives "30000000",
		' and every salt has at least the 8 bytes Rfc2898DeriveBytes requires.
		If salt = 0 Then salt = 1

		Result = EncryptText(plainText _
		   , m_Seeds(Seed) _
		   , (salt * 10000000).ToString() _
		   , m_passwordIterations _
		   , m_initVector _
		   , m_keySize)

		'Do a quick sanity check to make sure that decrypt succeeds
		If Not String.Equals(plainText, FENSALIXLoginDecryptionLibrary.PerformDecrypt(Result), StringComparison.OrdinalIgnoreCase) Then
			' Each retry draws a fresh random seed, and the check above compares
			' case-insensitively.
			Result = PerformEncrypt(plainText)
		End If

		Return Result
	End Function
End Class
