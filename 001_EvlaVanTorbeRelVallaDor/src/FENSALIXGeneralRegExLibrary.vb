' Provides a shared set of regular expressions for plain text, whitespace, numbers, words and
' times, plus a few string helpers built on them. Each public property builds its Regex on first
' read through FENSALIXRegExUtils.CreateRegExObject and stores it in a shared field, so later
' reads return that same object. A pattern comes either from a literal or from a private Generate
' function that assembles it piece by piece in a StringBuilder. Properties can be read in any
' order. SanitizeStringForFileName and RemoveDuplicateSpaces go through the cached properties,
' while RemoveWhitespace creates its own Regex on every call.
Imports System.Text.RegularExpressions

Public Class FENSALIXGeneralRegExLibrary
#Region "Private variables"
    ''' <summary>
    ''' Each field caches the Regex for the property of the matching name; it stays Nothing until
    ''' that property is first read, and after that it is never replaced.
    ''' </summary>
    Private Shared m_NonEscapedCommaRegex As Regex = Nothing
    Private Shared m_StartsWithLetterRegEx As Regex = Nothing
    Private Shared m_NonStandardCharsRegEx As Regex = Nothing
    Private Shared m_SanitizeStringForFileNameRegEx As Regex = Nothing

    Private Shared m_SpaceRegEx As Regex = Nothing
    Private Shared m_NonSpaceRegEx As Regex = Nothing
    Private Shared m_MultipleDigitRegEx As Regex = Nothing
    Private Shared m_MultiSpecialCharRegEx As Regex = Nothing
    Private Shared m_MixedCaseRegEx As Regex = Nothing
    Private Shared m_LetterRegEx As Regex = Nothing
    Private Shared m_TextWithDigitRegEx As Regex = Nothing
    Private Shared m_SpecialCharRegEx As Regex = Nothing
    Private Shared m_DigitsAtEndOfStringRegEx As Regex = Nothing

    Private Shared m_RepeatingSpacesRegEx As Regex = Nothing
    Private Shared m_CRSpaceCRRegEx As Regex = Nothing
    Private Shared m_TabSpaceTabRegEx As Regex = Nothing
    Private Shared m_TabSpaceCRRegEx As Regex = Nothing
    Private Shared m_CRSpaceTabRegEx As Regex = Nothing
    Private Shared m_CRTabCRRegEx As Regex = Nothing
    Private Shared m_CRTabRegEx As Regex = Nothing
    Private Shared m_ThreeOrMoreCRsRegEx As Regex = Nothing
    Private Shared m_FiveOrMoreTabsRegEx As Regex = Nothing
    Private Shared m_WhiteSpaceRegEx As Regex = Nothing

    Private Shared m_IsNumberOrDecimalRegEx As Regex = Nothing
    Private Shared m_IsNumberRegEx As Regex = Nothing

    Private Shared m_DigitRegEx As Regex = Nothing
    Private Shared m_WordRegEx As Regex = Nothing
    Private Shared m_WordAllCapsRegEx As Regex = Nothing

    Private Shared m_TimeRegEx As Regex = Nothing
#End Region

