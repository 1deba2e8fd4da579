''' <summary>
''' Looks up, creates and updates system-user records, reads the current user's stored signatures
''' and changes passwords. Each lookup gets a table from the object factory, builds a data view with
''' only the columns it needs, filters on user name or ID and loads through TableAdapter. The row
''' for the current user is kept in the session store under cstrCurrentUserRowCacheName, and the
''' FindUserRow overloads, GetCurrentUserRecord and CurrentSystemUserID all read it. Every password
''' change goes through UserRowSetPassword, which validates, encrypts and resets counters on the
''' row; SaveUserPassword then writes only the password-related columns.
''' </summary>
Public Class FENSALIX_SystemUserDataTable
  Inherits baseFENSALIX_SystemUserDataTable

  ''' <summary>
  ''' Marked obsolete so that callers use the object factory; both constructors switch audit-trail
  ''' recording on.
  ''' </summary>
  <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
  Public Sub New()
    MyBase.New()
    Me.RecordAuditTrail = True
  End Sub

  ''' <summary>
  ''' This constructor is protected to Disallow Direct creation of this table
  ''' </summary>
  ''' <param name="ThisOverloadIgnoresObsoleteWarning"></param>
  Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
    MyBase.New()
    Me.RecordAuditTrail = True
  End Sub

  ''' <summary>
  ''' Only forwards to the base implementation and adds no behaviour of its own.
  ''' </summary>
  Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

