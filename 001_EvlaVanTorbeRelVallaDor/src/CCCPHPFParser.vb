''' <summary>
''' Allows the common components of a Password Hash (i.e. the algorithm
''' used, the salt and the password verifier) to be extracted.
'''
''' The Password Hash has the following form:
'''
''' - No extraction required if Password Hash is only made up of characters from the
'''   regular char set.
'''
'''     i.e. passwordhash
'''     - indicates just a plain text password - hash is just the ascii version of the password
'''     - Can therefore be used in upgrade scenarios
'''
''' - If Password Hash is ALL hexadecimal characters then MD5
'''
'''     i.e. hex:passwordhash
'''     - MD5 password hash
'''
''' $format$passwordverifier$salt$rounds$
''' This is a a sequence of encrypted fields separated by a '$' with the following meanings:
'''
''' $ at the start and end of the string and, for all fields except the last, after the field is used to denote that
'''   there is a field after
''' format = 1 - MD5 password hash
'''          aphs - APHS password hash
'''          aphs2 - Newer APHS password hash with review of hashing types
''' passwordverifier = hex encoded byte string denoting the password verifier
''' salt = hex encoded byte string denoting the salt used (if any). Empty if no salt required
''' rounds = number of rounds used (if any)
''' </summary>
Public Class CCCPHPFParser

    Private m_Algorithm As PasswordEncryptionAlgorithm?
    Private m_PasswordVerifier As FENSALIXPasswordEncryptorByteList = Nothing
    Private m_Salt As FENSALIXPasswordEncryptorByteList = Nothing
    Private m_intRounds As Integer = Nothing
    Private m_strPasswordHash As String = Nothing
    Private m_Encryptor As CCCbasePasswordEncryptor = Nothing

    Public ReadOnly Property Algorithm() As TorbeRel.VallaDor.PasswordEncryptionAlgorithm?
        Get
            Return m_Algorithm
        End Get
    End Property

    Public ReadOnly Property PasswordVerifier() As TorbeRel.VallaDor.FENSALIXPasswordEncryptorByteList
        Get
            Return m_PasswordVerifier
        End Get
    End Property

    Public ReadOnly Property Salt() As TorbeRel.VallaDor.FENSALIXPasswordEncryptorByteList
        Get
            Return m_Salt
        End Get
    End Property

    Public ReadOnly Property Rounds() As Integer
        Get
            Return m_intRounds
        End Get
    End Property

    Public ReadOnly Property PasswordHash() As String
        Get
            ' Must have at least run Parse successfully
            FENSALIXCheck.CheckCondition((m_PasswordVerifier IsNot Nothing) AndAlso m_Algorithm.HasValue, "Cannot run as either Algorithm or PasswordVerifier is nothing")
            If Len(m_strPasswordHash) = 0 Then
                ' No hash evaluated yet, try to populate from other fields
                If m_Algorithm.Value = PasswordEncryptionAlgorithm.None Then
                    ' A plain text password encryptor algorithm was parsed
                    Return System.Text.Encoding.UTF8.GetString(m_PasswordVerifier.ToArray)
                Else
                    Dim strbdPasswordHash As New System.Text.StringBuilder()
                    strbdPasswordHash.Append("$")
                    If m_Algorithm.Value = PasswordEncryptionAlgorithm.MD5 Then
                        strbdPasswordHash.Append("1")
                    ElseIf m_Algorithm.Value = PasswordEncryptionAlgorithm.APHS Then
                        ' This is an obsolete hash format APHS, try not to create any of these from end 2016 onwards
                        strbdPasswordHash.Append("aphs")
                    Else
                        ' Newer, better encryption algorithm
                        strbdPasswordHash.Append("aphs2")
                    End If
                    strbdPasswordHash.Append("$")
                    strbdPasswordHash.Append(BytesToHEX(m_PasswordVerifier.ToArray))
                    strbdPasswordHash.Append("$")
                    ' Add the salt and the rounds if present
                    If m_Salt IsNot Nothing Or m_intRounds > 0 Then
                        If m_Salt IsNot Nothing Then
                            strbdPasswordHash.Append(BytesToHEX(m_Salt.ToArray))
                        End If
                        strbdPasswordHash.Append("$")
                    End If
                    If m_intRounds > 0 Then
                        strbdPasswordHash.Append(m_intRounds)
                        strbdPasswordHash.Append("$")
                    End If

                    m_strPasswordHash = strbdPasswordHash.ToString
                End If

            End If
            Return m_strPasswordHash
        End Get
    End Property

    Public Shared Function BytesToHEX(ByVal b() As Byte) As String
        If b Is Nothing OrElse b.Length = 0 Then
            Return ""
        End If
        Dim bd As New System.Text.StringBuilder
        Dim strHEX As String

        ' Convert each byte into 2 HEX values
        For intByte As Integer = 0 To b.Length - 1

            strHEX = LCase(Hex(b(intByte)))
            If Len(strHEX) = 1 Then
                ' Add leading 0 if only 1 digit
                bd.Append("0")
            End If
            bd.Append(LCase(strHEX))
        Next

        Return bd.ToString
    End Function

    Public Shared Function HEXToBytes(ByVal strHEX As String) As Byte()
        ' Takes a String consisting of HEX complete bytes and returns an array of bytes with values equal to
        ' the two digits of the relevant hex byte
        ' Throws exceptions if input cannot be interpreted correctly
        Dim listb As New List(Of Byte)

        strHEX = Trim(LCase(strHEX))
        ' Must have an even length
        FENSALIXCheck.CheckCondition(Len(strHEX) Mod 2 = 0, "HEX string must have length that is an even number")

        For intCounter As Integer = 0 To strHEX.Length - 1 Step 2
            Try
                listb.Add(CByte("&H" + strHEX.Substring(intCounter, 2)))
            Catch myEx As Exception
                FENSALIXCheck.CheckCondition(False, "Could not convert HEX string - {0}", myEx.Message)
            End Try
        Next

        Return listb.ToArray
    End Function
    Public Sub SetParserValuesDirectly(ByVal Algorithm As PasswordEncryptionAlgorithm, ByVal intRounds As Integer, ByVal Salt() As Byte, ByVal PasswordVerifier() As Byte)
        ' Ensure values are empty
        m_PasswordVerifier = Nothing
        m_Salt = Nothing
        m_intRounds = Nothing
        m_Encryptor = Nothing
        m_Algorithm = Nothing
        m_strPasswordHash = Nothing

        Try
            ' Now set the parser values
            m_Algorithm = Algorithm
            m_intRounds = intRounds
            m_Salt = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
            m_Salt.Initialise(Salt)
            m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
            m_PasswordVerifier.Initialise(PasswordVerifier)

        Catch ex As Exception
            ' Empty values again
            m_PasswordVerifier = Nothing
            m_Salt = Nothing
            m_intRounds = Nothing
            m_Encryptor = Nothing
            m_Algorithm = Nothing
        End Try

    End Sub

    Public Sub Parse(ByVal strPasswordHash As String)
        ' Uses the PHPF to extract the common elements if possible
        ' Ensure values are empty
        m_PasswordVerifier = Nothing
        m_Salt = Nothing
        m_intRounds = Nothing
        m_Encryptor = Nothing
        m_Algorithm = Nothing
        m_strPasswordHash = Nothing

        ' End results are exactly as they would be if a blank password was encrypted using MD5
        If Len(Trim(strPasswordHash)) = 0 Then
            Try
                ' Implement an MD5 hash
                m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
                Dim myMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
                myMD5.Initialize()
                m_PasswordVerifier.Initialise(myMD5.ComputeHash(System.Text.Encoding.ASCII.GetBytes("")))
                myMD5.Clear()
                m_Algorithm = PasswordEncryptionAlgorithm.MD5
            Catch ex As Exception
                ' Ensure values remain empty
                m_PasswordVerifier = Nothing
                m_Salt = Nothing
                m_intRounds = Nothing
                m_Algorithm = Nothing
                Throw
            End Try
        Else
            ' Is the POSSIBLE HEX test passed?
            If FENSALIXSecurityRegExLibrary.MD5RegEx.IsMatch(Trim(strPasswordHash)) Then
                ' Yes,  Must be an MD5 hash
                m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)
                Try
                    Dim b() As Byte = HEXToBytes(Trim(strPasswordHash))

                    FENSALIXCheck.CheckCondition(b.Length = 16, "Password hash should be 16 bytes long")
                    m_PasswordVerifier.Initialise(b)
                    m_Algorithm = PasswordEncryptionAlgorithm.MD5
                Catch ex As Exception
                    ' Ensure values remain empty
                    m_PasswordVerifier = Nothing
                    m_Salt = Nothing
                    m_intRounds = Nothing
                    m_Algorithm = Nothing
                    Throw
                End Try
            ElseIf FENSALIXSecurityRegExLibrary.PHPFRegex.IsMatch(Trim(strPasswordHash)) Then
                ' No test failed, must be a FENSALIX PHPF
                ' Extract the Password Verifier and the Salt
                Dim m_strPasswordSegments() As String = Trim(strPasswordHash).Split("$")
                FENSALIXCheck.CheckCondition(m_strPasswordSegments.Length >= 4, "Password Hash must, at least, start and end with a '$' and contain a format code and password verifier")
                FENSALIXCheck.CheckCondition(m_strPasswordSegments.Length <= 6, "Password Hash must have no more than 4 elements")
                FENSALIXCheck.CheckCondition(Trim(m_strPasswordSegments(0)) = "", "Password Hash must start and end with a '$'")
                FENSALIXCheck.CheckCondition(Trim(m_strPasswordSegments(m_strPasswordSegments.Length - 1)) = "", "Password Hash must start and end with a '$'")

                ' From the PHPF, extract the Password Verifier and the Salt
                Dim strAlgorithm As String = Trim(LCase(m_strPasswordSegments(1)))
                Dim strPasswordVerifierHEX As String = Trim(m_strPasswordSegments(2))
                Dim strSaltHEX As String = Nothing
                Dim intRounds As Integer = Nothing
                If m_strPasswordSegments.Length >= 5 Then
                    strSaltHEX = Trim(m_strPasswordSegments(3))
                End If
                Try
                    If m_strPasswordSegments.Length >= 6 Then
                        intRounds = CInt(Trim(m_strPasswordSegments(4)))
                    End If
                Catch ex As Exception
                    FENSALIXCheck.CheckCondition(False, "Rounds must be an integer of at least 0")
                End Try
                FENSALIXCheck.CheckCondition(intRounds >= 0, "Rounds must be an integer of at least 0")

                Dim abPasswordVerifier() As Byte = Nothing
                Dim abSalt() As Byte = Nothing

                ' Convert the password verifier and salt into byte arrays
                abPasswordVerifier = HEXToBytes(strPasswordVerifierHEX)
                abSalt = HEXToBytes(strSaltHEX)

                ' Store these values into the relevant byte lists
                Dim listPasswordVerifier As FENSALIXPasswordEncryptorByteList = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
                listPasswordVerifier.Initialise(abPasswordVerifier)
                Dim listSalt As FENSALIXPasswordEncryptorByteList = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
                listSalt.Initialise(abSalt)
                If strAlgorithm = "1" Then
                    m_Algorithm = PasswordEncryptionAlgorithm.MD5
                ElseIf strAlgorithm = "aphs" Then
                    m_Algorithm = PasswordEncryptionAlgorithm.APHS
                ElseIf strAlgorithm = "aphs2" Then
                    m_Algorithm = PasswordEncryptionAlgorithm.APHS2
                Else
                    FENSALIXCheck.CheckCondition(False, "Unknown algorithm code, '{0}'", strAlgorithm)
                End If
                m_intRounds = intRounds
                m_PasswordVerifier = listPasswordVerifier
                m_Salt = listSalt
            Else
                Try
                    ' No idea what this is, put it straight into the Password Veirifer
                    m_PasswordVerifier = FENSALIXObjectFactory.CreateObject(Of FENSALIXPasswordEncryptorByteList)()
                    m_PasswordVerifier.Initialise(System.Text.Encoding.UTF8.GetBytes(strPasswordHash))
                    m_Algorithm = PasswordEncryptionAlgorithm.None
                Catch ex As Exception
                    m_PasswordVerifier = Nothing
                    m_Salt = Nothing
                    m_intRounds = Nothing
                    m_Algorithm = Nothing
                    Throw
                End Try
            End If
        End If

    End Sub

    Public ReadOnly Property Encryptor() As TorbeRel.VallaDor.CCCbasePasswordEncryptor
        Get
            ' Must have run Parse before trying to use this (Parse sets the algorithm, salt, rounds, password verifier etc)
            FENSALIXCheck.CheckCondition(Me.Algorithm.HasValue, "Parse has not been called")
            If m_Encryptor Is Nothing Then
                ' Create an encryptor and initialise with the common parts from the parse
                m_Encryptor = FENSALIXPasswordEncryptorFactory.CreatePasswordEncryptor(Me.Algorithm.Value)

                If Salt IsNot Nothing Then
                    m_Encryptor.Initialise(Rounds, Salt.ToArray, PasswordVerifier.ToArray)
                Else
                    m_Encryptor.Initialise(Rounds, Nothing, PasswordVerifier.ToArray)
                End If
            End If
            Return m_Encryptor
        End Get
    End Property
End Class
