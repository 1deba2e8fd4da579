Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml

Public Class CCCStringLibrary

#Region "XML"

    ''' <summary>
    ''' Returns a string that can have XML node values assigned to it
    ''' </summary>
    ''' <param name="str">Input string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SanitizeStringForXML(str As String) As String
        Dim builder As New System.Text.StringBuilder
        ' str must not be Nothing.
        For i As Integer = 0 To str.Length - 1
            ' Each input character is examined once, so the "&" inside emitted entities is
            ' never escaped again. Input that already holds "&lt;" becomes "&amp;lt;".
            Select Case str(i)
                Case "<"
                    builder.Append("&lt;")
                Case ">"
                    builder.Append("&gt;")
                Case """"
                    builder.Append("&quot;")
                Case "'"
                    builder.Append("&apos;")
                Case "&"
                    builder.Append("&amp;")
                Case Else
                    builder.Append(str(i))
            End Select
        Next
        Return builder.ToString
    End Function

    Public Shared Function SanitizeForExcelSheetName(ByVal SheetName As String, ByVal DefaultName As String) As String

        SheetName = Trim(SheetName)
        ' The name is cut to 31 characters without dots before any escaping. Because escaping
        ' in SanitizeStringForXML lengthens text, a 31-character name with one "&" comes out
        ' at 35.
        SheetName = TruncateText(31, SheetName, False)

        SheetName = CCCGeneralRegExLibrary.SanitizeStringForFileName(SheetName, DefaultName)
        If Len(SheetName) > 0 Then SheetName = SheetName.Replace("[", "")
        If Len(SheetName) > 0 Then SheetName = SheetName.Replace("]", "")
        ' Passing True keeps spaces in sheet names. Characters that XmlConvert.EncodeName
        ' escapes are dropped.
        SheetName = SanitizeStringForXMLTag(SheetName, True)
        SheetName = SanitizeStringForXML(SheetName)
        If Len(SheetName) > 0 Then SheetName = SheetName.Trim
        ' Any step that empties the name, including the exception path in
        ' SanitizeStringForXMLTag, ends with DefaultName.
        If Len(SheetName) = 0 Then SheetName = DefaultName

        Return SheetName

    End Function

    ''' <summary>
    ''' Returns a string that can be used as an XML tag name
    ''' </summary>
    ''' <param name="TagName">Tag name</param>
    ''' <returns>Sanitized tag name</returns>
    ''' <remarks>If items with invalid XML values, such as spaces, welsh characters are passed
    ''' this function will return a string that can be used as an XML tag name, it will remove
    ''' the encoded non-conforming characters, i.e. _x007B_</remarks>
    Friend Shared Function SanitizeStringForXMLTag(TagName As String, ByVal AllowSpaces As Boolean) As String
        If Not CCCBlankLibrary.IsBlank(TagName) Then
            Dim returnVal As String = ""
            Dim Tag As String
            Try
                ' EncodeName writes each character that is not allowed in a name as _xHHHH_,
                ' including a leading digit. The regex then deletes every such escape, so "1
                ' Tag!" becomes "Tag".
                Tag = XmlConvert.EncodeName(TagName)
                If AllowSpaces Then
                    If Len(Tag) > 0 Then
                        ' The space escape is restored before the regex runs so spaces
                        ' survive. The result is then no longer a valid XML name.
                        Tag = Tag.Replace("_x0020_", " ")
                    End If
                End If
                Dim strPattern As String = "_x[A-Za-z0-9]{4}_"
                Dim ReplaceWith As String = String.Empty
                returnVal = Regex.Replace(Tag, strPattern, ReplaceWith)
            Catch ex As Exception
                ' Encoding failures give an empty string rather than an exception.
                returnVal = ""
            End Try
            Return returnVal
        Else
            Return ""
        End If
    End Function

    Public Shared Function SanitizeStringForXMLTag(TagName As String) As String
        Return SanitizeStringForXMLTag(TagName, False)
    End Function

#End Region

#Region "Text Case Functions"

    ''' <summary>
    ''' Determines the general text case to be used
    ''' </summary>
    ''' <value>
    ''' <para>Set the text case to be used,
    ''' By configuring this as UseGlobalSetting the tool defaults to NoCase (which leaves all text unchanged).</para>      
    ''' </value>
    ''' <remarks>This is initially set to NoCaseEnforced, and the app should be configured to modify this value</remarks>
    Private Shared m_GlobalCaseSetting As TextCase = TextCase.NoCaseEnforced
    Public Shared Property GlobalCaseSetting As TextCase
        Get
            ' The getter never returns UseGlobalSetting. This is what stops ChangeValueCase
            ' from recursing without end.
            If m_GlobalCaseSetting = TextCase.UseGlobalSetting Then
                Return TextCase.NoCaseEnforced
            Else
                Return m_GlobalCaseSetting
            End If
        End Get
        Set(value As TextCase)
            m_GlobalCaseSetting = value
        End Set
    End Property

    ''' <summary>
    ''' Changes a string into a particular case type
    ''' </summary>
    ''' <param name="CCase">Case type</param>
    ''' <param name="Value">String to convert</param>
    ''' <returns>Converted string</returns>
    ''' <remarks></remarks>
    Public Shared Function ChangeValueCase(CCase As TextCase, Value As String) As String
        ' Nothing and empty strings are returned as given.
        If Len(Value) = 0 Then Return Value

        Select Case CCase
            Case TextCase.NoCaseEnforced
                Return Value
            Case TextCase.LowerCase
                Return System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToLower(Value)
            Case TextCase.UpperCase
                Return System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToUpper(Value)
            Case TextCase.MixedCase
                Return ProperCase(Value, False)
            Case TextCase.SentenceCase
                Return SentenceCase(Value)
            Case TextCase.UseGlobalSetting
                Return ChangeValueCase(GlobalCaseSetting, Value)
        End Select

        ' Reached only for values that are not listed in the cases above.
        Return Value

    End Function

    ''' <summary>
    ''' Changes the case of a string into sentence case 
    ''' </summary>
    ''' <param name="Value">String to change</param>
    ''' <returns>Sentence cased string</returns>
    ''' <remarks>Makes all letters lower case apart from the first letter in each sentence which is upper cased,
    ''' a full stop or exclamation mark starts a new sentence</remarks>
    Public Shared Function SentenceCase(Value As String) As String

        If Len(Value) = 0 Then Return Value

        Dim builder As New System.Text.StringBuilder

        Dim expectUpper As Boolean = True

        For Each chr As Char In Value
            If Char.IsUpper(chr) Then
                If Not expectUpper Then
                    builder.Append(Char.ToLower(chr))
                Else
                    builder.Append(chr)
                End If
                expectUpper = False
            ElseIf Char.IsLower(chr) Then
                If expectUpper Then
                    builder.Append(Char.ToUpper(chr))
                Else
                    builder.Append(chr)
                End If
                expectUpper = False
            Else
                builder.Append(chr)
                ' Only "." and "!" start a new sentence. "?" does not, and "e.g. word" gives
                ' "E.g. Word".
                If chr = "." Or chr = "!" Then expectUpper = True
            End If
        Next

        Return builder.ToString

    End Function

    ''' <summary>
    ''' Changes a string into proper case, correcting apostrophes, hyphens, Mc and roman numerals
    ''' </summary>
    ''' <param name="Value">String to change</param>
    ''' <param name="KeepUpperCaseChars">Keep characters that are already upper case</param>
    ''' <returns>Proper cased string</returns>
    ''' <remarks>Strings starting with Mac are returned unchanged</remarks>
    Public Shared Function ProperCase(Value As String, KeepUpperCaseChars As Boolean) As String

        If Len(Value) = 0 Then Return Value

        ' This check is case sensitive and runs before lowering, so "macdonald" is still
        ' processed.
        If Value.StartsWith("Mac") Then Return Value
        ' ToTitleCase leaves words that are entirely upper case as they are, so text is
        ' lowered first. With KeepUpperCaseChars set, "SMITH" stays "SMITH".
        If Not KeepUpperCaseChars Then Value = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToLower(Value)
        ' Apostrophes become right single quotes before title casing so the letter after them
        ' is treated as a word start, giving "O’Neil" rather than "O'neil".
        Value = CorrectOAndSimilar(Value, True)
        Value = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(Value)
        ' Turns every right single quote into a plain apostrophe, including any in the
        ' original input, so the result never contains a right single quote.
        Value = CorrectOAndSimilar(Value, False)
        ' The hyphen, Mc and numeral fixes must run after ToTitleCase, which would otherwise
        ' lower the letters they raise.
        Value = CorrectHyphen(Value)
        Value = CorrectMc(Value)
        Value = CorrectRomanNumerals(Value)

        Return Value

    End Function

    ''' <summary>
    ''' Converts a string to a simple title case
    ''' </summary>
    ''' <param name="Value">Input string</param>
    ''' <returns>Title cased string</returns>
    ''' <remarks>See comments</remarks>
    Public Shared Function ToSimpleTitleCase(Value As String) As String
        'This routine converts the input string 
        'to title case.

        ' e.g. The input string is "centerville ALL CAPS"
        ' The output string will be "Centerville All Caps"
        ' NB does not work as might expect with
        ' Mc, O', Hyphen

        If Len(Value) = 0 Then Return Value

        Dim sb As New System.Text.StringBuilder()
        Dim precedingCharIsLetter As Boolean
        Dim preservePrevNextChar As Boolean

        For i As Integer = 0 To Value.Length - 1
            Dim currentChar = Value(i)
            'Only convert appropriate characters to upper case
            If Char.IsLetter(currentChar) Then
                ' Once a word starts with an upper-case letter, its following upper-case
                ' letters are kept until the first lower-case one. From then on the rest of
                ' the word is lowered, so "ALL" stays "ALL" and "McDONALD" becomes "Mcdonald".
                preservePrevNextChar = (preservePrevNextChar AndAlso Char.IsUpper(currentChar))

                If Not precedingCharIsLetter Then
                    preservePrevNextChar = Char.IsUpper(currentChar)
                    currentChar = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToUpper(currentChar)
                Else
                    If Not preservePrevNextChar Then currentChar = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToLower(currentChar)
                End If
                sb.Append(currentChar)
                precedingCharIsLetter = True
            ElseIf currentChar = "-"c Then
                sb.Append(currentChar)
                preservePrevNextChar = False
            Else
                'ToSimpleTitleCase doesn't support all properCase features
                'as it doesn't convert any character to upper case unless preceded
                'by a non-letter character or it is the 1st character in the string
                sb.Append(currentChar)
                ' Any other non-letter, such as a space, apostrophe or digit, starts a new
                ' word. "o'neil" becomes "O'Neil" and "3rd" becomes "3Rd".
                precedingCharIsLetter = False
                preservePrevNextChar = False
            End If
        Next

        Return sb.ToString
    End Function

    'Corrects problem with Proper Case function when a hyphen
    'is present in a string - the letter AFTER the hyphen is set
    'to upper case
    ' i.e. Managed-it -> Managed-It
    Private Shared Function CorrectHyphen(strText As String) As String

        If Len(strText) > 0 Then
            Dim intStart As Integer = strText.IndexOf("-", 0)
            While intStart >= 0
                If Len(strText) > intStart + 2 Then
                    strText = strText.Substring(0, intStart) & "-" & strText.Substring(intStart + 1, 1).ToUpper & strText.Substring(intStart + 2)
                End If
                intStart = strText.IndexOf("-", intStart + 1)
            End While
        End If

        Return strText

    End Function

    ''' <summary>
    ''' Swaps apostrophes and right single quotes so title casing handles O' names
    ''' </summary>
    ''' <param name="strText">Input string</param>
    ''' <param name="ForInternalCode">Deal with needs for string in both user friendly
    ''' format (i.e. O’) and code format (i.e. O')</param>
    ''' <returns>String with correct case</returns>
    ''' <remarks>See comments</remarks>
    Private Shared Function CorrectOAndSimilar(strText As String, ForInternalCode As Boolean) As String

        Dim Apostrophe As String
        Dim RightSingleQuote As String
        If ForInternalCode Then
            Apostrophe = "'"
            RightSingleQuote = "’"
        Else
            Apostrophe = "’"
            RightSingleQuote = "'"
        End If

        If Len(strText) > 0 Then
            strText = strText.Replace(Apostrophe, RightSingleQuote)
        End If

        Return strText

    End Function

    'NB needed by proper case procedure only
    <CCCSpellCheckerIgnore>
    Private Shared Function CorrectMc(strText As String) As String

        'Names starting with Mc
        'i.e. McDonald not Mcdonald - can only be checked if length > 4
        If Len(strText) > 4 Then
            If strText.IndexOf("Mc", 0) = 0 Then 'Only Mc at beginning of string
                strText = strText.Substring(0, 2) & strText.Substring(2, 1).ToUpper() & strText.Substring(3)
            End If
        End If

        Return strText

    End Function

    'NB needed by proper case procedure only
    <CCCSpellCheckerIgnore>
    Private Shared Function CorrectRomanNumerals(strText As String) As String

        Dim intStart As Integer
        Dim blnContinueIterating As Boolean = True
        Dim intIterateBy As Integer

        'This function iterates through string replacing roman numerals with
        'upper cased versions
        'NB Input string has already been case corrected with proper case function

        While blnContinueIterating
            ' Longer numerals are tested before their prefixes ("Iii" before "Ii", "Viii"
            ' before "Vii" before "Vi") so the whole numeral is upper cased. Only the first
            ' occurrence of the first pattern found is examined.
            If strText.Contains("Iii") Then
                intIterateBy = 3
                intStart = strText.IndexOf("Iii")
            ElseIf strText.Contains("Ii") Then
                intIterateBy = 2
                intStart = strText.IndexOf("Ii")
            ElseIf strText.Contains("Iv") Then
                intIterateBy = 2
                intStart = strText.IndexOf("Iv")
            ElseIf strText.Contains("Viii") Then
                intIterateBy = 4
                intStart = strText.IndexOf("Viii")
            ElseIf strText.Contains("Vii") Then
                intIterateBy = 3
                intStart = strText.IndexOf("Vii")
            ElseIf strText.Contains("Vi") Then
                intIterateBy = 2
                intStart = strText.IndexOf("Vi")
            ElseIf strText.Contains("Ix") Then
                intIterateBy = 2
                intStart = strText.IndexOf("Ix")
            Else
                blnContinueIterating = False
            End If

            If blnContinueIterating Then

                'Only force upper case if the numeral is at the end of the string
                '(Trim used to account for trailing spaces) or followed by a single character
                If strText.TrimEnd.Length = intStart + intIterateBy OrElse strText.TrimEnd.Length = intStart + intIterateBy + 1 Then

                    Dim intIterateBy2 As Short
                    Dim intIterateBy2Plus1 As Integer = intIterateBy + 1
                    Dim intIterateBy2Plus2 As Integer = intIterateBy + 2
                    ' Only the character before the numeral is inspected, taken from
                    ' intStart2. intStart2 is a Short, so a match beyond index 32767 throws an
                    ' OverflowException.
                    Dim intStart2 As Short = Convert.ToInt16(IIf(intStart = 0, 0, intStart - 1))
                    intIterateBy2 = Convert.ToInt16(IIf(strText.Length - intStart2 > intIterateBy2Plus1, intIterateBy2Plus2, intIterateBy2Plus1))
                    ' A string that is nothing but the numeral, e.g. "Ii", fails this length
                    ' check and is not changed.
                    If intIterateBy2 < strText.Length Then
                        ' The numeral is upper cased only when it opens the string or follows
                        ' a non-letter such as a space. Then "Henry Viii" becomes "Henry
                        ' VIII", and the next pass no longer finds the mixed-case pattern.
                        If Not Char.IsLetter(strText.Substring(intStart2, intIterateBy2).ToCharArray()(0)) OrElse intStart = 0 Then
                            strText = strText.Substring(0, intStart) & strText.Substring(intStart, intIterateBy).ToUpper() & strText.Substring(intStart + intIterateBy)
                        Else
                            blnContinueIterating = False
                        End If
                    Else
                        blnContinueIterating = False
                    End If
                Else
                    ' The loop stops at the first candidate that fails, so an earlier pattern
                    ' in the list blocks later ones. For example, "Vivian Ix" is unchanged
                    ' because "Vi" is tested before "Ix".
                    blnContinueIterating = False
                End If
            End If
        End While

        Return strText

    End Function

#End Region

#Region "Guid functions"

    ''' <summary>
    ''' Adds brackets around Guid
    ''' </summary>
    ''' <param name="strGuid">Guid to format</param>
    ''' <returns>Formatted Guid</returns>
    ''' <remarks>A Guid stored in a cell as a string does not contain
    ''' the outer brackets, thus needs to be fixed before it can be
    ''' converted to a Guid data type</remarks>
    Public Shared Function FormatGuidForConversionFromString(strGuid As String) As String
        ' Strings shorter than two characters are returned unchanged. Nothing throws.
        If strGuid.Length >= 2 Then
            If Not strGuid.StartsWith("{") Then strGuid = "{" & strGuid
            If Not strGuid.EndsWith("}") Then strGuid = strGuid & "}"
        End If
        Return strGuid
    End Function

#End Region

#Region "Truncate text"

    ''' <summary>
    ''' Truncates any string to a stated length and optionally adds three dots
    ''' </summary>
    ''' <param name="MaxLength">Max length of truncated string</param>
    ''' <param name="OriginalString">String to be truncated</param>
    ''' <returns>A truncated string</returns>
    ''' <remarks>This overload always truncates with the three dots</remarks>
    Public Shared Function TruncateText(MaxLength As Integer, OriginalString As String) As String
        'Do not change - this version of the function must always 
        'truncate with three dots
        Return TruncateText(MaxLength, OriginalString, True)
    End Function

    Public Shared Function TruncateText(MaxLength As Integer, OriginalString As String, AddThreeDots As Boolean) As String

        Dim blnStringToTruncate As Boolean = False

        ' Nothing is treated as an empty string.
        If OriginalString Is Nothing Then OriginalString = ""
        ' MaxLength includes the dots. A 15-character string with MaxLength 10 gives its first
        ' 7 characters plus "...".
        If Len(OriginalString) > MaxLength Then blnStringToTruncate = True

        If MaxLength <= 0 Then
            Return ""
        ElseIf AddThreeDots AndAlso blnStringToTruncate AndAlso MaxLength < 3 Then
            Return ""
        Else

            Dim NewString As String = ""

            If blnStringToTruncate Then
                'Leave room for the three dots
                Dim intTempMaxLength As Integer
                If AddThreeDots Then
                    intTempMaxLength = MaxLength - 3
                Else
                    intTempMaxLength = MaxLength
                End If

                'Avoids getting a substring of a negative length
                If intTempMaxLength > 0 Then NewString = OriginalString.Substring(0, intTempMaxLength)

            Else
                NewString = OriginalString
            End If

            'Add three dots if specified
            If AddThreeDots Then
                If blnStringToTruncate Then NewString = NewString & "..."
            End If

            Return NewString

        End If

    End Function

#End Region

#Region "String enclosing: Start with/end with specified strings"

    ''' <summary>
    ''' Checks that the wildcards in a filter expression are only used at the start or end of the value
    ''' </summary>
    ''' <param name="strExpression">Expression to check</param>
    ''' <returns>Whether the expression is valid</returns>
    ''' <remarks>
    '''</remarks>
    Public Shared Function IsFilterExpressionValidForADONET(strExpression As String) As Boolean

        'Return False if string contains either character and does not follow the rules
        'when there are quotes around the expression, otherwise decide using rules
        'assuming surrounding quotes have been removed

        Dim lstWildCards As New List(Of String) From {"*", "%"}

        For Each strCharacter As String In lstWildCards
            If Not IsFilterExpressionValidForADONET(strExpression, strCharacter) Then
                Return False
            End If
        Next

        Return True

    End Function

    Private Shared Function IsFilterExpressionValidForADONET(strExpression As String, strCharacter As String) As Boolean

        'If string contains more than two wildcards there is a problem
        If strExpression.Contains(strCharacter) Then

            ' More than two of one wildcard can never be valid.
            If CountOccurrences(strExpression, strCharacter) > 2 Then
                Return False
            Else
                'Remove surrounding quotes and a wildcard at the start and end,
                'if the wildcard is still present it is in an invalid place
                'i.e. the only permissible string is '%strSomething%' - in which case there are
                'two occurences of % which is permissible
                Dim strTempExpression As String = strExpression
                ' Surrounding quotes are removed first. Then at most one leading and one
                ' trailing wildcard are removed, so "'%abc%'" and "%" pass while "'a%b'"
                ' fails. "*" and "%" are checked separately, so "*abc%" also passes.
                strTempExpression = EnsureStringIsNotEnclosed(strTempExpression, "'")
                If strTempExpression.StartsWith(strCharacter) Then strTempExpression = strTempExpression.Remove(0, 1)
                If strTempExpression.EndsWith(strCharacter) Then strTempExpression = strTempExpression.Remove(strTempExpression.Length - 1, 1)
                If strTempExpression.Contains(strCharacter) Then Return False
            End If

        End If

        Return True

    End Function

    Public Shared Function CountOccurrences(Text As String, StringToFind As String) As Integer

        Dim iCount As Integer = 0
        Dim intPos As Integer = 0

        intPos = Text.IndexOf(StringToFind, intPos)

        While intPos >= 0
            ' The search resumes one character after each hit, so overlapping matches count:
            ' "aa" occurs twice in "aaa". StringToFind must not be empty, as an empty string
            ' matches at every index until the position passes the end and IndexOf throws.
            intPos = Text.IndexOf(StringToFind, intPos + 1)
            iCount += 1
        End While

        Return iCount

    End Function

    ''' <summary>
    ''' Ensures that a string is enclosed in a set of strings
    ''' </summary>
    ''' <param name="Value">String that may or may not be enclosed</param>
    ''' <param name="EnclosingString">String to ensure the string is enclosed in </param>
    ''' <returns>String enclosed as required</returns>
    ''' <remarks>If string is already enclosed in the correct set of speech marks then the string is left unchanged,
    ''' if the string is not enclosed or is enclosed in a different set of speech marks then the string is enclosed and needs to
    ''' be manually checked for errors</remarks>
    Public Shared Function EnsureStringIsEnclosed(Value As String, EnclosingString As String) As String
        Return EnsureStringIsEnclosed(Value, EnclosingString, EnclosingString)
    End Function


    ''' <summary>
    ''' Ensures that a string is enclosed in a set of strings
    ''' </summary>
    ''' <param name="Value">String that may or may not be enclosed</param>
    ''' <param name="StartString">Start string to check</param>
    ''' <param name="EndString">End string to check</param>
    ''' <returns>String enclosed as required</returns>
    ''' <remarks>If string is already enclosed in the correct set of speech marks then the string is left unchanged,
    ''' if the string is not enclosed or is enclosed in a different set of speech marks then the string is enclosed and needs to
    ''' be manually checked for errors</remarks>
    Public Shared Function EnsureStringIsEnclosed(Value As String, StartString As String, EndString As String) As String

        If Value Is Nothing Then Value = ""
        If StartString Is Nothing Then StartString = ""
        If EndString Is Nothing Then EndString = ""

        'Empty strings are enclosed too, because when querying the database
        'with a blank value a value of "''" is needed, the
        'quotes must therefore be added
        If Not Value.StartsWith(StartString) OrElse _
            Not Value.EndsWith(EndString) OrElse _
            Len(Value) = 0 Then Value = StartString & Value & EndString
        Return Value

    End Function

    ''' <summary>
    ''' Ensures a string is not enclosed in text
    ''' </summary>
    ''' <param name="Value">String that may or may not be enclosed</param>
    ''' <param name="EnclosingString">String to remove from both sides of text if present</param>
    ''' <returns>String that is not enclosed in the desired characters</returns>
    ''' <remarks>This method removes the speech marks - whether it ensures the string is either enclosed or not enclosed must be handled before calling this function</remarks>
    Public Shared Function EnsureStringIsNotEnclosed(Value As String, EnclosingString As String) As String
        Return EnsureStringIsNotEnclosed(Value, EnclosingString, EnclosingString)
    End Function

    ''' <summary>
    ''' Ensures a string is not enclosed in text
    ''' </summary>
    ''' <param name="Value">String that may or may not be enclosed</param>
    ''' <param name="StartString">String to remove from front of text if present</param>
    ''' <param name="EndString">String to remove from back of text if present</param>
    ''' <returns>String that is not enclosed in the desired characters</returns>
    ''' <remarks>This method removes the speech marks - whether it ensures the string is either enclosed or not enclosed must be handled before calling this function</remarks>
    Public Shared Function EnsureStringIsNotEnclosed(Value As String, StartString As String, EndString As String) As String

        If Value Is Nothing Then Value = ""
        If StartString Is Nothing Then StartString = ""
        If EndString Is Nothing Then EndString = ""

        ' Matching here ignores case. EnsureStringIsEnclosed and IsStringEnclosed use a
        ' case-sensitive StartsWith.
        ' A value shorter than the two markers together is not enclosed, as IsStringEnclosed
        ' has it, so "'" with "'" is left as it is.
        If Value.StartsWith(StartString, StringComparison.OrdinalIgnoreCase) AndAlso
            Value.EndsWith(EndString, StringComparison.OrdinalIgnoreCase) AndAlso
            Len(Value) >= Len(StartString) + Len(EndString) _
        Then
            Value = Value.Substring(Len(StartString), Len(Value) - (Len(StartString) + Len(EndString)))
        End If

        Return Value

    End Function

    ''' <summary>
    ''' Detects whether the start and end of the value are both enclosed by the specified enclosing string
    ''' </summary>
    ''' <param name="Value">The string to evaluate.</param>
    ''' <param name="StartString">The string expected at the start</param>
    ''' <param name="EndString">The string expected at the end</param>
    ''' <returns>Whether the string is internally enclosed</returns>
    ''' <remarks></remarks>
    Public Shared Function IsStringEnclosed(Value As String, StartString As String, EndString As String) As Boolean

        If Value Is Nothing Then Value = ""
        If StartString Is Nothing Then StartString = ""
        If EndString Is Nothing Then EndString = ""

        ' The length rule means "'" is not enclosed by "'", but "''" is.
        Return (
            Value.StartsWith(StartString) AndAlso
            Value.EndsWith(EndString) AndAlso
            Not Len(Value) < Len(StartString) + Len(EndString)
        )
    End Function

    ''' <summary>
    ''' Detects if the string is enclosed on either end by the specified enclosing string.
    ''' </summary>
    ''' <param name="Value">The string to evaluate.</param>
    ''' <param name="EnclosingString">The enclosing string value to test for.</param>
    ''' <returns>A boolean value defining whether the string value is internally enclosed.</returns>
    ''' <remarks></remarks>
    Public Shared Function IsStringEnclosed(Value As String, EnclosingString As String) As Boolean
        Return IsStringEnclosed(Value, EnclosingString, EnclosingString)
    End Function

    Public Shared Function RemoveCharactersFromString(chrCharsToRemove() As Char, Value As String) As String

        If Value Is Nothing Then Value = ""

        For Each chrCharacter As Char In chrCharsToRemove
            Value = Value.Replace(chrCharacter, "")
        Next

        Return Value

    End Function

    Public Shared Function RemoveCharactersFromString(chrCharsToRemove() As String, Value As String) As String

        If Value Is Nothing Then Value = ""

        For Each strCharacter As String In chrCharsToRemove
            ' String.Replace throws for an empty search string. Removals run in array order,
            ' one pass each.
            Value = Value.Replace(strCharacter, "")
        Next

        Return Value

    End Function

#End Region

#Region "String Searching"

    Public Shared Function IndexOf(stringToSearch As String, stringsToLocate() As String, startIndex As Integer) As Integer

        Dim index As Integer = -1

        For Each stringToLocate As String In stringsToLocate

            ' The first listed string found anywhere wins, not the earliest position:
            ' {"b","a"} in "ab" gives 1. An empty array gives -1.
            index = stringToSearch.IndexOf(stringToLocate, startIndex)
            If index > -1 Then
                Exit For
            End If

        Next
        Return index

    End Function

    Public Shared Function LastIndexOf(stringToSearch As String, stringsToLocate() As String, startIndex As Integer) As Integer

        Dim index As Integer = -1

        For Each stringToLocate As String In stringsToLocate

            ' LastIndexOf searches backwards from startIndex, and the first listed string
            ' found wins.
            index = stringToSearch.LastIndexOf(stringToLocate, startIndex)
            If index > -1 Then
                Exit For
            End If

        Next
        Return index

    End Function

#End Region

#Region "Text Matching"

    ''' <summary>
    ''' Detects whether a text matches the provided pattern. Determines the appropriate pattern type to use.
    ''' </summary>
    ''' <param name="Text">The value to match with the pattern.</param>
    ''' <param name="Pattern">The pattern that the text is being matched against.</param>
    ''' <returns>A boolean value reflecting whether the text matches the pattern.</returns>
    ''' <remarks></remarks>
    Public Shared Function DoesTextMatchPattern(Text As String, Pattern As String) As Boolean

        ' A leading "^" selects a regular expression. Anything else is a wildcard pattern.
        ' Pattern must not be Nothing.
        If Not Pattern.StartsWith("^") Then
            Return DoesTextMatchPattern(Text, Pattern, StringPatternType.MatchWildcard)
        Else
            Return DoesTextMatchPattern(Text, Pattern, StringPatternType.MatchRegEx)
        End If

    End Function

    ''' <summary>
    ''' Detects whether a text matches the provided pattern, matching against the provided pattern type.
    ''' </summary>
    ''' <param name="Text">The value to match with the pattern.</param>
    ''' <param name="Pattern">The pattern that the text is being matched against.</param>
    ''' <param name="PatternType">The type of pattern that the text being matched against.</param>
    ''' <returns>A boolean value reflecting whether the text matches the pattern.</returns>
    ''' <remarks></remarks>
    Public Shared Function DoesTextMatchPattern(Text As String, Pattern As String, PatternType As StringPatternType) As Boolean

        Select Case PatternType

            Case StringPatternType.MatchRegEx
                Return Regex.IsMatch(Text, Pattern)

            Case StringPatternType.MatchWildcard
                Return Text.IsLike(Pattern)

            Case Else
                ' Other pattern types need an exact match, ignoring case.
                Return String.Equals(Text, Pattern, StringComparison.OrdinalIgnoreCase)

        End Select

    End Function

    ''' <summary>
    ''' Ensures that string does not end with a slash
    ''' </summary>
    ''' <param name="str">Input string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringDoesNotEndWithSlash(str As String) As String

        Return EnsureStringDoesNotEndWithStrings(str, {"/", "\"})

    End Function

    ''' <summary>
    ''' Ensures that string does not end with any strings
    ''' </summary>
    ''' <param name="str">Input string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringDoesNotEndWithStrings(str As String, Strings As IEnumerable(Of String)) As String

        str = str.Trim
        Dim intIndexOfLastCharToReplace As Integer = -1

        ' Scans from the end while each character matches one of the strings, then cuts there.
        ' "a/b/\" gives "a/b", and the trims also remove spaces between the slashes.
        For i As Integer = str.Length - 1 To 0 Step -1
            Dim blnFound As Boolean = False
            For Each strToFind As String In Strings
                If strToFind.Length <= (str.Length - i) Then 'Prevents Index was outside the bounds of the array exception, should not affect functionality
                    If str.Substring(i, strToFind.Length) = strToFind Then
                        intIndexOfLastCharToReplace = i
                        blnFound = True
                        Exit For
                    End If
                End If
            Next
            If Not blnFound Then Exit For
        Next

        If intIndexOfLastCharToReplace >= 0 Then str = str.Substring(0, intIndexOfLastCharToReplace)

        Return str.Trim

    End Function

    ''' <summary>
    ''' Ensures the string starts with a slash
    ''' </summary>
    ''' <param name="str">Input string</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function EnsureStringStartsWithSlash(str As String) As String

        str = str.Trim

        ' AndAlso binds tighter than OrElse. An empty string becomes "/", and a leading "\" is
        ' kept.
        If str.Length = 0 OrElse str.Substring(0, 1) <> "\" AndAlso str.Substring(0, 1) <> "/" Then
            str = "/" & str
        End If

        Return str.Trim

    End Function

#End Region

#Region "Formatting"

    Public Shared Function IndentString(Value As String, NumberOfspacesToIndent As Integer) As String

        Dim strSpaces As String = "".PadLeft(NumberOfspacesToIndent, " "c)
        Value = strSpaces & Value
        ' Only CRLF breaks are indented. A trailing CRLF gets no trailing spaces, so
        ' "a\r\nb\r\n" indented by 2 gives "  a\r\n  b\r\n".
        Value = Value.Replace(vbCrLf, vbCrLf & strSpaces)
        If Value.EndsWith(vbCrLf & strSpaces) Then
            Value = Value.Substring(0, Len(Value) - Len(strSpaces))
        End If

        Return Value

    End Function

#End Region

#Region "List comparison"

    ''' <summary>
    ''' Detects whether a value exists in a list, ignoring the case. 
    ''' </summary>
    ''' <param name="lst">The list to search within.</param>
    ''' <param name="Value">The value to search for within the supplied list.</param>
    ''' <returns>A boolean value defining whether the specified value is contained within the list or not.</returns>
    ''' <remarks></remarks>
    Public Shared Function ContainsIgnoreCase(lst As List(Of String), Value As String) As Boolean

        Dim Comparer As New CCCStringComparer With {.ComparisonString = Value}
        ' Uses ordinal comparison ignoring case. The list must not be Nothing.
        Return lst.Any(AddressOf Comparer.IsEqualIgnoreCase)

    End Function

    Public Class CCCStringComparer
        Public ComparisonString As String
        Public Function IsEqualIgnoreCase(Value As String) As Boolean
            Return String.Compare(ComparisonString, Value, StringComparison.OrdinalIgnoreCase) = 0
        End Function
    End Class

#End Region

#Region "Replacement"

    ''' <summary>
    ''' Replaces the occurances of the provided values within a string, with regards to the specified string comparison type.
    ''' </summary>
    ''' <param name="instance">The string object to be modified.</param>
    ''' <param name="oldValue">The value to be replaced.</param>
    ''' <param name="newValue">The value to replace the old value with.</param>
    ''' <param name="comparisonType">The type of comparison to use when matching instances of the old value.</param>
    ''' <returns>A string object.</returns>
    ''' <remarks></remarks>
    Public Shared Function Replace(instance As String, oldValue As String, newValue As String, comparisonType As StringComparison) As String

        Dim oldLength As Integer = Len(oldValue)
        Dim newLength As Integer = Len(newValue)
        Dim index As Integer = 0

        While index > -1

            ' oldValue must not be empty. An empty search string matches at every index, so
            ' the loop never ends when newValue is empty, and otherwise runs past the end and
            ' throws.
            index = instance.IndexOf(oldValue, index, comparisonType)
            If index > -1 Then
                instance = instance.Remove(index, oldLength)
                instance = instance.Insert(index, newValue)
                ' Skipping past the inserted text keeps it from being searched again.
                ' Replacing "a" with "aa" therefore ends after one pass.
                index += newLength
            End If

        End While

        Return instance

    End Function

#End Region

#Region "Encoding"

    Public Shared Function GetDefaultASCIITextEncoding() As System.Text.Encoding

        ' Code page 1252 maps each character to one byte.
        Return System.Text.Encoding.GetEncoding("Windows-1252")

    End Function

#End Region

#Region "Object Types"

    ''' <summary>
    ''' Adds a space between each camel case joined word bit, Name changes to Name, NameChange to Name Change
    '''  Removes CCC from the beginning of the String
    ''' </summary>
    ''' <param name="Name">String to change</param>
    ''' <returns>String with spaces added between each capital in a string</returns>
    ''' <remarks>In friendly name words joined by camel case are seperated by spaces. 'CCC ', 'ccc ', and all typical white spaces before specific object type/method names are removed.</remarks>
    Public Shared Function ChangeNameToFriendlyName(Name As String) As String
        Return ChangeNameToFriendlyName(Name, True, True)
    End Function

    Public Shared Function ChangeNameToFriendlyName(Name As String, blnRemoveCCC As Boolean, blnReplaceUnderScores As Boolean) As String

        Dim FriendlyName As String

        ' Names of two characters or fewer are left as they are: not capitalised, underscores
        ' kept.
        If Len(Name) <= 2 Then
            FriendlyName = Name
        Else

            Dim builder As New StringBuilder(Len(Name))

            builder.Append(Name(0))
            For i As Integer = 1 To Len(Name) - 1
                Dim chr As Char = Name(i)

                ' The last character never gets a space before it.
                If Len(Name) - 1 = i Then
                    builder.Append(chr)
                ElseIf Char.IsUpper(chr) AndAlso Char.IsLower(Name(i + 1)) Then
                    If i - 1 > 0 AndAlso Not Char.IsWhiteSpace(Name(i - 1)) Then
                        builder.Append(" ")
                    End If
                    builder.Append(chr)
                ElseIf Char.IsUpper(chr) AndAlso Char.IsUpper(Name(i + 1)) AndAlso Char.IsLower(Name(i - 1)) Then
                    builder.Append(" ")
                    builder.Append(chr)
                Else
                    builder.Append(chr)
                End If
            Next

            FriendlyName = builder.ToString
            'Replace underscore with space
            If blnReplaceUnderScores Then FriendlyName = FriendlyName.Replace("_", " ")
            'Replace double spaces with single spaces
            FriendlyName = FriendlyName.Replace("  ", " ")
            FriendlyName = FriendlyName.Trim
            ' A name of only underscores and spaces trims to empty, and reading its first
            ' character then throws.
            If Char.IsLower(FriendlyName(0)) Then FriendlyName = Char.ToUpper(FriendlyName(0)) & FriendlyName.Substring(1)  'Capitalises first character

        End If

        'Names exceeding 128 characters keep the original name
        If Len(FriendlyName) > 128 Then FriendlyName = Name

        'Removes the "CCC" from the start of the name if requested
        If blnRemoveCCC AndAlso FriendlyName.StartsWith("CCC", StringComparison.OrdinalIgnoreCase) Then
            FriendlyName = FriendlyName.Substring(3)
            FriendlyName = FriendlyName.TrimStart()
        End If

        Return FriendlyName

    End Function

#End Region

#Region "Comma Separated Values"

    ''' <summary>
    ''' Determines if a list of comma separated values contains a specified string
    ''' </summary>
    ''' <param name="CSVStringList">Comma separated values, which may contain wildcards</param>
    ''' <param name="StringToFind">String to search for</param>
    ''' <returns>True is found, else false will be returned</returns>
    ''' <remarks></remarks>
    Public Shared Function IsStringContainedInCSVString(CSVStringList As String, StringToFind As String) As Boolean

        StringToFind = Trim(StringToFind)

        If Len(CSVStringList) = 0 Then
            Return False
        End If

        'Check each string in CSV string till find matching words
        For Each strPerson As String In CSVStringList.Split(","c)

            ' If any entry holds "*", every entry is compared through IsLike after lowering
            ' both sides, not only the wildcard entry.
            If Len(CSVStringList) > 0 AndAlso CSVStringList.IndexOf("*") >= 0 Then
                'Wildcard used - return whether a like comparison finds a match
                If StringToFind.ToLower.IsLike(Trim(strPerson).ToLower) Then Return True
            ElseIf String.Equals(Trim(strPerson), StringToFind, StringComparison.OrdinalIgnoreCase) Then
                Return True
            End If
        Next

        Return False

    End Function

#End Region

#Region "Add dialling code"

    Public Shared Function AddUKCountryCodeToMobileIfRequired(strMobile As String) As String

        strMobile = Trim(strMobile)

        If Len(strMobile) > 0 Then
            If strMobile.StartsWith("0") Then
                ' Only the leading zero is replaced, and inner spaces are kept: "01234 567"
                ' gives "441234 567". Numbers without a leading zero are only trimmed.
                Return "44" & strMobile.Remove(0, 1)
            Else
                Return strMobile
            End If
        Else
            Return strMobile
        End If

    End Function

#End Region

#Region "Sanitize phone number"

    Public Shared Function SanitizePhoneNumber(PhoneNumber As String) As String

        'Removes spaces between numbers
        Return CCCStringLibrary.RemoveCharactersFromString({" "c}, PhoneNumber)

    End Function

#End Region

#Region "Delimited inputs"

    Public Shared Function SplitDelimitedText(Text As String, FieldDelimiter As String, TextIdentifier As String, Optional TrimLines As Boolean = False) As String()
        Return SplitDelimitedText(Text, {FieldDelimiter}, TextIdentifier, TrimLines)
    End Function

    Public Shared Function SplitDelimitedText(Text As String, FieldDelimiters As IEnumerable(Of String), TextIdentifier As String, Optional TrimLines As Boolean = False) As String()

        Dim lstOfStrings As New List(Of String)

        ' Passing no delimiters falls back to a comma.
        If FieldDelimiters.Count = 0 Then FieldDelimiters = {","}

        Dim lngChosenFieldDelimiter As String = String.Empty
        Dim lngStartPosition As Integer = 0
        Dim strField As String
        Dim lngChosenFieldDelimiterLocation As Integer

        'Must not exceed length of string
        Do While lngStartPosition >= 0 AndAlso lngStartPosition <= Len(Text) AndAlso Len(Text) > 0

            Dim FieldStartsAt As Integer = lngStartPosition

            'Search for TextIdentifier
            If Len(TextIdentifier) > 0 AndAlso Text.Substring(lngStartPosition).TrimStart.StartsWith(TextIdentifier) Then

                'TextIdentifier found
                Dim lngTextIdentifierStartPosition As Integer
                Dim lngTextIdentifierEndPosition As Integer

                'Assuming text identifier starts field, find start and end text identifier
                lngTextIdentifierStartPosition = Text.IndexOf(TextIdentifier, lngStartPosition)
                ' The next identifier always closes the field, so doubled identifiers are not
                ' unescaped: "a""b",c gives a""b and c. An unclosed identifier leaves the
                ' search at the opening one.
                lngTextIdentifierEndPosition = Text.IndexOf(TextIdentifier, lngTextIdentifierStartPosition + 1)
                If lngTextIdentifierEndPosition > 0 Then lngStartPosition = lngTextIdentifierEndPosition

            End If

            lngChosenFieldDelimiter = ""
            lngChosenFieldDelimiterLocation = -1

            For Each FieldDelimiter As String In FieldDelimiters

                'Only consider nonblank field delimiters
                If Len(FieldDelimiter) > 0 Then

                    'Chosen delimiter is whichever one occurs the soonest
                    Dim NewFieldDelimiterLocation As Integer
                    NewFieldDelimiterLocation = Text.IndexOf(FieldDelimiter, lngStartPosition)
                    If NewFieldDelimiterLocation <> -1 Then
                        ' The earliest delimiter wins, and on a tie the one listed first wins.
                        ' List a delimiter before any shorter delimiter that is its prefix,
                        ' e.g. vbCrLf before vbCr.
                        If lngChosenFieldDelimiterLocation = -1 OrElse NewFieldDelimiterLocation < lngChosenFieldDelimiterLocation Then
                            lngChosenFieldDelimiterLocation = NewFieldDelimiterLocation
                            lngChosenFieldDelimiter = FieldDelimiter
                        End If
                    End If
                End If

            Next

            lngStartPosition = lngChosenFieldDelimiterLocation

            strField = Nothing

            If lngStartPosition = -1 Then
                'No field delimiter, therefore will be last field
                strField = Text.Substring(FieldStartsAt)
            ElseIf lngStartPosition >= 0 Then
                'Grab field
                strField = Text.Substring(FieldStartsAt, lngStartPosition - FieldStartsAt)
            End If

            ' Trimming happens before the identifier is stripped. Without TrimLines, a field
            ' with a space before its opening identifier keeps its identifiers.
            If TrimLines Then strField = strField.Trim

            'Remove text identifier if possible
            If Len(strField) > 0 Then strField = EnsureStringIsNotEnclosed(strField, TextIdentifier)

            lstOfStrings.Add(strField)

            'Increment lngStartPosition by length of delimiter
            If lngStartPosition >= 0 Then lngStartPosition += lngChosenFieldDelimiter.Length

        Loop

        Return lstOfStrings.ToArray

    End Function

#End Region

#Region "Line wrapping"

    Public Shared Property WrapLinesDefaultSize As Integer = 90

    Public Shared Function WrapLines(InputText As String) As String
        Return WrapLines(InputText, CCCStringLibrary.WrapLinesDefaultSize)
    End Function

    ''' <summary>
    ''' Wraps lines in a string, each line will be a maximum length of MaxLineLength, each word in a line will be &lt; MaxLineLength unless the word
    ''' is longer than MaxLineLength
    ''' </summary>
    ''' <param name="InputText"></param>
    ''' <param name="MaxLineLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function WrapLines(InputText As String, MaxLineLength As Integer) As String

        Try

            ' Text that already fits is returned unchanged, including Nothing.
            If Len(InputText) <= MaxLineLength Then Return InputText

            ' Only CRLF counts as a line break. Lines within the limit are copied unchanged.
            Dim RowLines() As String = SplitDelimitedText(InputText, vbCrLf, "", False)
            Dim sbNewText As New StringBuilder

            For iRowWiseLoop As Integer = 0 To RowLines.Count - 1

                Dim strNewLine As String = RowLines(iRowWiseLoop)

                If Len(strNewLine) <= MaxLineLength Then
                    sbNewText.Append(strNewLine)
                Else

                    Dim iTotalLineLength As Integer = 0
                    Dim strWordAndSpace As String
                    For Each strWord As String In SplitDelimitedText(strNewLine, " ", "", False)
                        ' Every word is counted with a trailing space, so a wrapped line holds
                        ' at most MaxLineLength characters including that space. A word longer
                        ' than the limit sits alone on its line. A first word over the limit
                        ' is preceded by an empty line.
                        strWordAndSpace = strWord & " "
                        iTotalLineLength += Len(strWordAndSpace)
                        If iTotalLineLength > MaxLineLength Then
                            'Appended text starts on a new line
                            'if the current row length has been exceeded
                            sbNewText.AppendLine()
                            sbNewText.Append(strWordAndSpace)
                            iTotalLineLength = Len(strWordAndSpace)
                        Else
                            sbNewText.Append(strWordAndSpace)
                        End If
                    Next
                End If

                If iRowWiseLoop < RowLines.Count - 1 Then sbNewText.AppendLine()

            Next

            Return sbNewText.ToString

        Catch ex As Exception

            ' Any failure returns the input unwrapped.
            Return InputText

        End Try

    End Function

#End Region

#Region "Replace Hperlinks"

    Public Shared Function ReplaceAnyHTMLTags(str As String) As String

        'Removes the opening hyperlink tags and closing tags,
        'leaving the link text only

        If Len(str) > 0 AndAlso str.Contains("<A href=") Then
            Dim builder As New System.Text.StringBuilder()
            Dim intStart As Integer = str.IndexOf("<A href=")
            Dim intPrevEnd As Integer = 0
            Dim intEnd As Integer = 0
            While intStart >= 0
                ' Everything from each opening tag to the next ">" is removed, keeping the
                ' link text. 'See <A href="x">here</A>.' gives "See here.".
                intEnd = str.IndexOf(">", intStart + 1) + 1
                If intStart >= intPrevEnd Then builder.Append(str.Substring(intPrevEnd, intStart - intPrevEnd))
                intPrevEnd = intEnd
                intStart = str.IndexOf("<A href=", intStart + 1)
            End While

            builder.Append(str.Substring(intEnd))

            str = builder.ToString
            ' Closing tags are removed everywhere in the string, including those with no
            ' opening tag.
            str = str.Replace("</A>", "")
        End If

        Return str

    End Function

#End Region

#Region "File Size"

    ''' <summary>
    ''' Returns a string that can tell someone the size of a file
    ''' </summary>
    ''' <param name="lngSize">Size of file in bytes</param>
    ''' <returns>Size string</returns>
    ''' <remarks></remarks>
    Public Shared Function GetFileSizeAsText(lngSize As Long) As String

        ' The MB threshold is 1,024,000 bytes, but the divisor is 1,048,576. So 1,024,000
        ' bytes shows as "0.98 MB".
        If lngSize >= 1024 * 1000 Then
            Return Math.Round(lngSize / (1024 * 1024), 2).ToString & " MB"
        ElseIf lngSize >= 1024 Then
            ' CInt rounds halves to the even number, so 1,536 bytes gives "2 KB" and 2,560
            ' bytes also gives "2 KB".
            Return CInt(lngSize / 1024).ToString & " KB"
        Else
            ' Negative sizes also end up here.
            Return lngSize.ToString & " B"
        End If

    End Function

#End Region

#Region "Text as user friendly string"

    ''' <summary>
    ''' Returns the values of a list of strings as a user friendly sentence
    ''' </summary>
    ''' <param name="Values">The set of strings to get the text from</param>
    ''' <returns>a user friendly list of text</returns>
    ''' <remarks>a list of strings will be returned in the form "String A, String B and String C"</remarks>
    Public Shared Function GetListAsUserFreindlyText(Values As IEnumerable(Of String)) As String

        Dim NewText As String = ""

        If Values IsNot Nothing Then
            ' Count and the indexer walk a plain sequence from its start on every call. Pass a
            ' list to avoid re-running a lazy sequence. {"A","B","C"} gives "A, B and C", two
            ' items give "A and B", and Nothing gives "".
            For x As Integer = 0 To Values.Count - 1
                NewText += Values(x)

                If x <> Values.Count - 1 Then
                    If x = Values.Count - 2 Then
                        NewText += " and "
                    Else
                        NewText += ", "
                    End If
                End If
            Next
        End If

        Return NewText
    End Function
#End Region

#Region "Fix strings"

    ''' <summary>
    ''' Places text strings into standardised format, i.e. every line break becomes a carriage return followed by a line feed
    ''' Also trims start and end of string
    ''' </summary>
    '''<param name="str">String to modify</param>
    ''' <returns>String to standard format</returns>
    ''' <remarks>Windows requires all new lines to begin with a carriage return \r followed by a line feed \n
    ''' However, some programs strip out line feeds (leaving carriage returns)
    ''' With the result that when data is converted and back again, line endings jump a line
    ''' Mixing and matching \r with \n can cause problems - they should always appear together as \r\n during running</remarks>
    Public Shared Function FixString(str As String) As String

        If Len(str) > 0 Then
            'Converts all \r\n and \n to \r
            str = str.Replace(vbCrLf, vbCr)
            str = str.Replace(ControlChars.Lf, ControlChars.Cr)
            'Converts all \r to \r\n
            str = str.Replace(vbCr, vbCrLf)
            ' The Visual Basic Trim removes spaces only, so leading or trailing line breaks
            ' remain.
            str = Trim(str)
        End If

        Return str

    End Function

#End Region

#Region "String Replace"

    ''' <summary>
    ''' Replaces all instances of a string to replace with another string, ignoring white spaces
    ''' </summary>
    ''' <param name="StringIn">The document to parse</param>
    ''' <param name="StringToReplace">The string to remove</param>
    ''' <param name="ReplaceWith">The string to replace the StringToReplace with</param>
    ''' <returns></returns>
    ''' <remarks>White spaces include " ", "\r\n", and "\t"</remarks>
    Public Shared StringsToCountAsASpaceForStringsReplace() As String = {" ", vbTab, vbCrLf}
    ''' <summary>
    ''' Replaces the first run of words in StringIn that matches StringToReplace word by word,
    ''' ignoring case and whatever whitespace sits between the words. For example, "a  B\r\nc d"
    ''' with "b c" and "X" gives "a  X d".
    ''' </summary>
    Public Shared Function StringsReplace(ByVal StringIn As String, ByVal StringToReplace As String, ByVal ReplaceWith As String) As String
        Dim FormatCharacters() As String
        FormatCharacters = StringToReplace.Split(" "c)


        Dim CharsText() As Char
        CharsText = StringIn.ToCharArray

        Dim lstWholeInputText As New List(Of String)
        Dim strCurrentTextBlock As String = ""
        Dim reversingFormatting As Boolean = False

        ' Cuts the input into tokens, each holding one word plus the spaces, tabs and line
        ' breaks after it. Whitespace at the very start forms a token of its own.
        For i As Integer = 0 To CharsText.Length - 1
            If CharsText(i) = " "c OrElse CharsText(i) = ControlChars.Cr OrElse CharsText(i) = ControlChars.Lf OrElse CharsText(i) = ControlChars.Tab Then
                'Continuing to format blank space
                strCurrentTextBlock += CharsText(i)
                reversingFormatting = True
            Else
                'Need to format the first non-blank space
                If reversingFormatting Then
                    reversingFormatting = False
                    lstWholeInputText.Add(strCurrentTextBlock)
                    strCurrentTextBlock = ""
                    strCurrentTextBlock += CharsText(i)
                Else
                    reversingFormatting = False
                    strCurrentTextBlock += CharsText(i)
                End If
            End If

            'Add last bit of formatted text to the list of words
            If i = CharsText.Length - 1 Then
                ' The last token has no following whitespace to close it, so it is added here
                ' when the final character is reached.
                lstWholeInputText.Add(strCurrentTextBlock)
            End If
        Next

        Dim FormattedCharactersIndice As Integer = 0

        For i As Integer = 0 To lstWholeInputText.Count - 1

            'Build word without its trailing white space
            Dim strCaseInsensitiveFormattedText As String = lstWholeInputText(i)
            ' Strips the trailing whitespace so only the word part is compared. A token that
            ' is all whitespace keeps its full text.
            For intNumOfCharacters As Integer = lstWholeInputText(i).Length - 1 To 0 Step -1
                If (lstWholeInputText(i)(intNumOfCharacters) <> " "c AndAlso lstWholeInputText(i)(intNumOfCharacters) <> ControlChars.Cr AndAlso lstWholeInputText(i)(intNumOfCharacters) <> ControlChars.Lf AndAlso lstWholeInputText(i)(intNumOfCharacters) <> ControlChars.Tab) Then
                    strCaseInsensitiveFormattedText = (lstWholeInputText(i)).Substring(0, intNumOfCharacters + 1)
                    Exit For
                End If
            Next

            'Compare case insensitive format characters, as all get lower cased on document save
            If FormatCharacters(FormattedCharactersIndice).Equals(strCaseInsensitiveFormattedText, StringComparison.OrdinalIgnoreCase) Then
                FormattedCharactersIndice += 1
            Else
                'Keep the longest end of the partial match that still begins the phrase
                Dim MatchedIndice As Integer = FormattedCharactersIndice
                FormattedCharactersIndice = 0
                For Length As Integer = MatchedIndice To 1 Step -1
                    Dim PrefixMatches As Boolean = FormatCharacters(Length - 1).Equals(strCaseInsensitiveFormattedText, StringComparison.OrdinalIgnoreCase)
                    For Offset As Integer = 0 To Length - 2
                        If Not FormatCharacters(Offset).Equals(FormatCharacters(MatchedIndice - Length + 1 + Offset), StringComparison.OrdinalIgnoreCase) Then PrefixMatches = False
                    Next
                    If PrefixMatches Then
                        FormattedCharactersIndice = Length
                        Exit For
                    End If
                Next
            End If


            'Found all of formatted text
            If FormattedCharactersIndice = FormatCharacters.Length Then
                Dim ReturnString As String = ""
                For PreFormatting As Integer = 0 To i - FormatCharacters.Length
                    ReturnString += lstWholeInputText(PreFormatting)
                Next

                'Add the true format character, will remove previous whitespace oddities
                ReturnString += ReplaceWith & " "

                For PostFormatting As Integer = i + 1 To lstWholeInputText.Count - 1
                    ReturnString += lstWholeInputText(PostFormatting)
                Next
                Return ReturnString
            End If
        Next
        ' No match returns the input as it was.
        Return StringIn
    End Function

#End Region

End Class
