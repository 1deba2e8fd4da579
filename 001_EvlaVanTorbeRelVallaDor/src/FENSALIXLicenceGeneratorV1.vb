Imports System
Imports Microsoft.VisualBasic
Imports System.Text


''' <summary>
''' Builds and checks 12-letter licence keys for a module code and an organisation code. Generation
''' turns the expiry into a month count from a fixed start date. Encrypt then converts the
''' organisation code and encodes either users or expiry, plus the eight options, as letter pairs.
''' It stretches module and organisation to a common length, XOR-mixes them into letters and splices
''' the encoded pairs into fixed slots. Verification reads those slots back from a supplied key,
''' runs Encrypt again with the recovered values and accepts the key only if the result is
''' identical. The three Should* flags decide the layout, so generator and checker must be set the
''' same way.
''' </summary>
Public Class FENSALIXLicenceGeneratorV1
  Inherits CCCbaseLicenceGenerator

  ''' <summary>
  ''' Expiry month counts are measured from this constant in both directions, with DateDiff when
  ''' generating and DateAdd when checking. A count of 0 lands exactly on it and is treated as no
  ''' expiry.
  ''' </summary>
  Private Const cdteStartDate As Date = #1/1/2000#

  ''' <summary>
  ''' Layout switches read by both GenerateLicenceKeyCore and GetLicenceStatusCore, so a key only
  ''' verifies under the combination it was made with. Users and expiry share one slot, and having
  ''' both true is rejected by the checks in Encrypt and Decrypt, not by these setters.
  ''' </summary>
  Private m_blnShouldUseExpiry As Boolean = False
  Private m_blnShouldUseOptions As Boolean = False
  Private m_blnShouldUseUsers As Boolean = False


#Region " Initialization Routine "
  Public Sub New()
    MyBase.New()

  End Sub
#End Region

#Region " Override Properties "
  Public Overrides Property ShouldUseExpiry() As Boolean
    Get
      Return m_blnShouldUseExpiry
    End Get
    Set(ByVal Value As Boolean)
      m_blnShouldUseExpiry = Value
    End Set
  End Property


  Public Overrides Property ShouldUseOptions() As Boolean
    Get
      Return m_blnShouldUseOptions
    End Get
    Set(ByVal Value As Boolean)
      m_blnShouldUseOptions = Value
    End Set
  End Property

  Public Overrides Property ShouldUseUsers() As Boolean
    Get
      Return m_blnShouldUseUsers
    End Get
    Set(ByVal Value As Boolean)
      m_blnShouldUseUsers = Value
    End Set
  End Property

#End Region