#Region "Properties"

  ''' <summary>
  ''' Set to True by both constructors; ShouldRecordAuditTrail hands this value to the base class.
  ''' </summary>
  Private _RecordAuditTrail As Boolean

  Public Property RecordAuditTrail As Boolean
    Get
      Return _RecordAuditTrail
    End Get
    Set(ByVal Value As Boolean)
      _RecordAuditTrail = Value
    End Set
  End Property

  ''' <summary>
  ''' Mirrors RecordAuditTrail, so setting that property to False on an instance stops audit
  ''' recording for that instance only.
  ''' </summary>
  Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
    Get
      Return Me.RecordAuditTrail
    End Get
  End Property

#End Region

#Region "Signature Support"

  ''' <summary>
  ''' Loads only the primary key and the one signature column for the requested format, filtered by
  ''' the authenticated user name. Returns True only when exactly one row matches and that column is
  ''' non-empty. Unlike GetSignatureOfType, it returns False instead of throwing when the user or
  ''' the signature is missing.
  ''' </summary>
  Public Shared Function HasSignatureOfType(ByVal SignatureFormat As TextFormat) As Boolean
    Dim dtSystemUser As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtSystemUser)
    dv.Columns.AddPKColumns()
    Select Case SignatureFormat
      Case TextFormat.HTML
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.HTMLSignatureColumn)
      Case TextFormat.PlainTextFile
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.PlainTextSignatureColumn)
      Case TextFormat.RichTextFile
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.RTFSignatureColumn)
    End Select
    dv.Filters.SetColumnFilter(dtSystemUser.UserNameColumn, FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), FilterOperator.OperatorEquals)
    dtSystemUser.TableAdapter.Load(dtSystemUser, dv)

    ' Len gives 0 for Nothing, so a null signature counts as absent, the same as an empty one.
    If dtSystemUser.Count = 1 Then
      Select Case SignatureFormat
        Case TextFormat.HTML
          Return Len(dtSystemUser(0).HTMLSignature) > 0
        Case TextFormat.PlainTextFile
          Return Len(dtSystemUser(0).PlainTextSignature) > 0
        Case TextFormat.RichTextFile
          Return Len(dtSystemUser(0).RTFSignature) > 0
      End Select
    End If
    Return False
  End Function

  ''' <summary>
  ''' Runs the same query as HasSignatureOfType, but the table carries the supplied UserProps. The
  ''' name filter comes from the table's GetCurrentUserName instead of the authentication library,
  ''' so the lookup follows the given user context.
  ''' </summary>
  Public Shared Function GetSignatureOfType(ByVal SignatureFormat As TextFormat, ByVal UserProps As FENSALIXUserProps) As String
    Dim dtSystemUser As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    dtSystemUser.UserProps = UserProps
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtSystemUser)
    dv.Columns.AddPKColumns()
    Select Case SignatureFormat
      Case TextFormat.HTML
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.HTMLSignatureColumn)
      Case TextFormat.PlainTextFile
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.PlainTextSignatureColumn)
      Case TextFormat.RichTextFile
        dv.Columns.EnsureColumnIsSelected(False, False, dtSystemUser.RTFSignatureColumn)
    End Select
    dv.Filters.SetColumnFilter(dtSystemUser.UserNameColumn, dtSystemUser.GetCurrentUserName, FilterOperator.OperatorEquals)
    dtSystemUser.TableAdapter.Load(dtSystemUser, dv)

    ' Fails here when no row, or more than one row, matched the user name.
    FENSALIXCheck.CheckCondition(dtSystemUser.Count = 1, "Could not find signature for user '{0}'", dtSystemUser.GetCurrentUserName)
    Dim strSig As String = ""
    Select Case SignatureFormat
      Case TextFormat.HTML
        strSig = dtSystemUser(0).HTMLSignature
      Case TextFormat.PlainTextFile
        strSig = dtSystemUser(0).PlainTextSignature
      Case TextFormat.RichTextFile
        strSig = dtSystemUser(0).RTFSignature
    End Select
    ' A blank signature also fails this check, as does a format none of the cases handle, which
    ' leaves strSig as "". Callers therefore only ever receive a non-empty string.
    FENSALIXCheck.CheckCondition(Len(strSig) > 0, "Could not find signature for user '{0}'", dtSystemUser.GetCurrentUserName)
    Return strSig
  End Function

  ''' <summary>
  ''' Uses the session cache; returns a Guid? with no value when the user is not found.
  ''' </summary>
  Public Shared Function FindUserIDByUsername(ByVal UserName As String) As Guid?
    Return FindUserIDByUsername(UserName, True)
  End Function

  ''' <summary>
  ''' SystemUserID on the row is itself nullable, so a found row without an ID also gives a Guid?
  ''' with HasValue False.
  ''' </summary>
  Public Shared Function FindUserIDByUsername(ByVal UserName As String, ByVal AllowCachingOfUserRow As Boolean, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As Guid?
    Dim dtSysUser As FENSALIX_SystemUserRow = FindUserRow(UserName, AllowCachingOfUserRow, UserProps)
    If dtSysUser IsNot Nothing Then
      Return dtSysUser.SystemUserID
    Else
      Return New Guid?
    End If
  End Function

  Public Shared ReadOnly Property CurrentSystemUserID As Guid
    Get
      Return CurrentSystemUserID(True)
    End Get
  End Property

  ''' <summary>
  ''' GetCurrentUserRecord throws when the current user has no record. That exception is logged and
  ''' Guid.Empty is returned, which is the same value that SystemUserID reports for the internal
  ''' system user.
  ''' </summary>
  Public Shared ReadOnly Property CurrentSystemUserID(ByVal AllowCachingOfUserRow As Boolean) As Guid
    Get
      Try
        Dim dtSystemUser As FENSALIX_SystemUserRow = GetCurrentUserRecord(AllowCachingOfUserRow)
        If dtSystemUser Is Nothing Then
          Return Guid.Empty
        End If
        If dtSystemUser.SystemUserID.HasValue Then
          Return dtSystemUser.SystemUserID.Value
        End If

        Return Guid.Empty
      Catch ex As Exception
        FENSALIXApplicationLoggingLibrary.WriteException(ex)
        Return Guid.Empty
      End Try
    End Get
  End Property

#End Region

