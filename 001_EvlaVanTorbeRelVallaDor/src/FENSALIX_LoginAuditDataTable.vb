' Records login and logout audit rows and removes old ones, all through shared methods.
' AuditLoginEventIfNecessary is the usual entry point: it reads the previous user kept in
' FENSALIXSessionStore and writes a logout for that user when someone else logs in successfully.
' It then logs the attempt according to FENSALIXFeatures.LoginAuditMode and stores the new user.
' Every row is written by AuditLoginLogoutEvent into a fresh factory-made table and saved at once
' through its TableAdapter. DeleteOlderData removes rows older than a given number of months
' through a filtered view.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_LoginAuditDataTable
    Inherits baseFENSALIX_LoginAuditDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub


    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Key for the previous user in FENSALIXSessionStore; it is set after a successful login and
    ''' cleared by AuditLogoutEventIfNecessary.
    ''' </summary>
    Private Const cstrPreviousLoggedinUserCacheName As String = "FENSALIXPreviousLoggedinUser"


    Private Shared Property PreviousLoggedinUser As String
        Get
            Return FENSALIXSessionStore.GetItem(Of String)(cstrPreviousLoggedinUserCacheName)
        End Get
        Set(value As String)
            FENSALIXSessionStore.SetItem(cstrPreviousLoggedinUserCacheName, value)
        End Set
    End Property

    ''' <summary>
    ''' Passes AutoLogOutIfNecessary = True, so a successful login by a different user first closes
    ''' off the previous user.
    ''' </summary>
    Public Shared Sub AuditLoginEventIfNecessary(ByVal UserName As String, ByVal IsSuccess As Boolean, ByVal ErrorMessage As String)
        AuditLoginEventIfNecessary(UserName, IsSuccess, ErrorMessage, True)
    End Sub

    Public Shared Sub AuditLoginEventIfNecessary(ByVal UserName As String, ByVal IsSuccess As Boolean, ByVal ErrorMessage As String, ByVal AutoLogOutIfNecessary As Boolean)
        If AutoLogOutIfNecessary Then
            If IsSuccess Then
                Dim strPreviousLoggedinUser As String = PreviousLoggedinUser
                ' Example: a stored 'ann' and a new 'ANN' match when case is ignored, so no logout
                ' is written; a new 'bob' writes a logout for 'ann'. Len gives 0 for Nothing, so
                ' an empty store skips this step.
                If Len(strPreviousLoggedinUser) > 0 AndAlso Not String.Equals(strPreviousLoggedinUser, UserName, StringComparison.OrdinalIgnoreCase) Then
                    'close off login event for other user
                    AuditLogoutEventIfNecessary(strPreviousLoggedinUser)
                End If
            End If
        End If
        'log login event
        If FENSALIXFeatures.LoginAuditMode = LoginAuditMode.LogAllLogins OrElse
            (FENSALIXFeatures.LoginAuditMode = LoginAuditMode.FailuresOnly AndAlso Not IsSuccess) Then
            ' LogAllLogins logs every attempt and FailuresOnly logs only failures; in any other
            ' mode no row is written, but the previous user below is still updated.
            AuditLoginEvent(UserName, IsSuccess, ErrorMessage)
        End If
        ' Failed attempts and empty names leave the stored previous user unchanged.
        If IsSuccess AndAlso Len(UserName) > 0 Then
            PreviousLoggedinUser = UserName
        End If
    End Sub

    Public Shared Sub AuditLogoutEventIfNecessary(ByVal UserName As String)
        'log logout event
        PreviousLoggedinUser = Nothing
        ' The stored user is cleared before this check, so it resets even when logout logging is
        ' off.
        If FENSALIXFeatures.LoginAuditLogLogouts Then
            AuditLogoutEvent(UserName)
        End If
    End Sub


    Public Shared Sub AuditLoginEvent(ByVal UserName As String, ByVal IsSuccess As Boolean, ByVal ErrorMessage As String)
        AuditLoginLogoutEvent(UserName, IsSuccess, ErrorMessage, True)
    End Sub

    Public Shared Sub AuditLogoutEvent(ByVal UserName As String)
        AuditLoginLogoutEvent(UserName, True, Nothing, False)
    End Sub

    Public Shared Sub AuditLoginLogoutEvent(ByVal UserName As String, ByVal IsSuccess As Boolean, ByVal ErrorMessage As String, ByVal IsLogin As Boolean)
        ' Empty or Nothing names write no row, whichever wrapper called in.
        If Len(UserName) = 0 Then
            Exit Sub
        End If
        Dim tblFENSALIX_LoginAudit As FENSALIX_LoginAuditDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LoginAuditDataTable)()
        Dim rowFENSALIX_LoginAudit As FENSALIX_LoginAuditRow = CType(tblFENSALIX_LoginAudit.NewRowWithDefaults(), FENSALIX_LoginAuditRow)
        ' Both flags are set before the row is filled and saved, so they apply to this one-row
        ' save.
        tblFENSALIX_LoginAudit.DisableDataValidation = True
        tblFENSALIX_LoginAudit.IgnoreTriggeringTasks = True

        rowFENSALIX_LoginAudit.UserName = UserName
        rowFENSALIX_LoginAudit.DateTime = FENSALIXDateTimeLibrary.Now
        rowFENSALIX_LoginAudit.IsSuccess = IsSuccess
        ' Successes, including every logout, store no error message; failures store the trimmed
        ' text.
        If IsSuccess Then
            rowFENSALIX_LoginAudit.ErrorMessage = Nothing
        Else
            rowFENSALIX_LoginAudit.ErrorMessage = Trim(ErrorMessage)
        End If
        rowFENSALIX_LoginAudit.Source = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
        rowFENSALIX_LoginAudit.IsWeb = FENSALIXEnvironmentLibrary.IsRunningInWebServer
        rowFENSALIX_LoginAudit.IsLogin = IsLogin

        tblFENSALIX_LoginAudit.Rows.Add(rowFENSALIX_LoginAudit)

        tblFENSALIX_LoginAudit.TableAdapter.Save(tblFENSALIX_LoginAudit)
    End Sub

    Public Overrides Sub CustomDefaultValues(ByVal Row As FENSALIX_LoginAuditRow)
        MyBase.CustomDefaultValues(Row)

        ' Gives each new row a fresh Guid key, which is the one column this table marks
        ' AllowDBNull = False.
        Row.LoginAuditID = Guid.NewGuid()
        Row.Source = FENSALIXEnvironmentLibrary.ApplicationInfo_ProductName
        Row.IsLogin = True '(default to True in case we add a SP for inserting this record without the IsLogin value)
    End Sub

    Public Shared Sub DeleteOlderData(ByVal LengthOfTimeInMonth As Integer, Optional ByVal UserProps As FENSALIXUserProps = Nothing)
        Dim tblFENSALIX_LoginAudit As FENSALIX_LoginAuditDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_LoginAuditDataTable)()
        tblFENSALIX_LoginAudit.UserProps = UserProps
        Dim dvwFENSALIX_LoginAudit As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(tblFENSALIX_LoginAudit)
        With dvwFENSALIX_LoginAudit
            .Columns.AddAllColumns()
            ' Example: with LengthOfTimeInMonth = 6 and a run in mid-July, rows dated at or before
            ' the same moment in mid-January match; a value of 0 matches everything up to now.
            .Filters.SetColumnFilter(tblFENSALIX_LoginAudit.DateTimeColumn, FENSALIXDateTimeLibrary.Now.AddMonths(-LengthOfTimeInMonth), FilterOperator.OperatorLessThanOrEquals)
            'do delete
            Dim fltLoadTimeout As Single = tblFENSALIX_LoginAudit.TableAdapter.CommandTimeoutFactor
            ' Raises the timeout factor to at least 10 for this delete: 2 becomes 10, and 15 stays
            ' 15.
            tblFENSALIX_LoginAudit.TableAdapter.CommandTimeoutFactor = Math.Max(fltLoadTimeout, 10)
            tblFENSALIX_LoginAudit.TableAdapter.Delete(tblFENSALIX_LoginAudit, dvwFENSALIX_LoginAudit)
        End With
    End Sub

    Public Overrides ReadOnly Property ShouldRecordAuditTrail As Boolean
        Get
            ' False, so changes to this table do not ask for an audit trail of their own.
            Return False
        End Get
    End Property

    Public Overrides Sub DefaultValuesFromMetaData(ByVal Row As FENSALIXDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(ByVal Row As FENSALIXDataRow, ByVal ColumnsAlreadyLoaded() As FENSALIXDataColumn, ByVal LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

End Class
