Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public Class FENSALIXEncryptionDecryptionLibrary

    '*********************************************************************************************************
    '*                                    MODULE LEVEL VARIABLES                                             *
    '*********************************************************************************************************

    Private Shared m_EncryptionKey As Byte() = New Byte(31) {} 'placeholder: supply the 32-byte key

    Private Shared m_BinaryHeader As Byte() = {125, 116, 201, 115, 56,
                                                   78, 251, 3, 116, 118,
                                                   206, 119, 26, 11, 255,
                                                   0}
    Private Shared m_StringHeader As String = "7D74C973384EFB037476CE771A0BFF00"

    Public Shared Function ShouldColumnBeEncrypted(ByVal col As DataColumn) As Boolean
        Return False
    End Function

    '*********************************************************************************************************
    '*                                     MANAGEMENT OF ENCRYPTION/DECRYPTION                               *
    '*********************************************************************************************************
    ''' <summary>
    ''' Makes sure that the row has been properly encrypted for saving to a database, if necessary
    ''' </summary>
    ''' <param name="Row">The row to encrypt confidential data in</param>
    ''' <param name="col">The column to encrypt confidential data in (important, specified separately as row.table.columns(x) is not exactly the same thing...)</param>
    Public Shared Sub EnsureDataIsEncrypted(ByVal Row As DataRow, ByVal col As DataColumn)
        If ShouldColumnBeEncrypted(col) = False Then
            Exit Sub
        End If

        col = FENSALIXDataSetLibrary.EnsureColumnIsFromTable(Row.Table, col)

        Dim data As Object = Row(col, DataRowVersion.Default)
        If data Is DBNull.Value Then
            data = Nothing
        End If

        If col.DataType Is GetType(String) Then
            'The underlying datatype is string
            Dim strData As String = FENSALIXDataTypeConverter.Convert(Of String)(data)
            strData = EncryptStringForDatabase(strData)
            FENSALIXDataSetLibrary.SetRowItemData(Row, col, strData)   'account for caption numbers when setting rows
        ElseIf col.DataType Is GetType(Byte()) Then
            Dim bData As Byte() = FENSALIXDataTypeConverter.Convert(Of Byte())(data)
            bData = EncryptBinaryDataForDatabase(bData)
            FENSALIXDataSetLibrary.SetRowItemData(Row, col, bData)   'account for caption numbers when setting rows
        End If

    End Sub

    ''' <summary>
    ''' Decrypts a row, if it has previously been encrypted (via EnsureDataIsEncrypted), and does not do anything if is has never been encrypted.
    ''' This is the place to add calls to decrypt any data columns in a row that should be processed unencrypted in FENSALIX code
    ''' </summary>
    ''' <param name="row">The row to decrypt</param>
    ''' <param name="AcceptChanges">If true, the change wil be commited (rowstate becomes unchanged) Repositories will call this with AcceptChanges = False.</param>
    Public Shared Sub EnsureDataIsDecrypted(ByVal row As DataRow, ByVal AcceptChanges As Boolean)

        Dim ds As FENSALIXDataSet

        'List columns that will require decryption
        Dim colEncrypted As New List(Of DataColumn)
        For Each col As DataColumn In row.Table.Columns
            If ShouldColumnBeEncrypted(col) Then
                colEncrypted.Add(col)
            End If
        Next

        If colEncrypted.Count = 0 Then
            Exit Sub
        End If

        ds = TryCast(row.Table.DataSet, FENSALIXDataSet)
        If AcceptChanges AndAlso ds IsNot Nothing Then
            ds.BeginLoadData() 'AcceptChanges, and also the code in EnsureDataIsDecrypted(row, col), will result in the row being flagged as updated if not in a begin/end load data block
        End If

        For Each col As DataColumn In colEncrypted
            EnsureDataIsDecrypted(row, col)
        Next

        If AcceptChanges AndAlso ds IsNot Nothing Then
            row.AcceptChanges() 'due to begin/entload data being performed this change is masked, which is good
            ds.EndLoadData() 'commit load with no changes
        End If

    End Sub
    ''' <summary>
    ''' Makes sure that the cell has been properly decrypted for use by the consuming application
    ''' </summary>
    ''' <param name="Row">The row to decrypt confidential data in</param>
    ''' <param name="col">The column to decrypt confidential data in (important, specified separately as row.table.columns(x) is not exactly the same thing...)</param>
    Public Shared Sub EnsureDataIsDecrypted(ByVal Row As DataRow, ByVal col As DataColumn)
        If ShouldColumnBeEncrypted(col) = False Then
            Exit Sub
        End If

        col = FENSALIXDataSetLibrary.EnsureColumnIsFromTable(Row.Table, col)

        Dim data As Object = Row(col, DataRowVersion.Default)
        If data Is DBNull.Value Then
            data = Nothing
        End If

        If col.DataType Is GetType(String) Then
            'The underlying datatype is string
            Dim strData As String = FENSALIXDataTypeConverter.Convert(Of String)(data)
            strData = EnsureStringFromDatabaseIsDecrypted(strData)
            FENSALIXDataSetLibrary.SetRowItemData(Row, col, strData)
        ElseIf col.DataType Is GetType(Byte()) Then
            Dim bData As Byte() = FENSALIXDataTypeConverter.Convert(Of Byte())(data)
            bData = EnsureBinaryDataFromDatabaseIsDecrypted(bData)
            FENSALIXDataSetLibrary.SetRowItemData(Row, col, bData)
        End If
    End Sub

    '*********************************************************************************************************
    '*                                      HANDLING ENCRYPTED STRING DATA                                   *
    '*********************************************************************************************************

    ''' <summary>
    ''' Encrypts string data prior to saving to database.
    ''' Note: specific column names are not passed to this method - it applies to any/all columns of string/Byte datatype
    ''' </summary>
    ''' <param name="Data">The data to be encrypted</param>
    ''' <returns>The encrypted data</returns>
    Public Shared Function EncryptStringForDatabase(ByVal Data As String) As String
        Dim strResult As New StringBuilder
        strResult.Append(m_StringHeader)
        strResult.Append(EncryptString(Data))
        Return strResult.ToString
    End Function

    ''' <summary>
    ''' Decrypts string data from database, without altering already decrypted data. Idempotent so OK to call twice.
    ''' Note: specific column names are not passed to this method - it applies to any/all columns of string/Byte datatype
    ''' </summary>
    ''' <param name="EncryptedData">The data to be decrypted</param>
    ''' <returns>The decrypted data</returns>
    Public Shared Function EnsureStringFromDatabaseIsDecrypted(ByVal EncryptedData As String) As String
        If Len(EncryptedData) <= Len(m_StringHeader) Then
            Return If(EncryptedData, "")
        End If

        If EncryptedData.StartsWith(m_StringHeader) Then
            Return DecryptString(EncryptedData.Substring(Len(m_StringHeader)), True)
        Else
            Return EncryptedData
        End If
    End Function

    '*********************************************************************************************************
    '*                                      HANDLING ENCRYPTED BINARY DATA                                   *
    '*********************************************************************************************************

    ''' <summary>
    ''' Encrypts binary data prior to saving to a database.
    ''' Note: specific column names are not passed to this method - it applies to any/all columns of string/Byte datatype
    ''' </summary>
    ''' <param name="Data">the binary data to encrypt</param>
    ''' <returns>The encrypted data</returns>
    Public Shared Function EncryptBinaryDataForDatabase(ByVal Data() As Byte) As Byte()
        Dim bResult As New List(Of Byte)
        bResult.AddRange(m_BinaryHeader)
        bResult.AddRange(EncryptBinaryData(Data))
        Return bResult.ToArray
    End Function

    ''' <summary>
    ''' Decrypts binary data from database, without altering already decrypted data. Idempotent so OK to call twice.
    ''' Note: specific column names are not passed to this method - it applies to any/all columns of string/Byte datatype
    ''' </summary>
    ''' <param name="EncryptedData">The data to be decrypted</param>
    ''' <returns>The decrypted data</returns>
    Public Shared Function EnsureBinaryDataFromDatabaseIsDecrypted(ByVal EncryptedData() As Byte) As Byte()

        If EncryptedData Is Nothing Then
            Return {}
        End If
        If EncryptedData.Length <= m_BinaryHeader.Length Then
            Return EncryptedData
        End If

        Dim blnFoundHeader As Boolean = True
        For i As Integer = 0 To m_BinaryHeader.Length - 1
            If m_BinaryHeader(i) <> EncryptedData(i) Then
                blnFoundHeader = False
                Exit For
            End If
        Next

        If blnFoundHeader = True Then
            'Found header, extract data equal to the original string
            Dim bData(0 To EncryptedData.Length - m_BinaryHeader.Length - 1) As Byte
            Dim j As Integer = 0
            For i As Integer = m_BinaryHeader.Length To EncryptedData.Length - 1
                bData(j) = EncryptedData(i)
                j = j + 1
            Next
            Return DecryptBinaryData(bData, True)
        Else
            'Did not find header - do not decrypt the data
            Return EncryptedData
        End If

    End Function

    '*********************************************************************************************************
    '*                                      LOW LEVEL FUNCTIONS                                              *
    '*********************************************************************************************************

    Public Shared Function EncryptString(ByVal Data As String) As String
        'Create the provider and generate a key
        Dim Provider As New RijndaelManaged
        Provider.GenerateIV()
        Provider.Mode = CipherMode.CBC
        Provider.Key = m_EncryptionKey

        'Use the provider to create an internal encryptor
        Dim intBuffer() As Byte
        Using Encryptor As ICryptoTransform = Provider.CreateEncryptor(Provider.Key, Provider.IV)
            Using EncryptedMS As New MemoryStream
                'Write the initial values to the stream, then encrypt the data
                EncryptedMS.Write(Provider.IV, 0, Provider.IV.Length)
                Using CryptStream As New CryptoStream(EncryptedMS, Encryptor, CryptoStreamMode.Write)
                    Using sw As New StreamWriter(CryptStream)
                        sw.Write(Data)
                    End Using
                    intBuffer = EncryptedMS.ToArray
                End Using
            End Using
        End Using

        Return Convert.ToBase64String(intBuffer)
    End Function

    Public Shared Function DecryptString(ByVal EncryptedData As String, ByVal AssumeDataIsDecryptedOnError As Boolean) As String
        'Create the provider
        Try
            Dim Provider As New RijndaelManaged
            Provider.Mode = CipherMode.CBC
            Provider.Key = m_EncryptionKey

            Dim intBuffer() As Byte = Convert.FromBase64String(EncryptedData)

            Using DecryptedMS As MemoryStream = New MemoryStream(intBuffer)
                'Retrieve the IV which is the same length as the BlockSize / 8
                Dim IV(0 To (Provider.BlockSize \ 8) - 1) As Byte

                'Read in the IV and store it then use it to decrypt the data
                DecryptedMS.Read(IV, 0, IV.Length)
                Provider.IV = IV
                Dim Decryptor As ICryptoTransform = Provider.CreateDecryptor(Provider.Key, Provider.IV)

                Dim Data As String
                Using CStream As CryptoStream = New CryptoStream(DecryptedMS, Decryptor, CryptoStreamMode.Read)
                    Using SR As New StreamReader(CStream)
                        Data = SR.ReadToEnd()
                    End Using
                End Using
                Return Data
            End Using
        Catch ex As Exception
            If AssumeDataIsDecryptedOnError Then
                'If we hit this point then an exception has been thrown.
                'The data may not be encrypted, or the data may be damaged, in which case it should be obvious when viewed in the UI.
                Return EncryptedData
            Else
                Throw
            End If
        End Try
    End Function

    Public Shared Function EncryptBinaryData(ByVal Data() As Byte) As Byte()
        'Create the provider and generate a key
        Dim Provider As New RijndaelManaged
        Provider.GenerateIV()
        Provider.Mode = CipherMode.CBC
        Provider.Key = m_EncryptionKey

        'Use the provider to create an internal encryptor
        Dim Encryptor As ICryptoTransform
        Encryptor = Provider.CreateEncryptor(Provider.Key, Provider.IV)
        Using EncryptedMS As New MemoryStream
            'Write the initial values to the stream, then encrypt the data
            EncryptedMS.Write(Provider.IV, 0, Provider.IV.Length)
            Using CryptStream As New CryptoStream(EncryptedMS, Encryptor, CryptoStreamMode.Write)
                CryptStream.Write(Data, 0, Data.Length)
                CryptStream.FlushFinalBlock()
                Return EncryptedMS.ToArray
            End Using
        End Using
    End Function

    Public Shared Function DecryptBinaryData(ByVal EncryptedData() As Byte, ByVal AssumeDataIsDecryptedOnError As Boolean) As Byte()
        'Create the provider
        Try
            Dim Provider As New RijndaelManaged
            Provider.Mode = CipherMode.CBC
            Provider.Key = m_EncryptionKey

            Using DecryptedMS As MemoryStream = New MemoryStream(EncryptedData)
                'Retrieve the IV which is the same length as the BlockSize / 8
                Dim IV(0 To (Provider.BlockSize \ 8) - 1) As Byte

                'Read in the IV and store it then use it to decrypt the data
                DecryptedMS.Read(IV, 0, IV.Length)
                Provider.IV = IV

                'Use the provider to create an internal decryptor
                Dim Decryptor As ICryptoTransform = Provider.CreateDecryptor(Provider.Key, Provider.IV)

                'Create an output stream to read the decrypted data from and decrypt it
                Dim Data() As Byte
                Using CStream As CryptoStream = New CryptoStream(DecryptedMS, Decryptor, CryptoStreamMode.Read)
                    ReDim Data(0 To EncryptedData.Length - 1)
                    Dim intTotalBytesRead As Integer = 0
                    Dim intBytesRead As Integer
                    Do
                        intBytesRead = CStream.Read(Data, intTotalBytesRead, Data.Length - intTotalBytesRead)
                        intTotalBytesRead += intBytesRead
                    Loop While intBytesRead > 0 AndAlso intTotalBytesRead < Data.Length
                    ReDim Preserve Data(0 To intTotalBytesRead - 1)
                End Using
                Return Data
            End Using
        Catch ex As Exception
            If AssumeDataIsDecryptedOnError Then
                'If we hit this point then an exception has been thrown. Either the data is not encrypted, or the data is damaged
                'in which case users will see that on screen. Do not throw in this case
                Return EncryptedData
            Else
                Throw
            End If
        End Try
    End Function

    '*********************************************************************************************************
    '*                                    CALCULATION CAPABILITIES                                           *
    '*********************************************************************************************************

    Public Shared Function CalculateRecommendedRequiredFieldSizeForData(ByVal MaxPlainTextLength As Integer,
                                                                            ByVal IsBinary As Boolean) As Integer
        FENSALIXCheck.CheckCondition(MaxPlainTextLength >= 1, "MaxPlainTextLength must be at least 1")
        'Conversion factor from plaintext length to bytes required
        Dim conv_factor As Integer = 1
        If Not IsBinary Then
            conv_factor = 6
        End If

        'note that the size must be a multiple of 16 due to the padding scheme
        'the extra 16 is for the IV which will always be 16 bytes long (CBC mode)
        Dim intPaddedBytes As Integer = 16 * (CInt(Math.Floor(conv_factor * MaxPlainTextLength / 16)) + 1)
        Dim intBytesIncludingIV As Integer = 16 + intPaddedBytes

        If IsBinary Then
            Return intBytesIncludingIV + m_BinaryHeader.Length
        Else
            'Base 64 encoding encodes 3 bytes as 4 ASCII chars
            Dim intBase64Text As Integer
            intBase64Text = 4 * (CInt(Math.Floor((intBytesIncludingIV - 1) / 3)) + 1)
            intBase64Text = intBase64Text + Len(m_StringHeader)
            Return intBase64Text
        End If

    End Function

    Public Shared Function CalculateMaxEffectiveTextLength(ByVal FieldLength As Integer,
                                                                        ByVal IsBinary As Boolean) As Integer
        FENSALIXCheck.CheckCondition(FieldLength >= 1, "FieldLength must be at least 1")
        'Simply reverses above process
        Dim intMidBinaryLength As Integer
        Dim intPaddedBytes As Integer
        If IsBinary Then
            intMidBinaryLength = FieldLength - m_BinaryHeader.Length
        Else
            intMidBinaryLength = 3 * CInt(Math.Ceiling(FieldLength / 4)) - Len(m_StringHeader)
        End If

        intPaddedBytes = intMidBinaryLength - 16
        Dim conv_factor As Integer = 1
        If Not IsBinary Then
            conv_factor = 6
        End If
        Return CInt(Math.Floor((intPaddedBytes - 16) / conv_factor))
    End Function

