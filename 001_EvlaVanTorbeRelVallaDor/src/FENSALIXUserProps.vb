''' <summary>
''' Who the work is done for: the user, the tenant and the database suffix that the data access
''' code applies to its commands.
''' </summary>
<Serializable>
Public Class FENSALIXUserProps

    Public Property SystemUserID As Guid?
    Public Property UserName As String
    Public Property TenantID As Integer?
    Public Property DBSuffix As String
    Public Property TokenString As String

    ''' <summary>The logged-in user's props: the user's name and system user ID (Guid.Empty where the user has none).</summary>
    Public Shared ReadOnly Property CurrentUser As FENSALIXUserProps
        Get
            Return New FENSALIXUserProps With {.UserName = FENSALIXAuthenticationLibrary.GetCurrentUserName(), .SystemUserID = FENSALIX_SystemUserDataTable.CurrentSystemUserID}
        End Get
    End Property

    Public ReadOnly Property UserID As Guid?
        Get
            Return SystemUserID
        End Get
    End Property

    ''' <summary>With multi-tenancy on, work must name its tenant.</summary>
    Public Shared Sub CheckUserProps(ByVal UserProps As FENSALIXUserProps)
        If FENSALIXFeatures.UseMultiTenantID Then
            CCCCheck.CheckCondition(UserProps IsNot Nothing AndAlso UserProps.TenantID.HasValue, "UserProps with a TenantID must be given when multi-tenancy is used")
        End If
    End Sub

    ''' <summary>Describes the props for trace messages.</summary>
    Public Shared Function GetUserPropsInfo(ByVal UserProps As FENSALIXUserProps) As String
        If UserProps Is Nothing Then Return "(no UserProps)"
        Return String.Format("UserName:{0} SystemUserID:{1} TenantID:{2} DBSuffix:{3}",
                             UserProps.UserName, UserProps.SystemUserID, UserProps.TenantID, UserProps.DBSuffix)
    End Function

End Class

''' <summary>
''' Makes the given UserProps the current ones on this thread until it is disposed, when the
''' ones current before it come back.
''' </summary>
Public Class FENSALIXUserPropsHolder
    Implements IDisposable

    <ThreadStatic> Private Shared m_CurrentUserProps As FENSALIXUserProps

    Private ReadOnly m_PreviousUserProps As FENSALIXUserProps
    Private m_Disposed As Boolean

    Public Sub New(ByVal UserProps As FENSALIXUserProps)
        m_PreviousUserProps = m_CurrentUserProps
        m_CurrentUserProps = UserProps
    End Sub

    Public Shared ReadOnly Property CurrentUserProps As FENSALIXUserProps
        Get
            Return m_CurrentUserProps
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not m_Disposed Then
            m_CurrentUserProps = m_PreviousUserProps
            m_Disposed = True
        End If
    End Sub

End Class
