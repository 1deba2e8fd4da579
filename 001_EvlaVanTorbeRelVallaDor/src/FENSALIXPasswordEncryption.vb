' Salted password hashing with a configurable round count. A caller first initialises an encryptor
' with rounds, a salt and an optional stored verifier. It then either computes a new verifier from
' a password or checks a password against the stored one. The abstract base holds the salt,
' verifier, round count and a lazily built parser, and it drops the cached parser whenever the
' salt or verifier changes. Subclasses supply the salt and verifier lengths, the round limits, how
' password and salt bytes are combined, and the hash itself, while byte arrays sit in a write-once
' wrapper that checks state and index on reads.
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Write-once wrapper around a byte array: Initialise may run only once, and every read except
''' ToArray first checks that it has run.
''' </summary>
Public Class FENSALIXPasswordEncryptorByteList

    Private m_blnIsInitialised As Boolean = False
    Private m_Bytes As Byte() = Nothing

    Public Sub New()
        m_Bytes = Nothing
        m_blnIsInitialised = False
    End Sub

    ''' <summary>
    ''' Stores the caller's array itself, not a copy; a Nothing array is accepted and then reads as
    ''' Count 0.
    ''' </summary>
    Public Sub Initialise(ByVal Bytes() As Byte)
        FENSALIXCheck.CheckCondition(Not m_blnIsInitialised, "Already initialised")
        m_Bytes = Bytes
        m_blnIsInitialised = True
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            FENSALIXCheck.CheckCondition(m_blnIsInitialised, "Not initialised")
            If m_Bytes Is Nothing Then
                Return 0
            Else
                Return m_Bytes.Length
            End If
        End Get
    End Property

    ''' <summary>
    ''' Default property, so list(i) reads a byte; i must lie in 0..Count-1, and an empty or Nothing
    ''' array fails the "No elements" check before the range check is reached.
    ''' </summary>
    Default Public ReadOnly Property Value(ByVal i As Integer) As Byte
        Get
            FENSALIXCheck.CheckCondition(m_blnIsInitialised, "Not initialised")
            FENSALIXCheck.CheckCondition(Count > 0, "No elements")
            FENSALIXCheck.CheckWithinRange(0, Count - 1, i, "i")
            Return m_Bytes(i)
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored array itself and skips the initialisation check, so it gives Nothing
    ''' before Initialise, and writes to the result change what Value later returns.
    ''' </summary>
    Public Function ToArray() As Byte()
        Return m_Bytes
    End Function

End Class