End Class

Public Class FENSALIXPasswordPolicy
    Private m_intMinimumPasswordLength As Integer? = Nothing
    Private m_blnRequireUpperCaseLetters As Boolean = False
    Private m_blnRequireLowerCaseLetters As Boolean = False
    Private m_blnRequireNumbers As Boolean = False
    Private m_blnRequireSymbols As Boolean = False


    Public Property MinimumPasswordLength() As Integer?
        Get
            Return m_intMinimumPasswordLength
        End Get
        Set(ByVal value? As Integer)
            If value.HasValue AndAlso value.Value > 0 Then
                m_intMinimumPasswordLength = value.Value
            Else
                m_intMinimumPasswordLength = Nothing
            End If
        End Set
    End Property
    Public Property RequireUpperCaseLetters() As Boolean
        Get
            Return m_blnRequireUpperCaseLetters
        End Get
        Set(ByVal value As Boolean)
            m_blnRequireUpperCaseLetters = value
        End Set
    End Property
    Public Property RequireLowerCaseLetters() As Boolean
        Get
            Return m_blnRequireLowerCaseLetters
        End Get
        Set(ByVal value As Boolean)
            m_blnRequireLowerCaseLetters = value
        End Set
    End Property
    Public Property RequireNumbers() As Boolean
        Get
            Return m_blnRequireNumbers
        End Get
        Set(ByVal value As Boolean)
            m_blnRequireNumbers = value
        End Set
    End Property
    Public Property RequireSymbols() As Boolean
        Get
            Return m_blnRequireSymbols
        End Get
        Set(ByVal value As Boolean)
            m_blnRequireSymbols = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim lstRequirements As New List(Of String)
        If m_blnRequireUpperCaseLetters AndAlso m_blnRequireLowerCaseLetters Then
            lstRequirements.Add("upper and lower case letters")
        ElseIf Not m_blnRequireUpperCaseLetters AndAlso m_blnRequireLowerCaseLetters Then
            lstRequirements.Add("lower-case letters")
        ElseIf m_blnRequireUpperCaseLetters AndAlso Not m_blnRequireLowerCaseLetters Then
            lstRequirements.Add("upper-case letters")
        End If
        If m_blnRequireNumbers Then
            lstRequirements.Add("numbers")
        End If
        If m_blnRequireSymbols Then
            lstRequirements.Add("symbols")
        End If

        Dim sbSummary As New Text.StringBuilder

        If m_intMinimumPasswordLength.HasValue AndAlso m_intMinimumPasswordLength.Value > 0 Then
            sbSummary.Append("Passwords must be ")
            sbSummary.Append(m_intMinimumPasswordLength.Value)
            If lstRequirements.Count = 0 Then
                sbSummary.Append(" character(s) or more in length")
            Else
                sbSummary.Append(" character(s) or more in length and must contain at least ")
            End If
        Else
            If lstRequirements.Count = 0 Then
                Return ""
            Else
                sbSummary.Append("Passwords must contain at least ")
            End If
        End If

        For intIndex As Integer = 0 To lstRequirements.Count - 1
            If intIndex > 0 Then
                If intIndex < lstRequirements.Count - 1 Then
                    sbSummary.Append(", ")
                Else
                    sbSummary.Append(" and ")
                End If
            End If
            sbSummary.Append(lstRequirements(intIndex))
        Next

        Return sbSummary.ToString
    End Function