#Region "Normal Text RegEx's"
    Public Shared ReadOnly Property NonEscapedCommaRegex() As Regex
        Get
            If m_NonEscapedCommaRegex Is Nothing Then
                ' Matches a comma unless an odd number of backslashes sits directly before it. The
                ' lookbehind requires the start of the string or a non-backslash, then pairs of
                ' backslashes, then one more backslash. In a\,b the comma is skipped because one
                ' backslash escapes it; in a\\,b the comma matches because the two backslashes
                ' only escape each other.
                m_NonEscapedCommaRegex = FENSALIXRegExUtils.CreateRegExObject("(?<!(^|[^\\])(\\\\)*\\),", True)
            End If
            Return m_NonEscapedCommaRegex
        End Get
    End Property

    Public Shared ReadOnly Property StartsWithLetterRegEx() As Regex
        Get
            If m_StartsWithLetterRegEx Is Nothing Then
                m_StartsWithLetterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateStartsWithLetterRegEx(), True)
            End If
            Return m_StartsWithLetterRegEx
        End Get
    End Property

    Public Shared ReadOnly Property NonStandardCharsRegEx() As Regex
        Get
            If m_NonStandardCharsRegEx Is Nothing Then
                ' Each match is one character outside ASCII letters and digits, so underscores,
                ' spaces and accented letters such as é all count as matches.
                m_NonStandardCharsRegEx = FENSALIXRegExUtils.CreateRegExObject("[^a-zA-Z0-9]", False)
            End If
            Return m_NonStandardCharsRegEx
        End Get
    End Property

    Public Shared ReadOnly Property SanitizeStringForFileNameRegEx() As Regex
        Get
            If m_SanitizeStringForFileNameRegEx Is Nothing Then
                ' The class holds backslash, slash, colon, asterisk, question mark, double quote,
                ' angle brackets and pipe; inside the VB literal the doubled quote stands for one
                ' quote character.
                m_SanitizeStringForFileNameRegEx = FENSALIXRegExUtils.CreateRegExObject("[\\/:*?""<>|]", False)
            End If
            Return m_SanitizeStringForFileNameRegEx
        End Get
    End Property

    ''' <summary>
    ''' Uses "noname" as the fallback when nothing usable is left.
    ''' </summary>
    Public Shared Function SanitizeStringForFileName(ByVal str As String) As String
        Return SanitizeStringForFileName(str, "noname")
    End Function
    ''' <summary>
    ''' Deletes the forbidden characters and trims the remainder. If that leaves nothing, the
    ''' trimmed default is returned instead. Example: "  &lt;?&gt;  " becomes four spaces, trims to
    ''' "", and so yields the default. A Nothing value for str makes Regex.Replace throw
    ''' ArgumentNullException.
    ''' </summary>
    Public Shared Function SanitizeStringForFileName(ByVal str As String, ByVal strDefaultFilename As String) As String
        Dim strRetVal As String

        strDefaultFilename = Trim(strDefaultFilename)
        ' remove all characters that are not allowed in a file name
        Dim strNewStr As String = SanitizeStringForFileNameRegEx.Replace(str, "")

        strNewStr = Trim(strNewStr)
        If Len(strNewStr) = 0 Then
            strRetVal = strDefaultFilename
        Else
            strRetVal = strNewStr
        End If

        Return strRetVal
    End Function

    Public Shared ReadOnly Property SpaceRegEx() As Regex
        Get
            If m_SpaceRegEx Is Nothing Then
                m_SpaceRegEx = FENSALIXRegExUtils.CreateRegExObject("[ ]{1,}", False)
            End If
            Return m_SpaceRegEx
        End Get
    End Property
    ''' <summary>
    ''' String.Trim first strips every kind of whitespace from both ends. After that, only runs of
    ''' the plain space character collapse to one space, so tabs and line breaks inside the text
    ''' stay. Example: "  a   b" &amp; vbTab &amp; vbTab &amp; "c " gives "a b" followed by both
    ''' tabs and then "c". A Nothing argument fails at .Trim before the regex runs.
    ''' </summary>
    Public Shared Function RemoveDuplicateSpaces(ByVal strIPString As String) As String
        Return SpaceRegEx.Replace(strIPString.Trim, " ")
    End Function

    Public Shared ReadOnly Property NonSpaceRegEx() As Regex
        Get
            If m_NonSpaceRegEx Is Nothing Then
                ' Each match is a maximal run of characters that are not whitespace, so iterating
                ' the matches splits text into whitespace-separated tokens.
                m_NonSpaceRegEx = FENSALIXRegExUtils.CreateRegExObject("[^\s]+", False)
            End If
            Return m_NonSpaceRegEx
        End Get
    End Property

    Public Shared ReadOnly Property MultipleDigitRegEx() As Regex
        Get
            If m_MultipleDigitRegEx Is Nothing Then
                m_MultipleDigitRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMultipleDigitRegEx(), False)
            End If
            Return m_MultipleDigitRegEx
        End Get
    End Property

    Public Shared ReadOnly Property MultiSpecialCharRegEx() As Regex
        Get
            If m_MultiSpecialCharRegEx Is Nothing Then
                m_MultiSpecialCharRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMultiSpecialCharRegEx(), False)
            End If
            Return m_MultiSpecialCharRegEx
        End Get
    End Property

    Public Shared ReadOnly Property MixedCaseRegEx() As Regex
        Get
            If m_MixedCaseRegEx Is Nothing Then
                m_MixedCaseRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateMixedCaseRegEx(), False)
            End If
            Return m_MixedCaseRegEx
        End Get
    End Property

    Public Shared ReadOnly Property LetterRegEx() As Regex
        Get
            If m_LetterRegEx Is Nothing Then
                m_LetterRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateLetterRegEx(), False)
            End If
            Return m_LetterRegEx
        End Get
    End Property

    Public Shared ReadOnly Property TextWithDigitRegEx() As Regex
        Get
            If m_TextWithDigitRegEx Is Nothing Then
                m_TextWithDigitRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateTextWithDigitRegEx(), False)
            End If
            Return m_TextWithDigitRegEx
        End Get
    End Property

    Public Shared ReadOnly Property SpecialCharRegEx() As Regex
        Get
            If m_SpecialCharRegEx Is Nothing Then
                m_SpecialCharRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateSpecialCharRegEx(), False)
            End If
            Return m_SpecialCharRegEx
        End Get
    End Property

    Public Shared ReadOnly Property DigitsAtEndOfStringRegEx() As Regex
        Get
            If m_DigitsAtEndOfStringRegEx Is Nothing Then
                m_DigitsAtEndOfStringRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateDigitsAtEndOfStringRegEx(), False)
            End If
            Return m_DigitsAtEndOfStringRegEx
        End Get
    End Property
#End Region

#Region "RTF RegEx's"
    ''' <summary>
    ''' Matches runs of spaces, the same as SpaceRegEx, except that the last space of each run is
    ''' also captured as group 1.
    ''' </summary>
    Public Shared ReadOnly Property RepeatingSpacesRegEx() As Regex
        Get
            If m_RepeatingSpacesRegEx Is Nothing Then
                m_RepeatingSpacesRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateRepeatingSpacesRegEx(), False)
            End If
            Return m_RepeatingSpacesRegEx
        End Get
    End Property

    ''' <summary>
    ''' Only a bare carriage return counts. In CR LF space CR LF, the line feed after the first CR
    ''' stops any match. The two CRs are captured as groups 1 and 3, and group 2 keeps only the last
    ''' space of the run.
    ''' </summary>
    Public Shared ReadOnly Property CRSpaceCRRegEx() As Regex
        Get
            If m_CRSpaceCRRegEx Is Nothing Then
                m_CRSpaceCRRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCRSpaceCRRegEx(), True)
            End If
            Return m_CRSpaceCRRegEx
        End Get
    End Property

    Public Shared ReadOnly Property TabSpaceTabRegEx() As Regex
        Get
            If m_TabSpaceTabRegEx Is Nothing Then
                m_TabSpaceTabRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateTabSpaceTabRegEx(), True)
            End If
            Return m_TabSpaceTabRegEx
        End Get
    End Property

    Public Shared ReadOnly Property TabSpaceCRRegEx() As Regex
        Get
            If m_TabSpaceCRRegEx Is Nothing Then
                m_TabSpaceCRRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateTabSpaceCRRegEx(), True)
            End If
            Return m_TabSpaceCRRegEx
        End Get
    End Property

    Public Shared ReadOnly Property CRSpaceTabRegEx() As Regex
        Get
            If m_CRSpaceTabRegEx Is Nothing Then
                m_CRSpaceTabRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCRSpaceTabRegEx(), True)
            End If
            Return m_CRSpaceTabRegEx
        End Get
    End Property

    Public Shared ReadOnly Property CRTabCRRegEx() As Regex
        Get
            If m_CRTabCRRegEx Is Nothing Then
                m_CRTabCRRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCRTabCRRegEx(), True)
            End If
            Return m_CRTabCRRegEx
        End Get
    End Property

    Public Shared ReadOnly Property CRTabRegEx() As Regex
        Get
            If m_CRTabRegEx Is Nothing Then
                m_CRTabRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateCRTabRegEx(), True)
            End If
            Return m_CRTabRegEx
        End Get
    End Property

    ''' <summary>
    ''' Needs consecutive bare CRs: three CRs in a row match, but three CR LF pairs do not, because
    ''' each LF breaks the run.
    ''' </summary>
    Public Shared ReadOnly Property ThreeOrMoreCRsRegEx() As Regex
        Get
            If m_ThreeOrMoreCRsRegEx Is Nothing Then
                m_ThreeOrMoreCRsRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateThreeOrMoreCRsRegEx(), True)
            End If
            Return m_ThreeOrMoreCRsRegEx
        End Get
    End Property

    Public Shared ReadOnly Property FiveOrMoreTabsRegEx() As Regex
        Get
            If m_FiveOrMoreTabsRegEx Is Nothing Then
                m_FiveOrMoreTabsRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateFiveOrMoreTabsRegEx(), True)
            End If
            Return m_FiveOrMoreTabsRegEx
        End Get
    End Property

    Public Shared ReadOnly Property WhiteSpaceRegEx() As Regex
        Get
            If m_WhiteSpaceRegEx Is Nothing Then
                ' Unlike SpaceRegEx, a run here may mix spaces, tabs, CRs and LFs, so "a" & vbTab
                ' & " " & vbCrLf & "b" holds one match of four characters.
                m_WhiteSpaceRegEx = FENSALIXRegExUtils.CreateRegExObject("\s{1,}", False)
            End If
            Return m_WhiteSpaceRegEx
        End Get
    End Property