''' <summary>
''' Variant that places the salt after the password instead of overlaying the two; rounds, lengths
''' and hashing are inherited from CCCAPHSEncryptor.
''' </summary>
Public Class CCCAPHS2Encryptor
    Inherits CCCAPHSEncryptor

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The result length is password bytes plus salt bytes: for password "abc" and a 20-byte salt
    ''' it is 23 bytes, holding a, b, c and then salt bytes 0 to 19. An empty password yields a copy
    ''' of the salt alone.
    ''' </summary>
    Protected Overrides Function GetPasswordCombinedWithSalt(ByVal strPassword As String) As Byte()
        Dim PasswordBytes() As Byte = Nothing

        '- Convert the password to an array of bytes
        Dim intLenPasswordBytes As Integer = 0
        ' Len returns 0 for Nothing as well as for "", so both cases skip encoding and leave
        ' PasswordBytes Nothing, which the first copy loop never reads because it then runs zero
        ' times.
        If Len(strPassword) > 0 Then
            PasswordBytes = Encoding.ASCII.GetBytes(strPassword)
            intLenPasswordBytes = PasswordBytes.Length
        End If

        '- Combine the salt and the password
        Dim CombinedBytes(intLenPasswordBytes + Salt.Count - 1) As Byte
        Dim i As Integer

        '- Copy the password to the start of the combined array
        For i = 0 To intLenPasswordBytes - 1
            CombinedBytes(i) = PasswordBytes(i)
        Next

        '- Copy the salt to the end of the combined array
        For i = 0 To Salt.Count - 1
            CombinedBytes(i + intLenPasswordBytes) = Salt.Value(i)
        Next

        '- Return the combined array
        Return CombinedBytes
    End Function

    ''' <summary>
    ''' This value reaches the parser as the algorithm identifier, which keeps APHS2 verifiers
    ''' distinguishable from APHS ones.
    ''' </summary>
    Protected Overrides ReadOnly Property AlgorithmType() As PasswordEncryptionAlgorithm
        Get
            Return PasswordEncryptionAlgorithm.APHS2
        End Get
    End Property

End Class

''' <summary>
''' Hashes the salted password with RIPEMD-160 repeated Rounds times; the 20-byte verifier length
''' matches that digest size, and salts are 20 bytes, random unless supplied.
''' </summary>
Public Class CCCAPHSEncryptor
    Inherits CCCbasePasswordEncryptor

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property PasswordVerifierLengthBytes() As Integer?
        Get
            Return 20
        End Get
    End Property

    Public Overrides ReadOnly Property SaltLengthBytes() As Integer
        Get
            Return 20
        End Get
    End Property

    ''' <summary>
    ''' The rounds range is fixed at 1 to 1,000,000. The default is 1000 unless the settings
    ''' override lies inside that range, so an override of 0 or 2,000,000 falls back to 1000 instead
    ''' of failing the range checks later.
    ''' </summary>
    Protected Overrides Function FindEncryptorRoundInfo() As FENSALIXEncryptorRoundInfo
        Dim EncryptorRoundInfo As FENSALIXEncryptorRoundInfo = FENSALIXObjectFactory.CreateObject(Of FENSALIXEncryptorRoundInfo)(Me)
        If FENSALIXPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.HasValue Then
            Dim intRounds As Integer = FENSALIXPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.Value
            If intRounds < 1 OrElse intRounds > 1000000 Then
                intRounds = 1000
            End If
            EncryptorRoundInfo.Initialise(1, 1000000, intRounds)
        Else
            EncryptorRoundInfo.Initialise(1, 1000000, 1000)
        End If
        Return EncryptorRoundInfo
    End Function

    '- This is virtual so that variants can combine the password and the salt differently.
    '- This is used by the APHS2 algorithm.
    Protected Overridable Function GetPasswordCombinedWithSalt(ByVal strPassword As String) As Byte()

        ' The output length is the longer of password and salt, and each byte is the cyclically
        ' repeated password byte XOR the cyclically repeated salt byte. With "abc" and a 20-byte
        ' salt there are 20 bytes, byte 4 being "b" XOR salt(4); with a 25-byte password there are
        ' 25 bytes, byte 20 being password(20) XOR salt(0).
        Dim PasswordBytes() As Byte = Nothing

        '- Convert the password to an array of bytes
        Dim intLenPasswordBytes As Integer = 0
        If Len(strPassword) > 0 Then
            PasswordBytes = Encoding.ASCII.GetBytes(strPassword)
            intLenPasswordBytes = PasswordBytes.Length
        End If

        '- Combine the salt and the password
        Dim CombinedBytes(Math.Max(intLenPasswordBytes, Salt.Count) - 1) As Byte
        Dim i As Integer
        Dim j As Integer

        '- Initialise the combined array to zeros
        For i = 0 To CombinedBytes.Length - 1
            CombinedBytes(0) = 0
        Next

        '- Copy the password to the combined array, repeating the password if necessary
        If intLenPasswordBytes > 0 Then
            j = 0
            For i = 0 To CombinedBytes.Length - 1
                CombinedBytes(i) = PasswordBytes(j)
                j += 1
                If j >= intLenPasswordBytes Then
                    j = 0
                End If
            Next
        End If

        '- Combine the salt with the combined array by Xoring each byte against a corresponding byte
        '- in the array, repeating the salt if necessary
        j = 0
        For i = 0 To CombinedBytes.Length - 1
            CombinedBytes(i) = CombinedBytes(i) Xor Salt.Value(j)
            j += 1
            If j >= Salt.Count Then
                j = 0
            End If
        Next

        '- Return the combined array
        Return CombinedBytes

    End Function

    ''' <summary>
    ''' Each round resets the hash object and hashes the previous output, so round 1 hashes the
    ''' combined bytes and each later round hashes a 20-byte digest; with 1000 rounds the result is
    ''' the 1000th digest.
    ''' </summary>
    Protected Overrides Function ComputePasswordVerifier(ByVal strPassword As String) As Byte()
        '- Create an instance of the RIPEMD160Managed class
        Dim RIPEMD160Obj As New System.Security.Cryptography.RIPEMD160Managed()
        Dim CombinedBytes() As Byte = GetPasswordCombinedWithSalt(strPassword)
        Dim ComputedHash() As Byte = Nothing

        Try
            ComputedHash = CombinedBytes
            ' Once Initialise has run, Rounds is at least 1 for this class because its minimum is
            ' 1, so the combined bytes are always replaced by a digest.
            For i As Integer = 1 To Rounds
                RIPEMD160Obj.Initialize()
                ComputedHash = RIPEMD160Obj.ComputeHash(ComputedHash)
            Next
        Catch ex As Exception
            ' Reports any hashing exception through FENSALIXCheck, with the original message.
            FENSALIXCheck.CheckCondition(False, "Could not encrypt password - {0}", ex.Message)
        Finally
            ' Runs whether hashing succeeded or failed, releasing the hash object's resources.
            RIPEMD160Obj.Clear()
        End Try

        Return ComputedHash

    End Function

    Protected Overrides ReadOnly Property AlgorithmType() As PasswordEncryptionAlgorithm
        Get
            Return PasswordEncryptionAlgorithm.APHS
        End Get
    End Property

End Class


''' <summary>
''' Per-instance state shared by every algorithm: salt, verifier, rounds, round limits fetched
''' lazily from the subclass, and a parser cached until the salt or verifier changes.
''' </summary>
Public MustInherit Class CCCbasePasswordEncryptor

    Private m_Salt As FENSALIXPasswordEncryptorByteList
    Private m_PasswordVerifier As FENSALIXPasswordEncryptorByteList
    Private m_intRounds As Integer
    Private m_blnIsInitialised As Boolean = False
    Private m_EncryptorRoundInfo As FENSALIXEncryptorRoundInfo = Nothing

    Private m_Parser As CCCPHPFParser = Nothing

    ''' <summary>
    ''' Nothing means any verifier length is accepted; a value makes Initialise, SetPasswordVerifier
    ''' and VerifyPassword insist on exactly that many bytes.
    ''' </summary>
    Public MustOverride ReadOnly Property PasswordVerifierLengthBytes() As Integer?

    Public ReadOnly Property Salt() As FENSALIXPasswordEncryptorByteList
        Get
            Return m_Salt
        End Get
    End Property

    Public ReadOnly Property PasswordVerifier() As FENSALIXPasswordEncryptorByteList
        Get
            Return m_PasswordVerifier
        End Get
    End Property

    Public ReadOnly Property Rounds() As Integer
        Get
            Return m_intRounds
        End Get
    End Property

    Public ReadOnly Property IsInitialised() As Boolean
        Get
            Return m_blnIsInitialised
        End Get
    End Property

    ''' <summary>
    ''' Zero means the algorithm takes no salt: GenerateRandomSalt then stores Nothing, and
    ''' Initialise rejects any non-empty salt because its length cannot equal 0.
    ''' </summary>
    Public Overridable ReadOnly Property SaltLengthBytes() As Integer
        '- NOTE: This is overridden by APHS
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Fetches the limits once per instance; when the subclass supplies none, a 0/0/0 record is
    ''' created so MinRounds, MaxRounds and DefaultRounds read 0 instead of dereferencing Nothing.
    ''' </summary>
    Private Sub CreateEncryptorRoundInfoIfNecessary()

        If m_EncryptorRoundInfo Is Nothing Then
            m_EncryptorRoundInfo = FindEncryptorRoundInfo()
            If m_EncryptorRoundInfo Is Nothing Then
                m_EncryptorRoundInfo = FENSALIXObjectFactory.CreateObject(Of FENSALIXEncryptorRoundInfo)(Me)
                m_EncryptorRoundInfo.Initialise(0, 0, 0)
            End If
        End If

    End Sub

    Protected Overridable Function FindEncryptorRoundInfo() As FENSALIXEncryptorRoundInfo
        '- By default, we have no encryptor round info
        '- Override this function in derived types that use rounds
        Return Nothing
    End Function

    ''' <summary>
    ''' True only when the subclass reports round limits, since the 0/0/0 record gives a default of
    ''' 0.
    ''' </summary>
    Public ReadOnly Property DoesUseRounds() As Boolean
        Get
            Return DefaultRounds > 0
        End Get
    End Property

    Public ReadOnly Property DefaultRounds() As Integer
        Get
            CreateEncryptorRoundInfoIfNecessary()
            Return m_EncryptorRoundInfo.DefaultRounds
        End Get
    End Property

    Public ReadOnly Property MinRounds() As Integer
        Get
            CreateEncryptorRoundInfoIfNecessary()
            Return m_EncryptorRoundInfo.MinimumRounds
        End Get
    End Property

    Public ReadOnly Property MaxRounds() As Integer
        Get
            CreateEncryptorRoundInfoIfNecessary()
            Return m_EncryptorRoundInfo.MaximumRounds
        End Get
    End Property

    Protected Sub New()
        m_EncryptorRoundInfo = Nothing
        m_blnIsInitialised = False
    End Sub

    Protected Overridable Sub InitialiseCore()
    End Sub

    ''' <summary>
    ''' Clears the parser and the initialised flag first, so the flag stays False until every step
    ''' below has run; InitialiseCore is the last step before it turns True.
    ''' </summary>
    Public Sub Initialise(intRounds As Integer, Salt() As Byte, PasswordVerifier() As Byte)
        m_Parser = Nothing
        m_blnIsInitialised = False

        ' Out-of-range counts become the default. For APHS, 0 or 2,000,000 becomes 1000 while 5000
        ' is kept; without round limits, min and max are both 0, so every count becomes 0.
        If (intRounds = 0 OrElse intRounds < MinRounds OrElse intRounds > MaxRounds) Then
            '- Treat as default rounds
            intRounds = DefaultRounds
        End If
        m_intRounds = intRounds

        ' A supplied salt must have exactly SaltLengthBytes bytes, while Nothing or an empty array
        ' produces a fresh random salt, so a verifier passed in with no salt was not made from the
        ' salt now held.
        If Salt IsNot Nothing AndAlso Salt.Length > 0 Then
            FENSALIXCheck.CheckCondition(Salt.Length = SaltLengthBytes, "Salt is specified and should be {0} byte(s) long", SaltLengthBytes)
            m_Salt = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)(Me)
            m_Salt.Initialise(Salt)
        Else
            '- Automatically generate a salt if there is none specified
            GenerateRandomSalt()
        End If

        ' An empty verifier array is treated like Nothing, leaving the encryptor ready for
        ' EncryptPassword but without anything for VerifyPassword to compare against.
        If PasswordVerifier IsNot Nothing AndAlso PasswordVerifier.Length > 0 Then
            If PasswordVerifierLengthBytes.HasValue Then
                FENSALIXCheck.CheckCondition(PasswordVerifier.Length = PasswordVerifierLengthBytes.Value, "PasswordVerifier is specified and should be {0} byte(s) long", PasswordVerifierLengthBytes.Value)
            End If
            m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)(Me)
            m_PasswordVerifier.Initialise(PasswordVerifier)
        Else
            m_PasswordVerifier = Nothing
        End If

        InitialiseCore()
        m_blnIsInitialised = True

    End Sub

    ''' <summary>
    ''' Fills SaltLengthBytes bytes from the cryptographic random generator and replaces the stored
    ''' salt, dropping the cached parser because it carries the salt. A verifier computed with the
    ''' old salt stops matching until EncryptPassword runs again.
    ''' </summary>
    Public Overridable Sub GenerateRandomSalt()
        If (SaltLengthBytes > 0) Then
            m_Parser = Nothing
            Dim random As New RNGCryptoServiceProvider
            Dim Salt(SaltLengthBytes - 1) As Byte
            random.GetBytes(Salt)
            random.Dispose()
            FENSALIXCheck.CheckCondition(Salt.Length = SaltLengthBytes, "Expected random salt length to be {0}, however it was {1}", SaltLengthBytes, Salt.Length)
            m_Salt = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)(Me)
            m_Salt.Initialise(Salt)
        Else
            m_Salt = Nothing
        End If
    End Sub

    Private Sub CheckInitialised()
        FENSALIXCheck.CheckCondition(m_blnIsInitialised, "Must initialise using Initialise() first")
    End Sub

    ''' <summary>
    ''' Checks state first, then recomputes the verifier from the password with the stored salt and
    ''' rounds and compares it byte by byte with the stored one; a length difference or the first
    ''' differing byte returns False.
    ''' </summary>
    Public Function VerifyPassword(ByVal strPassword As String) As Boolean

        CheckInitialised()
        If PasswordVerifierLengthBytes.HasValue Then
            FENSALIXCheck.CheckCondition(m_PasswordVerifier IsNot Nothing AndAlso m_PasswordVerifier.Count = PasswordVerifierLengthBytes.Value, "PasswordVerifier is not set")
        End If
        FENSALIXCheck.CheckCondition(SaltLengthBytes = 0 OrElse (m_Salt IsNot Nothing AndAlso m_Salt.Count = SaltLengthBytes), "Salt is not set and the algorithm required it")
        FENSALIXCheck.CheckCondition(m_intRounds = 0 OrElse (m_intRounds >= MinRounds AndAlso m_intRounds <= MaxRounds), "Rounds is used by the algorithm but the value is out of range")

        '- Check the hash

        Dim ComputedHash() As Byte = ComputePasswordVerifier(strPassword)

        If ComputedHash.Length <> PasswordVerifier.Count Then
            '- Wrong length
            Return False
        Else
            '- Compare the computed hash with the stored hash
            For i As Integer = 0 To ComputedHash.Length - 1
                If ComputedHash(i) <> PasswordVerifier.Value(i) Then
                    Return False
                End If
            Next
        End If

        '- Success - it's the right password
        Return True

    End Function

    ''' <summary>
    ''' Replaces the stored verifier with one computed from the password, salt and rounds. Because
    ''' the old verifier is dropped before hashing, an exception during hashing leaves no verifier
    ''' rather than the old one.
    ''' </summary>
    Public Sub EncryptPassword(ByVal strPassword As String)

        CheckInitialised()
        FENSALIXCheck.CheckCondition((SaltLengthBytes = 0 OrElse (m_Salt IsNot Nothing AndAlso m_Salt.Count = SaltLengthBytes)), "Salt is not set and the algorithm required it")
        FENSALIXCheck.CheckCondition(m_intRounds = 0 OrElse (m_intRounds >= MinRounds AndAlso m_intRounds <= MaxRounds), "Rounds is used by the algorithm but the value is out of range")

        '- Clear the PasswordHash to avoid altering it during this process
        SetPasswordVerifier(Nothing)

        '- Get the PasswordVerifier based on the password and using the Salt
        Dim BytesPasswordVerifier() As Byte = ComputePasswordVerifier(strPassword)

        SetPasswordVerifier(BytesPasswordVerifier)

    End Sub

    ''' <summary>
    ''' Every change of verifier, including clearing it, drops the cached parser so the next Parser
    ''' read is rebuilt from current values.
    ''' </summary>
    Protected Sub SetPasswordVerifier(ByVal PasswordVerifier() As Byte)
        m_Parser = Nothing

        If PasswordVerifier IsNot Nothing Then
            If PasswordVerifierLengthBytes.HasValue Then
                FENSALIXCheck.CheckCondition(PasswordVerifier.Length = PasswordVerifierLengthBytes.Value, "PasswordVerifier is specified and should be {0} byte(s) long", PasswordVerifierLengthBytes.Value)
            End If
            m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)(Me)
            m_PasswordVerifier.Initialise(PasswordVerifier)
        Else
            m_PasswordVerifier = Nothing
        End If
    End Sub

    Protected MustOverride Function ComputePasswordVerifier(ByVal strPassword As String) As Byte()

    ''' <summary>
    ''' Built on the first read after each reset from the algorithm identifier, rounds, salt
    ''' (Nothing for salt-free algorithms) and verifier; both initialisation and a verifier are
    ''' required.
    ''' </summary>
    Public ReadOnly Property Parser() As CCCPHPFParser
        Get
            '- Test for existing initialisation
            FENSALIXCheck.CheckCondition(PasswordVerifier IsNot Nothing AndAlso IsInitialised, "Cannot get parser unless initialised and there is a password hash")
            If m_Parser Is Nothing Then
                m_Parser = FENSALIXObjectFactory.CreateObject(Of CCCPHPFParser)(Me)
                If Salt IsNot Nothing Then
                    ' ToArray hands the parser the stored arrays themselves.
                    m_Parser.SetParserValuesDirectly(AlgorithmType, Rounds, Salt.ToArray, PasswordVerifier.ToArray)
                Else
                    m_Parser.SetParserValuesDirectly(AlgorithmType, Rounds, Nothing, PasswordVerifier.ToArray)
                End If
            End If
            Return m_Parser
        End Get
    End Property

    Protected MustOverride ReadOnly Property AlgorithmType() As PasswordEncryptionAlgorithm

End Class

''' <summary>
''' Round-count range: either all three values are 0, meaning the algorithm takes no rounds, or 1 ≤
''' minimum ≤ default ≤ maximum, as in APHS's 1, 1000 and 1,000,000.
''' </summary>
Public Class FENSALIXEncryptorRoundInfo

    '- Private
    Private m_intDefaultRounds As Integer
    Private m_intMinimumRounds As Integer
    Private m_intMaximumRounds As Integer

    ''' <summary>
    ''' Example: (1, 1000000, 1000) passes the second branch, while (0, 10, 5) fails because a zero
    ''' in any position demands zeros in all three.
    ''' </summary>
    Public Sub Initialise(ByVal intMinimumRounds As Integer, ByVal intMaximumRounds As Integer, ByVal intDefaultRounds As Integer)
        If intMinimumRounds = 0 OrElse intMaximumRounds = 0 OrElse intDefaultRounds = 0 Then
            FENSALIXCheck.CheckCondition(intMinimumRounds = 0 AndAlso intMaximumRounds = 0 AndAlso intDefaultRounds = 0, "If one parameter is 0 then all must be 0")
        Else
            FENSALIXCheck.CheckCondition(intMinimumRounds >= 1, "intMinimumRounds must be at least 1")
            FENSALIXCheck.CheckCondition(intMaximumRounds >= intMinimumRounds, "intMaximumRounds must be at least the value of intMinimumRounds")
            FENSALIXCheck.CheckCondition(intDefaultRounds >= intMinimumRounds AndAlso intDefaultRounds <= intMaximumRounds, "intDefaultRounds cannot be lower than intMinimumRounds or greater than intMaximumRounds")
        End If

        m_intDefaultRounds = intDefaultRounds
        m_intMinimumRounds = intMinimumRounds
        m_intMaximumRounds = intMaximumRounds

    End Sub

    ''' <summary>
    ''' Nothing assigned to an Integer is 0, so an instance read before Initialise reports 0 for all
    ''' three values.
    ''' </summary>
    Public Sub New()
        m_intDefaultRounds = Nothing
        m_intMinimumRounds = Nothing
        m_intMaximumRounds = Nothing
    End Sub

    Public ReadOnly Property DefaultRounds() As Integer
        Get
            Return m_intDefaultRounds
        End Get
    End Property

    Public ReadOnly Property MinimumRounds() As Integer
        Get
            Return m_intMinimumRounds
        End Get
    End Property

    Public ReadOnly Property MaximumRounds() As Integer
        Get
            Return m_intMaximumRounds
        End Get
    End Property
End Class