#Region "Pre Re-post 29/01/2016 Licence Generator - V1.9.8.5 Compatibility"
  ''' <summary>
  ''' Example: "123456" becomes "1E240" in either mode. Outside compatibility mode, codes of five
  ''' characters or fewer pass through, and a longer code that fails to parse as an Integer goes to
  ''' the check and yields Nothing. In compatibility mode "1234567" passes through unchanged.
  ''' </summary>
  Private Function PreProcessOrganisation(ByVal OrganisationCode As String) As String
    ' In compatibility mode an organisation id of exactly 6 numbers is converted to Hex,
    ' otherwise an organisation code longer than 5 characters is processed as a number and converted to Hex
    If CompatibilityMode Then
      If Len(OrganisationCode) = 6 AndAlso IsNumeric(OrganisationCode) Then
        Return Hex(CLng(OrganisationCode))
      Else
        Return OrganisationCode
      End If
    Else
      If Len(OrganisationCode) > 5 Then
        Try
          Return Hex(CInt(OrganisationCode))
        Catch ex As Exception
          FENSALIXCheck.CheckCondition(False, "Organisation Code '{0}' is invalid", OrganisationCode)
          Return Nothing
        End Try
      Else
        Return OrganisationCode
      End If
    End If
  End Function
#End Region


  ''' <summary>
  ''' Produces exactly InitialLicenceLength characters: the code cycled from its start fills all but
  ''' the last slot, then one check letter A–Z comes from the character-code sum mod 26. Example:
  ''' "AB" at length 4 has sum 65+66=131, and 131 mod 26=1 gives "B", so the result is "ABAB". An
  ''' empty code makes Chars(0) throw.
  ''' </summary>
  Private Function FormatOrganisation(ByVal OrganisationCode As String, ByVal InitialLicenceLength As Integer) As String
    Dim Total As Integer
    Dim c As Char
    Dim Output As String
    Dim Index As Integer
    Dim i As Integer

    ' Calculate the sum of the ASCII values
    Total = 0
    For Each c In OrganisationCode
      Total = Total + Asc(c)
    Next

    ' get the first InitialLicenceLength - 1 characters
    Output = ""
    Index = 0
    For i = 1 To InitialLicenceLength - 1
      Output = Output & OrganisationCode.Chars(Index)
      Index = Index + 1

      If Index >= Len(OrganisationCode) Then
        Index = 0
      End If
    Next

    ' Now encode the sum of ASCII
    Total = Total Mod 26
    Total = Total + 65
    Output = Output & Chr(Total)

    Return Output

  End Function

  ''' <summary>
  ''' Packs the eight flags into one byte, with Option i as bit i, and writes its two hex digits as
  ''' letters A–P (digit + 65). The leading "0" guarantees two hex digits when the total is below
  ''' 16. Example: options 0 and 3 give 1+8=9, "09", then "AJ"; all eight give 255, "FF", "PP".
  ''' DecodeOptions reverses this.
  ''' </summary>
  Private Function EncodeOptions(ByVal Options() As Boolean) As String
    Dim Total As Integer
    Dim i As Integer
    Dim Output As String
    Dim OptionNumber As String
    Dim Index As Integer
    Dim c As Char

    FENSALIXCheck.CheckCondition(Options IsNot Nothing AndAlso Options.Length = 8, "There must be 8 options")

    ' Generate a number which encodes all the options
    Total = 0
    For i = 0 To 7
      If Options(i) Then Total = Total + (2 ^ i)
    Next

    ' Convert the number to a hex string and pad it
    OptionNumber = "0" & Hex(Total)

    ' Now encode this number, one digit at a time so as to get a 2 character string.
    ' This forms a base 16 encoding.
    Output = ""
    For i = 0 To 1
      Index = Len(OptionNumber) - (2 - i)
      c = OptionNumber.Chars(Index)

      c = Chr(CInt("&H" & c) + 65)
      Output = Output & c
    Next

    Return Output

  End Function

  ''' <summary>
  ''' Uses the same two-letter hex scheme as EncodeOptions on the month count, keeping only the last
  ''' two hex digits, so a count must stay within 0–255 to round-trip. Example: 44 months is "2C",
  ''' giving "CM", which DecodeExpiry turns back into 44.
  ''' </summary>
  Private Function EncodeExpiry(ByVal ExpiryMonths As Integer) As String
    Dim ExpiryMonthsStr As String
    Dim Output As String
    Dim i As Integer
    Dim Index As Integer
    Dim c As Char

    ExpiryMonthsStr = "0" & Hex(ExpiryMonths)

    ' Now encode this number, one digit at a time so as to get a 2 character string.
    ' This forms a base 16 encoding.
    Output = ""
    For i = 0 To 1
      Index = Len(ExpiryMonthsStr) - (2 - i)
      c = ExpiryMonthsStr.Chars(Index)
      c = Chr(CInt("&H" & c) + 65)
      Output = Output & c
    Next

    Return Output

  End Function

  ''' <summary>
  ''' Writes the user count as two decimal digits, each mapped to A–J (digit + 65). Example: 7
  ''' becomes "07" and then "AH". A count of 100 or more formats to three digits and only the first
  ''' two are used, so round-tripping needs 0–99.
  ''' </summary>
  Private Function EncodeUsers(ByVal Users As Integer) As String
    Dim UsersStr As String
    Dim Output As String
    Dim i As Integer
    Dim c As Char

    UsersStr = Users.ToString("00")
    Output = ""
    For i = 0 To 1
      c = Chr(CInt(CStr(UsersStr.Chars(i))) + 65)
      Output = Output & c
    Next

    Return Output
  End Function

  ''' <summary>
  ''' Users and expiry share the same two key letters. When neither is enabled the users encoding is
  ''' still produced, and it still feeds the mix in CombineAndEncodeAllLicenceData.
  ''' </summary>
  Private Function EncodeExpiryOrUsers(ByVal UseExpiry As Boolean, ByVal ExpiryMonths As Integer, ByVal Users As Integer) As String
    If UseExpiry Then
      Return EncodeExpiry(ExpiryMonths)
    Else
      Return EncodeUsers(Users)
    End If
  End Function

  ''' <summary>
  ''' Stretches or cuts the module code to exactly InitialLicenceLength characters by cycling
  ''' through it from the start. Example: "AB" at length 5 gives "ABABA", and an eight-character
  ''' code at length 6 keeps its first six.
  ''' </summary>
  Private Function FormatModule(ByVal ModuleCode As String, ByVal InitialLicenceLength As Integer) As String
    Dim Index As Integer
    Dim Output As String
    Dim i As Integer

    If Len(ModuleCode) = InitialLicenceLength Then
      Return ModuleCode
    Else
      Index = 0
      Output = ""
      For i = 1 To InitialLicenceLength
        Output = Output & ModuleCode.Chars(Index)
        Index = Index + 1
        If Index >= Len(ModuleCode) Then
          Index = 0
        End If
      Next

      Return Output

    End If
  End Function

  ''' <summary>
  ''' The final key is always 12 characters: each enabled field removes two mixed characters here,
  ''' and CombineAndEncodeAllLicenceData later inserts its two plain letters back. Because users and
  ''' expiry are exclusive, the result is 12, 10 or 8.
  ''' </summary>
  Private Function CalculateInitialLicenceLength(ByVal UseUsers As Boolean, ByVal UseExpiry As Boolean, ByVal UseOptions As Boolean) As Integer
    Dim InitialLicenceLength As Integer

    FENSALIXCheck.CheckCondition(Not UseUsers OrElse Not UseExpiry, "UseUsers and UseExpiry cannot both be true")

    InitialLicenceLength = 12
    If UseUsers Then InitialLicenceLength = InitialLicenceLength - 2
    If UseExpiry Then InitialLicenceLength = InitialLicenceLength - 2
    If UseOptions Then InitialLicenceLength = InitialLicenceLength - 2

    Return InitialLicenceLength

  End Function

  ''' <summary>
  ''' Each output letter XORs the character codes of product and organisation at position i with one
  ''' letter from each of the users/expiry and options pairs, alternating by i mod 2. The result is
  ''' then mapped mod 26 onto A–Z. Both pairs take part even when their fields are disabled.
  ''' Example: 65^66^67^68 = 4, giving 'E'.
  ''' </summary>
  Private Function CombineAndEncodeAllLicenceData(ByVal FormattedProduct As String, ByVal FormattedOrganisation As String, ByVal EncodedUsersExpiry As String, ByVal EncodedOptions As String, ByVal InitialLicenceLength As Integer, ByVal UseUsers As Boolean, ByVal UseExpiry As Boolean, ByVal UseOptions As Boolean) As String
    Dim Number1 As Integer
    Dim Number2 As Integer
    Dim Number3 As Integer
    Dim Number4 As Integer
    Dim FinalNumber As Integer
    Dim Output As String
    Dim i As Integer

    ' Now we have to encode the whole licence using a mix function applied to the product, organisation,
    ' options and  users
    Output = ""
    For i = 0 To InitialLicenceLength - 1
      Number1 = Asc(FormattedProduct.Chars(i))
      Number2 = Asc(EncodedUsersExpiry.Chars(i Mod 2))
      Number3 = Asc(EncodedOptions.Chars(i Mod 2))
      Number4 = Asc(FormattedOrganisation.Chars(i))

      FinalNumber = Number1 Xor Number2 Xor Number3 Xor Number4
      FinalNumber = FinalNumber Mod 26
      FinalNumber = FinalNumber + 65
      Output = Output & Chr(FinalNumber)
    Next

    ' insert the users / expiry into the key
    If UseUsers OrElse UseExpiry Then
      ' Inserting users/expiry before options makes the later offsets refer to the final key:
      ' users/expiry end at indices 3 and 5, options at 6 and 8, where the decoders read them.
      ' Example with expiry and options enabled: 8 mixed letters grow to 9, 10, 11 and 12.
      Output = Output.Substring(0, 3) & EncodedUsersExpiry(0) & Output.Substring(3)
      Output = Output.Substring(0, 5) & EncodedUsersExpiry(1) & Output.Substring(5)
    End If

    If UseOptions Then
      Output = Output.Substring(0, 6) & EncodedOptions(0) & Output.Substring(6)
      Output = Output.Substring(0, 8) & EncodedOptions(1) & Output.Substring(8)
    End If

    Return Output

  End Function

  ''' <summary>
  ''' Shared by generation and by verification, which calls it again with values read from a key.
  ''' The organisation is preprocessed before formatting, so the mix and its check letter use the
  ''' converted code.
  ''' </summary>
  Private Function Encrypt(ByVal ModuleCode As String, _
      ByVal OrganisationCode As String, _
      ByVal UseUsers As Boolean, _
      ByVal UseExpiry As Boolean, _
      ByVal UseOptions As Boolean, _
      ByVal ExpiryMonths As Integer, _
      ByVal Users As Integer, _
      ByVal Options As Boolean()) As String

    Dim InitialLicenceLength As Integer
    Dim EncodedUsersExpiry As String
    Dim EncodedOptions As String
    Dim FormattedProduct As String
    Dim FormattedOrganisation As String

    ' Validate the data
    FENSALIXCheck.CheckNotBlank(ModuleCode, "ModuleCode")
    FENSALIXCheck.CheckNotBlank(OrganisationCode, "OrganisationCode")
    FENSALIXCheck.CheckCondition(Not UseUsers OrElse Not UseExpiry, "UseUsers and UseExpiry cannot both be true")
    FENSALIXCheck.CheckCondition(Options IsNot Nothing AndAlso Options.Length = 8, "There must be 8 options")

    OrganisationCode = PreProcessOrganisation(OrganisationCode)

    InitialLicenceLength = CalculateInitialLicenceLength(UseUsers, UseExpiry, UseOptions)
    EncodedUsersExpiry = EncodeExpiryOrUsers(UseExpiry, ExpiryMonths, Users)
    EncodedOptions = EncodeOptions(Options)
    FormattedProduct = FormatModule(ModuleCode, InitialLicenceLength)
    FormattedOrganisation = FormatOrganisation(OrganisationCode, InitialLicenceLength)

    Return CombineAndEncodeAllLicenceData(FormattedProduct, FormattedOrganisation, EncodedUsersExpiry, EncodedOptions, InitialLicenceLength, UseUsers, UseExpiry, UseOptions)

  End Function


