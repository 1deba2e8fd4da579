Imports System
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography


''' <summary>
''' Builds and checks 24-letter licence keys carrying an expiry month and year, a user count and
''' eight option flags. The module and organisation codes form a seed. Its RIPEMD-160 hash is XORed
''' over the six data bytes, and a second hash over the masked bytes plus the seed gives a six-byte
''' checksum. Each of the twelve bytes is written as two base-26 letters. Verification parses the
''' letters back, recomputes and compares the checksum, only then unmasks the data, and judges
''' expiry against the current month.
''' </summary>
Public Class FENSALIXLicenceGeneratorV2
  Inherits CCCbaseLicenceGenerator

  ''' <summary>
  ''' Digit alphabet for the base-26 helpers: A is 0 and Z is 25.
  ''' </summary>
  Private Const cstrAlphabet As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"

  Public Sub New()
    MyBase.New()
  End Sub

#Region " Key generation Seed Functions "
  ''' <summary>
  ''' Uppercasing makes keys independent of the case of both codes. The same seed drives both
  ''' masking and checksum, so generation and verification must build it identically.
  ''' </summary>
  Private Function GetKeyGenerationSeed(ByVal ProductCode As String, ByVal OrganisationCode As String) As Byte()
    Return Encoding.UTF8.GetBytes(UCase(ProductCode & OrganisationCode))
  End Function

  ''' <summary>
  ''' Returns the 20-byte RIPEMD-160 hash. Callers use only its first six bytes, either as a mask or
  ''' as the checksum.
  ''' </summary>
  Private Function GenerateKey(ByVal Seed As Byte()) As Byte()
    Dim Provider As RIPEMD160Managed
    Dim Result As Byte()

    Provider = New System.Security.Cryptography.RIPEMD160Managed
    Provider.Initialize()
    Result = Provider.ComputeHash(Seed)
    Provider.Clear()
    Return Result

  End Function

  ''' <summary>
  ''' Hashes the data bytes followed by the seed, so the checksum depends on both codes as well as
  ''' the data. During verification it must run on the still-masked bytes, before DecodeLicenceData
  ''' unmasks them in place.
  ''' </summary>
  Private Function CalculateCheckSum(ByVal LicenceData As Byte(), ByVal Seed As Byte()) As Byte()
    Dim CheckSum As Byte()
    Dim Combined As Byte()
    Dim Result As Byte()
    Dim i As Integer

    ReDim CheckSum(5)
    ReDim Combined(LicenceData.Length + Seed.Length - 1)

    ' Combine the Licence data and Seed
    For i = 0 To LicenceData.Length - 1
      Combined(i) = LicenceData(i)
    Next
    Dim x As Integer = LicenceData.Length
    For i = 0 To Seed.Length - 1
      Combined(x + i) = Seed(i)
    Next

    ' Calculate the checksum
    Result = GenerateKey(Combined)

    ' Use the first 6 bytes of the RIPEMD-160 as a 6 byte CheckSum
    For i = 0 To 5
      CheckSum(i) = Result(i)
    Next

    Return CheckSum

  End Function

#End Region