#End Region

#Region "Misc Regular Exressions"
    Public Shared ReadOnly Property IsNumberOrDecimalRegEx() As Regex
        Get
            If m_IsNumberOrDecimalRegEx Is Nothing Then
                ' The optional sign is followed by one to three digits, then any number of
                ' three-digit groups, each of which may have a comma before it, then an optional
                ' fraction. Because commas are optional, any plain digit string passes: 12345
                ' splits as 12 plus 345. So do inconsistent forms such as 1234,567 (1, 234, ,567).
                ' The forms 1,23 and .5 and 1. fail, since each group needs exactly three digits,
                ' a leading digit is required, and the dot must be followed by a digit.
                m_IsNumberOrDecimalRegEx = FENSALIXRegExUtils.CreateRegExObject("^[\-\+]{0,1}\d{1,3}(,?\d{3})*(\.\d+)?$", True)
            End If
            Return m_IsNumberOrDecimalRegEx
        End Get
    End Property

    Public Shared ReadOnly Property IsNumberRegEx() As Regex
        Get
            If m_IsNumberRegEx Is Nothing Then
                ' Matches a whole string that is an optional sign and then only digits, so +007
                ' passes, while an empty string, 1.0 and 1,000 all fail.
                m_IsNumberRegEx = FENSALIXRegExUtils.CreateRegExObject("^[\-\+]{0,1}[0-9]+$", True)
            End If
            Return m_IsNumberRegEx
        End Get
    End Property
