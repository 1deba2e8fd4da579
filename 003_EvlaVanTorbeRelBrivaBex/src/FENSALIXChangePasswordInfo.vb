''' <summary>
''' Carries the result of a successful TryGetPasswordInfo call: the constructor copies its five
''' arguments into private fields, which only read-only properties expose. IsCurrentPasswordSet says
''' whether CurrentPassword holds collected text; the control passes an empty string and False when
''' the current-password row is hidden. PasswordScore is the raw library score, and
''' PasswordScoreLevel is the level the control's thresholds gave that score at creation time.
''' </summary>
Public Class FENSALIXChangePasswordInfo

    Private m_CurrentPassword As String = ""
    Public ReadOnly Property CurrentPassword() As String
        Get
            Return m_CurrentPassword
        End Get
    End Property

    Private m_IsCurrentPasswordSet As Boolean = False
    Public ReadOnly Property IsCurrentPasswordSet() As Boolean
        Get
            Return m_IsCurrentPasswordSet
        End Get
    End Property

    Private m_NewPassword As String = ""
    Public ReadOnly Property NewPassword() As String
        Get
            Return m_NewPassword
        End Get
    End Property

    Private m_PasswordScore As Byte = 0
    Public ReadOnly Property PasswordScore() As Byte
        Get
            Return m_PasswordScore
        End Get
    End Property

    Private m_PasswordScoreLevel As FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel = FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel.Insecure
    Public ReadOnly Property PasswordScoreLevel() As FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel
        Get
            Return m_PasswordScoreLevel
        End Get
    End Property

    Public Sub New(ByVal CurrentPassword As String, ByVal IsCurrentPasswordSet As Boolean, ByVal NewPassword As String, ByVal PasswordScore As Byte, ByVal PasswordScoreLevel As FENSALIXChangePasswordLibrary.FENSALIXPasswordScoreLevel)

        m_CurrentPassword = CurrentPassword
        m_IsCurrentPasswordSet = IsCurrentPasswordSet
        m_NewPassword = NewPassword
        m_PasswordScore = PasswordScore
        m_PasswordScoreLevel = PasswordScoreLevel

    End Sub

End Class
