''' <summary>
''' Passed to CheckCurrentPassword handlers, which report back through OldPasswordIsOK.
''' </summary>
Public Class FENSALIXPasswordChangeCheckOldPasswordEventArgs

    Private m_OldPassword As String = ""
    Public ReadOnly Property OldPassword() As String
        Get
            Return m_OldPassword
        End Get
    End Property

    ''' <summary>
    ''' With several handlers, the value left by the last one to run decides.
    ''' </summary>
    Private m_OldPasswordIsOK As Boolean = True 'assume old password ok unless we hear otherwise
    Public Property OldPasswordIsOK() As Boolean
        Get
            Return m_OldPasswordIsOK
        End Get
        Set(ByVal value As Boolean)
            m_OldPasswordIsOK = value
        End Set
    End Property

    Public Sub New(ByVal strOldPassword As String)
        m_OldPassword = strOldPassword
        m_OldPasswordIsOK = True 'assume old password ok unless we hear otherwise
    End Sub

End Class