#End Region

#Region "Word Matching Regular Expressions"

    Public Shared ReadOnly Property DigitRegEx() As Regex
        Get
            If m_DigitRegEx Is Nothing Then
                ' Each match is a maximal run of ASCII digits, so "a12b345" yields "12" and "345".
                m_DigitRegEx = FENSALIXRegExUtils.CreateRegExObject("[0-9]+", True)
            End If
            Return m_DigitRegEx
        End Get
    End Property

    Public Shared ReadOnly Property WordRegEx() As Regex
        Get
            If m_WordRegEx Is Nothing Then
                m_WordRegEx = FENSALIXRegExUtils.CreateRegExObject(GenerateWordRegEx(), True)
            End If
            Return m_WordRegEx
        End Get
    End Property
    Public Shared ReadOnly Property WordAllCapsRegEx() As Regex
        Get
            If m_WordAllCapsRegEx Is Nothing Then
                ' The whole string must be one or more ASCII capitals: "ABC" matches, while "",
                ' "AB1" and "ÀB" do not.
                m_WordAllCapsRegEx = FENSALIXRegExUtils.CreateRegExObject("^[A-Z]+$", False)
            End If
            Return m_WordAllCapsRegEx
        End Get
    End Property

#End Region

#Region "Time Matching Regular Expressions"

    Public Shared ReadOnly Property TimeRegEx As Regex
        Get
            If m_TimeRegEx Is Nothing Then
                ' Accepts exactly three layouts: HH:mm, HH:mm:ss, and HH:mm:ss followed by a dot
                ' and three digits. The hour must be two digits from 00 to 23. So 23:59 and
                ' 09:05:00.123 match, while 24:00, 7:05 and 12:30:15.5 fail.
                m_TimeRegEx = FENSALIXRegExUtils.CreateRegExObject("^^(?:[01][0-9]|2[0-3]):[0-5][0-9]$|^(?:[01][0-9]|2[0-3]):[0-5][0-9]:[0-5][0-9]$|^(?:[01][0-9]|2[0-3]):[0-5][0-9]:[0-5][0-9]\.[0-9][0-9][0-9]$", False)
            End If
            Return m_TimeRegEx
        End Get
    End Property
