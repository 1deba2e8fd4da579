Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel



Imports EvlaVan.TorbeRel.VallaDor.Web
Imports EvlaVan.TorbeRel.VallaDor.DataAccess


'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<DebuggerStepThrough()>
Public Class baseFENSALIX_Permission_GroupUserDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_Permission_GroupUserRow, FENSALIX_Permission_GroupUserDataTableAdapter)

    Private columnIsFixed As FENSALIXDataColumn

    Private columnLastModifiedDate As FENSALIXDataColumn

    Private columnPermissionGroupID As FENSALIXDataColumn

    Private columnPermissionGroupName As FENSALIXDataColumn

    Private columnPermissionGroupUserID As FENSALIXDataColumn

    Private columnSystemUserID As FENSALIXDataColumn

    Private columnUserFirstNames As FENSALIXDataColumn

    Private columnUserName As FENSALIXDataColumn

    Private columnUserSurname As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_Permission_GroupUser")
        Me.InitClass()
    End Sub


    Public Overrides ReadOnly Property DataSourceID As System.Guid
        Get
            Return New System.Guid("54d9d550-f256-4b97-bd3a-d31faea1d60c")
        End Get
    End Property


    Public ReadOnly Property IsFixedColumn As FENSALIXDataColumn
        Get
            Return Me.columnIsFixed
        End Get
    End Property


    Public ReadOnly Property LastModifiedDateColumn As FENSALIXDataColumn
        Get
            If (Me.columnLastModifiedDate Is Nothing OrElse Me.columnLastModifiedDate.Table IsNot Me) Then Me.columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            Return Me.columnLastModifiedDate
        End Get
    End Property


    Public ReadOnly Property PermissionGroupIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnPermissionGroupID
        End Get
    End Property


    Public ReadOnly Property PermissionGroupNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnPermissionGroupName
        End Get
    End Property


    Public ReadOnly Property PermissionGroupUserIDColumn As FENSALIXDataColumn
        Get
            Return Me.columnPermissionGroupUserID
        End Get
    End Property


    Public ReadOnly Property SystemUserIDColumn As FENSALIXDataColumn
        Get
            If (Me.columnSystemUserID Is Nothing OrElse Me.columnSystemUserID.Table IsNot Me) Then Me.columnSystemUserID = FindColumn("SystemUserID", True)
            Return Me.columnSystemUserID
        End Get
    End Property


    Public ReadOnly Property UserFirstNamesColumn As FENSALIXDataColumn
        Get
            If (Me.columnUserFirstNames Is Nothing OrElse Me.columnUserFirstNames.Table IsNot Me) Then Me.columnUserFirstNames = FindColumn("UserFirstNames", True)
            Return Me.columnUserFirstNames
        End Get
    End Property


    Public ReadOnly Property UserNameColumn As FENSALIXDataColumn
        Get
            Return Me.columnUserName
        End Get
    End Property


    Public ReadOnly Property UserSurnameColumn As FENSALIXDataColumn
        Get
            If (Me.columnUserSurname Is Nothing OrElse Me.columnUserSurname.Table IsNot Me) Then Me.columnUserSurname = FindColumn("UserSurname", True)
            Return Me.columnUserSurname
        End Get
    End Property


    Public Overrides Sub InitVars()
        If (Me.columnIsFixed.Table IsNot Me) Then
            Me.columnIsFixed = CType(MyBase.Columns("IsFixed"), FENSALIXDataColumn)
            If (Me.columnIsFixed IsNot Nothing) Then
                Me.columnIsFixed.DataSourceColumnID = New System.Guid("62fcd1ee-e071-47f8-9aa8-a0c350b5ac8c")
                Me.columnIsFixed.ColumnType = ColumnType.DBColumn
                Me.columnIsFixed.DBIsRequired = True
            End If
            Me.columnLastModifiedDate = CType(MyBase.Columns("LastModifiedDate"), FENSALIXDataColumn)
            If (Me.columnLastModifiedDate IsNot Nothing) Then
                Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("f059f9ff-66ee-4471-b812-63ab07e5a830")
                Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                Me.columnLastModifiedDate.DBIsRequired = False
            End If
            Me.columnPermissionGroupID = CType(MyBase.Columns("PermissionGroupID"), FENSALIXDataColumn)
            If (Me.columnPermissionGroupID IsNot Nothing) Then
                Me.columnPermissionGroupID.DataSourceColumnID = New System.Guid("709a039d-d371-4050-8084-b1b3ad83544c")
                Me.columnPermissionGroupID.ColumnType = ColumnType.DBColumn
                Me.columnPermissionGroupID.DBIsRequired = True
            End If
            Me.columnPermissionGroupName = CType(MyBase.Columns("PermissionGroupName"), FENSALIXDataColumn)
            If (Me.columnPermissionGroupName IsNot Nothing) Then
                Me.columnPermissionGroupName.DataSourceColumnID = New System.Guid("55335464-34ff-4a51-b41f-4fa92821256e")
                Me.columnPermissionGroupName.ColumnType = ColumnType.DBColumn
                Me.columnPermissionGroupName.DBIsRequired = False
            End If
            Me.columnPermissionGroupUserID = CType(MyBase.Columns("PermissionGroupUserID"), FENSALIXDataColumn)
            If (Me.columnPermissionGroupUserID IsNot Nothing) Then
                Me.columnPermissionGroupUserID.DataSourceColumnID = New System.Guid("7fb960f7-5e1c-452e-ae8a-91640cfab657")
                Me.columnPermissionGroupUserID.ColumnType = ColumnType.DBColumn
                Me.columnPermissionGroupUserID.DBIsRequired = True
            End If
            Me.columnSystemUserID = CType(MyBase.Columns("SystemUserID"), FENSALIXDataColumn)
            If (Me.columnSystemUserID IsNot Nothing) Then
                Me.columnSystemUserID.DataSourceColumnID = New System.Guid("ad5647bf-49a3-4cbb-90f0-2263dce5af12")
                Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
                Me.columnSystemUserID.DBIsRequired = False
            End If
            Me.columnUserFirstNames = CType(MyBase.Columns("UserFirstNames"), FENSALIXDataColumn)
            If (Me.columnUserFirstNames IsNot Nothing) Then
                Me.columnUserFirstNames.DataSourceColumnID = New System.Guid("b75ff8ff-e150-4f20-a242-84658ebef70a")
                Me.columnUserFirstNames.ColumnType = ColumnType.DBColumn
                Me.columnUserFirstNames.DBIsRequired = False
            End If
            Me.columnUserName = CType(MyBase.Columns("UserName"), FENSALIXDataColumn)
            If (Me.columnUserName IsNot Nothing) Then
                Me.columnUserName.DataSourceColumnID = New System.Guid("5f6ff580-b355-4b9a-8d55-278c3e98f8e3")
                Me.columnUserName.ColumnType = ColumnType.DBColumn
                Me.columnUserName.DBIsRequired = False
            End If
            Me.columnUserSurname = CType(MyBase.Columns("UserSurname"), FENSALIXDataColumn)
            If (Me.columnUserSurname IsNot Nothing) Then
                Me.columnUserSurname.DataSourceColumnID = New System.Guid("1e5030ed-d59e-4caa-be3c-87c05adbb82f")
                Me.columnUserSurname.ColumnType = ColumnType.DBColumn
                Me.columnUserSurname.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        Me.CanRemoveColumnsNotNeeded = True
        Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("62fcd1ee-e071-47f8-9aa8-a0c350b5ac8c"))
        MyBase.Columns.Add(Me.columnIsFixed)
        Me.columnIsFixed.ColumnType = ColumnType.DBColumn
        Me.columnIsFixed.DBIsRequired = True
        Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("f059f9ff-66ee-4471-b812-63ab07e5a830"))
        MyBase.Columns.Add(Me.columnLastModifiedDate)
        Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        Me.columnLastModifiedDate.DBIsRequired = False
        Me.columnPermissionGroupID = New FENSALIXDataColumn("PermissionGroupID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("709a039d-d371-4050-8084-b1b3ad83544c"))
        MyBase.Columns.Add(Me.columnPermissionGroupID)
        Me.columnPermissionGroupID.ColumnType = ColumnType.DBColumn
        Me.columnPermissionGroupID.DBIsRequired = True
        Me.columnPermissionGroupName = New FENSALIXDataColumn("PermissionGroupName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("55335464-34ff-4a51-b41f-4fa92821256e"))
        MyBase.Columns.Add(Me.columnPermissionGroupName)
        Me.columnPermissionGroupName.ColumnType = ColumnType.DBColumn
        Me.columnPermissionGroupName.DBIsRequired = False
        Me.columnPermissionGroupName.MaxLength = 50
        Me.columnPermissionGroupUserID = New FENSALIXDataColumn("PermissionGroupUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("7fb960f7-5e1c-452e-ae8a-91640cfab657"))
        MyBase.Columns.Add(Me.columnPermissionGroupUserID)
        Me.columnPermissionGroupUserID.ColumnType = ColumnType.DBColumn
        Me.columnPermissionGroupUserID.DBIsRequired = True
        Me.columnPermissionGroupUserID.AllowDBNull = False
        Me.columnSystemUserID = New FENSALIXDataColumn("SystemUserID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("ad5647bf-49a3-4cbb-90f0-2263dce5af12"))
        MyBase.Columns.Add(Me.columnSystemUserID)
        Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
        Me.columnSystemUserID.DBIsRequired = False
        Me.columnUserFirstNames = New FENSALIXDataColumn("UserFirstNames", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("b75ff8ff-e150-4f20-a242-84658ebef70a"))
        MyBase.Columns.Add(Me.columnUserFirstNames)
        Me.columnUserFirstNames.ColumnType = ColumnType.DBColumn
        Me.columnUserFirstNames.DBIsRequired = False
        Me.columnUserFirstNames.MaxLength = 50
        Me.columnUserName = New FENSALIXDataColumn("UserName", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("5f6ff580-b355-4b9a-8d55-278c3e98f8e3"))
        MyBase.Columns.Add(Me.columnUserName)
        Me.columnUserName.ColumnType = ColumnType.DBColumn
        Me.columnUserName.DBIsRequired = False
        Me.columnUserName.MaxLength = 50
        Me.columnUserSurname = New FENSALIXDataColumn("UserSurname", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("1e5030ed-d59e-4caa-be3c-87c05adbb82f"))
        MyBase.Columns.Add(Me.columnUserSurname)
        Me.columnUserSurname.ColumnType = ColumnType.DBColumn
        Me.columnUserSurname.DBIsRequired = False
        Me.columnUserSurname.MaxLength = 50
        Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_Permission_GroupUser", New DataColumn() {Me.columnPermissionGroupUserID}, True))
        Me.InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New FENSALIX_Permission_GroupUserRow(builder)
    End Function


    Public Function FindByPermissionGroupUserID(ByVal PermissionGroupUserID As System.Guid) As FENSALIX_Permission_GroupUserRow
        Return CType(Me.Rows.Find(New Object() {PermissionGroupUserID}), FENSALIX_Permission_GroupUserRow)
    End Function

    Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupUserToFENSALIX_vDashboard_SystemUser As System.Guid
        Get
            Return New System.Guid("00fb1494-b8de-48d7-9ff6-81263f7e97a7")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupUserToFENSALIX_SystemUser As System.Guid
        Get
            Return New System.Guid("108b2756-b18f-4f4b-b098-53b2b069be1c")
        End Get
    End Property

    Public Shared ReadOnly Property LinkFENSALIX_Permission_GroupUserToFENSALIX_Permission_Group As System.Guid
        Get
            Return New System.Guid("bdb6e5b8-89c9-45cc-9b48-45e4c85bc6cb")
        End Get
    End Property

End Class


<DebuggerStepThrough()>
Public Class FENSALIX_Permission_GroupUserRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_Permission_GroupUserDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub


    Public Property IsFixed As System.Nullable(Of Boolean)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(Me.GetItemData(CType(Me.Table.IsFixedColumn, DataColumn)))
        End Get
        Set(ByVal value As System.Nullable(Of Boolean))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
        End Set
    End Property

    Public Property LastModifiedDate As System.Nullable(Of Date)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(CType(Me.Table.LastModifiedDateColumn, DataColumn)))
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
        End Set
    End Property

    Public Property PermissionGroupID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(CType(Me.Table.PermissionGroupIDColumn, DataColumn)))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupIDColumn, value)
        End Set
    End Property

    Public Property PermissionGroupName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(CType(Me.Table.PermissionGroupNameColumn, DataColumn)))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupNameColumn, value)
        End Set
    End Property

    Public Property PermissionGroupUserID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(CType(Me.Table.PermissionGroupUserIDColumn, DataColumn)))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupUserIDColumn, value)
        End Set
    End Property

    Public Property SystemUserID As System.Nullable(Of System.Guid)
        Get
            Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(Me.GetItemData(CType(Me.Table.SystemUserIDColumn, DataColumn)))
        End Get
        Set(ByVal value As System.Nullable(Of System.Guid))
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, value)
        End Set
    End Property

    Public Property UserFirstNames As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(CType(Me.Table.UserFirstNamesColumn, DataColumn)))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserFirstNamesColumn, value)
        End Set
    End Property

    Public Property UserName As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(CType(Me.Table.UserNameColumn, DataColumn)))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
        End Set
    End Property

    Public Property UserSurname As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(CType(Me.Table.UserSurnameColumn, DataColumn)))
        End Get
        Set(ByVal value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.UserSurnameColumn, value)
        End Set
    End Property

