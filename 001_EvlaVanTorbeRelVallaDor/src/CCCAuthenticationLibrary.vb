Imports System.Net
Imports System.Security.Principal
Imports System.Threading
Imports System.DirectoryServices

Public Class CCCAuthenticationLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of CCCAuthenticationLibrary)


    Public Sub New()
        MyBase.New(False)

    End Sub

    Public Sub New(ByVal UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)

    End Sub


    ''' <summary>
    ''' Notice that this method will share the same Dictionary entry as the "GetUserName" and "GetCurrentUserName" methods – these could be changed so as to make a copy of the FullUserName field to be returned each time. This would then prevent the possibility of two different threads sharing the same field and being able to access each other’s copy.
    ''' </summary>
    ''' <remarks>
    ''' NOTE: Notice that this method is synonymous with the GetCurrentUserName() method which is called all over the place in CCC tasks to work out who the current user is.Code has been modified to ensure that it consistently calls GetCurrentUserName() – this is the better place to add new functionality regarding obtaining the current user name because it will have effect on both the tasks working out who the user is, and the audit trail stuff.
    ''' </remarks>
    Protected Overridable Function GetUserNameForAuditTrailCore(Optional ByVal UserProps As CCCUserProps = Nothing) As String
        ' Goes through GetInstance(), so the shared instance's GetCurrentUserNameCore runs
        ' even when this is called on a local instance.
        Return GetInstance().GetCurrentUserNameCore(UserProps)
    End Function

    Public Shared Function GetUserNameForAuditTrail(Optional ByVal UserProps As CCCUserProps = Nothing) As String
        Return GetInstance().GetUserNameForAuditTrailCore(UserProps)
    End Function

    Public Shared Function GetCurrentUserName(Optional ByVal UserProps As CCCUserProps = Nothing) As String
        Return GetInstance().GetCurrentUserNameCore(UserProps)
    End Function

    Public Shared Function GetWindowsUserName() As String
        Return GetInstance().GetUserName()
    End Function

    Public Shared Function GetUserNameForSystemValues() As String
        With GetInstance()
            ' GetDashboardLoadedUserOverride falls back to the Windows user name, not to the
            ' session UserNameOverride that GetCurrentUserNameCore would consult.
            Return CCCBlankLibrary.NoBlank(.GetDashboardLoadedUserOverride, .GetCurrentUserNameCore(Nothing))
        End With

    End Function

    Public Shared Sub SetUserName(ByVal UserName As String, Optional ByVal UserProps As CCCUserProps = Nothing)

        CCCSessionStore.SetItem(Of String)("UserNameOverride", UserName)

        Dim UserID As Guid?

        'Check if the user actually exists in the system
        If UserProps IsNot Nothing Then
            If UserProps.SystemUserID.HasValue Then
                UserID = UserProps.SystemUserID
            Else
                UserID = CCC_SystemUserDataTable.FindUserIDByUsername(UserName, True, UserProps)
            End If
        End If

        ' Without UserProps no ID is looked up and Nothing is stored, clearing any dashboard
        ' user ID set by an earlier call. The name override above is stored either way.
        CCCSessionStore.SetItem(Of Guid?)("CCCCurrentDashBoardUserOverride", UserID)

    End Sub

    Public Shared Sub SetDashboardLoadedUserOverride(ByVal UserName As String)
        CCCSessionStore.SetItem(Of String)("CCCDashboardLoadedUserOverride", UserName)
    End Sub

    Public Overridable Function GetDashboardLoadedUserOverride() As String

        Dim UserName As String = CCCSessionStore.GetItem(Of String)("CCCDashboardLoadedUserOverride")

        If Len(UserName) = 0 Then
            UserName = GetUserName()
        End If
        Return UserName
    End Function


    ''' <summary>
    ''' Lookup order: the UserProps argument, then CCCUserPropsHolder.CurrentUserProps, then the
    ''' session's UserNameOverride, then the Windows user name without its domain. A blank
    ''' UserName on the props falls through instead of being returned.
    ''' </summary>
    Public Overridable Function GetCurrentUserNameCore(Optional ByVal UserProps As CCCUserProps = Nothing) As String
        'If we've got a current user object with a username, then return that, else rely on below
        If UserProps Is Nothing Then
            UserProps = CCCUserPropsHolder.CurrentUserProps
        End If
        If UserProps IsNot Nothing AndAlso Not CCCBlankLibrary.IsBlank(UserProps.UserName) Then
            Return UserProps.UserName
        Else

            '30.09.08 Last-ditch attempt at finding UserName – sometimes, the UserName could be cleared from the current web call context, and then as in the case of launching windows applications from the dashboard, a blank UserProps may be being passed through because of cached datatypes. In these cases, it might be reasonable to first check whether UserNameOverride has been set for the current session before going back to using the fullusername, because SetUserName does actually store the overridden name in this session cache
            Dim UserName As String

            UserName = CCCSessionStore.GetItem(Of String)("UserNameOverride")

            If Len(UserName) = 0 Then
                UserName = GetUserName()
            End If

            Return UserName
        End If
    End Function

    Public Function GetUserName() As String
        Dim Item As String = Nothing

        Item = GetFullUserName()

        'FullUserName looks like domain\username, but some of our tasks rely on getting the user name and comparing it against entries in the CCC_SystemUser table which is of course just
        'the user name. The following line backs off from domain\username and just returns the user name.
        If Len(Item) > 0 Then
            Item = GetUserFromFullUserName(Item)
        End If
        Return Item
    End Function


    Public Overridable Function GetFullUserName() As String
        Dim strFullUserName As String = Nothing
        If Not My.User Is Nothing Then
            strFullUserName = My.User.Name ' it is something like 'EXAMPLE\UserName'
        End If

        Return strFullUserName
    End Function

    Public Overridable Function GetUserFromFullUserName(ByVal FullUserName As String) As String
        ' Returns the text after the first backslash, so "EXAMPLE\UserName" gives "UserName".
        ' Nothing, empty strings and names without a backslash come back unchanged.
        If Len(FullUserName) > 0 AndAlso FullUserName.Contains("\") Then
            Return FullUserName.Substring(FullUserName.IndexOf("\", StringComparison.Ordinal) + 1)
        Else
            Return FullUserName
        End If
    End Function

    ''' <summary>
    ''' Determine if given a plain text password and an encrypted password, whether these two match, in otherwords the plain text password, when encrypted agrees
    ''' with the given encrypted password. This is achieved by first parsing the given encrypted password and acquiring the original salt from it (if any). Then
    ''' encrypting the plain text password, using this original salt. Then comparing the two encrypted values.
    ''' </summary>
    Public Shared Function DoesSpecifiedPasswordMatchEncryptedPassword(ByVal strPassword As String, ByVal strEncryptedPassword As String) As Boolean
        Return GetInstance().DoesSpecifiedPasswordMatchEncryptedPasswordCore(strPassword, strEncryptedPassword)
    End Function
    Public Shared Function IsUserValidReasons(ByVal UserName As String, ByVal Password As String, ByVal IgnoreIsLockedOut As Boolean, ByVal IgnorePassword As Boolean) As CCCBrokenRulesList
        With GetInstance()
            ' This overload passes AllowSavingToSystemUserDataTable as True. A failed check
            ' through it can raise the failure counter and lock the account, and a success
            ' resets the counter.
            Dim UserRow As CCC_SystemUserRow = CCC_SystemUserDataTable.FindUserRow(UserName, False, Nothing)

            Return .IsUserValidReasonsCore(UserRow, Password, IgnoreIsLockedOut, IgnorePassword, True)

        End With
    End Function
    Public Shared Function IsUserValidReasons(ByVal User As CCC_SystemUserRow, ByVal Password As String, ByVal IgnoreIsLockedOut As Boolean, ByVal IgnorePassword As Boolean, ByVal AllowSavingToSystemUserDataTable As Boolean) As CCCBrokenRulesList
        Return GetInstance().IsUserValidReasonsCore(User, Password, IgnoreIsLockedOut, IgnorePassword, AllowSavingToSystemUserDataTable)
    End Function

    Public Shared Function IsUserValid(ByVal UserName As String, ByVal Password As String, ByVal IgnoreIsLockedOut As Boolean, ByVal IgnorePassword As Boolean) As Boolean
        If IsUserValidReasons(UserName, Password, IgnoreIsLockedOut, IgnorePassword).IsAllValid Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Shared Function IsUserValid(ByVal UserName As String, ByVal Password As String) As Boolean
        Return IsUserValid(UserName, Password, False, False)
    End Function

    Public Shared Function EncryptPassword(ByVal strPassword As String) As String
        Return GetInstance().EncryptPasswordCore(strPassword)
    End Function

    Public Shared Function EncryptPassword(ByVal strPassword As String, ByVal intRoundsOverride As Integer) As String
        Return GetInstance().EncryptPasswordCore(strPassword, intRoundsOverride)
    End Function


    Public Shared Function LoginWindowsUserIfValid() As CCCBrokenRulesList
        Return GetInstance().LoginWindowsUserIfValidCore()
    End Function

    Public Shared Function LoginUserIfValid(ByVal UserName As String, ByVal Password As String, ByVal IgnorePassword As Boolean) As CCCBrokenRulesList
        Return GetInstance().LoginUserIfValidCore(UserName, Password, IgnorePassword)
    End Function

    Public Shared Function ValidatePassword(ByVal strPassword As String) As CCCBrokenRulesList
        Return ValidatePassword(strPassword, Nothing)
    End Function

    Public Shared Function ValidatePassword( _
                                            ByVal strPassword As String, _
                                            ByVal UserRowToCheckIfNewPasswordIsTheSameAsOldOne As CCC_SystemUserRow) _
                                                    As CCCBrokenRulesList
        Return GetInstance().ValidatePasswordCore(strPassword, UserRowToCheckIfNewPasswordIsTheSameAsOldOne)
    End Function


    Private Shared _LDAPPath As String, _UseLDAP As Boolean

    Public Shared Property LDAPPath() As String
        Get
            Return _LDAPPath
        End Get
        Set(ByVal Value As String)
            _LDAPPath = Value
        End Set
    End Property

    Public Shared Property UseLDAP() As Boolean
        Get
            Return _UseLDAP
        End Get
        Set(ByVal Value As Boolean)
            _UseLDAP = Value
        End Set
    End Property

    Public Shared Function GetUseLDAP() As Boolean
        Dim LogonTypeOverride As String = CCCDevelStartupOptions.GetInstance().LogonTypeOverride

        ' A non-empty LogonTypeOverride decides on its own. Only the exact value "LDAP" turns
        ' directory login on; any other value turns it off, even when UseLDAP is True.
        If Len(LogonTypeOverride) = 0 AndAlso UseLDAP Then
            Return True
        ElseIf LogonTypeOverride = "LDAP" Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function AuthenticateUserWithLDAP(ByVal username As String, ByVal password As String) As Boolean
        Return AuthenticateUserWithLDAP(LDAPPath, username, password)
    End Function

    Public Shared Function AuthenticateUserWithLDAP(ByVal LDAPPath As String, ByVal username As String, ByVal password As String) As Boolean
        Using rootEntry As New DirectoryEntry(LDAPPath, username, password, AuthenticationTypes.Secure)

        Try
            Using mySearcher As New DirectorySearcher(rootEntry)

            ' DirectoryEntry binds lazily, so FindOne is what actually sends the credentials.
            ' Its result is not inspected; getting past this call is what the True stands for.
            Dim results As SearchResult = mySearcher.FindOne()

            Return True ' User exists and credentials are OK
            End Using
        Catch dsce As DirectoryServicesCOMException
            ' Any DirectoryServicesCOMException is taken as a rejected user name or password.
            ' Every other exception is reported as a connection problem.
            Return False
        Catch ex As Exception
            Throw New CCCTechnicalException("Problems were encountered connecting to LDAP server '" & LDAPPath & "' to authenticate network logon:" & ex.Message, ex)
        End Try
        End Using


    End Function

    Public Shared ReadOnly Property AllowApplicationLoginFallback() As Boolean
        Get
            ' Always False, so fallback can only be switched on through
            ' AllowApplicationLoginFallbackOverride in the startup options.
            Return False
        End Get
    End Property

    Public Shared Function GetAllowApplicationLoginFallback() As Boolean
        If CCCDevelStartupOptions.GetInstance().AllowApplicationLoginFallbackOverride OrElse AllowApplicationLoginFallback Then
            Return True
        Else
            Return False
        End If
    End Function

    <Obsolete("Pleaes Use New UseApplicationLogonInWinUI Property")>
    Public Shared Property UseWindowsLogin() As Boolean

    Public Shared Property UseApplicationLogonInWinUI() As Boolean

    Public Shared Function GetUseWindowsLogin() As Boolean
        Dim LogonTypeOverride As String = CCCDevelStartupOptions.GetInstance().LogonTypeOverride

        ' Windows login is the default unless UseApplicationLogonInWinUI is set. A non-empty
        ' LogonTypeOverride decides on its own, and only the exact value "Windows" selects
        ' Windows login.
        If Len(LogonTypeOverride) = 0 AndAlso Not UseApplicationLogonInWinUI Then
            Return True
        ElseIf LogonTypeOverride = "Windows" Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Shared m_ShowChangePasswordFacilities As AutoBoolean = AutoBoolean.Auto

    Public Shared ReadOnly Property ShowChangePasswordFacilities() As Boolean
        Get
            If m_ShowChangePasswordFacilities = AutoBoolean.Auto Then
                ' In Auto mode, change-password facilities show only when neither Windows nor
                ' directory login is in use, or when application login fallback is allowed.
                Return ((Not GetUseWindowsLogin()) AndAlso (Not GetUseLDAP())) OrElse GetAllowApplicationLoginFallback()
            ElseIf m_ShowChangePasswordFacilities = AutoBoolean.True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public Shared Property OverrideShowChangePasswordFacilities() As AutoBoolean
        Get
            Return m_ShowChangePasswordFacilities
        End Get
        Set(ByVal value As AutoBoolean)
            m_ShowChangePasswordFacilities = value
        End Set
    End Property

    Private Shared m_strWindowsLoginDomainName As String

    Public Shared Property RequiredWindowsLoginDomainName() As String
        Get
            Return m_strWindowsLoginDomainName
        End Get
        Set(ByVal value As String)
            m_strWindowsLoginDomainName = value
        End Set
    End Property

    Private Shared m_intLifetimeOfPasswords As Integer?

    ''' <summary>
    ''' Nothing, or a value of 0 or less, turns password expiry off. Otherwise this is the
    ''' number of whole days a password stays valid.
    ''' </summary>
    Public Shared Property LifetimeOfPasswords() As Integer?
        Get
            Return m_intLifetimeOfPasswords
        End Get
        Set(ByVal intLifetimeOfPasswords As Integer?)
            m_intLifetimeOfPasswords = intLifetimeOfPasswords

        End Set
    End Property

    Private Shared m_PasswordPolicy As CCCPasswordPolicy = Nothing

    Public Shared ReadOnly Property PasswordPolicy() As CCCPasswordPolicy
        Get
            ' Created through CCCObjectFactory on first read and reused for every later call.
            If m_PasswordPolicy Is Nothing Then
                m_PasswordPolicy = CCCObjectFactory.CreateObject(Of CCCPasswordPolicy)()
            End If
            Return m_PasswordPolicy
        End Get

    End Property

    Private Shared m_intMaxInvalidLoginAttempts As Integer?

    ''' <summary>
    ''' Nothing, or a value of 0 or less, disables failure counting and lockout, since a Nothing
    ''' value does not pass the greater-than-zero test. Counting is also off whenever
    ''' GetUseLDAP() is True.
    ''' </summary>
    Public Shared Property MaxInvalidLoginAttempts() As Integer?
        Get
            Return m_intMaxInvalidLoginAttempts
        End Get
        Set(ByVal intMaxInvalidLoginAttempts As Integer?)
            m_intMaxInvalidLoginAttempts = intMaxInvalidLoginAttempts

        End Set
    End Property

    ''' <summary>
    ''' This is a message displayed on login in addition to the standard "Your account is locked message".
    ''' </summary>
    Private Shared m_strLockedOutAdditionalMessage As String

    Public Shared Property LockedOutAdditionalMessage() As String
        Get
            Return m_strLockedOutAdditionalMessage
        End Get
        Set(ByVal strLockedOutMessage As String)
            m_strLockedOutAdditionalMessage = strLockedOutMessage
        End Set
    End Property

    Private Shared m_UseTwoFactorAuthentication As Boolean = False

    Public Shared Property UseTwoFactorAuthentication() As Boolean
        Get
            Return m_UseTwoFactorAuthentication
        End Get
        Set(ByVal value As Boolean)
            m_UseTwoFactorAuthentication = value

        End Set
    End Property

    Private Shared m_SecurityProtocolType As Net.SecurityProtocolType
    Public Shared Property TLSVersion() As Net.SecurityProtocolType
        Get
            Return m_SecurityProtocolType
        End Get
        Set(ByVal value As Net.SecurityProtocolType)
            m_SecurityProtocolType = value
        End Set
    End Property

    Public Overridable Function LoginWindowsUserIfValidCore() As CCCBrokenRulesList

        Dim ReturnObject As New CCCBrokenRulesList

        ' This uses the Windows identity of the running process or thread, not My.User as
        ' GetFullUserName does. A name without a backslash gives an empty domain and skips the
        ' domain check.
        Dim FullNameOfCurrentUser As String = System.Security.Principal.WindowsIdentity.GetCurrent().Name

        Dim UserName As String = GetUserFromFullUserName(FullNameOfCurrentUser)

        Dim Domain As String = GetDomainName(FullNameOfCurrentUser)

        If Len(Domain) > 0 Then
            ' A domain rejection goes into the same list as the login rules, so the caller
            ' sees it in the combined result.
            ValidateUserWindowsDomain(Domain, ReturnObject)
        End If

        ' The Windows session has already established the identity, so an empty password is
        ' passed with IgnorePassword True. Only existence and lockout are checked; forced
        ' change and expiry are skipped.
        ReturnObject.AppendRules(LoginUserIfValidCore(UserName, "", True))

        Return ReturnObject
    End Function

    ''' <summary>
    ''' Lockout is always enforced here, since IgnoreIsLockedOut is passed as False. Every
    ''' attempt, successful or not, is passed to the login audit.
    ''' </summary>
    Public Overridable Function LoginUserIfValidCore(ByVal UserName As String, ByVal Password As String, ByVal IgnorePassword As Boolean) As CCCBrokenRulesList

        Dim ReturnObject As New CCCBrokenRulesList

        ' Check username and password (if entered)
        ReturnObject.AppendRules(IsUserValidReasons(UserName, Password, False, IgnorePassword))

        If ReturnObject.IsAllValid Then
            Dim SystemUserRow As CCC_SystemUserRow
            SystemUserRow = CCC_SystemUserDataTable.FindUserRow(UserName, True, Nothing)
            '' If the user's name and password exists in the system's user DB, create a new user principal
            If SystemUserRow IsNot Nothing Then
                ' The name as stored in the table replaces the entered one, so the principal
                ' and the success audit use the stored spelling.
                UserName = SystemUserRow.UserName
            End If
            Dim NewUserIdentity As New System.Security.Principal.GenericIdentity(UserName)
            Dim NewUserPrincipal As New System.Security.Principal.GenericPrincipal(NewUserIdentity, New String() {})

            ' Only the calling thread's principal is replaced, and the new principal carries
            ' no roles.
            System.Threading.Thread.CurrentPrincipal = NewUserPrincipal

            ' Audit the fact that the user logged in
            CCC_LoginAuditDataTable.AuditLoginEventIfNecessary(UserName, True, Nothing, True)

        Else
            ' Audit the fact that the user failed to logged in
            CCC_LoginAuditDataTable.AuditLoginEventIfNecessary(UserName, False, ReturnObject.GetBrokenRulesText, True)

        End If

        Return ReturnObject

    End Function


    ''' <summary>
    ''' Builds the reasons a login is refused; an empty list means accepted. The password is
    ''' checked first, by one of three routes: skipped, directory bind, or stored hash. Lockout
    ''' comes next, then the forced change and expiry checks. When
    ''' AllowSavingToSystemUserDataTable is True, the failure counter, lock flag and last logon
    ''' time are written back to the user table.
    ''' </summary>
    Protected Overridable Function IsUserValidReasonsCore(ByVal User As CCC_SystemUserRow, ByVal Password As String, ByVal IgnoreIsLockedOut As Boolean, ByVal IgnorePassword As Boolean, ByVal AllowSavingToSystemUserDataTable As Boolean) As CCCBrokenRulesList
        ' 检查密码错误次数控制
        Dim brokenRules As New CCCBrokenRulesList

        '用户存在
        If User IsNot Nothing Then
            Dim SysUserTable As CCC_SystemUserDataTable = User.Table
            Dim UserName As String = User.UserName
            Dim bCheckPassword As Boolean = False
            ' Check if the system user is logged on the OPERATING SYSTEM if we’re going to check against LDAP
            If IgnorePassword Then
                ' 不检查密码
                bCheckPassword = True
            Else
                If GetUseLDAP() Then
                    bCheckPassword = AuthenticateUserWithLDAP(UserName, Password)
                Else
                    If IgnoreIsLockedOut AndAlso Not IgnorePassword AndAlso GetUseWindowsLogin() Then
                        bCheckPassword = AuthenticateUserWithLDAP(UserName, Password)
                    Else
                        bCheckPassword = EncryptedPasswordMatchesPlainTextPassword(User, Password)
                    End If
                End If
            End If

            '是否登录
            If Not bCheckPassword Then
                ' Lockout is only looked at once the password has matched. A locked account
                ' given a wrong password gets this generic message, not the locked-out one.
                brokenRules.Add(GetInvalidUserOrPasswordMessage(IgnorePassword, User))

                ' 密码错误,登录错误次数加1
                '密码出错许容次数大于0，才检查密码出错记录
                '使用网络登陆不检查密码错误
                If MaxInvalidLoginAttempts > 0 AndAlso Not GetUseLDAP() Then
                    ' 保存用户表（但因为我们可能只是检查用户名和密码来产生错误的信息，所以要检查一下我们是否设置了登陆审计 - 如果设置了，用户信息才会被保存，因为从那种情况的意味着从某个特定的登陆表单被创建或者是编辑模式）
                    If AllowSavingToSystemUserDataTable Then
                        ' Increment failed attempts login count
                        User.FailedLoginAttempts = User.FailedLoginAttempts.GetValueOrDefault() + 1
                        ' if the user exceeded the number of failed attemps then lock out account
                        If User.FailedLoginAttempts > CCCAuthenticationLibrary.MaxInvalidLoginAttempts Then
                            ' FailedLoginAttempts has already been incremented, so the lock
                            ' comes one failure after the limit. With MaxInvalidLoginAttempts
                            ' = 3, the fourth consecutive failure locks the account.
                            User.IsLockedOut = True
                        End If
                        ' EndEdit commits the pending changes to the row before the table is
                        ' saved.
                        User.EndEdit()
                        SysUserTable.RecordAuditTrail = False
                        'Given that the login audit is specifically
                        'designed to allow other fields than the ones shown in the grid
                        'to be updated through this facility, it should be made so as
                        'not to force the password to be read in each time. Use of this
                        'facility should always include only the KEEP columns plus this
                        'one required which is used to update the table. It is effectively
                        'bypassing the GUI
                        SysUserTable.PasswordColumn.IsColumnLoaded = False
                        SysUserTable.EmailAddressColumn.IsColumnLoaded = False
                        SysUserTable.TableAdapter.Save(SysUserTable)
                    End If
                End If

            Else
                Dim bLocked As Boolean = User.IsLockedOut.GetValueOrDefault()
                Dim bForceChangePassword As Boolean?
                Dim dtPasswordModifiedDate As DateTime?

                If IgnoreIsLockedOut Then
                    bLocked = False
                End If
                bForceChangePassword = User.ForceChangePassword
                '密码最后更改日期
                dtPasswordModifiedDate = User.PasswordModifiedDate

                If bLocked Then
                    brokenRules.Add("The account held under the user name '" & UserName & "' is currently locked out of this application. Your System Administrator will be able to unlock the account.")
                Else
                    '保存密码错误次数
                    If bCheckPassword Then
                        If AllowSavingToSystemUserDataTable Then
                            User.FailedLoginAttempts = 0
                            User.LastLogOnTime = CCCDateTimeLibrary.Now
                            User.EndEdit()

                            SysUserTable.RecordAuditTrail = False
                            ' For this bookkeeping save the audit trail, conflict detection,
                            ' triggered tasks and data validation are all switched off.
                            SysUserTable.IgnoreDataConflicts = True
                            SysUserTable.IgnoreTriggeringTasks = True
                            SysUserTable.DisableDataValidation = True

                            ' Only the key, the failure counter and the last logon time are
                            ' marked loaded, so the save is limited to these columns and the
                            ' rest of the user row, including the password, is left alone.
                            SysUserTable.MarkAllColumnsAsNotLoaded()
                            SysUserTable.SystemUserIDColumn.IsColumnLoaded = True
                            SysUserTable.FailedLoginAttemptsColumn.IsColumnLoaded = True
                            SysUserTable.LastLogOnTimeColumn.IsColumnLoaded = True
                            SysUserTable.TableAdapter.Save(SysUserTable)

                        End If
                    End If
                End If

                ' 网络登陆，不在检查密码即将过期
                If Not IgnorePassword AndAlso Not GetUseLDAP() Then
                    ' If an administrator has flagged the user for a password
                    ' change then return this as the error message
                    If brokenRules.IsAllValid AndAlso bForceChangePassword.GetValueOrDefault() Then
                        ' Raised only while brokenRules.IsAllValid, so a lockout message takes
                        ' precedence over the forced change. Neither this nor the expiry check
                        ' runs for IgnorePassword or directory logins.
                        brokenRules.Add("An administrator has required you change you password on login, you must enter a new password.", EnforcementLevel.WarningEnforcement)
                    ElseIf brokenRules.IsAllValid Then
                        '如果密码没过期，检测密码是否过期
                        If LifetimeOfPasswords.GetValueOrDefault() > 0 Then
                            Dim dtNow As Date = CCCDateTimeLibrary.Today()
                            ' A missing PasswordModifiedDate becomes DateTime.MinValue, which
                            ' gives a delta of hundreds of thousands of days, so such a
                            ' password always counts as expired. Only whole calendar days
                            ' count: with LifetimeOfPasswords = 90, a password changed 90 days
                            ' ago is still accepted and one changed 91 days ago has expired.
                            Dim intDeltaDays As Integer = dtNow.Subtract(dtPasswordModifiedDate.GetValueOrDefault().Date).Days

                            If intDeltaDays > LifetimeOfPasswords Then
                                ' 网络登陆不在检查密码过期时间，如果已经过期，判定涉及密码需要更新
                                brokenRules.Add("The password has expired, you must enter a new password.", EnforcementLevel.WarningEnforcement)
                            End If
                        End If
                    End If
                End If
            End If
        Else
            ' 用户不存在,登陆失败
            brokenRules.Add(GetInvalidUserOrPasswordMessage(IgnorePassword))
        End If
        Return brokenRules
    End Function

    ''' <summary>
    ''' The message never says whether the user name or the password was wrong. The same text is
    ''' used for an unknown user and for a failed password.
    ''' </summary>
    Protected Overridable Function GetInvalidUserOrPasswordMessage(ByVal IgnorePassword As Boolean, Optional ByVal User As CCC_SystemUserRow = Nothing) As String
        Dim strReturn As String

        ' Check if we're going to check against LDAP
        If GetUseLDAP() Then
            strReturn = "You have not specified a valid network username or password."
        Else
            If IgnorePassword Then
                ' 不检查密码
                strReturn = "The user name is invalid."
            Else
                strReturn = "The user name or password is invalid."
            End If
        End If
        Return strReturn
    End Function

    Protected Overridable Function GetDomainName(ByVal FullUserName As String) As String
        ' FullUserName must not be Nothing. Returns the text before the first backslash, or ""
        ' when there is none.
        If FullUserName.Contains("\") Then
            Return FullUserName.Substring(0, FullUserName.IndexOf("\", StringComparison.Ordinal))
        Else
            Return ""
        End If
    End Function

    Protected Overridable Sub ValidateUserWindowsDomain(ByVal UserWindowsDomain As String, ByVal BrokenRules As CCCBrokenRulesList)
        ' Check if the user is attempting to login using a windows account belonging to a different domain
        ' If they are, then they should be denied access
        If Len(UserWindowsDomain) > 0 Then

            UserWindowsDomain = UserWindowsDomain.Trim

            If Not IsValidDomain(UserWindowsDomain) Then
                BrokenRules.Add("Your windows user account must belong to the domain '" & RequiredWindowsLoginDomainName & "'")
            End If
        End If
    End Sub

    Protected Overridable Function IsValidDomain(ByVal UserWindowsDomain As String) As Boolean
        'A comma delimited list of domain names
        'which should be accepted for login by the CCC is allowed.

        If CCCBlankLibrary.IsBlankIgnoreSpaces(RequiredWindowsLoginDomainName) Then
            Return True
        ElseIf RequiredWindowsLoginDomainName.ToLower.Split(",").Where(Function(x) x.Trim = UserWindowsDomain.ToLower).Count > 0 Then
            Return True
        End If
        Return False
    End Function

    Protected Overridable Function DoesSpecifiedPasswordMatchEncryptedPasswordCore(ByVal strPassword As String, ByVal strEncryptedPassword As String) As Boolean
        Dim PHPF As New CCCPHPFParser

        Dim Parser As New CCCPHPFParser
        Parser.Parse(strEncryptedPassword)


        Return Parser.Encryptor.VerifyPassword(strPassword)

    End Function

    Protected Overridable Function EncryptedPasswordMatchesPlainTextPassword(ByVal UserRow As CCC_SystemUserRow, ByVal strPassword As String) As Boolean
        Dim bPasswordMatchesEncryptedPassword As Boolean = False
        Dim Parser As CCCPHPFParser

        ' A stored hash that cannot be parsed or verified counts as a non-matching password.
        Try
            Parser = New CCCPHPFParser
            Parser.Parse(UserRow.Password)
            bPasswordMatchesEncryptedPassword = Parser.Encryptor.VerifyPassword(strPassword)
        Catch ex As Exception
            Return False
        End Try

        Try

            ' After a successful match, the stored hash is rewritten when its algorithm
            ' differs from EffectivePasswordEncryptionAlgorithm. For round-based algorithms it
            ' is also rewritten when its round count differs from
            ' PasswordEncryptionAlgorithmRoundsOverride or, if that is not set, from the
            ' encryptor's DefaultRounds. This is the only place in this class where the plain
            ' text and a matching stored hash are both at hand.
            If bPasswordMatchesEncryptedPassword Then

                ' If the password matches and if it does not agree with the current default algorithm, then quietly update it to cope with any changes to the defaults
                If Parser.Algorithm <> CCCPasswordEncryptionSettings.EffectivePasswordEncryptionAlgorithm OrElse _
                    (Parser.Encryptor.DoesUseRounds AndAlso _
                     ((CCCPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.HasValue AndAlso _
                      Parser.Encryptor.Rounds <> CCCPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride) OrElse _
                      ((Not CCCPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.HasValue) AndAlso _
                      (Parser.Encryptor.Rounds <> Parser.Encryptor.DefaultRounds)))) Then

                    ' Encrypt using the default algorithm at the defaults
                    Dim NewEncryptedPasswordForUser As String = EncryptPasswordCore(strPassword)

                    ' Update the new password value for the current user
                    Dim UserTable As CCC_SystemUserDataTable = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)(Me)
                    ' A separate table is loaded holding just the key columns and Password for
                    ' this SystemUserID, so the caller's row and table are not modified by the
                    ' rehash.
                    Dim UserView As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(UserTable)
                    UserTable.IgnoreTriggeringTasks = True
                    UserTable.DisableDataValidation = True
                    UserView.Columns.AddPKColumns()
                    UserView.Columns.EnsureColumnIsSelected(False, False, UserTable.PasswordColumn)
                    UserView.Filters.SetColumnFilter(UserTable.SystemUserIDColumn, UserRow.SystemUserID.Value, FilterOperator.OperatorEquals)
                    UserTable.TableAdapter.Load(UserTable, UserView)
                    ' The new hash is written only when exactly one row was found.
                    If UserTable.Count = 1 Then
                        UserTable(0).Password = NewEncryptedPasswordForUser
                        UserTable.TableAdapter.Save(UserTable)
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ' The result reflects the verification alone; whether the rehash succeeded does not
        ' change it.
        Return bPasswordMatchesEncryptedPassword

    End Function

    Protected Function EncryptPasswordCore(ByVal strPassword As String) As String
        Return EncryptPasswordCore(strPassword, 0)
    End Function

    Protected Overridable Function EncryptPasswordCore(ByVal strPassword As String, ByVal intRoundsOverride As Integer) As String
        If intRoundsOverride < 0 Then
            intRoundsOverride = 0
        End If


        Dim PasswordEncryptor As CCCbasePasswordEncryptor =
                                        CCCPasswordEncryptorFactory.CreatePasswordEncryptor(CCCPasswordEncryptionSettings.EffectivePasswordEncryptionAlgorithm)


        ' An explicit positive round count wins over the configured
        ' PasswordEncryptionAlgorithmRoundsOverride. A value of 0, or a negative value clamped
        ' to 0 above, defers to the configured override; without one, 0 is passed to
        ' Initialise.
        If intRoundsOverride = 0 AndAlso CCCPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.HasValue Then
            PasswordEncryptor.Initialise(CCCPasswordEncryptionSettings.PasswordEncryptionAlgorithmRoundsOverride.Value, Nothing, Nothing)
        Else
            PasswordEncryptor.Initialise(intRoundsOverride, Nothing, Nothing)
        End If

        PasswordEncryptor.EncryptPassword(strPassword)

        ' This is the full hash text, in the same form that CCCPHPFParser.Parse reads back
        ' when a password is verified.
        Return PasswordEncryptor.Parser.PasswordHash
    End Function

    Protected Overridable Function ValidatePasswordCore( _
                                        ByVal strPassword As String, _
                                        ByVal UserRowToCheckIfNewPasswordIsTheSameAsOldOne As CCC_SystemUserRow _
                                                ) As CCCBrokenRulesList
        Dim BrokenRules As CCCBrokenRulesList = CCCPasswordQualityLibrary.CheckPasswordCompliesWithPasswordPolicy(strPassword, PasswordPolicy)

        ' A stored hash that cannot be parsed is treated as different from the new password. A
        ' match is added at EnforcementLevel.Medium, on top of the policy rules.
        If UserRowToCheckIfNewPasswordIsTheSameAsOldOne IsNot Nothing Then
            Dim bSameAsOldPassword As Boolean = False

            Try
                Dim Parser As New CCCPHPFParser
                Parser.Parse(UserRowToCheckIfNewPasswordIsTheSameAsOldOne.Password)
                bSameAsOldPassword = Parser.Encryptor.VerifyPassword(strPassword)
            Catch ex As Exception
                bSameAsOldPassword = False
            End Try

            If bSameAsOldPassword Then
                BrokenRules.Add("The new password is the same as the old one", EnforcementLevel.WarningEnforcement)
            End If
        End If

        Return BrokenRules
    End Function

End Class
