''' <summary>
''' Shows how strong a password is as a progress value, a label text and a colour. Setting Password
''' or Username asks the quality library for a score from both values and maps that score to one of
''' four quality bands. The constructor calls InitializeComponent before setting either property,
''' because each setter updates the controls straight away. PasswordScore and PasswordQuality return
''' the results of the most recent update.
''' </summary>
Public Class CCCPasswordStrengthMeter

    Public Enum PasswordQualityType
        PasswordShort = 1
        PasswordWeak
        PasswordGood
        PasswordStrong
    End Enum

    Private m_strPassword As String
    Private m_strUsername As String
    ''' <summary>
    ''' The starting value of 1 matches the Short band. The constructor replaces it anyway when it
    ''' assigns the two properties.
    ''' </summary>
    Private m_intPasswordScore As Integer = 1

    Private m_PasswordQuality As PasswordQualityType = PasswordQualityType.PasswordShort

    Public Property Password() As String
        Get
            Return m_strPassword
        End Get
        Set(ByVal value As String)
            m_strPassword = value
            ' The score is recomputed on every assignment, even when the value is unchanged.
            UpdateStrength()
        End Set
    End Property

    Public Property Username() As String
        Get
            Return m_strUsername
        End Get
        Set(ByVal value As String)
            m_strUsername = value
            UpdateStrength()
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Password = ""
        ' When Password is set just above, the username is still Nothing. This second update
        ' scores the pair of empty strings.
        Username = ""
    End Sub

    Private Sub UpdateStrength()

        m_intPasswordScore = VallaDor.FENSALIXPasswordQualityLibrary.FindPasswordScore(m_strUsername, _
                                                                      m_strPassword)

        ' The raw score is pushed to the bar before it is classified, so the bar range has to
        ' accept every score the library returns.
        prgStrength.Value = m_intPasswordScore
        ' The bands are: below 2 is Short, 2 to 44 is Weak, 45 to 74 is Good, and 75 or more is
        ' Strong. For example, a score of 60 fails the first two tests and lands in Good, shown in
        ' orange.
        If m_intPasswordScore < 2 Then
            lblStrength.Text = "Short"
            prgStrength.ForeColor = Color.Red
            m_PasswordQuality = PasswordQualityType.PasswordShort
        ElseIf m_intPasswordScore < 45 Then
            lblStrength.Text = "Weak"
            prgStrength.ForeColor = Color.Red
            m_PasswordQuality = PasswordQualityType.PasswordWeak
        ElseIf m_intPasswordScore < 75 Then
            lblStrength.Text = "Good"
            prgStrength.ForeColor = Color.Orange
            m_PasswordQuality = PasswordQualityType.PasswordGood
        Else
            lblStrength.Text = "Strong"
            prgStrength.ForeColor = Color.Green
            m_PasswordQuality = PasswordQualityType.PasswordStrong
        End If
    End Sub

    Public ReadOnly Property PasswordScore() As Integer
        Get
            Return m_intPasswordScore
        End Get
    End Property

    Public ReadOnly Property PasswordQuality() As PasswordQualityType
        Get
            Return m_PasswordQuality
        End Get
    End Property
End Class