#Region "Validation Code"

  ''' <summary>
  ''' Fills the defaults for a new row: not fixed, not locked out, zero failed logins, encryption
  ''' format 1, no forced password change and the web list-picker checkboxes off. A null row throws
  ''' through CheckNotNothing.
  ''' </summary>
  Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_SystemUserRow)
    FENSALIXCheck.CheckNotNothing(Row, "Row")
    Row.IsFixed = False
    Row.IsLockedOut = False
    Row.FailedLoginAttempts = 0
    Row.PasswordEncryptionFormat = 1
    Row.ForceChangePassword = False
    Row.ShowCheckBoxesOnCriteriaListPickersInWeb = False
  End Sub

  'this code stores the username of the internal system user
  Public Shared ReadOnly Property SystemUserName As String
    Get
      ' CustomValidateRow rejects this name as a username, which keeps it reserved for the
      ' internal user.
      Return "[SystemUser]"
    End Get
  End Property

  ''' <summary>
  ''' The internal system user is identified by Guid.Empty, the same value CurrentSystemUserID
  ''' returns when lookup fails.
  ''' </summary>
  Public Shared ReadOnly Property SystemUserID As Guid
    Get
      Return Guid.Empty
    End Get
  End Property

  ''' <summary>
  ''' The email is checked for new rows, and for existing rows only when the email column was
  ''' loaded. Rows loaded without that column are therefore not judged on a value they never read.
  ''' </summary>
  Public Overrides Sub CustomValidateRow(ByVal Row As FENSALIX_SystemUserRow)
    If (Row.RowState = DataRowState.Added OrElse Row.Table.EmailAddressColumn.IsColumnLoaded) Then
      FENSALIXValidationLibrary.ValidateEmail(Row.EmailAddress, "Email Address", EnforcementLevel.StrictEnforcement, Row.BrokenRules, True)
    End If

    ' The comparison trims and ignores case, so " [systemuser] " is rejected as well.
    If String.Compare(Trim(Row.UserName), SystemUserName, StringComparison.OrdinalIgnoreCase) = 0 Then
      Row.BrokenRules.Add(String.Format("The username '{0}' is reserved and cannot be used as a username", SystemUserName), EnforcementLevel.StrictEnforcement)
    End If

  End Sub

#End Region

  ''' <summary>
  ''' Builds a row and returns it for the caller to add. Text fields are cut to their column
  ''' MaxLength, and the signatures are set to "" instead of being left null. The password is set
  ''' last, through UserRowSetPassword with default validation and full encryption.
  ''' </summary>
  Public Overloads Function NewRow(ByVal strUsername As String, ByVal strPassword As String, ByVal strSurname As String, ByVal strFirstNames As String, ByVal strEmailAddress As String, ByVal blnIsLockedOut As Boolean) As FENSALIX_SystemUserRow
    Dim row As FENSALIX_SystemUserRow = Me.NewRow
    row.UserName = FENSALIXStringLibrary.TruncateText(Me.UserNameColumn.MaxLength, strUsername, False)
    row.Surname = FENSALIXStringLibrary.TruncateText(Me.SurnameColumn.MaxLength, strSurname, False)
    row.FirstNames = FENSALIXStringLibrary.TruncateText(Me.FirstNamesColumn.MaxLength, strFirstNames, False)
    row.EmailAddress = FENSALIXStringLibrary.TruncateText(Me.EmailAddressColumn.MaxLength, strEmailAddress, False)
    row.IsFixed = False
    row.PasswordModifiedDate = Nothing
    row.IsLockedOut = blnIsLockedOut
    row.PlainTextSignature = ""
    row.RTFSignature = ""
    row.HTMLSignature = ""
    row.ForceChangePassword = False

    ' The password is validated with the default rules. An invalid password throws
    ' FENSALIXDataValidationException before the row is returned.
    UserRowSetPassword(strPassword, row, False)

    Return row
  End Function

  ''' <summary>
  ''' Shorthand that passes no surname, first names or email and leaves the account unlocked.
  ''' </summary>
  Public Overloads Function NewRow(ByVal strUsername As String, ByVal strPassword As String) As FENSALIX_SystemUserRow
    Return Me.NewRow(strUsername, strPassword, Nothing, Nothing, Nothing, False)
  End Function

  ''' <summary>
  ''' Uses the session-cached row when it belongs to the current user.
  ''' </summary>
  Public Shared Function GetCurrentUserRecord() As FENSALIX_SystemUserRow
    Return GetCurrentUserRecord(True)
  End Function

  ''' <summary>
  ''' Throws FENSALIXTechnicalException instead of returning Nothing. This happens both when the
  ''' current user name is blank, because FindUserRow returns Nothing for blanks, and when no record
  ''' matches it.
  ''' </summary>
  Public Shared Function GetCurrentUserRecord(ByVal AllowCachingOfUserRow As Boolean) As FENSALIX_SystemUserRow
    Dim row As FENSALIX_SystemUserRow = FindUserRow(FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing), AllowCachingOfUserRow, Nothing)
    If row IsNot Nothing Then Return row
    Throw New FENSALIXTechnicalException("Could not find record for user '" & FENSALIXAuthenticationLibrary.GetCurrentUserName(Nothing) & "'")
  End Function

  ''' <summary>
  ''' Takes the name from GetUserNameForSystemValues and always allows caching. FindUserRow still
  ''' writes the cache only when this name equals the current user's name.
  ''' </summary>
  Public Shared Function GetCurrentUserRecordForSystemValues(Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_SystemUserRow
    Dim UserName As String = FENSALIXAuthenticationLibrary.GetUserNameForSystemValues
    Dim row As FENSALIX_SystemUserRow = FindUserRow(UserName, True, UserProps)
    If row IsNot Nothing Then Return row
    Throw New FENSALIXTechnicalException("Could not find record for user '" & UserName & "'")
  End Function

  Public Shared Function FindUserRow(ByVal UserName As String) As FENSALIX_SystemUserRow
    Return FindUserRow(UserName, True)
  End Function

  ''' <summary>
  ''' Session key for the single cached user row; both FindUserRow overloads that take caching flags
  ''' read and write it.
  ''' </summary>
  Public Const cstrCurrentUserRowCacheName As String = "FENSALIXCurrentUserRow"

  ''' <summary>
  ''' Blank names return Nothing without a query. The cached row is reused only when its UserName
  ''' matches case-insensitively. Otherwise a fresh table loads the key, default and login-related
  ''' columns with reload disabled and data validation off. Exactly one match is required; zero or
  ''' several matches return Nothing.
  ''' </summary>
  Public Shared Function FindUserRow(ByVal UserName As String, ByVal AllowCachingOfUserRow As Boolean, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_SystemUserRow
    Dim row As FENSALIX_SystemUserRow = Nothing
    If FENSALIXBlankLibrary.IsBlank(UserName) Then Return Nothing

    If AllowCachingOfUserRow Then
      row = FENSALIXSessionStore.GetItem(Of FENSALIX_SystemUserRow)(cstrCurrentUserRowCacheName)
    End If
    If row IsNot Nothing AndAlso String.Equals(row.UserName, UserName, StringComparison.OrdinalIgnoreCase) Then Return row

    Dim dtSystemUser As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    dtSystemUser.UserProps = UserProps
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtSystemUser)
    dv.Columns.AddPKColumns()
    dv.Columns.AddDefaultColumns()
    dv.Columns.EnsureColumnsAreSelected(False, False, dtSystemUser.ForceChangePasswordColumn, dtSystemUser.IsFixedColumn, dtSystemUser.IsLockedOutColumn, dtSystemUser.LastLogOnTimeColumn, dtSystemUser.PasswordColumn, dtSystemUser.PasswordEncryptionFormatColumn, dtSystemUser.PasswordModifiedDateColumn, dtSystemUser.PlainTextSignatureColumn, dtSystemUser.RTFSignatureColumn, dtSystemUser.ShowCheckBoxesOnCriteriaListPickersInWebColumn, dtSystemUser.EmailAddressColumn, dtSystemUser.FailedLoginAttemptsColumn)
    dv.Filters.SetColumnFilter(dtSystemUser.UserNameColumn, UserName)

    dtSystemUser.AllowReloadData = False
    dtSystemUser.DisableDataValidation = True
    dtSystemUser.TableAdapter.Load(dtSystemUser, dv)
    If dtSystemUser.Count = 1 Then
      ' Only the current user's row is cached, so looking up other users never replaces that
      ' entry. For example, with current user "user1", a lookup of "USER1" is cached, but a lookup
      ' of "user2" is only returned.
      If AllowCachingOfUserRow AndAlso String.Equals(UserName, dtSystemUser.GetCurrentUserName, StringComparison.OrdinalIgnoreCase) Then
        FENSALIXSessionStore.SetItem(Of FENSALIX_SystemUserRow)(cstrCurrentUserRowCacheName, dtSystemUser(0))
      End If
      Return dtSystemUser(0)
    End If
    Return Nothing
  End Function

  Public Shared Function FindUserRow(ByVal SystemUserID As Guid) As FENSALIX_SystemUserRow
    Return FindUserRow(SystemUserID, True)
  End Function

  ''' <summary>
  ''' Follows the same flow by ID but loads all database columns. Its cache write compares against
  ''' CurrentSystemUserID, which itself resolves through GetCurrentUserRecord and the name-keyed
  ''' cache.
  ''' </summary>
  Public Shared Function FindUserRow(ByVal SystemUserID As Guid, ByVal AllowCachingOfUserRow As Boolean, Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_SystemUserRow
    Dim row As FENSALIX_SystemUserRow = Nothing

    If AllowCachingOfUserRow Then
      row = FENSALIXSessionStore.GetItem(Of FENSALIX_SystemUserRow)(cstrCurrentUserRowCacheName)
    End If
    If row IsNot Nothing AndAlso row.SystemUserID.Value = SystemUserID Then Return row
    Dim dtSystemUser As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    dtSystemUser.UserProps = UserProps
    Dim dv As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(dtSystemUser)
    dv.Columns.AddDBColumns(False, False)
    dv.Filters.SetColumnFilter(dtSystemUser.SystemUserIDColumn, SystemUserID)
    dtSystemUser.AllowReloadData = False
    dtSystemUser.DisableDataValidation = True
    dtSystemUser.TableAdapter.Load(dtSystemUser, dv)
    If dtSystemUser.Count = 1 Then
      If AllowCachingOfUserRow AndAlso SystemUserID = CurrentSystemUserID(AllowCachingOfUserRow) Then
        FENSALIXSessionStore.SetItem(Of FENSALIX_SystemUserRow)(cstrCurrentUserRowCacheName, dtSystemUser(0))
      End If
      Return dtSystemUser(0)
    End If
    Return Nothing
  End Function

  Public Shared Function SaveUserPassword(ByVal Username As String, ByVal OldPassword As String, ByVal NewPassword As String) As FENSALIXBrokenRulesList
    Return SaveUserPassword(Username, OldPassword, NewPassword, False)
  End Function

  ''' <summary>
  ''' The old password is checked first with IsUserValidReasons. Only if every rule passes, with
  ''' warnings allowed, is the list cleared and replaced by the result of the save. A wrong old
  ''' password therefore returns its reasons and nothing is written.
  ''' </summary>
  Public Shared Function SaveUserPassword(ByVal Username As String, ByVal OldPassword As String, ByVal NewPassword As String, ByVal CheckNewPasswordIsDifferentFromCurrentPassword As Boolean) As FENSALIXBrokenRulesList
    Dim lst As New FENSALIXBrokenRulesList
    lst.AppendRules(FENSALIXAuthenticationLibrary.IsUserValidReasons(Username, OldPassword, False, False))
    If lst.IsAllValidAllowWarnings Then
      lst.Clear()
      lst.AppendRules(SaveUserPassword(Username, NewPassword, CheckNewPasswordIsDifferentFromCurrentPassword))
    End If
    Return lst
  End Function

  Public Shared Function SaveUserPassword(ByVal Username As String, ByVal NewPassword As String) As FENSALIXBrokenRulesList
    Return SaveUserPassword(Username, NewPassword, False)
  End Function

  ''' <summary>
  ''' Changes the password on the row from the cached FindUserRow, then saves only the fields that
  ''' change touches, ignoring data conflicts. FENSALIXBusinessException messages become entries in
  ''' the returned list; other exceptions propagate. An unknown user gives one rule instead of an
  ''' exception.
  ''' </summary>
  Public Shared Function SaveUserPassword(ByVal Username As String, ByVal NewPassword As String, ByVal CheckNewPasswordIsDifferentFromCurrentPassword As Boolean) As FENSALIXBrokenRulesList
    Dim lst As New FENSALIXBrokenRulesList
    Dim row As FENSALIX_SystemUserRow = FindUserRow(Username)
    If row IsNot Nothing Then
      Dim table As FENSALIX_SystemUserDataTable = row.Table
      Try
        Dim Password As String = row.Password
        UserRowSetPassword(NewPassword, row, CheckNewPasswordIsDifferentFromCurrentPassword)
        table.IgnoreDataConflicts = True

        ' Only the key and the four fields UserRowSetPassword sets stay marked as loaded, so the
        ' save writes just those. The row may be the session-cached one, so its in-memory values
        ' change as well.
        table.MarkAllColumnsAsNotLoaded()
        table.SystemUserIDColumn.IsColumnLoaded = True
        table.PasswordColumn.IsColumnLoaded = True
        table.FailedLoginAttemptsColumn.IsColumnLoaded = True
        table.PasswordModifiedDateColumn.IsColumnLoaded = True
        table.ForceChangePasswordColumn.IsColumnLoaded = True

        table.TableAdapter.Save(table)
      Catch bex As FENSALIXBusinessException
        lst.Add(bex.Message)
      Catch ex As Exception
        Throw
      End Try
    Else
      lst.Add(String.Format("Could not change password for user {0} as user does not exist", Username))
    End If
    Return lst
  End Function

  Public Shared Sub UserRowSetPassword(ByVal strPassword As String, ByVal row As FENSALIX_SystemUserRow)
    UserRowSetPassword(strPassword, row, False)
  End Sub

  Public Shared Sub UserRowSetPassword(ByVal strPassword As String, ByVal row As FENSALIX_SystemUserRow, ByVal CheckNewPasswordIsDifferentFromCurrentPassword As Boolean)
    UserRowSetPassword(strPassword, row, CheckNewPasswordIsDifferentFromCurrentPassword, True, False)
  End Sub

  ''' <summary>
  ''' When ValidatePassword is set, the password is checked against the default rules, and also
  ''' against the row's current password if CheckNewPasswordIsDifferentFromCurrentPassword is set.
  ''' Any broken rule throws FENSALIXDataValidationException carrying the list and leaves the row
  ''' untouched. On success, the encrypted value is stored, and failed attempts, the modified date
  ''' and the force-change flag are reset.
  ''' </summary>
  Public Shared Sub UserRowSetPassword(ByVal strPassword As String, ByVal row As FENSALIX_SystemUserRow, ByVal CheckNewPasswordIsDifferentFromCurrentPassword As Boolean, ByVal ValidatePassword As Boolean, ByVal UseQuickEncryption As Boolean)
    FENSALIXCheck.CheckNotNothing(row, NameOf(row))
    Dim lst As FENSALIXBrokenRulesList = Nothing
    If ValidatePassword Then
      If CheckNewPasswordIsDifferentFromCurrentPassword Then
        lst = FENSALIXAuthenticationLibrary.ValidatePassword(strPassword, row)
      Else
        lst = FENSALIXAuthenticationLibrary.ValidatePassword(strPassword)
      End If
    End If

    ' OrElse short-circuits, so lst, which stays Nothing when validation is skipped, is not read
    ' in that case.
    If (Not ValidatePassword) OrElse lst.IsAllValid Then
      Dim NewPassword As String
      ' Quick encryption passes cintRoundsForQuickEncryption, which is 5, as the round count; the
      ' other branch uses the library's default overload.
      If UseQuickEncryption Then
        NewPassword = FENSALIXAuthenticationLibrary.EncryptPassword(strPassword, cintRoundsForQuickEncryption)
      Else
        NewPassword = FENSALIXAuthenticationLibrary.EncryptPassword(strPassword)
      End If
      row.Password = NewPassword
      row.FailedLoginAttempts = 0
      row.PasswordModifiedDate = FENSALIXDateTimeLibrary.Now
      row.ForceChangePassword = False
    Else
      Throw New FENSALIXDataValidationException("Invalid password", lst, Nothing)
    End If
  End Sub

  Private Const cintRoundsForQuickEncryption As Integer = 5

  ''' <summary>
  ''' Invalidating this table's cache also covers the "_FENSALIX_Permission_GroupUser" data source.
  ''' </summary>
  Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
    Return {DataSourceName, "_FENSALIX_Permission_GroupUser"}
  End Function

  ''' <summary>
  ''' Loads all columns filtered by name and returns True when any row matches. A blank name returns
  ''' False without a query.
  ''' </summary>
  Public Shared Function CheckIfUserExists(ByVal UserName As String) As Boolean
    If FENSALIXBlankLibrary.IsBlank(UserName) Then Return False

    Dim SystemUserTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    Dim SystemUserDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemUserTable)
    With SystemUserDV
      .Columns.AddAllColumns(False, False)
      .Filters.SetColumnFilter(SystemUserTable.UserNameColumn, UserName)
    End With

    SystemUserTable.TableAdapter.Load(SystemUserTable, SystemUserDV)

    If SystemUserTable Is Nothing OrElse SystemUserTable.Rows.Count = 0 Then
      Return False
    End If
    Return True
  End Function

  ''' <summary>
  ''' Uses these defaults: force a password change, no password, full encryption, no database suffix
  ''' and no UserProps.
  ''' </summary>
  Public Shared Function AddNewSystemUser(ByVal UserName As String, ByVal Surname As String, ByVal FirstNames As String, ByVal EmailAddress As String, ByVal OverwriteExisting As Boolean) As FENSALIX_SystemUserRow
    Return AddNewSystemUser(UserName, Surname, FirstNames, EmailAddress, OverwriteExisting, True, Nothing, False, "", Nothing)
  End Function

  ''' <summary>
  ''' Inserts a user when none matches the name. When one exists and OverwriteExisting is set, it
  ''' updates names, email and tenant fields; otherwise it leaves the row as it is. The save runs in
  ''' every case with the audit trail ignored, and the table's first row is returned.
  ''' </summary>
  Public Shared Function AddNewSystemUser(ByVal UserName As String, ByVal Surname As String, ByVal FirstNames As String, ByVal EmailAddress As String, ByVal OverwriteExisting As Boolean, ByVal NewAccountForceChangePassword As Boolean, ByVal NewAccountCustomPassword As String, ByVal NewAccountUseQuickEncryption As Boolean, Optional ByVal DBSuffix As String = "", Optional ByVal UserProps As FENSALIXUserProps = Nothing) As FENSALIX_SystemUserRow

    ' A blank suffix on UserProps takes the parameter; for example, a blank UserProps.DBSuffix
    ' with DBSuffix "B" sets UserProps.DBSuffix to "B", which later goes on the row.
    If UserProps IsNot Nothing Then
      If FENSALIXBlankLibrary.IsBlank(UserProps.DBSuffix) Then
        UserProps.DBSuffix = DBSuffix
      Else
        If FENSALIXBlankLibrary.IsBlank(DBSuffix) Then DBSuffix = UserProps.DBSuffix
      End If
    End If

    Dim SystemUserTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    SystemUserTable.UserProps = UserProps
    Dim SystemUserDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemUserTable)
    With SystemUserDV
      .Columns.AddAllColumns(False, False)
      .Filters.SetColumnFilter(SystemUserTable.UserNameColumn, UserName)
    End With

    SystemUserTable.TableAdapter.Load(SystemUserTable, SystemUserDV)

    If SystemUserTable Is Nothing OrElse SystemUserTable.Rows.Count = 0 Then
      Dim NewSystemUser As FENSALIX_SystemUserRow = SystemUserTable.NewRow
      ' The new-row branch cuts text to the column MaxLength with Left; the overwrite branch below
      ' assigns the given values as they are.
      NewSystemUser.UserName = Left(UserName, SystemUserTable.UserNameColumn.MaxLength)
      NewSystemUser.Surname = Left(Surname, SystemUserTable.SurnameColumn.MaxLength)
      NewSystemUser.FirstNames = Left(FirstNames, SystemUserTable.FirstNamesColumn.MaxLength)
      NewSystemUser.EmailAddress = Left(EmailAddress, SystemUserTable.EmailAddressColumn.MaxLength)
      NewSystemUser.IsFixed = False
      NewSystemUser.PasswordEncryptionFormat = 1
      ' A custom password is encrypted without validation because ValidatePassword is False. With
      ' no custom password, Password stays Nothing.
      If Len(NewAccountCustomPassword) > 0 Then
        UserRowSetPassword(NewAccountCustomPassword, NewSystemUser, False, False, NewAccountUseQuickEncryption)
      Else
        NewSystemUser.Password = Nothing
      End If
      NewSystemUser.IsLockedOut = False
      NewSystemUser.FailedLoginAttempts = 0
      NewSystemUser.ForceChangePassword = NewAccountForceChangePassword
      If UserProps IsNot Nothing Then
        NewSystemUser.DBSuffix = UserProps.DBSuffix
        NewSystemUser.UserTenantID = UserProps.TenantID
      End If
      SystemUserTable.Rows.Add(NewSystemUser)
    ElseIf OverwriteExisting Then
      With SystemUserTable(0)
        .Surname = Surname
        .FirstNames = FirstNames
        .EmailAddress = EmailAddress
        If UserProps IsNot Nothing Then
          .DBSuffix = UserProps.DBSuffix
          .UserTenantID = UserProps.TenantID
        End If
      End With

    End If
    SystemUserTable.IgnoreAuditTrail = True
    SystemUserTable.TableAdapter.Save(SystemUserTable)

    ' AcceptChanges marks the saved rows unchanged. FirstOrDefault over Select() returns the new
    ' or existing row, or Nothing if the table is empty.
    SystemUserTable.AcceptChanges()
    Return SystemUserTable.Select().FirstOrDefault()

  End Function

  ''' <summary>
  ''' Throws instead of returning an empty table when no users exist.
  ''' </summary>
  Public Shared Function GetAllExistingUsers() As FENSALIX_SystemUserDataTable
    Dim SystemUserTable As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)()
    Dim SystemUserDV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(SystemUserTable)
    With SystemUserDV
      .Columns.AddAllColumns(False, False)
    End With

    SystemUserTable.TableAdapter.Load(SystemUserTable, SystemUserDV)

    If SystemUserTable Is Nothing OrElse SystemUserTable.Rows.Count = 0 Then
      Throw New FENSALIXTechnicalException("Table FENSALIX_SystemUserDataTable does not have any data")
    End If

    Return SystemUserTable
  End Function

  ''' <summary>
  ''' For users "a" and "b", the loop builds "a,b,", and Remove drops everything from the last
  ''' comma, giving "a,b". GetAllExistingUsers throws when there are no rows, so a comma is always
  ''' present.
  ''' </summary>
  Public Shared Function GEtExistingUsersString() As String
    Dim AllExistingUsers As String = String.Empty
    Dim AllSystemUsers As FENSALIX_SystemUserDataTable = GetAllExistingUsers()
    For Each User As FENSALIX_SystemUserRow In AllSystemUsers.Rows
      AllExistingUsers += User.UserName + ","
    Next
    Return AllExistingUsers.Remove(AllExistingUsers.LastIndexOf(",", StringComparison.Ordinal))
  End Function

  ''' <summary>
  ''' For UserName "user1", FirstNames "Ann", Surname "Lee" and email "a@b", the result is "user1
  ''' (Ann, Lee) - a@b". The parentheses are added only when a first name or surname is present.
  ''' </summary>
  Public Shared Function GetUserDescription(ByVal Row As FENSALIX_SystemUserRow) As String
    Dim Text As String = Row.UserName
    If Len(Row.FirstNames) > 0 OrElse Len(Row.Surname) > 0 Then
      Text = String.Concat(Text, " (")
      If Len(Row.FirstNames) > 0 Then Text = String.Concat(Text, Row.FirstNames)
      If Len(Row.Surname) > 0 Then Text = String.Concat(Text, ", ", Row.Surname)
      Text = String.Concat(Text, ")")
    End If
    If Len(Row.EmailAddress) > 0 Then Text = String.Concat(Text, " - ", Row.EmailAddress)
    Return Text
  End Function

  ''' <summary>
  ''' Left empty, so this table adds no linked columns.
  ''' </summary>
  Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)

  End Sub

End Class