#Region " Encoding / Decoding Functions "

  ''' <summary>
  ''' Lays out six bytes: month, year high byte, year low byte, options, users high byte and users
  ''' low byte. It then XORs them with the first six bytes of the seed's hash. Example: MaxUsers 300
  ''' (0x012C) gives bytes 1 and 44 before masking.
  ''' </summary>
  Private Function EncodeLicenceData(ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate, ByVal MaxUsers As UInt16, ByVal Option0 As Boolean, ByVal Option1 As Boolean, ByVal Option2 As Boolean, ByVal Option3 As Boolean, ByVal Option4 As Boolean, ByVal Option5 As Boolean, ByVal Option6 As Boolean, ByVal Option7 As Boolean, ByVal Seed As Byte()) As Byte()
    Dim LicenceData() As Byte
    Dim Val As UInt16
    Dim OptionsData As Byte
    Dim KeyStream As Byte()
    Dim i As Integer

    ReDim LicenceData(5)

    ' Convert the Expiry date to 3 bytes
    If LicenceExpiryDate IsNot Nothing Then
      LicenceData(0) = LicenceExpiryDate.Month

      Val = LicenceExpiryDate.Year
      Val = CUShort(Val >> 8)
      LicenceData(1) = CByte(Val)

      Val = LicenceExpiryDate.Year
      ' Shifting left inside a UInt16 drops the high byte, and shifting back leaves only the low
      ' byte. Example: 300 becomes 0x2C00 and then 44.
      Val = CType(Val << 8, UInt16) >> 8
      LicenceData(2) = CByte(Val)

    Else
      ' Three zero bytes are the no-expiry marker that DecodeLicenceData reads back as Nothing.
      LicenceData(0) = 0
      LicenceData(1) = 0
      LicenceData(2) = 0
    End If

    ' Now encode the options into a single byte
    OptionsData = 0

    ' Each flag enters at bit 0 and moves up with every later shift, so Option0 ends in bit 7 and
    ' Option7 in bit 0. Example: Option0 and Option7 alone give 0x81 = 129.
    If Option0 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option1 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option2 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option3 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option4 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option5 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option6 Then OptionsData = CByte(OptionsData Or 1)
    OptionsData = OptionsData << 1 ' Doesnt matter if the high bit is lost.

    If Option7 Then OptionsData = CByte(OptionsData Or 1)

    LicenceData(3) = OptionsData

    ' And the max users
    Val = MaxUsers
    Val = CUShort(Val >> 8)
    LicenceData(4) = CByte(Val)

    Val = MaxUsers
    Val = CType(Val << 8, UInt16) >> 8
    LicenceData(5) = CByte(Val)

    ' Get the key stream from the key generation data
    KeyStream = GenerateKey(Seed)

    ' And xor this with the Licence data. This will pad the data
    For i = 0 To 5
      ' XOR with the same stream is its own inverse, which DecodeLicenceData relies on to unmask.
      LicenceData(i) = CByte(LicenceData(i) Xor KeyStream(i))
    Next

    Return LicenceData
  End Function

  ''' <summary>
  ''' Mirrors EncodeLicenceData. The array is unmasked in place, so the caller's bytes change, which
  ''' is why GetLicenceStatusCore computes its checksum beforehand.
  ''' </summary>
  Private Sub DecodeLicenceData(ByVal LicenceData As Byte(), ByRef LicenceExpiryDate As FENSALIXLicenceExpiryDate, ByRef MaxUsers As UInt16, ByRef Option0 As Boolean, ByRef Option1 As Boolean, ByRef Option2 As Boolean, ByRef Option3 As Boolean, ByRef Option4 As Boolean, ByRef Option5 As Boolean, ByRef Option6 As Boolean, ByRef Option7 As Boolean, ByVal Seed As Byte())
    Dim KeyStream As Byte()
    Dim Month As Byte
    Dim Year As UInt16
    Dim Options As Byte
    Dim i As Integer

    ' We must have 6 bytes - no more, no less
    If LicenceData Is Nothing OrElse LicenceData.Length <> 6 Then
      Throw New Exception("Invalid Licence data")
    End If

    ' Get the key stream from the key generation data
    KeyStream = GenerateKey(Seed)
    For i = 0 To 5
      LicenceData(i) = CByte(LicenceData(i) Xor KeyStream(i))
    Next

    Month = LicenceData(0)
    Year = LicenceData(1)
    Year = Year << 8
    Year = Year Or LicenceData(2)
    Options = LicenceData(3)
    MaxUsers = LicenceData(4)
    MaxUsers = MaxUsers << 8
    MaxUsers = MaxUsers Or LicenceData(5)


    ' Now convert the expiry date into a expiry date object
    LicenceExpiryDate = Nothing
    ' A zero month together with a zero year means no expiry was encoded.
    If Month <> 0 OrElse Year <> 0 Then
      LicenceExpiryDate = New FENSALIXLicenceExpiryDate(Month, Year)
    End If

    ' Convert the Options back to Booleans
    Option7 = (Options Mod 2) = 1
    ' Option7 was just taken from bit 0. Each shift brings the next lower-numbered option into bit
    ' 0, ending with Option0 from bit 7, which mirrors the encoder.
    Options = Options >> 1
    Option6 = (Options Mod 2) = 1
    Options = Options >> 1
    Option5 = (Options Mod 2) = 1
    Options = Options >> 1
    Option4 = (Options Mod 2) = 1
    Options = Options >> 1
    Option3 = (Options Mod 2) = 1
    Options = Options >> 1
    Option2 = (Options Mod 2) = 1
    Options = Options >> 1
    Option1 = (Options Mod 2) = 1
    Options = Options >> 1
    Option0 = (Options Mod 2) = 1

  End Sub

#End Region

#Region " Base 26 functions "
  ''' <summary>
  ''' Emits base-26 digits most significant first, then pads with A (zero) up to MinLength. The loop
  ''' runs once even for 0, giving "A", or "AA" with MinLength 2. Example: 255 = 9·26+21 gives "JV";
  ''' two letters hold any byte since 255 &lt; 676.
  ''' </summary>
  Private Function NumberToBase26(ByVal Number As UInt32, ByVal MinLength As Integer) As String
    Dim Output As StringBuilder
    Dim Remainder As Byte

    Output = New StringBuilder()

    Do
      Remainder = CType(Number Mod 26, Byte)
      Output.Insert(0, cstrAlphabet(CInt(Remainder)))
      Number = CUInt(Number \ 26)
    Loop While Number <> 0

    If MinLength > 0 Then
      Do While Output.Length < MinLength
        Output.Insert(0, cstrAlphabet(0))
      Loop
    End If

    Return Output.ToString()
  End Function

  ''' <summary>
  ''' Reads right to left, multiplying the place value by 26 at each step. Spaces are removed and
  ''' letters match case-insensitively. Example: "JV" is 21 + 9·26 = 255. Any other character
  ''' throws, and every failure is rethrown with the value in the message.
  ''' </summary>
  Private Function Base26ToNumber(ByVal Value As String) As UInt32
    Try
      Dim Output As UInt32
      Dim Power As UInt32
      Dim Index As Integer
      Dim c As Char
      Dim CharIndex As Integer

      Output = 0

      ' Remove any unwanted whitespace
      Value = Trim(Value.Replace(" ", ""))

      Power = 0
      For Index = Len(Value) - 1 To 0 Step -1
        c = Value(Index)

        If Power = 0 Then
          Power = 1
        Else
          Power = Power * 26
        End If

        CharIndex = cstrAlphabet.IndexOf(CStr(c), StringComparison.OrdinalIgnoreCase)

        If CharIndex < 0 Then
          Throw New Exception("Error")
        End If

        Output = CUInt(Output + CharIndex * Power)
      Next

      Return Output
    Catch ex As Exception
      Throw New Exception("Unknown  value, " & Value)
    End Try
  End Function

#End Region

  ''' <summary>
  ''' Compares only year and month, so a licence counts as expired from the first day of its own
  ''' month. Example: expiry month 6 is expired in month 6 of the same year and valid in month 5.
  ''' Nothing never expires.
  ''' </summary>
  Private Function CheckIsExpired(ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate) As Boolean
    If LicenceExpiryDate IsNot Nothing Then
      Dim CurrentDate As Date = FENSALIXDateTimeLibrary.Now()

      If LicenceExpiryDate.Year < CurrentDate.Year Then
        Return True
      ElseIf LicenceExpiryDate.Year > CurrentDate.Year Then
        Return False
      Else
        If LicenceExpiryDate.Month <= CurrentDate.Month Then
          Return True
        Else
          Return False
        End If
      End If
    Else
      Return False
    End If
  End Function