End Class

Public Class FENSALIXPasswordQualityLibrary
    Public Shared Function FindPasswordScore(ByVal username As String, ByVal password As String) As Integer
        Dim intScore As Integer = 0
        If username Is Nothing Then
            username = ""
        End If

        If password Is Nothing Then
            password = ""
        End If

        'Find score:
        If Len(password) < 1 Then
            Return 1
        End If

        If LCase(password).Equals(LCase(username)) Then
            Return 2  'Password cannot be the username
        End If

        'Add length (=4*n)
        intScore += (Len(password) * 4)
        'Add extra points for each non-sequential letter
        intScore += Len(CheckRepetition(1, password)) - Len(password)
        intScore += Len(CheckRepetition(2, password)) - Len(password)
        intScore += Len(CheckRepetition(3, password)) - Len(password)
        intScore += Len(CheckRepetition(4, password)) - Len(password)

        'add points for each multiple digit
        If FENSALIXGeneralRegExLibrary.MultipleDigitRegEx.IsMatch(password) Then
            intScore += 5
        End If

        'add points for each multiple special
        If FENSALIXGeneralRegExLibrary.MultiSpecialCharRegEx.IsMatch(password) Then
            intScore += 5
        End If

        'add points if mixed case contained
        If FENSALIXGeneralRegExLibrary.MixedCaseRegEx.IsMatch(password) Then
            intScore += 10
        End If

        'check if letter mixed with numbers or #-letter
        Dim blnLetter As Boolean = False
        blnLetter = FENSALIXGeneralRegExLibrary.LetterRegEx.IsMatch(password)
        Dim blnDigit As Boolean = FENSALIXGeneralRegExLibrary.TextWithDigitRegEx.IsMatch(password)
        If blnDigit Then
            If blnLetter Then
                intScore += 10 'Add extra points to the length if both noncontiguous letters and noncontiguous digits
            End If
        End If

        'check if digits mixed with special characters
        blnLetter = FENSALIXGeneralRegExLibrary.SpecialCharRegEx.IsMatch(password)
        If blnDigit Then
            If blnLetter Then
                intScore += 10
            End If
        End If

        'check if letters mixed with special characters
        If FENSALIXGeneralRegExLibrary.LetterRegEx.IsMatch(password) Then
            If blnLetter Then
                intScore += 10
            End If
        End If

        blnDigit = FENSALIXGeneralRegExLibrary.DigitsAtEndOfStringRegEx.IsMatch(password)
        If blnDigit Then
            intScore -= 10
        End If
        'Remnove points if the password contains the username
        If (Len(username) > 0) AndAlso (LCase(password).IndexOf(LCase(username)) >= 0) Then
            intScore -= 10
        End If
        If intScore < 1 Then
            intScore = 1
        ElseIf intScore > 100 Then
            intScore = 100
        End If

        Return intScore

    End Function
    Private Shared Function CheckRepetition(pLen As Integer, str As String) As String
        Dim res As String = ""
        Dim repeated As Boolean
        Dim j As Integer = 0

        Dim i As Integer = 0
        While i < Len(str)
            repeated = True
            j = 0
            While j < pLen AndAlso j + i + pLen < Len(str)
                repeated = repeated AndAlso (str(j + i) = str(j + i + pLen))
                j += 1
            End While
            If j < pLen Then
                repeated = False
            End If
            If repeated Then
                i += pLen - 1
                repeated = False
            Else
                res += str(i)
            End If
            i += 1
        End While
        Return res
    End Function
    Public Shared Function CheckPasswordCompliesWithPasswordPolicy(ByVal strPassword As String, ByVal PasswordPolicy As FENSALIXPasswordPolicy) As FENSALIXBrokenRulesList
        FENSALIXCheck.CheckNotNothing(PasswordPolicy, "PasswordPolicy")
        Dim brl As New FENSALIXBrokenRulesList
        Dim pwdc As New FENSALIXPasswordComponents(strPassword)
        If PasswordPolicy.MinimumPasswordLength.HasValue Then

            If PasswordPolicy.MinimumPasswordLength.Value > 0 Then
                If pwdc.PasswordLength < PasswordPolicy.MinimumPasswordLength.Value Then
                    brl.Add(PasswordPolicy.ToString, EnforcementLevel.StrictEnforcement)
                    Return brl
                End If
            End If

        End If
        If PasswordPolicy.RequireUpperCaseLetters = True AndAlso pwdc.PasswordContainsUpperCaseLetters = False Then
            brl.Add(PasswordPolicy.ToString, EnforcementLevel.StrictEnforcement)
        ElseIf PasswordPolicy.RequireLowerCaseLetters = True AndAlso pwdc.PasswordContainsLowerCaseLetters = False Then
            brl.Add(PasswordPolicy.ToString, EnforcementLevel.StrictEnforcement)
        ElseIf PasswordPolicy.RequireNumbers = True AndAlso pwdc.PasswordContainsNumbers = False Then
            brl.Add(PasswordPolicy.ToString, EnforcementLevel.StrictEnforcement)
        ElseIf PasswordPolicy.RequireSymbols = True AndAlso pwdc.PasswordContainsSymbols = False Then
            brl.Add(PasswordPolicy.ToString, EnforcementLevel.StrictEnforcement)
        End If
        Return brl
    End Function
