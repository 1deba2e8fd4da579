''' <summary>
''' Scores a new password (0 to 100, as the strength bar shows it) and sorts a score into Insecure,
''' Warning or Secure against the change-password control's two levels.
''' </summary>
Public NotInheritable Class FENSALIXChangePasswordLibrary

    Private Sub New()
    End Sub

    Public Enum FENSALIXPasswordScoreLevel
        Insecure
        Warning
        Secure
    End Enum

    ''' <summary>
    ''' The password's score on VallaDor's password quality scale, 0 to 100.
    ''' </summary>
    Public Shared Function GetPasswordScore(ByVal Password As String) As Byte
        Dim intScore As Integer = VallaDor.FENSALIXPasswordQualityLibrary.FindPasswordScore("", Password)
        Return CByte(Math.Max(0, Math.Min(100, intScore)))
    End Function

    ''' <summary>
    ''' A score below ErrorLevel is Insecure, below WarningLevel a Warning, otherwise Secure (the
    ''' same bands as CCCPasswordStrengthMeter shows).
    ''' </summary>
    Public Class FENSALIXPasswordSecurityLevel
        Public Property WarningLevel As Byte = 75
        Public Property ErrorLevel As Byte = 45

        Public Function GetPasswordSecurityLevel(ByVal PasswordScore As Byte) As FENSALIXPasswordScoreLevel
            If PasswordScore < ErrorLevel Then Return FENSALIXPasswordScoreLevel.Insecure
            If PasswordScore < WarningLevel Then Return FENSALIXPasswordScoreLevel.Warning
            Return FENSALIXPasswordScoreLevel.Secure
        End Function
    End Class

End Class
