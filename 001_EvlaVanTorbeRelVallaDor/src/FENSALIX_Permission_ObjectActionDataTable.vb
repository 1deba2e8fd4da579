Imports EvlaVan.TorbeRel.VallaDor.Web
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


Public Class FENSALIX_Permission_ObjectActionDataTable
    Inherits baseFENSALIX_Permission_ObjectActionDataTable

    <Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The argument is ignored. This overload lets derived code construct the table without the
    ''' Obsolete warning.
    ''' </summary>
    Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

    ''' <summary>
    ''' Only the name, type and action are given. Other columns take the defaults applied by
    ''' NewRow.
    ''' </summary>
    Public Overloads Sub AddRow(ObjectName As String, ObjectType As String, ActionName As String)
        Dim r As FENSALIX_Permission_ObjectActionRow = Me.NewRow
        r.ObjectName = ObjectName
        r.ObjectType = ObjectType
        r.ActionName = ActionName
        Me.AddRow(r)
    End Sub

    ''' <summary>
    ''' Flags default to False and IDs to Guid.Empty rather than null, which matches the values
    ''' used by the filters in the Ensure methods.
    ''' </summary>
    Public Overrides Sub CustomDefaultValues(Row As FENSALIX_Permission_ObjectActionRow)
        MyBase.CustomDefaultValues(Row)
        Row.IsCAF = False
        Row.IsFixed = False
        Row.DataSourceID = Guid.Empty
        Row.ScreenID = Guid.Empty
    End Sub
    ''' <summary>
    ''' Ensures that the FENSALIX_Permission_ObjectAction exists in the DB for the objects passed in. This is useful when you have defined extra permissions and want to ensure they are out there for assigning to Permission Groups.
    ''' </summary>
    ''' <param name="UserProps">The user for the user</param>
    ''' <param name="ObjectType">The type of object</param>
    ''' <param name="ObjectName">The object name</param>
    ''' <param name="ActionName">The action hoping to be taken, e.g. "Read", "FullAccess", etc</param>
    ''' <param name="DataSourceID">The optional DataSourceID. If secured data that is protected in the DB already then provide the DataSourceID here for extra security. If it isn't secured in this way then just leave it out.</param>
    Public Shared Function EnsurePermissionObjectActionExistsInDB(UserProps As FENSALIXUserProps, ObjectType As String, ObjectName As String, ActionName As String, DataSourceID As Guid?) As FENSALIX_Permission_ObjectActionRow
        Dim DT As FENSALIX_Permission_ObjectActionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)()
        DT.UserProps = UserProps
        ' A missing DataSourceID is searched for and stored as Guid.Empty, so the lookup and
        ' the insert below use the same key.
        If DataSourceID.HasValue = False Then
            DataSourceID = Guid.Empty
        End If
        Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)
        DVDS.Filters.SetColumnFilter(DT.ObjectNameColumn, ObjectName)
        DVDS.Filters.SetColumnFilter(DT.ObjectTypeColumn, ObjectType)
        DVDS.Filters.SetColumnFilter(DT.ActionNameColumn, ActionName)
        DVDS.Filters.SetColumnFilter(DT.DataSourceIDColumn, DataSourceID)
        DT.Load(DVDS)
        ' An empty result leads to an insert. If several rows match, only the first is
        ' returned.
        Dim Data As FENSALIX_Permission_ObjectActionRow = DT.Select().FirstOrDefault
        If Data Is Nothing = False Then
            Return Data
        Else
            Dim NR As FENSALIX_Permission_ObjectActionRow = DT.NewRow
            NR.PermissionObjectActionID = Guid.NewGuid
            NR.ObjectType = ObjectType
            NR.ObjectName = ObjectName
            NR.DataSourceID = DataSourceID
            NR.ActionName = ActionName
            ' These fields are only set if they are still empty after NewRow, so any default
            ' already applied by CustomDefaultValues is kept.
            If NR.IsFixed.HasValue = False Then NR.IsFixed = False
            If NR.IsCAF.HasValue = False Then NR.IsCAF = False
            NR.ScreenID = Guid.Empty
            DT.AddRow(NR)
            ' The new record is saved straight away, so the returned row already exists in the
            ' database.
            DT.Save()
            Return NR
        End If
    End Function
    ''' <summary>
    ''' Ensures that the FENSALIX_Permission_ObjectAction exists in the DB for the objects passed in. This is useful when you have defined extra permissions and want to ensure they are out there for assigning to Permission Groups. It uses the code to ensure the exact same code is used throughout the system.
    ''' </summary>
    Public Shared Function EnsurePermissionObjectActionExistsInDBFromRow(row As FENSALIX_Permission_ObjectActionRow) As FENSALIX_Permission_ObjectActionRow
        ' The user context comes from the row's table. A null DataSourceID is handled as
        ' Guid.Empty by the method called.
        Return EnsurePermissionObjectActionExistsInDB(row.Table.UserProps, row.ObjectType, row.ObjectName, row.ActionName, row.DataSourceID)
    End Function
    ''' <summary>
    ''' Ensures that the FENSALIX_Permission_ObjectAction doesn't exist in the DB for the objects passed in. This is useful when you have defined extra permissions and want to ensure they are now not needed any more. 
    ''' </summary>
    ''' <param name="UserProps">The user for the user</param>
    ''' <param name="ObjectType">The type of object</param>
    ''' <param name="ObjectName">The object name</param>
    ''' <param name="ActionName">The action hoping to be taken, e.g. "Read", "FullAccess", etc</param>
    ''' <param name="DataSourceID">The optional DataSourceID. If secured data that is protected in the DB already then provide the DataSourceID here for extra security. If it isn't secured in this way then just leave it out.</param>
    Public Shared Sub EnsurePermissionObjectActionDoesNotExistInDB(UserProps As FENSALIXUserProps, ObjectType As String, ObjectName As String, ActionName As String, DataSourceID As Guid?)
        Dim DT As FENSALIX_Permission_ObjectActionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_ObjectActionDataTable)()
        DT.UserProps = UserProps
        If DataSourceID.HasValue = False Then
            DataSourceID = Guid.Empty
        End If
        Dim DVDS As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(DT)
        DVDS.Filters.SetColumnFilter(DT.ObjectNameColumn, ObjectName)
        DVDS.Filters.SetColumnFilter(DT.ObjectTypeColumn, ObjectType)
        DVDS.Filters.SetColumnFilter(DT.ActionNameColumn, ActionName)
        DVDS.Filters.SetColumnFilter(DT.DataSourceIDColumn, DataSourceID)
        DT.Load(DVDS)
        Dim Data As FENSALIX_Permission_ObjectActionRow = DT.Select().FirstOrDefault

        ' Group links to this object action are deleted before the record itself, so no
        ' permission group is left pointing at an action that no longer exists.
        If Data Is Nothing = False Then
            Dim GOADT As FENSALIX_Permission_GroupObjectActionDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_Permission_GroupObjectActionDataTable)()
            GOADT.UserProps = UserProps
            Dim vdsGOA As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(GOADT)
            vdsGOA.Filters.SetColumnFilter(GOADT.PermissionObjectActionIDColumn, Data.PermissionObjectActionID)
            GOADT.TableAdapter.Delete(GOADT, vdsGOA)

            Data.Delete()
            DT.Save()
        End If
    End Sub

    Public Shared Sub EnsurePermissionObjectActionDoesNotExistInDBFromRow(row As FENSALIX_Permission_ObjectActionRow)
        Dim UserProps As FENSALIXUserProps = row.Table.UserProps
    End Sub

    ''' <summary>
    ''' Removing an object action also deletes rows in the group-object-action table, so cached
    ''' data for that table must be cleared as well.
    ''' </summary>
    Public Overrides Function GetAdditionalDataSourcesForInvalidateCache() As String()
        Return {"_FENSALIX_Permission_GroupObjectAction"}
    End Function

    ''' <summary>
    ''' This is left empty, so no metadata defaults are applied here. CustomDefaultValues
    ''' supplies the defaults instead.
    ''' </summary>
    Public Overrides Sub DefaultValuesFromMetaData(Row As FENSALIXDataRow)
    End Sub

    Public Overrides Sub SetLinkedColumns(Row As FENSALIXDataRow, ColumnsAlreadyLoaded() As FENSALIXDataColumn, LinkedColumnsNeeded() As FENSALIXDataColumn)
    End Sub

End Class