#Region " Generate Licence Key Routine "
  ''' <summary>
  ''' The key is the six masked data bytes followed by the six checksum bytes, each written as two
  ''' letters, so the result is always 24 uppercase letters.
  ''' </summary>
  Protected Overrides Function GenerateLicenceKeyCore(ByVal ModuleCode As String, _
            ByVal OrganisationCode As String, _
            ByVal LicenceExpiryDate As FENSALIXLicenceExpiryDate, _
            ByVal MaxUsers As UInt16, _
            ByVal Option0 As Boolean, _
            ByVal Option1 As Boolean, _
            ByVal Option2 As Boolean, _
            ByVal Option3 As Boolean, _
            ByVal Option4 As Boolean, _
            ByVal Option5 As Boolean, _
            ByVal Option6 As Boolean, _
            ByVal Option7 As Boolean _
            ) As String

    Dim KeyGenerationSeed As Byte()
    Dim LicenceData As Byte()
    Dim LicenceCheckSum As Byte()
    Dim Output As StringBuilder
    Dim i As Integer

    ' Get the Seed for the key generation
    KeyGenerationSeed = GetKeyGenerationSeed(ModuleCode, OrganisationCode)

    ' Encode the Licence data
    LicenceData = EncodeLicenceData(LicenceExpiryDate, MaxUsers, Option0, Option1, Option2, Option3, Option4, Option5, Option6, Option7, KeyGenerationSeed)

    ' Calculate the checksum
    LicenceCheckSum = CalculateCheckSum(LicenceData, KeyGenerationSeed)

    ' Now encode these details into base-26
    Output = New StringBuilder()
    For i = 0 To 5
      Output.Append(NumberToBase26(CUInt(LicenceData(i)), 2))
    Next

    For i = 0 To 5
      Output.Append(NumberToBase26(CUInt(LicenceCheckSum(i)), 2))
    Next

    Return Output.ToString()
  End Function
