' Defines a typed table of dashboard system users and its row class. The constructor names the
' table and calls InitClass, which creates the four columns, makes SystemUserID the primary key
' and then runs InitVars. InitVars rebinds the cached fields by name when the Name field belongs
' to another table, and the row properties read and write through the table's column properties.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Diagnostics

<DebuggerStepThrough()> _
Public Class baseCCC_vDashboard_SystemUserDataTable

    Inherits FENSALIXTypedDataTableBase(Of CCC_vDashboard_SystemUserRow, DataAccess.FENSALIXDataTableAdapter)

    ''' <summary>
    ''' Cached column references; only PermissionGroupColumn re-finds its column by name, the others
    ''' return the field as it stands.
    ''' </summary>
    Private columnName As CCCDataColumn
    Private columnPermissionGroup As CCCDataColumn
    Private columnSystemUserID As CCCDataColumn
    Private columnUserName As CCCDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    ''' <summary>
    ''' Only code in the same assembly can construct the table; InitClass builds its columns before
    ''' any row exists.
    ''' </summary>
    Friend Sub New()
        MyBase.New("CCC_vDashboard_SystemUser")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New Guid("1b336e62-2b43-4995-a704-58b6935beab9")
        End Get
    End Property

    Public ReadOnly Property NameColumn() As CCCDataColumn
        Get
            Return Me.columnName
        End Get
    End Property

    ''' <summary>
    ''' If the cache is Nothing or points at another table's column, FindColumn looks it up again by
    ''' name before returning.
    ''' </summary>
    Public ReadOnly Property PermissionGroupColumn() As CCCDataColumn
        Get
            If (Me.columnPermissionGroup Is Nothing) OrElse (Not Object.ReferenceEquals(Me.columnPermissionGroup.Table, Me)) Then Me.columnPermissionGroup = MyBase.FindColumn("PermissionGroup", True)
            Return Me.columnPermissionGroup
        End Get
    End Property

    Public ReadOnly Property SystemUserIDColumn() As CCCDataColumn
        Get
            Return Me.columnSystemUserID
        End Get
    End Property

    Public ReadOnly Property UserNameColumn() As CCCDataColumn
        Get
            Return Me.columnUserName
        End Get
    End Property

    ''' <summary>
    ''' Acts only when columnName is not owned by this table, so the call from InitClass does
    ''' nothing. Each column is then looked up by name and skipped if Columns has none of that name;
    ''' SystemUserID and UserName are marked DBIsRequired True, Name and PermissionGroup False.
    ''' MaxLength, AllowDBNull and the key are not reapplied.
    ''' </summary>
    Public Overloads Overrides Sub InitVars()
        If (Not Object.ReferenceEquals(Me.columnName.Table, Me)) Then
            Me.columnName = MyBase.Columns("Name")
            If (Not Me.columnName Is Nothing) Then
                Me.columnName.DataSourceColumnID = New Guid("fae917e3-9530-4a2d-aa91-40aa617d8c58")

                Me.columnName.ColumnType = ColumnType.DBColumn
                Me.columnName.DBIsRequired = False

            End If
            Me.columnPermissionGroup = MyBase.Columns("PermissionGroup")
            If (Not Me.columnPermissionGroup Is Nothing) Then
                Me.columnPermissionGroup.DataSourceColumnID = New Guid("0e003ce6-e459-4fe2-8040-7ec7e7277b6f")

                Me.columnPermissionGroup.ColumnType = ColumnType.DBColumn
                Me.columnPermissionGroup.DBIsRequired = False

            End If
            Me.columnSystemUserID = MyBase.Columns("SystemUserID")
            If (Not Me.columnSystemUserID Is Nothing) Then
                Me.columnSystemUserID.DataSourceColumnID = New Guid("cfb56f4c-ea44-4b81-a1d0-abb8ae9c12ac")

                Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
                Me.columnSystemUserID.DBIsRequired = True

            End If
            Me.columnUserName = MyBase.Columns("UserName")
            If (Not Me.columnUserName Is Nothing) Then
                Me.columnUserName.DataSourceColumnID = New Guid("55a3f51b-fefc-4372-8424-527c9b1e078a")

                Me.columnUserName.ColumnType = ColumnType.DBColumn
                Me.columnUserName.DBIsRequired = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Columns are added before the key constraint that references SystemUserID, and InitVars runs
    ''' last.
    ''' </summary>
    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        Me.columnName = New CCCDataColumn("Name", GetType(String), Nothing, MappingType.Element, New Guid("fae917e3-9530-4a2d-aa91-40aa617d8c58"))
        MyBase.Columns.Add(Me.columnName)

        Me.columnName.ColumnType = ColumnType.DBColumn
        Me.columnName.DBIsRequired = False

        ' A longer string is rejected on assignment: Name takes up to 101 characters,
        ' PermissionGroup 8000 and UserName 50.
        Me.columnName.MaxLength = 101
        Me.columnPermissionGroup = New CCCDataColumn("PermissionGroup", GetType(String), Nothing, MappingType.Element, New Guid("0e003ce6-e459-4fe2-8040-7ec7e7277b6f"))
        MyBase.Columns.Add(Me.columnPermissionGroup)

        Me.columnPermissionGroup.ColumnType = ColumnType.DBColumn
        Me.columnPermissionGroup.DBIsRequired = False

        Me.columnPermissionGroup.MaxLength = 8000
        Me.columnSystemUserID = New CCCDataColumn("SystemUserID", GetType(Guid), Nothing, MappingType.Element, New Guid("cfb56f4c-ea44-4b81-a1d0-abb8ae9c12ac"))
        MyBase.Columns.Add(Me.columnSystemUserID)

        Me.columnSystemUserID.ColumnType = ColumnType.DBColumn
        Me.columnSystemUserID.DBIsRequired = True

        ' SystemUserID must never hold DBNull, matching its role as the key below.
        Me.columnSystemUserID.AllowDBNull = False
        Me.columnUserName = New CCCDataColumn("UserName", GetType(String), Nothing, MappingType.Element, New Guid("55a3f51b-fefc-4372-8424-527c9b1e078a"))
        MyBase.Columns.Add(Me.columnUserName)

        Me.columnUserName.ColumnType = ColumnType.DBColumn
        Me.columnUserName.DBIsRequired = True

        Me.columnUserName.MaxLength = 50
        ' True makes the constraint the primary key, so FindBySystemUserID can use Rows.Find and a
        ' duplicate SystemUserID is rejected.
        Me.Constraints.Add(New UniqueConstraint("PK_CCC_vDashboard_SystemUser", New DataColumn() {Me.columnSystemUserID}, True))
        Me.InitVars()
    End Sub

    ''' <summary>
    ''' ADO.NET calls this for every new row, so all rows are CCC_vDashboard_SystemUserRow and the
    ''' cast in FindBySystemUserID holds.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New CCC_vDashboard_SystemUserRow(builder)
    End Function

    ''' <summary>
    ''' Looks up the primary key among rows already in the table and returns Nothing when none
    ''' matches.
    ''' </summary>
    Public Function FindBySystemUserID(ByVal SystemUserID As System.Guid) As CCC_vDashboard_SystemUserRow
        Return CType(Me.Rows.Find(New Object() {SystemUserID}), CCC_vDashboard_SystemUserRow)
    End Function

    ''' <summary>
    ''' Shared fixed Guid for this link, the same value on every call.
    ''' </summary>
    Public Shared ReadOnly Property LinkCCC_Permission_GroupUserToCCC_vDashboard_SystemUser() As Guid
        Get
            Return New Guid("00fb1494-b8de-48d7-9ff6-81263f7e97a7")
        End Get
    End Property