#Region " Generate Licence Key Routine "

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
    Dim ExpiryMonths As Integer
    Dim ExpiryDate As Date

    ' Calculate the ExpiryMonths
    If LicenceExpiryDate IsNot Nothing Then
      ExpiryDate = LicenceExpiryDate.ToDate
    Else
      ExpiryDate = CDate("01/01/2000")
    End If
    ' DateDiff with "m" counts calendar-month boundaries crossed, not elapsed months, so any day
    ' in the second month after the start gives 2. A missing expiry sets the date to the start
    ' itself and yields 0, which verification treats as never expiring.
    ExpiryMonths = DateDiff("m", cdteStartDate, ExpiryDate, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)

    ' The flags come from the Should* properties, so the layout follows the instance's settings at
    ' call time. MaxUsers is widened to Integer here, but EncodeUsers only preserves 0–99.
    Return Encrypt(ModuleCode, _
            OrganisationCode, _
            m_blnShouldUseUsers, _
            m_blnShouldUseExpiry, _
            m_blnShouldUseOptions, _
            ExpiryMonths, _
            MaxUsers, _
            New Boolean() {Option0, Option1, Option2, Option3, Option4, Option5, Option6, Option7})


  End Function

#End Region

#Region " Verification Routines "

  ''' <summary>
  ''' Reads the letters at indices 3 and 5, subtracts 65 from each and joins the two numbers as
  ''' decimal text. Example: "A" and "H" give 0 and 7, then "07", then 7. Whatever is parsed, it is
  ''' Decrypt's re-encode comparison that accepts or rejects the key.
  ''' </summary>
  Private Function DecodeUsers(ByVal LicenceKey As String) As Integer
    Dim Char1 As Char
    Dim Char2 As Char
    Dim Number1 As Integer
    Dim Number2 As Integer

    Char1 = LicenceKey.Chars(3)
    Char2 = LicenceKey.Chars(5)
    Number1 = Asc(Char1)
    Number2 = Asc(Char2)
    Number1 = Number1 - 65
    Number2 = Number2 - 65

    Return CInt(CStr(Number1) & CStr(Number2))
  End Function

  ''' <summary>
  ''' Reads the same slots as DecodeUsers, but treats the two letters as hex digits. Example: "C"
  ''' and "M" give 2 and 12, then "2C", then 44 months.
  ''' </summary>
  Private Function DecodeExpiry(ByVal LicenceKey As String) As Integer
    Dim Char1 As Char
    Dim Char2 As Char
    Dim Number1 As Integer
    Dim Number2 As Integer

    Char1 = LicenceKey.Chars(3)
    Char2 = LicenceKey.Chars(5)
    Number1 = Asc(Char1)
    Number2 = Asc(Char2)
    Number1 = Number1 - 65
    Number2 = Number2 - 65

    Return CInt("&H" & Hex(Number1) & Hex(Number2))
  End Function

  ''' <summary>
  ''' Letters at indices 6 and 8 form the hex byte written by EncodeOptions, and bit i becomes
  ''' Options(i). Example: "AJ" gives 0x09, so options 0 and 3 are true. The array has eight
  ''' entries, as Encrypt requires.
  ''' </summary>
  Private Function DecodeOptions(ByVal LicenceKey As String) As Boolean()
    Dim Char1 As Char
    Dim Char2 As Char
    Dim Number1 As Integer
    Dim Number2 As Integer
    Dim Total As Integer
    Dim Options(7) As Boolean
    Dim i As Integer

    Char1 = LicenceKey.Chars(6)
    Char2 = LicenceKey.Chars(8)
    Number1 = Asc(Char1)
    Number2 = Asc(Char2)
    Number1 = Number1 - 65
    Number2 = Number2 - 65
    Total = CInt("&H" & Hex(Number1) & Hex(Number2))

    For i = 0 To 7
      Options(i) = ((Total And CInt(2 ^ i)) <> 0)
    Next
    Return Options

  End Function

  Private Function GetExpiryDateFromMonths(ByVal Months As Integer) As Date
    Return DateAdd("m", CDbl(Months), cdteStartDate)
  End Function

  ''' <summary>
  ''' Starts as expired, so a negative count stays expired. A count of 0 is never expired. A
  ''' positive count is valid only while the start plus that many months is later than
  ''' FENSALIXDateTimeLibrary.Now.
  ''' </summary>
  Private Function IsExpired(ByVal Months As Integer) As Boolean
    Dim Expired As Boolean

    Expired = True

    If Months = 0 Then 'This means the Licence will never expire
      Expired = False
    ElseIf Months > 0 Then
      If DateAdd("m", CDbl(Months), cdteStartDate) > FENSALIXDateTimeLibrary.Now Then Expired = False
    End If

    Return Expired

  End Function


  ''' <summary>
  ''' Validates by reconstruction: the embedded fields are decoded from the key, the whole key is
  ''' rebuilt from them plus the module and organisation, and only an exact match counts. Any
  ''' exception inside the Try, such as a parse failure in a decoder, becomes an Invalid status.
  ''' </summary>
  Private Function Decrypt(ByVal ModuleCode As String, _
      ByVal OrganisationCode As String, _
      ByVal UseUsers As Boolean, _
      ByVal UseExpiry As Boolean, _
      ByVal UseOptions As Boolean, _
      ByVal LicenceKey As String) As FENSALIXLicenceStatus

    ' We cant use both users and expiry
    FENSALIXCheck.CheckCondition(Not UseUsers OrElse Not UseExpiry, "UseUsers and UseExpiry cannot both be true")

    ' First of all, create a valid Licence number based on the input data
    Try
      Dim ValidLicence As String
      Dim ExpiryMonths As Integer
      Dim Users As Integer
      Dim Options() As Boolean

      ' Only 12-character keys can match, since Encrypt always returns 12.
      If Len(ModuleCode) = 0 OrElse Len(OrganisationCode) = 0 OrElse Len(LicenceKey) <> 12 Then
        Return New FENSALIXLicenceStatus(Nothing, 0, FENSALIXLicenceStatus.LicenceStatus.Invalid, Nothing)
      End If


      OrganisationCode = PreProcessOrganisation(OrganisationCode)

      ' Now we have to decode the licence number
      Users = 0
      ' With neither users nor expiry enabled, the users pair still enters the mix with 0, so only
      ' keys generated with MaxUsers 0 match.
      If UseUsers Then Users = DecodeUsers(LicenceKey)
      ExpiryMonths = 0
      If UseExpiry Then ExpiryMonths = DecodeExpiry(LicenceKey)
      If UseOptions Then
        Options = DecodeOptions(LicenceKey)
      Else
        ' With options disabled the verifier assumes eight False values, so a key matches only if
        ' it was generated with every option False. Encrypt also rejects any other array length.
        ReDim Options(7)
      End If

      ' Re-Encrypt the license number. If it matches the one we are trying
      ' to decrypt then its a valid license number
      ValidLicence = Encrypt(ModuleCode, OrganisationCode, UseUsers, UseExpiry, UseOptions, ExpiryMonths, Users, Options)

      ' The comparison covers every character, so a wrong module, wrong organisation or altered
      ' field all fall through to Invalid.
      If ValidLicence = LicenceKey Then
        ' The Expired branch is reachable only with UseExpiry on, so ExpiryMonths there came from
        ' the key.
        If (Not UseExpiry) OrElse (Not IsExpired(ExpiryMonths)) Then
          Dim ExpiryDate As Date? = Nothing

          ' If we are using an expiry date and this date is not 1/1/2000 (i.e. unused) then return this date. 
          If UseExpiry Then
            ' A month count of 0 maps back onto the start constant and is reported as no expiry
            ' date.
            ExpiryDate = GetExpiryDateFromMonths(ExpiryMonths)

            ' In the context of this routine a expiry of 1/1/2000 means that the expiry has not been encoded.
            If ExpiryDate.Value = CDate("01/01/2000") Then
              ExpiryDate = Nothing
            End If
          End If
          Return New FENSALIXLicenceStatus(ExpiryDate, CType(Users, UInt16), FENSALIXLicenceStatus.LicenceStatus.Valid, Options)
        Else
          Dim ExpiryDate As Date? = GetExpiryDateFromMonths(ExpiryMonths)

          ' In the context of this routine a expiry of 1/1/2000 means that the expiry has not been encoded.
          If ExpiryDate.Value = CDate("01/01/2000") Then
            ExpiryDate = Nothing
          End If
          ' Expired keys still return their decoded users and options alongside the date.
          Return New FENSALIXLicenceStatus(ExpiryDate, CType(Users, UInt16), FENSALIXLicenceStatus.LicenceStatus.Expired, Options)
        End If
      End If

      ' If we get this far, the Licence is an invalid one
      Return New FENSALIXLicenceStatus(Nothing, 0, FENSALIXLicenceStatus.LicenceStatus.Invalid, Nothing)
    Catch ex As Exception
      Return New FENSALIXLicenceStatus(Nothing, 0, FENSALIXLicenceStatus.LicenceStatus.Invalid, Nothing)
    End Try
  End Function


  ''' <summary>
  ''' Uses the same instance flags as GenerateLicenceKeyCore, so both sides read the key with the
  ''' same layout.
  ''' </summary>
  Protected Overrides Function GetLicenceStatusCore(ByVal ModuleCode As String, _
          ByVal OrganisationCode As String, _
          ByVal LicenceKey As String) As FENSALIXLicenceStatus
    Return Decrypt(ModuleCode, _
                  OrganisationCode, _
                  m_blnShouldUseUsers, _
                  m_blnShouldUseExpiry, _
                  m_blnShouldUseOptions, _
                  LicenceKey)
  End Function
#End Region

End Class