End Class


Public Class FENSALIX_Permission_GroupUserDataTableAdapter
    Inherits DataAccess.FENSALIXDataTableAdapter

    Private _StopDeleteCommandDeletingFixedRecords As Boolean

    Public Sub New()
        Me.StopDeleteCommandDeletingFixedRecords = True
    End Sub

    Public Property StopDeleteCommandDeletingFixedRecords As Boolean
        Get
            Return _StopDeleteCommandDeletingFixedRecords
        End Get
        Set(value As Boolean)
            _StopDeleteCommandDeletingFixedRecords = value
        End Set
    End Property

    Public Overrides Function BuildDeleteCommandForFilter(ByVal data As FENSALIXDataTable, ByVal filter As FENSALIXDataViewDataSet, ByVal IncludeChildData As Boolean) As FENSALIXDataCommandParameters
        Dim DT As FENSALIX_Permission_GroupUserDataTable = CType(data, FENSALIX_Permission_GroupUserDataTable)
        If Me.StopDeleteCommandDeletingFixedRecords = True Then
            filter.Filters.AddRow(LogicAndOr.[And], DT.IsFixedColumn, FilterOperator.OperatorEquals, False, False)
        End If
        Return MyBase.BuildDeleteCommandForFilter(data, filter, IncludeChildData)
    End Function

    Public Overrides Function BuildDeleteCommand(ByVal data As FENSALIXDataTable) As FENSALIXDataCommandParameters
        Dim RV As FENSALIXDataCommandParameters = MyBase.BuildDeleteCommand(data)
        If Me.StopDeleteCommandDeletingFixedRecords = True Then
            RV.CommandText += " AND [IsFixed]=0"
        End If
        Return RV
    End Function

    Public Sub AddNewSystemUser(ByVal GroupName As String, ByVal UserName As String)
        Using scope As New FENSALIXTransactionScope
            Dim cmdo As FENSALIXDataCommandParameters
            cmdo = New FENSALIXDataCommandParameters("DECLARE @SystemUserID UNIQUEIDENTIFIER DECLARE @PermissionGroupID UNIQUEIDENTIFIER SELECT @PermissionGroupID = PermissionGroupID FROM _FENSALIX_Permission_Group WHERE GroupName = LEFT(@GroupName,50) SELECT @SystemUserID = SystemUserID FROM _FENSALIX_SystemUser WHERE UserName = @UserName IF @PermissionGroupID IS NOT NULL AND @SystemUserID IS NOT NULL AND NOT EXISTS(SELECT * FROM _FENSALIX_Permission_GroupUser WHERE PermissionGroupID = @PermissionGroupID AND SystemUserID = @SystemUserID) BEGIN INSERT INTO _FENSALIX_Permission_GroupUser (PermissionGroupID, SystemUserID, IsFixed) VALUES(@PermissionGroupID, @SystemUserID, 0) END", System.Data.CommandType.Text, "_FENSALIX_Permission_GroupUser", Me.UserProps)
            cmdo.AddParameter("@GroupName", GroupName)
            cmdo.AddParameter("@UserName", UserName)
            DataCommandLibrary.CommandExecute(cmdo)
            scope.Complete()
        End Using
    End Sub

End Class