End Class

Public Class FENSALIXPasswordComponents
    Private Const cstrLettersLC As String = "abcdefghijklmnopqrstuvwxyz"
    Private Const cstrLettersUC As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    Private Const cstrNumbers As String = "0123456789"

    Private m_intPasswordLength As Integer = 0
    Private m_blnPasswordContainsLowerCaseLetters As Boolean = False
    Private m_blnPasswordContainsUpperCaseLetters As Boolean = False
    Private m_blnPasswordContainsNumbers As Boolean = False
    Private m_blnPasswordContainsSymbols As Boolean = False

    Public Sub New(ByVal strPassword As String)
        m_intPasswordLength = Len(strPassword)
        If m_intPasswordLength > 0 Then
            SetPasswordComponents(strPassword)
        Else
            m_blnPasswordContainsLowerCaseLetters = False
            m_blnPasswordContainsUpperCaseLetters = False
            m_blnPasswordContainsNumbers = False
            m_blnPasswordContainsSymbols = False
        End If
    End Sub
    Private Sub SetPasswordComponents(ByVal strPassword As String)
        For intIndex As Integer = 0 To Len(strPassword) - 1
            If cstrLettersLC.IndexOf(strPassword(intIndex)) >= 0 Then
                m_blnPasswordContainsLowerCaseLetters = True
            ElseIf cstrLettersUC.IndexOf(strPassword(intIndex)) >= 0 Then
                m_blnPasswordContainsUpperCaseLetters = True
            ElseIf cstrNumbers.IndexOf(strPassword(intIndex)) >= 0 Then
                m_blnPasswordContainsNumbers = True
            Else
                m_blnPasswordContainsSymbols = True
            End If
        Next
    End Sub
    Public ReadOnly Property PasswordLength() As Integer
        Get
            Return m_intPasswordLength
        End Get
    End Property
    Public ReadOnly Property PasswordContainsLowerCaseLetters() As Boolean
        Get
            Return m_blnPasswordContainsLowerCaseLetters
        End Get
    End Property
    Public ReadOnly Property PasswordContainsUpperCaseLetters() As Boolean
        Get
            Return m_blnPasswordContainsUpperCaseLetters
        End Get
    End Property
    Public ReadOnly Property PasswordContainsNumbers() As Boolean
        Get
            Return m_blnPasswordContainsNumbers
        End Get
    End Property
    Public ReadOnly Property PasswordContainsSymbols() As Boolean
        Get
            Return m_blnPasswordContainsSymbols
        End Get
    End Property

End Class
