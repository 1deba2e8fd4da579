' Answers whether a user may perform an action on a named permission object (a data source column,
' a screen action and so on), and maintains the permission tables behind that answer. Each public
' Shared entry point forwards to an overridable Core method on GetInstance, so a subclass can
' change the behaviour. Lookups normally go through a per-user dictionary built once from the
' _CCC_PermissionsGet procedure and kept in the session store under "UserPermissions".
' ResetPermissionCache discards that dictionary, and it runs automatically whenever the data cache
' drops one of the permission-related data sources. The group-maintenance methods read and write
' the group, group-user and group-object-action tables, including the fixed "All Users" group.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

''' <summary>
''' Shared methods here are thin wrappers: all real work sits in Protected Overridable ...Core
''' methods or public instance methods reached through GetInstance, which the generic base class
''' supplies.
''' </summary>
Public Class CCCPermissionsLibrary
    Inherits CCCbaseDataLibrary(Of CCCPermissionsLibrary)

    ''' <summary>
    ''' Shared cache of the permission group table filled lazily by GetPermissionGroupsCore; Nothing
    ''' means not loaded yet, and ClearPermissionGroupsCacheCore sets it back to Nothing.
    ''' </summary>
    Private Shared m_dstPermissionGroups As CCC_Permission_GroupDataTable
    ''' <summary>
    ''' Shared cache of the fixed "All Users" group ID, filled on first use by the Ensure...
    ''' methods; once set it is never reloaded, including when the lookup produced Guid.Empty.
    ''' </summary>
    Private Shared m_AllUsersGroupID As Guid? = Nothing
    Public Sub New()
        MyBase.New(False)
    End Sub

    ''' <summary>
    ''' The flag is passed straight to the base class; the parameterless constructor passes False.
    ''' </summary>
    Public Sub New(UseAsLocalInstance As Boolean)
        MyBase.New(UseAsLocalInstance)
    End Sub

    ''' <summary>
    ''' Runs once per type, so the handler is registered a single time for the whole process and
    ''' every matching data-cache removal resets the permission cache.
    ''' </summary>
    Shared Sub New()
        AddHandler CCCDataCache.LocalCacheForDataSourceRemoved, AddressOf LocalCacheForDataSourceRemoved
    End Sub

    Public Shared Sub ReSynchroniseColumnSpecificPermissionObjectActions()
        GetInstance.ReSynchroniseColumnSpecificPermissionObjectActionsCore()
    End Sub

    ''' <summary>
    ''' Uses TransactionScopeOption.Suppress so the stored procedure runs outside any ambient
    ''' transaction the caller may have open; the scope must still be completed before disposal.
    ''' </summary>
    Protected Overridable Sub ReSynchroniseColumnSpecificPermissionObjectActionsCore()
        Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo, TransactionScopeOption.Suppress)
            Dim oDCP As New CCCDataCommandParameters("_CCC_Permission_ObjectAction_UpdateFromDataSourceOptions", CommandType.StoredProcedure, "_CCC_Permission_ObjectAction")
            GetInstance.DataCommandLibrary.CommandExecute(oDCP)

            oSC.Complete()
        End Using
    End Sub

    Public Shared Function PermissionsRequiredForColumn(Column As CCCDataColumn) As Boolean
        Return GetInstance.PermissionsRequiredForColumnCore(Column)
    End Function

    ''' <summary>
    ''' Column permissions only apply when the column's data source definition allows them (a True,
    ''' not Nothing, AllowColumnPermissions) and the column carries data source column info;
    ''' otherwise the column is never restricted.
    ''' </summary>
    Protected Overridable Function PermissionsRequiredForColumnCore(Column As CCCDataColumn) As Boolean
        CCCCheck.CheckNotNothing(Column, NameOf([Column]))

        ' AllowColumnPermissions is a nullable Boolean, which is why it is tested for Nothing
        ' before being used as a condition.
        Dim bAllowColumnPermissions = Column.Table.DataSourceDefinitionRow.AllowColumnPermissions
        If (Not bAllowColumnPermissions Is Nothing) AndAlso bAllowColumnPermissions AndAlso (Not Column.DataSourceColumnInfo Is Nothing) AndAlso (Not bAllowColumnPermissions Is Nothing) Then
            Return Column.DataSourceColumnInfo.PermissionsRequired
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A Nothing IsDescriptionColumn counts as False through GetValueOrDefault.
    ''' </summary>
    Protected Overridable Function IsFieldDescriptionColumn(Column As ICCCAvailableColumn) As Boolean
        Return Column.IsDescriptionColumn.GetValueOrDefault
    End Function

    ''' <summary>
    ''' Takes the user properties from the column's table, so the lookup runs in that table's user
    ''' context rather than with Nothing.
    ''' </summary>
    Public Shared Function GetFieldPermissions(strUsername As String, Column As CCCDataColumn) As FieldPermissions
        Dim up As CCCUserProps = Column.Table.UserProps
        Return GetFieldPermissions(strUsername, Column.GetAvailableColumn, up)
    End Function

    ''' <summary>
    ''' returns a string that represents the permission that a user has on a Column compared to that of the data rule setup for that column
    ''' </summary>
    ''' <param name="strUsername"></param>
    ''' <param name="Column"></param>
    ''' <returns></returns>
    Public Shared Function GetFieldPermissions(strUsername As String, Column As ICCCAvailableColumn, Optional UserProps As CCCUserProps = Nothing) As FieldPermissions
        Return GetInstance.GetFieldPermissionsCore(strUsername, Column, UserProps)
    End Function

    ''' <summary>
    ''' A Nothing column, or one that does not require permissions, is always editable; only columns
    ''' with PermissionsRequired go on to the per-user Edit/Read check.
    ''' </summary>
    Protected Overridable Function GetFieldPermissionsCore(strUsername As String, Column As ICCCAvailableColumn, Optional UserProps As CCCUserProps = Nothing) As FieldPermissions
        'DE12093
        If Not Column Is Nothing Then
            If Column.PermissionsRequired Then
                'get the fields that the user has access to
                'if it has edit access, it also has Readonly access)

                'DE12557 - if this is a linked column, find the id column for security checking purposes
                If CCCbaseAvailableColumnsDataSet.IsColumnLinkedDataSourceColumn(Column.ColumnName) Then
                    Dim dsDataSource = CCCMetaData.FindDataSource(Column.DataSourceID.GetValueOrDefault, UserProps, Nothing)
                    Dim strLinkedIDColumnName = CCCbaseAvailableColumnsDataSet.GetColumnLinkColumnName(Column.ColumnName)
                    Dim drLinkedIDColumn = dsDataSource.Columns.FindByDataSourceColumnName(strLinkedIDColumnName)

                    If Not drLinkedIDColumn Is Nothing Then
                        Column = drLinkedIDColumn
                    End If
                End If

                ' Only the column name, data source ID and description flag go forward; a column
                ' without a data source ID is checked against Guid.Empty.
                Return GetFieldPermissions(strUsername,
                                           Column.ColumnName,
                                           Column.DataSourceID.GetValueOrDefault,
                                           IsFieldDescriptionColumn(Column),
                                           UserProps)
            Else
                ' No permission requirement on the column means full edit rights.
                Return FieldPermissions.FieldEditable
            End If
        Else
            Return FieldPermissions.FieldEditable
        End If
    End Function

    ''' <summary>
    ''' Checks from strongest to weakest: Edit implies read access, so a user with Edit never
    ''' reaches the Read check. Both checks pass RequirePermissionsObjectToExist True, so a column
    ''' with no matching permission entry is denied rather than allowed.
    ''' </summary>
    Public Shared Function GetFieldPermissions(strUsername As String, strColumnName As String, DataSourceID As Guid, IsFieldDescriptionColumn As Boolean, Optional UserProps As CCCUserProps = Nothing) As FieldPermissions
        'get the fields that the user has access to
        'if it has edit access, it also has Readonly access)

        If DoesUserHavePermission(strUsername, strColumnName, "Edit", PermissionObjectType.DataSourceColumn, True, DataSourceID, UserProps) Then
            Return FieldPermissions.FieldEditable
        ElseIf DoesUserHavePermission(strUsername, strColumnName, "Read", PermissionObjectType.DataSourceColumn, True, DataSourceID, UserProps) Then
            Return FieldPermissions.FieldReadonly
        ElseIf IsFieldDescriptionColumn Then
            Return FieldPermissions.FieldReadonly
        Else
            ' Falls through to hidden only for non-description columns the user has no Edit or
            ' Read entry for.
            Return FieldPermissions.FieldDataHidden
        End If
    End Function

    ''' <summary>
    ''' Returns true if the user has permissions to the passed object, false otherwise.  This method assumes that if there is no match between the user and the 
    ''' object & permission it means that the user does NOT have permission to view that object.
    ''' </summary>
    ''' <param name="UserName"></param>
    ''' <param name="ObjectName"></param>
    ''' <param name="ActionName"></param>
    ''' <param name="strObjectType"></param>
    ''' <returns></returns>
    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, strObjectType As String, RequirePermissionsObjectToExist As Boolean, DataSourceID As Guid?, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, strObjectType, RequirePermissionsObjectToExist, DataSourceID, Nothing, UserProps)
    End Function

    ''' <summary>
    ''' Returns true if the user has permissions to the passed object, false otherwise.  If the aoObject doesn't exist in the permissions system 
    ''' then true is returned
    ''' </summary>
    ''' <param name="UserName"></param>
    ''' <param name="ObjectName"></param>
    ''' <param name="ActionName"></param>
    ''' <param name="ObjectType"></param>
    ''' <returns></returns>
    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, ObjectType As PermissionObjectType, RequirePermissionsObjectToExist As Boolean, DataSourceID As Guid?, ScreenID As Guid?, Optional UserProps As CCCUserProps = Nothing) As Boolean
        ' The enum value becomes its member name, for example PermissionObjectType.Action becomes
        ' "Action", so enum and string overloads build the same cache key for the same object
        ' type.
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, [Enum].GetName(GetType(PermissionObjectType), ObjectType), RequirePermissionsObjectToExist, DataSourceID, ScreenID, UserProps)
    End Function


    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, ObjectType As PermissionObjectType, RequirePermissionsObjectToExist As Boolean, DataSourceID As Guid?, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, [Enum].GetName(GetType(PermissionObjectType), ObjectType), RequirePermissionsObjectToExist, DataSourceID, Nothing, UserProps)

    End Function

    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, strObjectType As String, RequirePermissionsObjectToExist As Boolean, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, strObjectType, RequirePermissionsObjectToExist, Nothing, Nothing, UserProps)
    End Function

    ''' <summary>
    ''' Overloads without a RequirePermissionsObjectToExist argument pass False, so an object with
    ''' no permission entry is allowed; those with the argument let the caller choose
    ''' deny-by-default.
    ''' </summary>
    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, strObjectType As String, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, strObjectType, False, Nothing, Nothing, UserProps)
    End Function

    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, ObjectType As PermissionObjectType, RequirePermissionsObjectToExist As Boolean, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, [Enum].GetName(GetType(PermissionObjectType), ObjectType), RequirePermissionsObjectToExist, Nothing, Nothing, UserProps)
    End Function

    Public Shared Function DoesUserHavePermission(UserName As String, ObjectName As String, ActionName As String, ObjectType As PermissionObjectType, Optional UserProps As CCCUserProps = Nothing) As Boolean
        Return GetInstance.DoesUserHavePermissionCore(UserName, ObjectName, ActionName, [Enum].GetName(GetType(PermissionObjectType), ObjectType), False, Nothing, Nothing, UserProps)
    End Function

    ''' <summary>
    ''' Any removal of a listed permission-related data source, or "*" for all of them, clears the
    ''' user permission cache so the next check reloads from the database.
    ''' </summary>
    Private Shared Sub LocalCacheForDataSourceRemoved(sender As Object, e As CCCLocalCacheForDataSourceRemovedEventArgs)
        ' Skips the reset while one is already in progress, so cache removals raised during
        ' ResetPermissionCache do not start a nested reset.
        If Not IsResetPermissionCacheRunning Then
            Select Case e.DataSourceName
                Case "*",
                    "_CCC_List",
                    "_CCC_Permission_Object",
                    "_CCC_Permission_ObjectAction",
                    "_CCC_Permission_GroupObjectAction",
                    "_CCC_Permission_GroupUser",
                    "_CCC_Permission_GroupGroup",
                    "_CCC_Permission_Group"
                    ResetPermissionCache()

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shared flag set only for the duration of ResetPermissionCache and read by
    ''' LocalCacheForDataSourceRemoved.
    ''' </summary>
    Private Shared IsResetPermissionCacheRunning As Boolean
    Public Shared Sub ResetPermissionCache()
        Try
            'DE10502 - make sure to keep track of when this routine is already running, as we don't want 
            'to run it simultaneously in multiple threads in some cases (e.g. when invalidating the cache for
            'datasources _CCC_Permission_Object, _CCC_Permission_Action & _CCC_PermissionObjectAction
            IsResetPermissionCacheRunning = True

            ' Remove permission cache from session
            CCCSessionStore.SetItem(Of CCCUserPermissions)("UserPermissions", Nothing)

            ' Invalidate thes select cache
            Try
                ' The report cache is invalidated as well; a failure here is logged and swallowed
                ' so the permission cache is still cleared and the reset does not throw.
                CCCDataCache.InvalidateCacheForDataSource(CCCObjectFactory.CreateObject(Of CCC_ReportDataTable), False)
            Catch ex As Exception
                CCCApplicationLoggingLibrary.WriteException(ex, "Error invalidating report cache during ResetPermissionCache", Nothing)
            End Try
        Catch ex As Exception
            Throw
        Finally
            ' Cleared in Finally so an exception cannot leave the guard set and block later
            ' resets.
            IsResetPermissionCacheRunning = False
        End Try
    End Sub

    Public Shared Function GetPermissionGroups() As CCC_Permission_GroupDataTable
        Return GetInstance.GetPermissionGroupsCore
    End Function

    Public Shared Sub EnsureAllUsersBelongToCorrectGroups()
        GetInstance.EnsureAllUsersBelongToCorrectGroupsCore()
    End Sub

    Public Shared Function GetAllUsersGroupID() As Guid
        Return GetInstance.GetAllUsersGroupIDCore
    End Function

    Public Shared Function UserIsAPrivilegedUser(UserName As String) As Boolean
        Return GetInstance.UserIsAPrivilegedUserCore(UserName, Nothing)
    End Function

    ''' <summary>
    ''' With no UserProps the current authenticated user name is used; otherwise the name comes from
    ''' UserProps, and UserProps is also passed on for the lookup.
    ''' </summary>
    Public Shared Function UserIsAPrivilegedUser(Optional UserProps As CCCUserProps = Nothing) As Boolean
        Dim strUserName As String
        If Not UserProps Is Nothing Then
            strUserName = UserProps.UserName
        Else
            strUserName = CCCAuthenticationLibrary.GetCurrentUserName(Nothing)
        End If
        Return GetInstance.UserIsAPrivilegedUserCore(strUserName, UserProps)
    End Function

    ''' <summary>
    ''' Looks for a group named "All Users" that is also marked fixed; a non-fixed group with that
    ''' name is ignored.
    ''' </summary>
    Protected Overridable Function GetAllUsersGroupIDCore() As Guid
        Dim strAllUsersGroupName As String = "All Users"
        Dim dstList = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)
        Dim dvList As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dstList)

        dvList.Columns.AddAllColumns(True, False)
        dvList.Filters.SetColumnFilter(dstList.GroupNameColumn, strAllUsersGroupName)
        dvList.Filters.SetColumnFilter(dstList.IsFixedColumn, True)
        dstList.TableAdapter.Load(dstList, dvList)

        ' Exactly one match is required; zero or several matches return Nothing, which for a Guid
        ' is Guid.Empty, the value the Ensure... methods test for.
        If dstList.Rows.Count <> 1 Then
            Return Nothing
        Else
            Return dstList(0).PermissionGroupID.Value
        End If
    End Function

    ''' <summary>
    ''' Privilege is an Action-type permission object "PrivilegedUser" with action "Allow";
    ''' RequirePermissionsObjectToExist is True, so a user with no such entry is not privileged.
    ''' </summary>
    Protected Overridable Function UserIsAPrivilegedUserCore(UserName As String, UserProps As CCCUserProps) As Boolean
        Return DoesUserHavePermission(UserName,
            "PrivilegedUser",
            "Allow",
            PermissionObjectType.Action, True, Nothing, Nothing, UserProps)

    End Function

    ''' <summary>
    ''' Builds a lower-cased colon-separated key, so lookups ignore case. For example ("Orders",
    ''' "Edit", "DataSourceColumn", Guid.Empty, Guid.Empty) gives
    ''' "orders:edit:datasourcecolumn:00000000-0000-0000-0000-000000000000:00000000-0000-0000-0000-000000000000:".
    ''' </summary>
    Public Function GetCacheKeyFromParameters(ObjectName As String, ActionName As String, ObjectType As String, DataSourceID As Guid, ScreenID As Guid?) As String
        ' A ScreenID of Nothing formats as an empty segment, whereas Guid.Empty formats as zeros;
        ' both callers pass a ScreenID that has a value, so their keys agree.
        Return String.Format("{0}:{1}:{2}:{3}:{4}:", LCase(ObjectName), LCase(ActionName), LCase(ObjectType), LCase(DataSourceID.ToString), LCase(ScreenID.ToString))
    End Function

    ''' <summary>
    ''' Replaces the whole content of PermissionCache with one entry per permission row; the
    ''' dictionary is cleared first, so stale entries from an earlier user never survive.
    ''' </summary>
    Public Sub LoadPermissionsInToCache(dstPermissions As CCCUserPermissionsDataSet, PermissionCache As IDictionary(Of String, Boolean))
        CCCCheck.CheckNotNothing(dstPermissions, NameOf(dstPermissions))
        CCCCheck.CheckNotNothing(PermissionCache, NameOf(PermissionCache))

        PermissionCache.Clear()

        'DE12805 - as the code below is not thread safe, i.e. multiple threads being
        'run simultaneously will cause Object release exceptions, we need to ensure
        'only one thread is running this next block of code at a time
        SyncLock dstPermissions.Permission

            ' The lock on the Permission table keeps concurrent callers from enumerating the same
            ' rows at the same time.
            For Each drRow In dstPermissions.Permission.Select
                ' A null DataSourceID becomes Guid.Empty, the same value
                ' DoesUserHavePermissionCore uses when no data source is given, so unscoped rows
                ' match unscoped checks.
                Dim guidDataSourceID As Guid = Nothing
                If Not drRow.IsNull(drRow.Table.Columns(dstPermissions.Permission.DataSourceIDColumn.ColumnName)) Then
                    guidDataSourceID = drRow.DataSourceID
                End If

                ' A null ScreenID is likewise mapped to Guid.Empty to line up with
                ' ScreenID.GetValueOrDefault at lookup time.
                Dim guidScreenID As Guid = Nothing
                If Not drRow.IsNull(drRow.Table.Columns(dstPermissions.Permission.ScreenIDColumn.ColumnName)) Then
                    guidScreenID = drRow.ScreenID
                End If

                'store the permission in the cache using a composite key for this user
                'For speed we will use a dictionary object indexed on the combination of the objectname,actionname, objecttype & permission (Set)

                'Implementing this for speed in the silverlight client.
                Dim strKey = GetCacheKeyFromParameters(drRow.ObjectName, drRow.ActionName, drRow.ObjectType, guidDataSourceID, guidScreenID)

                ' When two rows produce the same key, the later row's IsAllowed overwrites the
                ' earlier one instead of failing on a duplicate Add.
                If PermissionCache.ContainsKey(strKey) Then
                    PermissionCache(strKey) = drRow.IsAllowed
                Else
                    PermissionCache.Add(strKey, drRow.IsAllowed)
                End If
            Next
        End SyncLock 'row
    End Sub


    ''' <summary>
    ''' Returns the session-held permission set, rebuilding it when none is stored or when it
    ''' belongs to a different user name (compared case-insensitively).
    ''' </summary>
    Public Function GetUserPermissions(UserName As String) As CCCUserPermissions
        ' Get the cache from session
        Dim oUserPermissions = CCCSessionStore.GetItem(Of CCCUserPermissions)("UserPermissions")
        'Ensure the session object is for the requested user
        If oUserPermissions Is Nothing OrElse Not String.Equals(oUserPermissions.UserName, UserName, StringComparison.OrdinalIgnoreCase) Then
            ' Create a blank object if not in session
            oUserPermissions = New CCCUserPermissions
            ' The new object is filled before it is stored, so the session never holds a
            ' half-loaded set.
            EnsurePermissionsAreLoadedForUser(UserName, oUserPermissions)
            CCCSessionStore.SetItem(Of CCCUserPermissions)("UserPermissions", oUserPermissions)
        End If
        Return oUserPermissions

    End Function

    ''' <summary>
    ''' Reloads only when the object is not already for this user; UserName is set last, after the
    ''' dictionary is filled, so a failed load leaves the object marked as not loaded.
    ''' </summary>
    Protected Overridable Sub EnsurePermissionsAreLoadedForUser(UserName As String, Permissions As CCCUserPermissions)
        If Not String.Equals(Permissions.UserName, UserName, StringComparison.OrdinalIgnoreCase) Then
            Dim ds = GetInstance.LoadUserPermissions(UserName)
            Permissions.Clear()
            LoadPermissionsInToCache(ds, Permissions.Permissions)
            Permissions.UserName = UserName
        End If

    End Sub

    Private Shared m_StorePermissionsInSession As Boolean = True

    ''' <summary>
    ''' When False, DoesUserHavePermissionCore skips the session store and reads from the database
    ''' on each call.
    ''' </summary>
    Public Shared Property StorePermissionsInSession As Boolean
        Get
            Return m_StorePermissionsInSession
        End Get
        Set(value As Boolean)
            m_StorePermissionsInSession = value
        End Set
    End Property

    ''' <summary>
    ''' At design time every permission is granted, so the database is never touched there.
    ''' </summary>
    Protected Overridable Function DoesUserHavePermissionCore(UserName As String, ObjectName As String, ActionName As String, ObjectType As String, RequirePermissionsObjectToExist As Boolean, DataSourceID As Guid?, ScreenID As Guid?, Optional UserProps As CCCUserProps = Nothing) As Boolean
        If CCCEnvironmentLibrary.IsDesignTime Then
            Return True
        End If

        If StorePermissionsInSession Then
            ' No data source or screen becomes Guid.Empty in the key, matching rows whose IDs were
            ' null when the cache was built.
            Dim key As String = GetCacheKeyFromParameters(ObjectName, ActionName, ObjectType, DataSourceID.GetValueOrDefault, ScreenID.GetValueOrDefault)
            'check permissions cache to see if old object is stored
            Dim Permissions = GetUserPermissions(UserName)

            If Permissions.Permissions.ContainsKey(key) Then
                Return Permissions.Permissions(key)
            Else
                ' A missing key means no permission entry exists for this object and action; the
                ' result then depends only on RequirePermissionsObjectToExist (True gives deny,
                ' False gives allow).
                Return Not RequirePermissionsObjectToExist
            End If
        Else
            ' Scoped checks need the full keyed set, so without session storage the user's
            ' permissions are loaded and keyed afresh on every such call.
            If DataSourceID.HasValue OrElse ScreenID.HasValue Then
                Dim dicPermissions As New Dictionary(Of String, Boolean)
                LoadPermissionsInToCache(LoadUserPermissions(UserName), dicPermissions)
                Dim strKey As String = GetCacheKeyFromParameters(ObjectName, ActionName, ObjectType, DataSourceID.GetValueOrDefault, ScreenID.GetValueOrDefault)
                If dicPermissions.ContainsKey(strKey) Then
                    Return dicPermissions(strKey)
                End If
                Return Not RequirePermissionsObjectToExist
            End If
            ' Unscoped checks run a single filtered query on the permissions view instead of
            ' loading everything.
            Dim bIsAllowed = GetUserPermissionForAction(UserName, ObjectName, ActionName, ObjectType, UserProps)
            ' Nothing means no matching row, handled the same way as a missing cache key.
            If bIsAllowed Is Nothing Then
                Return Not RequirePermissionsObjectToExist
            Else
                Return bIsAllowed.Value
            End If

        End If
    End Function

    ''' <summary>
    ''' returns a list of all permissions for this user
    ''' </summary>
    ''' <param name="UserName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function LoadUserPermissions(UserName As String) As CCCUserPermissionsDataSet
        ' An empty or Nothing user name returns an empty data set, so every lookup misses and
        ' falls back to RequirePermissionsObjectToExist.
        Dim dstPermissions As New CCCUserPermissionsDataSet

        If Len(UserName) > 0 Then
            Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                Dim MyDCP = New CCCDataCommandParameters("_CCC_PermissionsGet", CommandType.StoredProcedure, "")

                MyDCP.AddParameter("@UserName", UserName)
                ' The "%" values request every object, action and object type for the user, so one
                ' call fills the whole cache.
                MyDCP.AddParameter("@ObjectName", "%")
                MyDCP.AddParameter("@ActionName", "%")
                MyDCP.AddParameter("@ObjectType", "%")

                DataCommandLibrary.CommandExecuteFillDataSet(MyDCP, dstPermissions)
                oSC.Complete()
            End Using
        End If

        Return dstPermissions
    End Function

    ''' <summary>
    ''' Returns the IsAllowed of the first row matching user, object, action and type, or Nothing
    ''' when no row matches or the user name is empty.
    ''' </summary>
    Public Overridable Function GetUserPermissionForAction(UserName As String, ObjectName As String, ActionName As String, ObjectType As String, Optional UserProps As CCCUserProps = Nothing) As Boolean?
        Dim dtPermissions = CCCObjectFactory.CreateObject(Of CCC_vPermissionsDataTable)(Me)
        dtPermissions.UserProps = UserProps

        ' With an empty user name no query runs and the freshly created table stays empty, giving
        ' Nothing below.
        If Len(UserName) > 0 Then
            Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                Dim dlPermissions As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(dtPermissions)
                dlPermissions.Columns.AddAllColumns()

                dlPermissions.Filters.SetColumnFilter(dtPermissions.UserNameColumn, UserName)
                dlPermissions.Filters.SetColumnFilter(dtPermissions.ObjectNameColumn, ObjectName)
                dlPermissions.Filters.SetColumnFilter(dtPermissions.ActionNameColumn, ActionName)
                dlPermissions.Filters.SetColumnFilter(dtPermissions.ObjectTypeColumn, ObjectType)

                dtPermissions.Load(dlPermissions)
                oSC.Complete()
            End Using
        End If

        Dim dr As CCC_vPermissionsRow = dtPermissions.Select.FirstOrDefault
        If dr IsNot Nothing Then
            Return dr.IsAllowed
        Else
            Return Nothing
        End If
    End Function

#Region "Loading Permission Information"

    ''' <summary>
    ''' The group ID is looked up once and kept in m_AllUsersGroupID; when no single fixed "All
    ''' Users" group exists (Guid.Empty) nothing is added.
    ''' </summary>
    Public Overridable Sub EnsurePermissionActionAddedToAllUsersGroup(ObjectName As String, ActionName As String, ObjectType As String)
        If (Not m_AllUsersGroupID.HasValue) Then
            m_AllUsersGroupID = GetAllUsersGroupID()
        End If

        If m_AllUsersGroupID.Value <> Guid.Empty Then
            EnsurePermissionActionAddedToGroup(ObjectName, ActionName, ObjectType, m_AllUsersGroupID.Value)
        End If
    End Sub

    ''' <summary>
    ''' Idempotent: nothing happens when the object/action pair does not exist, or when the group
    ''' already holds it; otherwise exactly one link row is inserted and saved.
    ''' </summary>
    Public Overridable Sub EnsurePermissionActionAddedToGroup(ObjectName As String, ActionName As String, ObjectType As String, PermissionGroupID As Guid)
        'Adds a permissions to a group
        'Get the DataSource
        Dim oPermissionObjectAction = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(oPermissionObjectAction)
        oPermissionObjectAction.AddColumnsForLoadingRowToEdit(dv)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ObjectNameColumn, ObjectName)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ActionNameColumn, ActionName)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ObjectTypeColumn, ObjectType)

        oPermissionObjectAction.Load(dv)

        ' Only the first matching object action is used.
        Dim oPermissionObjectActionRow = oPermissionObjectAction.Select.FirstOrDefault

        If Not oPermissionObjectActionRow Is Nothing Then
            Dim oPermissionGroupObjectAction = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)
            Dim dv2 As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(oPermissionGroupObjectAction)
            oPermissionGroupObjectAction.AddColumnsForLoadingRowToEdit(dv2)
            dv2.Filters.SetColumnFilter(oPermissionGroupObjectAction.PermissionObjectActionIDColumn, oPermissionObjectActionRow.PermissionObjectActionID)
            dv2.Filters.SetColumnFilter(oPermissionGroupObjectAction.PermissionGroupIDColumn, PermissionGroupID)

            oPermissionGroupObjectAction.Load(dv2)

            ' Inserts only when no link row exists for this object action and group, so repeated
            ' calls do not create duplicates.
            If oPermissionGroupObjectAction.Select.Count = 0 Then
                Dim NewRow As CCC_Permission_GroupObjectActionRow = oPermissionGroupObjectAction.NewRow
                NewRow.PermissionObjectActionID = oPermissionObjectActionRow.PermissionObjectActionID
                NewRow.PermissionGroupID = PermissionGroupID

                oPermissionGroupObjectAction.AddRow(NewRow)
                oPermissionGroupObjectAction.Save()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Mirrors EnsurePermissionActionAddedToAllUsersGroup, sharing the same cached group ID and the
    ''' same skip when it is Guid.Empty.
    ''' </summary>
    Public Overridable Sub EnsurePermissionActionRemovedFromAllUsersGroup(ObjectName As String, ActionName As String, ObjectType As String)
        If (Not m_AllUsersGroupID.HasValue) Then
            m_AllUsersGroupID = GetAllUsersGroupID()
        End If

        If m_AllUsersGroupID.Value <> Guid.Empty Then
            EnsurePermissionActionRemovedFromGroup(ObjectName, ActionName, ObjectType, m_AllUsersGroupID.Value)
        End If
    End Sub

    ''' <summary>
    ''' Looks up the object action the same way as EnsurePermissionActionAddedToGroup, then deletes
    ''' its link to the given group.
    ''' </summary>
    Public Overridable Sub EnsurePermissionActionRemovedFromGroup(ObjectName As String, ActionName As String, ObjectType As String, PermissionGroupID As Guid)
        'Removes a permission from a group

        'Get the DataSource
        Dim oPermissionObjectAction = CCCObjectFactory.CreateObject(Of CCC_Permission_ObjectActionDataTable)
        Dim dv As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(oPermissionObjectAction)
        oPermissionObjectAction.AddColumnsForLoadingRowToEdit(dv)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ObjectNameColumn, ObjectName)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ActionNameColumn, ActionName)
        dv.Filters.SetColumnFilter(oPermissionObjectAction.ObjectTypeColumn, ObjectType)

        oPermissionObjectAction.Load(dv)

        Dim oPermissionObjectActionRow = oPermissionObjectAction.Select.FirstOrDefault

        If Not oPermissionObjectActionRow Is Nothing Then
            Dim oPermissionGroupObjectAction = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)
            Dim dv2 As CCCDataViewDataSet = CCCDataViewDataSet.CreateDataView(oPermissionGroupObjectAction)
            oPermissionGroupObjectAction.AddColumnsForLoadingRowToEdit(dv2)
            dv2.Filters.SetColumnFilter(oPermissionGroupObjectAction.PermissionObjectActionIDColumn, oPermissionObjectActionRow.PermissionObjectActionID)
            dv2.Filters.SetColumnFilter(oPermissionGroupObjectAction.PermissionGroupIDColumn, PermissionGroupID)

            oPermissionGroupObjectAction.Load(dv2)

            ' Deletes only when exactly one link row is found; no row, or several rows, leaves the
            ' table unchanged.
            If oPermissionGroupObjectAction.Select.Count = 1 Then
                oPermissionGroupObjectAction.Select.FirstOrDefault.Delete()
                oPermissionGroupObjectAction.Save()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns an empty data set without querying when the group name is empty or Nothing.
    ''' </summary>
    Public Overridable Function LoadGroupPermissions(GroupName As String) As CCCUserPermissionsDataSet
        Dim ds As New CCCUserPermissionsDataSet
        If Len(GroupName) > 0 Then
            Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                Dim MyDCP = New CCCDataCommandParameters("_CCC_PermissionsGetForGroup", CommandType.StoredProcedure, "")
                MyDCP.AddParameter("@GroupName", GroupName)

                DataCommandLibrary.CommandExecuteFillDataSet(MyDCP, ds)
                oSC.Complete()
            End Using
        End If

        Return ds

    End Function

    ''' <summary>
    ''' Returns the groups directly granted this object action for the given data source and screen,
    ''' plus every ancestor group reached through group-in-group links.
    ''' </summary>
    Private Function GetGroupIDsLinkedToPermissionAction(ObjectName As String, ObjectType As String, ActionName As String, DataSourceID As Guid, ScreenID As Guid) As Guid()
        'Find the permission object and action
        Dim dt = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupObjectActionDataTable)
        Dim dv = CCCDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnIsSelected(False, False, dt.PermissionGroupIDColumn)
        dv.Filters.SetColumnFilter(dt.ObjectNameColumn, ObjectName)
        dv.Filters.SetColumnFilter(dt.ObjectTypeColumn, ObjectType)
        dv.Filters.SetColumnFilter(dt.ActionNameColumn, ActionName)
        dv.Filters.SetColumnFilter(dt.DataSourceIDColumn, DataSourceID)
        dv.Filters.SetColumnFilter(dt.ScreenIDColumn, ScreenID)
        dt.TableAdapter.Load(dt, dv)

        ' lstGroupIDs accumulates every group found, while lstGroupIDsToProcess holds only the
        ' groups whose parents have not been fetched yet.
        Dim lstGroupIDs As New List(Of Guid)(From gr In dt Select gr.PermissionGroupID.Value)
        Dim lstGroupIDsToProcess As New List(Of Guid)(lstGroupIDs)


        ' Breadth-first climb up the group tree. For example, with A granted directly, B a parent
        ' of A and C a parent of B: pass one queries A and finds B, pass two finds C, pass three
        ' finds nothing, and the result is A, B, C.
        While lstGroupIDsToProcess.Count > 0
            Dim strGroupIDs As New System.Text.StringBuilder
            For Each GroupID In lstGroupIDsToProcess
                If strGroupIDs.Length > 0 Then
                    strGroupIDs.Append(",")
                End If
                strGroupIDs.Append(GroupID.ToString)
            Next
            lstGroupIDsToProcess.Clear()
            If strGroupIDs.Length > 0 Then
                Dim dtGroupGroup = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupGroupDataTable)(Me)
                Dim dvGroupGroup = CCCDataViewDataSet.CreateDataView(dtGroupGroup)
                dvGroupGroup.Columns.AddPKColumns()
                dvGroupGroup.Columns.EnsureColumnIsSelected(False, False, dtGroupGroup.ParentPermissionGroupIDColumn)
                ' The current batch of child IDs is passed as one comma-joined filter value, so
                ' each pass is a single query per tree level.
                dvGroupGroup.Filters.SetColumnFilter(dtGroupGroup.ChildPermissionGroupIDColumn, strGroupIDs.ToString, FilterOperator.OperatorEquals)
                dtGroupGroup.TableAdapter.Load(dtGroupGroup, dvGroupGroup)
                For Each drGroupGroup In dtGroupGroup
                    ' Skipping groups already seen stops a cycle of group links from looping
                    ' forever and keeps the result free of duplicates.
                    If Not lstGroupIDs.Contains(drGroupGroup.ParentPermissionGroupID.Value) Then
                        lstGroupIDs.Add(drGroupGroup.ParentPermissionGroupID.Value)
                        lstGroupIDsToProcess.Add(drGroupGroup.ParentPermissionGroupID.Value)
                    End If
                Next
            End If
        End While
        Return lstGroupIDs.ToArray
    End Function


    ''' <summary>
    ''' Returns the system users who belong to any group holding this object action, directly or
    ''' through parent groups, by filtering users through a linked group-user sub-view.
    ''' </summary>
    Public Function GetAllUsersAssignedToPermissionAction(ObjectName As String, ObjectType As String, ActionName As String, DataSourceID As Guid, ScreenID As Guid) As CCC_SystemUserDataTable
        Dim dt = CCCObjectFactory.CreateObject(Of CCC_SystemUserDataTable)
        Dim dv = CCCDataViewDataSet.CreateDataView(dt)
        dv.Columns.AddPKColumns()
        dv.Columns.EnsureColumnIsSelected(True, False, dt.UserNameColumn)
        Dim dtGroupUser = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupUserDataTable)(Me)
        Dim dvGroupUser = CCCDataViewDataSet.CreateDataView(dtGroupUser)
        Dim strGroupIDs As New Text.StringBuilder
        For Each PermissionGroupID In GetGroupIDsLinkedToPermissionAction(ObjectName, ObjectType, ActionName, DataSourceID, ScreenID)
            If strGroupIDs.Length > 0 Then
                strGroupIDs.Append(",")
            End If
            strGroupIDs.Append(PermissionGroupID.ToString)
        Next
        ' With no groups the sub-view gets two contradictory filter rows (user name equal to and
        ' not equal to the same value), so it matches no one and the user query returns no rows.
        If strGroupIDs.Length > 0 Then
            dvGroupUser.Filters.SetColumnFilter(dtGroupUser.PermissionGroupIDColumn, strGroupIDs.ToString, FilterOperator.OperatorEquals)
        Else
            dvGroupUser.Filters.AddRow(LogicAndOr.And, dtGroupUser.UserNameColumn, FilterOperator.OperatorEquals, "nouser", False)
            dvGroupUser.Filters.AddRow(LogicAndOr.And, dtGroupUser.UserNameColumn, FilterOperator.OperatorNotEquals, "nouser", False)
        End If
        dvGroupUser.Columns.AddPKColumns()
        dvGroupUser.Columns.EnsureColumnIsSelected(False, False, dtGroupUser.SystemUserIDColumn)

        Dim dsSystemUser As CCCDataSourceDataSet = dt.DataSourceDefinition
        '#Region "Get Link to SystemUserID"
        Dim gDataSourceLinkID As Guid = Guid.Empty
        Dim blnParentMatch As Boolean?
        Dim blnChildMatch As Boolean?

        ' Finds the data source link whose parent is the system user data source and whose child
        ' is the group-user data source; a link is chosen only when both comparisons are True, and
        ' without a match the ID stays Guid.Empty.
        For Each drLink In dsSystemUser.Links
            blnParentMatch = drLink.ParentDataSourceID = dt.DataSourceID
            ' Comparing nullable IDs yields Nothing when a side is null; such links pass this test
            ' but are rejected by the later If statements, which treat Nothing as False.
            If Not blnParentMatch.HasValue OrElse blnParentMatch.Value Then
                blnChildMatch = drLink.ChildDataSourceID = dtGroupUser.DataSourceID
                If blnChildMatch Then
                    If blnParentMatch Then
                        gDataSourceLinkID = drLink.DataSourceLinkID.GetValueOrDefault
                        Exit For
                    End If
                End If
            End If
        Next

        ' Joins the group-user sub-view to the user query through that link, so only users with a
        ' matching group membership are loaded.
        dv.Filters.AddRow(gDataSourceLinkID, dvGroupUser.GetMainDataViewRow.DataViewID.Value, dvGroupUser)
        dt.TableAdapter.Load(dt, dv)

        Return dt
    End Function


#Region "Maintaining Permission Information"


    ''' <summary>
    ''' Calls a stored procedure with the "All Users" group ID; when no single fixed "All Users"
    ''' group exists (Guid.Empty) no call is made.
    ''' </summary>
    Protected Overridable Sub EnsureAllUsersBelongToCorrectGroupsCore()
        If (Not m_AllUsersGroupID.HasValue) Then
            m_AllUsersGroupID = GetAllUsersGroupID()
        End If

        If m_AllUsersGroupID.Value <> Guid.Empty Then
            Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
                Dim MyDCP = New CCCDataCommandParameters("_CCC_Permission_Group_AddAllUsers", CommandType.StoredProcedure, "_CCC_Permission_GroupUser")
                MyDCP.AddParameter("@PermissionGroupID", m_AllUsersGroupID)
                GetInstance.DataCommandLibrary.CommandExecute(MyDCP)

                oSC.Complete()
            End Using

        End If
    End Sub


    ''' <summary>
    ''' Any exception from the Core method is discarded, so clearing never fails for the caller.
    ''' </summary>
    Public Shared Sub ClearPermissionGroupsCache()
        Dim oL = GetInstance()
        Try
            oL.ClearPermissionGroupsCacheCore()
        Catch ex As Exception

        End Try
        oL = Nothing
    End Sub
    Protected Overridable Sub ClearPermissionGroupsCacheCore()
        m_dstPermissionGroups = Nothing
    End Sub

    ''' <summary>
    ''' Loads the group table once and returns the same shared instance afterwards; the transaction
    ''' scope is opened and completed even on a cache hit.
    ''' </summary>
    Protected Overridable Function GetPermissionGroupsCore() As CCC_Permission_GroupDataTable
        Dim dstGroups As CCC_Permission_GroupDataTable = m_dstPermissionGroups
        'all data access should be within transactions
        Using oSC As New CCCTransactionScope(CCCDatabaseConnectInfo.DefaultDatabaseDBInfo)
            If dstGroups Is Nothing Then
                dstGroups = CCCObjectFactory.CreateObject(Of CCC_Permission_GroupDataTable)
                Dim oLF As CCCSQLLanguageFormatter = CCCSQLLanguageFormatter.CreateLanguageFormatter(oSC.DBInfo)
                ' Reads every group row with the formatter's NOLOCK hint text appended for the
                ' connected database.
                Dim dpsList = New CCCDataCommandParameters("SELECT * FROM _CCC_Permission_Group " & oLF.SQLServerNOLOCKHint, CommandType.Text, "_CCC_Permission_Group")

                GetInstance.DataCommandLibrary.CommandExecuteFillDataTable(dpsList, dstGroups)
                ' The table is stored only after a successful fill, so a failed query leaves the
                ' cache empty and the next call retries.
                m_dstPermissionGroups = dstGroups
            End If

            oSC.Complete()
        End Using

        Return dstGroups
    End Function

#End Region

#End Region

End Class