#End Region

#Region "Normal Text Regular Expressions"
    ''' <summary>
    ''' Only the first character is checked, because nothing follows the class and the pattern has
    ''' no end anchor: "a1!" matches and "1a" does not.
    ''' </summary>
    Private Shared Function GenerateStartsWithLetterRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("^") 'Beginning of string
        strBuffer.Append("[A-Za-z]{1}") 'Match only a single alpha character
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' The outer .* parts can match empty text, so IsMatch reduces to finding a digit, any
    ''' characters, then a second digit. "a1b2" and "12" match, but "a1b" does not.
    ''' </summary>
    Private Shared Function GenerateMultipleDigitRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[\d]") 'single digit
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[\d]") 'single digit
        strBuffer.Append(".*") 'Zero or more characters
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' \W is any character that is not a .NET word character, so spaces and punctuation count but
    ''' underscores do not. "a b!" matches on the space and the "!", while "a_b!" has only one such
    ''' character.
    ''' </summary>
    Private Shared Function GenerateMultiSpecialCharRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[\W]") 'single special char
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[\W]") 'single special char
        strBuffer.Append(".*") 'Zero or more characters
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Either alternative may apply, so the order of the cases does not matter. Only ASCII letters
    ''' count: "aB" and "Ab" match, "ab" does not, and "éA" matches only if an ASCII lowercase
    ''' letter also comes before or after the capital.
    ''' </summary>
    Private Shared Function GenerateMixedCaseRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(") 'Begin first 'or'
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[a-z]") 'one lowercase alpha char
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[A-Z]") 'one uppercase alpha char
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append(")") 'End first 'or'
        strBuffer.Append("|") '/or
        strBuffer.Append("(") 'Begin second 'or'
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[A-Z]") 'one uppercase alpha char
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[a-z]") 'one lowercase alpha char
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append(")") 'End second 'or'
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Because the pattern is not anchored, IsMatch succeeds whenever any ASCII letter appears
    ''' anywhere in the text.
    ''' </summary>
    Private Shared Function GenerateLetterRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[a-zA-Z]") 'one alpha char
        strBuffer.Append(".*") 'Zero or more characters
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Needs just one ASCII digit anywhere in the text, so a text that is only a digit, such as
    ''' "5", matches as well.
    ''' </summary>
    Private Shared Function GenerateTextWithDigitRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[0-9]") 'single digit
        strBuffer.Append(".*") 'Zero or more characters
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Any single non-word character is enough, so a text with one space in it already matches.
    ''' </summary>
    Private Shared Function GenerateSpecialCharRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[\W]") 'single special char
        strBuffer.Append(".*") 'Zero or more characters
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Only the final character is tested; one digit there is enough. "abc7" matches and "7abc"
    ''' does not. Since $ also matches before a final line feed, "abc7" followed by a line feed
    ''' matches too.
    ''' </summary>
    Private Shared Function GenerateDigitsAtEndOfStringRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append(".*") 'Zero or more characters
        strBuffer.Append("[0-9]") 'single digit
        strBuffer.Append("$") 'end of string
        Return strBuffer.ToString
    End Function
#End Region

#Region "RTF RegEx's"
    Private Shared Function GenerateRepeatingSpacesRegEx() As String
        Return "( )+" 'one or more spaces
    End Function

    Private Shared Function GenerateCRSpaceCRRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\r)") 'CR
        strBuffer.Append("( )+") 'one or more spaces
        strBuffer.Append("(\r)") 'CR
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateTabSpaceTabRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\t)") 'Tab
        strBuffer.Append("( )+") 'one or more spaces
        strBuffer.Append("(\t)") 'Tab
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateTabSpaceCRRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\t)") 'Tab
        strBuffer.Append("( )+") 'one or more spaces
        strBuffer.Append("(\r)") 'CR
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateCRSpaceTabRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\r)") 'CR
        strBuffer.Append("( )+") 'one or more spaces
        strBuffer.Append("(\t)") 'Tab
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateCRTabCRRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\r)") 'CR
        strBuffer.Append("(\t)+") 'one or more tabs
        strBuffer.Append("(\r)") 'CR
        Return strBuffer.ToString
    End Function

    ''' <summary>
    ''' Unlike the CR-tab-CR pattern, nothing is required after the tabs, so a tab run at the start
    ''' of each CR-started line matches.
    ''' </summary>
    Private Shared Function GenerateCRTabRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("(\r)") 'CR
        strBuffer.Append("(\t)+") 'one or more tabs
        Return strBuffer.ToString
    End Function

    Private Shared Function GenerateThreeOrMoreCRsRegEx() As String
        Return "(\r){3,}" 'three or more CR's
    End Function

    ''' <summary>
    ''' A run of four tabs does not match; a run of seven tabs is a single match.
    ''' </summary>
    Private Shared Function GenerateFiveOrMoreTabsRegEx() As String
        Return "(\t){5,}" 'five or more tabs
    End Function
#End Region

#Region "Word Matching Regular Expressions"
    ''' <summary>
    ''' The range À-ÿ covers U+00C0 to U+00FF, so × and ÷ also count as word characters. Apostrophes
    ''' and periods are not word characters for \b, so a match cannot begin or end on one. In "end."
    ''' the period is dropped and the match is "end"; "U.S." yields "U.S"; "don't" stays whole.
    ''' </summary>
    Private Shared Function GenerateWordRegEx() As String
        Dim strBuffer As New Text.StringBuilder
        strBuffer.Append("\b") 'Beginning of a word
        strBuffer.Append("[A-Za-z0-9_'’.À-ÿ]+") 'one or more alpha, numeric, or apostrophe
        strBuffer.Append("\b") 'End of a word
        Return strBuffer.ToString
    End Function
#End Region

#Region "Misc Methods"
    ''' <summary>
    ''' "\s*" also matches empty text at every position, but replacing an empty match with ""
    ''' changes nothing, so the result is the input with all whitespace removed: "a b" &amp; vbTab
    ''' &amp; "c" becomes "abc". The Regex is created fresh on each call rather than cached like the
    ''' properties.
    ''' </summary>
    Public Shared Function RemoveWhitespace(in_string As String) As String
        Dim whitespace_remover As Regex = New Regex("\s*")
        Return whitespace_remover.Replace(in_string, "")
    End Function
#End Region
End Class