End Class

''' <summary>
''' Typed row for this table; each property goes through the matching column property of Table.
''' </summary>
<DebuggerStepThrough()> _
Public Class CCC_vDashboard_SystemUserRow
    Inherits FENSALIXTypedDataRowBase(Of CCC_vDashboard_SystemUserDataTable)

    Protected Friend Sub New(ByVal rb As DataRowBuilder)
        MyBase.New(rb)
    End Sub

    Public Property Name() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.NameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.NameColumn, value)
        End Set
    End Property

    Public Property PermissionGroup() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.PermissionGroupColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.PermissionGroupColumn, value)
        End Set
    End Property

    ''' <summary>
    ''' Nullable even though the column disallows DBNull; reading converts the stored item with
    ''' CCCDataTypeConverter and writing goes through SetRowItemData.
    ''' </summary>
    Public Property SystemUserID() As Global.System.Nullable(Of System.Guid)
        Get
            Return CCCDataTypeConverter.Convert(Of Global.System.Nullable(Of System.Guid))(Me.GetItemData(Me.Table.SystemUserIDColumn))
        End Get
        Set(ByVal value As Global.System.Nullable(Of System.Guid))
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.SystemUserIDColumn, value)
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return CCCDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.UserNameColumn))
        End Get
        Set(ByVal value As String)
            CCCDataSetLibrary.SetRowItemData(Me, Me.Table.UserNameColumn, value)
        End Set
    End Property

End Class
