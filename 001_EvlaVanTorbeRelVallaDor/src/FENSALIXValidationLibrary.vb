''' <summary>
''' Static checks for user-entered values: blank, decimal range, date, regex pattern, email, phone,
''' URL, file name and paths used by the worker service. Most checks report problems by appending a
''' message to the caller's FENSALIXBrokenRulesList at the given EnforcementLevel and skip the check
''' at NoEnforcement; the rest return a Boolean. The URL helpers chain together: DoesURLExist uses
''' URLIsValid, removes any scheme and then any path, and does a DNS lookup on what is left.
''' IsFileNameValid reuses ValidateFileName with a throwaway rules list.
''' </summary>
Public Class FENSALIXValidationLibrary

    ''' <summary>
    ''' Returns the smallest index in SearchString of any character in Characters, or -1 when none
    ''' occur. For example, with "/\#?&amp;" and "server/a?b", '/' is at 6 and '?' is at 8, so the
    ''' result is 6.
    ''' </summary>
    Public Shared Function GetEarliestOccurrence(ByVal Characters As String, ByVal SearchString As String) As Integer
        Dim intResult As Integer = -1

        For intPhraseCtr As Integer = 0 To Characters.Length - 1
            If SearchString.Contains(Characters(intPhraseCtr)) Then
                Dim intPosition As Integer = SearchString.IndexOf(Characters(intPhraseCtr))
                ' A negative intResult means nothing has been found yet, so the first hit is
                ' always taken.
                If (intResult < 0 OrElse intPosition < intResult) Then intResult = intPosition
            End If
        Next

        Return intResult
    End Function

    ''' <summary>
    ''' Same as the five-argument overload with blnIgnoreSpaces True.
    ''' </summary>
    Public Shared Sub ValidateNotBlank(ByVal Value As Object, _
                                       ByVal ValueCaption As String, _
                                       ByVal EnforceLevel As EnforcementLevel, _
                                       ByVal Rules As FENSALIXBrokenRulesList)
        FENSALIXValidationLibrary.ValidateNotBlank(Value, ValueCaption, EnforceLevel, Rules, True)
    End Sub

    Public Shared Sub ValidateNotBlank(ByVal Value As Object, _
                                       ByVal ValueCaption As String, _
                                       ByVal EnforceLevel As EnforcementLevel, _
                                       ByVal Rules As FENSALIXBrokenRulesList, _
                                       ByVal blnIgnoreSpaces As Boolean)

        If EnforceLevel <> EnforcementLevel.NoEnforcement Then
            ' Exactly one of the two blank tests applies, chosen by blnIgnoreSpaces. A blank value
            ' adds one "cannot be blank" rule naming the caption.
            If (blnIgnoreSpaces AndAlso FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Value)) OrElse _
               (Not blnIgnoreSpaces AndAlso FENSALIXBlankLibrary.IsBlank(Value)) Then
                Dim strRuleText As String = String.Format("'{0}' cannot be blank.", ValueCaption)
                Rules.Add(strRuleText, EnforceLevel)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both bounds are inclusive, and a missing bound makes the check one-sided. A missing
    ''' ActualValue, or both bounds missing, adds no rule. For example, with Min 1 and Max 10, an
    ''' actual of 10 passes, while 10.5 adds "Expected to be within range 1 to 10".
    ''' </summary>
    Public Shared Sub ValidateDecimalWithinRange(ByVal MinValue As Decimal?, _
                                                 ByVal MaxValue As Decimal?, _
                                                 ByVal ActualValue As Decimal?,
                                                 ByVal ValueCaption As String, _
                                                 ByVal EnforceLevel As EnforcementLevel, _
                                                 ByVal Rules As FENSALIXBrokenRulesList)

        If EnforceLevel <> EnforcementLevel.NoEnforcement AndAlso ActualValue.HasValue Then
            If (MaxValue.HasValue AndAlso MinValue.HasValue) Then
                ' Each value is known to be present here, so these lifted nullable comparisons act
                ' as plain decimal comparisons.
                If ActualValue < MinValue OrElse ActualValue > MaxValue Then
                    Dim strRuleText As String = String.Format("Value of '{0}' is not valid: '{1}' (Expected to be within range {2} to {3})", _
                                                               ValueCaption, ActualValue, MinValue, MaxValue)
                    Rules.Add(strRuleText, EnforceLevel)
                End If
            ElseIf (MaxValue.HasValue AndAlso MinValue.HasValue = False) Then
                If ActualValue > MaxValue Then
                    Dim strRuleText As String = String.Format("Value of '{0}' is not valid: '{1}' (Expected to be less than {2})", _
                                                               ValueCaption, ActualValue, MaxValue)
                    Rules.Add(strRuleText, EnforceLevel)
                End If
            ElseIf (MaxValue.HasValue = False AndAlso MinValue.HasValue) Then
                If ActualValue < MinValue Then
                    Dim strRuleText As String = String.Format("Value of '{0}' is not valid: '{1}' (Expected to be greater than {2})", _
                                                               ValueCaption, ActualValue, MinValue)
                    Rules.Add(strRuleText, EnforceLevel)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Tries the fixed day-first formats first and falls back to a parse in the current culture.
    ''' Any failure in the fallback yields False.
    ''' </summary>
    Public Shared Function ValidateIsDate(ByVal Value As Object) As Boolean

        Try
            'Attempt to parse.
            Dim arrValidFormats() = New String() {"d/M/yyyy", "d/MMM/yyyy", "d/M/yy", "d/MMM/yy", _
                                                  "d/M/yyyy hh:mm", "d/MMM/yyyy hh:mm", "d/M/yy hh:mm", "d/MMM/yy hh:mm"}
            ' With a Nothing provider, month names are read in the current culture. The "hh"
            ' specifier is 12-hour, so a time such as 13:30 only succeeds through the fallback.
            DateTime.ParseExact(Value, arrValidFormats, Nothing, System.Globalization.DateTimeStyles.AllowWhiteSpaces)
            Return True

        Catch ex As Exception
            Try
                Dim myCultureInfo As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture
                DateTime.Parse(Value, myCultureInfo, System.Globalization.DateTimeStyles.AllowWhiteSpaces)
                Return True

            Catch
                Return False

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Checks that a pattern compiles by trying a match against a fixed string. The match result is
    ''' ignored, and only a thrown exception adds a rule. There is no EnforcementLevel test, so an
    ''' invalid or Nothing pattern adds a rule at any level.
    ''' </summary>
    Public Shared Sub ValidateRegularExpression(ByVal Value As String, _
                                                ByVal ValueCaption As String, _
                                                ByVal EnforceLevel As EnforcementLevel, _
                                                ByVal Rules As FENSALIXBrokenRulesList)
        Dim strRuleText As String

        Try
            System.Text.RegularExpressions.Regex.IsMatch("test", Value)
        Catch ex As Exception
            strRuleText = String.Format("'{0}' is not a valid regular expression. Error: {1}", ValueCaption, ex.Message)
            Rules.Add(strRuleText, EnforceLevel)
        End Try
    End Sub

    ''' <summary>
    ''' Validation runs when there is text to check or when blank is not allowed. If the text is
    ''' blank and the level enforces, one "cannot be blank" rule is added and the sub exits.
    ''' </summary>
    Public Shared Sub ValidateEmail(ByVal Addresses As String, _
                                           ByVal ValidationCaption As String, _
                                           ByVal EnforceLevel As EnforcementLevel, _
                                           ByVal Rules As FENSALIXBrokenRulesList, _
                                          ByVal AllowBlank As Boolean)

        'Only validate if allowed to be blank or if there is something to test.
        If (Not FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Addresses)) OrElse (Not AllowBlank) Then

            If EnforceLevel <> EnforcementLevel.NoEnforcement Then
                If FENSALIXBlankLibrary.IsBlankIgnoreSpaces(Addresses) Then
                    Rules.Add(String.Format("'{0}' cannot be blank.", ValidationCaption), EnforceLevel)
                    Exit Sub
                End If
            End If

            'Sanity Check
            FENSALIXCheck.CheckNotNothing(Addresses, "Addresses")

            'Check whether multiple or single email addresses are specified.
            Dim SingleEmails() As String = Addresses.Split(";")
            For Each MultiEmail As String In SingleEmails
                'Handle a single email address.
                If EnforceLevel <> EnforcementLevel.NoEnforcement Then
                    If IsValidEmailAddress(MultiEmail.Trim()) = False Then
                        Rules.Add(String.Format("The '{0}' is not a valid format. Ensure that multiple email addresses are separated by a semi-colon character (';') and each email is of the format 'person@domain.com' or similar.", ValidationCaption), EnforceLevel)
                    End If
                End If
            Next

        End If

    End Sub

    Public Shared Function IsValidEmailAddress(ByVal EmailAddress As String) As Boolean

        ' Empty text or any inner space returns False before the regex is tried. Callers trim
        ' first, so only inner spaces matter.
        If Len(EmailAddress) > 0 AndAlso EmailAddress.Contains(" ") = False Then
            Return FENSALIXValidationRegExLibrary.EmailAddressRegEx.IsMatch(EmailAddress)
        Else
            'Return False if no email address was translated or multiple email addresses are specified.
            Return False
        End If

    End Function

    ''' <summary>
    ''' The value is sanitized before any check, so the rules and the message text apply to the
    ''' sanitized form.
    ''' </summary>
    Public Shared Sub ValidatePhone(ByVal Value As Object, _
                                        ByVal ValueCaption As String, _
                                        ByVal EnforceLevel As EnforcementLevel, _
                                        ByVal Rules As FENSALIXBrokenRulesList, _
                                        ByVal AllowBlank As Boolean)

        Dim strRuleText As String, strPhone As String
        If Not Value Is Nothing Then
            strPhone = FENSALIXStringLibrary.SanitizePhoneNumber(Value)
        Else
            strPhone = ""
        End If

        ' Validation proceeds unless blank is allowed and the sanitized value is empty.
        If (AllowBlank AndAlso Len(strPhone) = 0) = False Then

            'Validate in Error or Warning mode only.
            If EnforceLevel <> EnforcementLevel.NoEnforcement Then

                ' Trim also catches a sanitized value of spaces only, which the length test above
                ' lets through.
                If strPhone.Trim.Length = 0 Then
                    strRuleText = String.Format("'{0}' cannot be blank.", ValueCaption)
                    Rules.Add(strRuleText, EnforceLevel)
                    Exit Sub
                End If

                If Not FENSALIXValidationRegExLibrary.PhoneRegEx.IsMatch(strPhone) Then
                    strRuleText = String.Format("'{0}' - '{1}' is not in the correct format for a UK phone number (Numeric characters and spaces only please).", _
                                                ValueCaption, strPhone)
                    Rules.Add(strRuleText, EnforceLevel)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Cuts the URL at the first path, fragment or query character. For example, "server/a?b"
    ''' becomes "server"; a URL without any of these is returned unchanged.
    ''' </summary>
    Public Shared Function RemoveURLPathInfo(ByVal URL As String) As String

        Dim intResult As Integer = GetEarliestOccurrence("/\#?&", URL)

        If (intResult = -1) Then
            Return URL
        Else
            Return URL.Substring(0, intResult)
        End If

    End Function

    ''' <summary>
    ''' Overload that also checks the URL format first.
    ''' </summary>
    Public Shared Function DoesURLExist(ByVal URL As String) As Boolean
        Return DoesURLExist(URL, True)
    End Function

    Public Shared Function DoesURLExist(ByVal URL As String, ByVal CheckURLFormatIsValid As Boolean) As Boolean

        If CheckURLFormatIsValid AndAlso (Not URLIsValid(URL)) Then Return False

        Try
            URL = EnsureURLDoesNotStartWithAPrefix(URL)
            URL = RemoveURLPathInfo(URL)

            Return System.Net.Dns.GetHostAddresses(URL).Length > 0

        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Len treats Nothing as zero, so a Nothing URL returns False without reaching the regex.
    ''' </summary>
    Public Shared Function URLStartsWithAPrefix(ByVal URL As String) As Boolean
        If Len(URL) > 0 Then
            'Return if valid.
            Return FENSALIXValidationRegExLibrary.URLPrefixRegEx.IsMatch(URL)
        Else
            'Return False if no URL was translated.
            Return False
        End If
    End Function

    Public Shared Function EnsureURLDoesNotStartWithAPrefix(ByVal URL As String) As String

        If URLStartsWithAPrefix(URL) Then
            Dim intPosition As Integer = URL.IndexOf("://")
            If intPosition > 0 Then
                intPosition = intPosition + 3
                URL = URL.Substring(intPosition)
            End If
        End If

        Return URL
    End Function

    Public Shared Function EnsureURLStartsWithAPrefix(ByVal URL As String, ByVal Prefix As String) As String

        If Prefix.Trim.Length = 0 Then
            Prefix = "http://"
        End If

        If URLStartsWithAPrefix(URL) = False Then
            Return Prefix & URL
        Else
            Return URL
        End If
    End Function

    Public Shared Function URLIsValid(ByVal URL As String) As Boolean

        If Len(URL) = 0 Then
            'Return False if no URL was translated.
            Return False
        End If

        ' The scheme is stripped before matching, so both regexes see only the host and path.
        URL = EnsureURLDoesNotStartWithAPrefix(URL)

        'Return if valid.
        Return FENSALIXValidationRegExLibrary.URLRegEx.IsMatch(URL) AndAlso FENSALIXValidationRegExLibrary.InvalidURLRegEx.IsMatch(URL) = False

    End Function

    ''' <summary>
    ''' A blank value is skipped only when AllowBlank is set; otherwise a blank or badly formed
    ''' value adds one rule.
    ''' </summary>
    Public Shared Sub ValidateURL(ByVal Value As Object, _
                                    ByVal ValueCaption As String, _
                                    ByVal EnforceLevel As EnforcementLevel, _
                                    ByVal Rules As FENSALIXBrokenRulesList, _
                                    ByVal AllowBlank As Boolean)

        Dim strRuleText As String, strURL As String
        If Not Value Is Nothing Then
            strURL = Value
        Else
            strURL = ""
        End If

        If (AllowBlank AndAlso strURL.Trim.Length = 0) = False Then

            'Validate in Error or Warning mode only.
            If EnforceLevel <> EnforcementLevel.NoEnforcement Then

                If (strURL.Trim.Length = 0) OrElse (Not URLIsValid(strURL)) Then
                    strRuleText = String.Format("'{0}' is not in the correct format for an url.", ValueCaption)
                    Rules.Add(strRuleText, EnforceLevel)
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Overload that rejects path separators and drive colons as well.
    ''' </summary>
    Public Shared Sub ValidateFileName(ByVal FileName As String, _
                                           ByVal EnforceLevel As EnforcementLevel, _
                                           ByVal Rules As FENSALIXBrokenRulesList)
        ValidateFileName(False, FileName, EnforceLevel, Rules)
    End Sub

    ''' <summary>
    ''' At most one rule is added, because the loop exits on the first bad character. The message
    ''' always lists all nine characters, even in path mode. For example, "a:b" adds a rule when
    ''' AllowPath is False and passes when it is True.
    ''' </summary>
    Public Shared Sub ValidateFileName(ByVal AllowPath As Boolean, _
                                       ByVal FileName As String, _
                                       ByVal EnforceLevel As EnforcementLevel, _
                                       ByVal Rules As FENSALIXBrokenRulesList)
        Dim strRuleText As String

        If EnforceLevel <> EnforcementLevel.NoEnforcement Then

            If (AllowPath) Then
                ' In path mode, \, / and : are allowed, so folder-qualified names pass.
                For Each strCharacter As String In New String() {"*", "?", """", "<", ">", "|"}
                    If FileName.Contains(strCharacter) Then
                        strRuleText = "Name cannot contain the any of the following characters:" & vbCrLf & " \ / : * ? "" < > | "
                        Rules.Add(strRuleText, EnforceLevel)
                        Exit For
                    End If
                Next
            Else
                For Each strCharacter As String In New String() {"\", "/", ":", "*", "?", """", "<", ">", "|"}
                    If FileName.Contains(strCharacter) Then
                        strRuleText = "Name cannot contain the any of the following characters:" & vbCrLf & " \ / : * ? "" < > | "
                        Rules.Add(strRuleText, EnforceLevel)
                        Exit For
                    End If
                Next
            End If
            
        End If

    End Sub

    Public Shared Function IsFileNameValid(ByVal Filename As String) As Boolean
        Return FENSALIXValidationLibrary.IsFileNameValid(False, Filename)
    End Function

    ''' <summary>
    ''' Runs the file-name check at strict enforcement into a new list and reports whether it stayed
    ''' valid.
    ''' </summary>
    Public Shared Function IsFileNameValid(ByVal AllowPath As Boolean, ByVal Filename As String) As Boolean
        Dim Rules As New FENSALIXBrokenRulesList
        Rules.Clear()
        FENSALIXValidationLibrary.ValidateFileName(AllowPath, Filename, EnforcementLevel.StrictEnforcement, Rules)

        'Return whether the validator returned any errors.
        Return Rules.IsAllValid
    End Function

    ''' <summary>
    ''' Overload that uses strict enforcement.
    ''' </summary>
    Public Shared Sub ValidatePathForWorkerService(ByVal Path As String, _
                                           ByVal Rules As FENSALIXBrokenRulesList)
        ValidatePathForWorkerService(Path, Rules, EnforcementLevel.StrictEnforcement)
    End Sub

    ''' <summary>
    ''' Adds one explanatory rule unless the path is judged to be UNC. Blank paths and NoEnforcement
    ''' add nothing. For example, "C:\Data" on a fixed drive gets the local-drive text, and a path
    ''' on a mapped drive gets the network text.
    ''' </summary>
    Public Shared Sub ValidatePathForWorkerService(ByVal Path As String, _
                                           ByVal Rules As FENSALIXBrokenRulesList, _
                                           ByVal EnforceLevel As EnforcementLevel)
        If FENSALIXBlankLibrary.IsBlank(Path) = False Then
            If (EnforceLevel <> EnforcementLevel.NoEnforcement) Then

                Dim blnUNCPathUsed As Boolean = False
                Dim blnNetworkPathUsed As Boolean = False

                'Check whether UNC is explicitly being used.
                If Path.StartsWith("\\") Then
                    blnUNCPathUsed = True
                End If

                ' For a path that is not explicitly UNC, the drive type decides the outcome:
                ' local, CD-ROM and removable drives, and mapped drives, lead to a rule, while
                ' other drive types count as UNC only if their root directory exists.
                If blnUNCPathUsed = False Then
                    'Check if the path resides within a mapped network drive.
                    Dim driveInf As System.IO.DriveInfo = Nothing
                    Try
                        ' DriveInfo takes the drive from the path and may throw for paths it
                        ' cannot map to a drive; the handlers below deal with that.
                        driveInf = New System.IO.DriveInfo(Path)
                        Select Case driveInf.DriveType
                            Case IO.DriveType.CDRom, IO.DriveType.Fixed, IO.DriveType.Removable
                                'Local path use or removable device.
                                blnUNCPathUsed = False
                                blnNetworkPathUsed = False
                            Case IO.DriveType.Network
                                'Network drive other than root directory: suggest UNC.
                                blnUNCPathUsed = False
                                blnNetworkPathUsed = True
                            Case Else
                                'Other: Unlikely to work, test if drive exists.
                                blnUNCPathUsed = driveInf.RootDirectory.Exists
                        End Select
                    Catch ex As ArgumentException
                        'Apply logic for network path.
                        If ex.Message IsNot Nothing AndAlso ex.Message.Contains("Object must be a root directory") AndAlso Path.StartsWith("\\") Then
                            'UNC path.
                            blnUNCPathUsed = True
                        End If
                    Catch ex As Exception
                        'Assume not enough info to make judgement. Test fails.
                        blnUNCPathUsed = False
                    End Try
                End If

                ' A path that could not be classified also reaches this point, and it gets the
                ' local-drive wording because blnNetworkPathUsed is still False.
                If blnUNCPathUsed = False Then

                    Dim sText As New System.Text.StringBuilder()
                    If blnNetworkPathUsed = True Then
                        'Configured for mapped drive.
                        sText.AppendLine("The following path appears to be on a mapped network drive;")
                    Else
                        'Configured for local path.
                        sText.AppendLine("The following path appears to be on a local drive;")
                    End If
                    sText.AppendLine(Path)
                    sText.AppendLine()
                    If blnNetworkPathUsed = True Then
                        'Configured for mapped drive.
                        sText.AppendLine("The Worker Service may not be able to directly access network resources through mapped drives.")
                    Else
                        'Configured for local path.
                        sText.AppendLine("The Worker Service may not be able to directly access local resources.")
                    End If
                    sText.AppendLine("Use the Universal Naming Convention (UNC) to a path which the worker service can access:")
                    sText.AppendLine()
                    sText.AppendLine("\\<Server>\<Share>")
                    sText.AppendLine("where <Server> is the name of the network server and <share> is a folder on the server.")

                    ' For mapped drives, a UNC equivalent is suggested only when GetUNCPath
                    ' resolves one.
                    If blnNetworkPathUsed = True Then
                        Dim strUNCpath As String = FENSALIXEnvironmentLibrary.GetUNCPath(Path, False)
                        If FENSALIXBlankLibrary.IsBlank(strUNCpath) = False Then
                            sText.AppendLine().AppendFormat("Use '{0}' in place of the mapped drive letter.", strUNCpath)
                        End If
                    End If

                    Rules.Add(sText.ToString, EnforceLevel)
                End If

            End If

        End If
    End Sub

End Class