#End Region

#Region " Verification Routine "

  ''' <summary>
  ''' Any failure inside the Try returns Invalid, including a wrong length, a non-letter, a pair
  ''' above 255 that CByte cannot hold, or a checksum mismatch.
  ''' </summary>
  Protected Overrides Function GetLicenceStatusCore(ByVal ModuleCode As String, _
          ByVal OrganisationCode As String, _
          ByVal LicenceKey As String) As FENSALIXLicenceStatus
    Try
      Dim KeyGenerationSeed As Byte()
      Dim LicenceData As Byte()
      Dim LicenceCheckSum As Byte()
      Dim CalculatedCheckSum As Byte()
      Dim i As Integer

      ' Validate the key length
      If Len(LicenceKey) <> 24 Then
        Throw New Exception("Invalid Licence key length")
      End If

      ' Get the Seed for the key generation
      KeyGenerationSeed = GetKeyGenerationSeed(ModuleCode, OrganisationCode)

      ReDim LicenceData(5)
      ReDim LicenceCheckSum(5)

      ' First of all decode the Licence key
      i = 0
      ' Pairs start at offsets 0, 2 … 10 for the data and at 12 … 22 for the checksum.
      For index As Integer = 0 To 5 * 2 Step 2
        LicenceData(i) = CByte(Base26ToNumber(LicenceKey.Substring(index, 2)))
        i = i + 1
      Next

      i = 0
      For index As Integer = 6 * 2 To 11 * 2 Step 2
        LicenceCheckSum(i) = CByte(Base26ToNumber(LicenceKey.Substring(index, 2)))
        i = i + 1
      Next

      ' Calculate the checksum
      CalculatedCheckSum = CalculateCheckSum(LicenceData, KeyGenerationSeed)

      ' Verify the checksum
      For i = 0 To CalculatedCheckSum.Length - 1
        If CalculatedCheckSum(i) <> LicenceCheckSum(i) Then
          Throw New Exception("Licence checksum is invalid")
        End If
      Next

      ' All checksums must be ok, so decode the data
      Dim LicenceExpiryDate As FENSALIXLicenceExpiryDate = Nothing
      Dim MaxUsers As UInt16 = 0
      Dim Option0 As Boolean = False
      Dim Option1 As Boolean = False
      Dim Option2 As Boolean = False
      Dim Option3 As Boolean = False
      Dim Option4 As Boolean = False
      Dim Option5 As Boolean = False
      Dim Option6 As Boolean = False
      Dim Option7 As Boolean = False

      ' Runs only after the checksum matched, because it unmasks LicenceData in place.
      DecodeLicenceData(LicenceData, LicenceExpiryDate, MaxUsers, Option0, Option1, Option2, Option3, Option4, Option5, Option6, Option7, KeyGenerationSeed)

      ' Check if the Licence has expired
      Dim LicenceState As FENSALIXLicenceStatus.LicenceStatus
      ' Expired keys still return their decoded date, users and options; only the status differs.
      If CheckIsExpired(LicenceExpiryDate) Then
        LicenceState = FENSALIXLicenceStatus.LicenceStatus.Expired
      Else
        LicenceState = FENSALIXLicenceStatus.LicenceStatus.Valid
      End If


      Dim ExpiryDate As Nullable(Of Date) = Nothing
      If LicenceExpiryDate IsNot Nothing Then
        ExpiryDate = LicenceExpiryDate.ToDate
      End If

      Dim OptionsArray() As Boolean = New Boolean() {Option0, Option1, Option2, Option3, Option4, Option5, Option6, Option7}

      Return New FENSALIXLicenceStatus(ExpiryDate, MaxUsers, LicenceState, OptionsArray)
    Catch ex As Exception
      Return New FENSALIXLicenceStatus(Nothing, 0, FENSALIXLicenceStatus.LicenceStatus.Invalid, Nothing)
    End Try
  End Function

#End Region

End Class
