''' <summary>
''' The permissions of one user or group as the permission stored procedures return them: one
''' Permission row per object, action and type, with whether it is allowed.
''' </summary>
Public Class FENSALIXUserPermissionsDataSet
    Inherits DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "FENSALIXUserPermissionsDataSet"
        Me.Tables.Add(New PermissionDataTable())
    End Sub

    Public ReadOnly Property Permission As PermissionDataTable
        Get
            Return CType(Me.Tables("Permission"), PermissionDataTable)
        End Get
    End Property

    Public Class PermissionDataTable
        Inherits TypedTableBase(Of PermissionRow)

        Public Sub New()
            MyBase.New()
            Me.TableName = "Permission"
            Me.Columns.Add("ObjectName", GetType(String))
            Me.Columns.Add("ActionName", GetType(String))
            Me.Columns.Add("ObjectType", GetType(String))
            Me.Columns.Add("DataSourceID", GetType(Guid))
            Me.Columns.Add("ScreenID", GetType(Guid))
            Me.Columns.Add("IsAllowed", GetType(Boolean))
        End Sub

        Public ReadOnly Property ObjectNameColumn As DataColumn
            Get
                Return Me.Columns("ObjectName")
            End Get
        End Property
        Public ReadOnly Property ActionNameColumn As DataColumn
            Get
                Return Me.Columns("ActionName")
            End Get
        End Property
        Public ReadOnly Property ObjectTypeColumn As DataColumn
            Get
                Return Me.Columns("ObjectType")
            End Get
        End Property
        Public ReadOnly Property DataSourceIDColumn As DataColumn
            Get
                Return Me.Columns("DataSourceID")
            End Get
        End Property
        Public ReadOnly Property ScreenIDColumn As DataColumn
            Get
                Return Me.Columns("ScreenID")
            End Get
        End Property
        Public ReadOnly Property IsAllowedColumn As DataColumn
            Get
                Return Me.Columns("IsAllowed")
            End Get
        End Property

        ''' <summary>The rows, or those the filter expression selects, as typed rows.</summary>
        Public Shadows Function [Select]() As PermissionRow()
            Return MyBase.Select().Cast(Of PermissionRow)().ToArray()
        End Function
        Public Shadows Function [Select](filterExpression As String) As PermissionRow()
            Return MyBase.Select(filterExpression).Cast(Of PermissionRow)().ToArray()
        End Function

        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New PermissionRow(builder)
        End Function
        Protected Overrides Function GetRowType() As Type
            Return GetType(PermissionRow)
        End Function
        Protected Overrides Function CreateInstance() As DataTable
            Return New PermissionDataTable()
        End Function
    End Class

    Public Class PermissionRow
        Inherits DataRow

        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
        End Sub

        Private ReadOnly Property PermissionTable As PermissionDataTable
            Get
                Return CType(Me.Table, PermissionDataTable)
            End Get
        End Property

        Public Property ObjectName As String
            Get
                Return If(IsNull(PermissionTable.ObjectNameColumn), Nothing, CStr(Me(PermissionTable.ObjectNameColumn)))
            End Get
            Set(value As String)
                Me(PermissionTable.ObjectNameColumn) = value
            End Set
        End Property
        Public Property ActionName As String
            Get
                Return If(IsNull(PermissionTable.ActionNameColumn), Nothing, CStr(Me(PermissionTable.ActionNameColumn)))
            End Get
            Set(value As String)
                Me(PermissionTable.ActionNameColumn) = value
            End Set
        End Property
        Public Property ObjectType As String
            Get
                Return If(IsNull(PermissionTable.ObjectTypeColumn), Nothing, CStr(Me(PermissionTable.ObjectTypeColumn)))
            End Get
            Set(value As String)
                Me(PermissionTable.ObjectTypeColumn) = value
            End Set
        End Property
        Public Property DataSourceID As Guid
            Get
                Return CType(Me(PermissionTable.DataSourceIDColumn), Guid)
            End Get
            Set(value As Guid)
                Me(PermissionTable.DataSourceIDColumn) = value
            End Set
        End Property
        Public Property ScreenID As Guid
            Get
                Return CType(Me(PermissionTable.ScreenIDColumn), Guid)
            End Get
            Set(value As Guid)
                Me(PermissionTable.ScreenIDColumn) = value
            End Set
        End Property
        Public Property IsAllowed As Boolean
            Get
                Return Not IsNull(PermissionTable.IsAllowedColumn) AndAlso CBool(Me(PermissionTable.IsAllowedColumn))
            End Get
            Set(value As Boolean)
                Me(PermissionTable.IsAllowedColumn) = value
            End Set
        End Property
    End Class
End Class
