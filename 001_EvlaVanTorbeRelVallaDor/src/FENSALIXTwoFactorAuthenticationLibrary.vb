Imports System.Text
Imports System.Security.Cryptography

Public Class FENSALIXTwoFactorAuthenticationLibrary
    ''' <summary>
    ''' Emails a code built from the user name and the current minute. The same row goes either
    ''' straight to the mailer or through SendAdHocMail, depending on the feature flag. The
    ''' ten-minute expiry in the text matches the window that VerifyVerificationCode searches.
    ''' </summary>
    Public Shared Sub SendVerificationCode(UserDetails As FENSALIX_SystemUserRow)

        Dim AuthenticationCode As String = GenerateVerificationCode(UserDetails.UserName, DateTime.Now)

        Dim FromAddress As String = FENSALIXConfigLibrary.GetValue(Of String)("EmailSenderAddress")

        Dim Subject As String = "User Verification Code"
        Dim Body As String = "<div>Hi " & UserDetails.UserName & ",<br/>Please use the verification code below in " & FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName & " to confirm your identity.<br /><br /><br /><div style ='background-color:cadetblue'><br /><div style='text-align:center'>Verification Code:</div><div style ='text-align:center;font-size:250%;'>" & AuthenticationCode & "</div><div style='text-align:center'>(This Code will expire in 10 minutes)</div><br /></div></div>"


        Dim objFENSALIXBaseEmailClass As FENSALIXBaseEmailClass = FENSALIXBaseEmailClass.CreateEmailClassObject()
        Dim clnEmailer As FENSALIX_EmailDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_EmailDataTable)()

        Dim drEmail As FENSALIX_EmailRow = clnEmailer.NewRow
        drEmail.RecipientAddress = UserDetails.EmailAddress
        drEmail.Subject = Subject
        drEmail.BodyFormatID = TextFormat.HTML
        drEmail.Body = Body
        drEmail.FromAddress = FromAddress
        ' Send errors are directed back to the sender address.
        drEmail.SendErrorToEmailOnError = FromAddress
        clnEmailer.AddRow(drEmail)
        If FENSALIXFeatures.AllowSendTwoFactorCodeEmailInstantly Then
            objFENSALIXBaseEmailClass.SendMailMessage(clnEmailer)
        Else
            FENSALIXBaseEmailClass.SendAdHocMail(drEmail)
        End If


    End Sub

    ''' <summary>
    ''' Regenerates the code for the current minute and each of the ten minutes before it (offsets 0
    ''' to 10, eleven minutes in all) and compares it with the trimmed input. Lowercasing has no
    ''' effect on the hash because the generator uppercases its input, but the product name must
    ''' match the one used when sending.
    ''' </summary>
    Public Shared Function VerifyVerificationCode(UserName As String, AuthenticationCode As String) As Boolean
        UserName = UserName.ToLower

        For x As Integer = 0 To 10
            If GenerateVerificationCode(UserName, DateTime.Now.AddMinutes(x * -1)) = AuthenticationCode.Trim() Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Shared Function GenerateVerificationCode(User As String, CurrentDateTime As DateTime) As String


        Dim ProgramName As String = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName

        Dim RIPEMD160 As New System.Security.Cryptography.RIPEMD160Managed()
        RIPEMD160.Initialize()

        'Creates the base for the code
        User = CurrentDateTime.ToString("yyMMddHHmm").Substring(0, 10) & User & ProgramName 'Uppercase forces it not to matter if a key is Case Sensitive or not.

        Dim strArray() As Byte = System.Text.Encoding.UTF8.GetBytes(UCase(User))
        Dim hash() As Byte = RIPEMD160.ComputeHash(strArray)
        Dim sb As New System.Text.StringBuilder
        ' Each hash byte is written in decimal with no padding, giving one to three digits, and
        ' the first six digits become the code; bytes 7, 200, 45 give "720045".
        For i As Integer = 0 To hash.Length - 1
            sb.Append(hash(i).ToString)
        Next
        Return sb.ToString.Substring(0, 6)

    End Function

End Class
