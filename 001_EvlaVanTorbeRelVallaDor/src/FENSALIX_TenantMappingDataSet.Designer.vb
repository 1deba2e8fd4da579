Option Strict On
Option Explicit On

#If 1 Then
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

Public Class FENSALIX_TenantMappingDataTable
    Inherits baseFENSALIX_TenantMappingDataTable

    <System.Obsolete("Use FENSALIXObjectFactory to create this DataTable")>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Sub New(ByVal ThisOverloadIgnoresObsoleteWarning As Boolean)
        MyBase.New()
    End Sub

    ''' <summary> the SQL SELECT command text used to fill this datatable has been set </summary>
    ''' <remarks> it is convenient place to tweak the SELECT command,
    ''' To add a WithRowLock, use:  DemandDataTable.AddWithRowLockHint(CommandText)  </remarks>
    Public Overrides Sub JustBuiltSelectCommandText(ByVal CommandText As String)
        MyBase.JustBuiltSelectCommandText(CommandText)
    End Sub

End Class

<System.Diagnostics.DebuggerStepThrough>
Public Class baseFENSALIX_TenantMappingDataTable
    Inherits FENSALIXTypedDataTableBase(Of FENSALIX_TenantMappingRow, FENSALIXDataTableAdapter)

    Private columnLastModifiedDate As FENSALIXDataColumn
    Private columnTenantMappingEmailSuffix As FENSALIXDataColumn
    Private columnTenantMappingID As FENSALIXDataColumn
    Private columnUserDBSuffix As FENSALIXDataColumn
    Private columnUserTenant As FENSALIXDataColumn
    Private columnWorkplaceRef As FENSALIXDataColumn

    Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)
        MyBase.OnColumnChanged(e)
    End Sub

    Friend Sub New()
        MyBase.New("FENSALIX_TenantMapping")
        InitClass()
    End Sub

    Public Overrides ReadOnly Property DataSourceID() As System.Guid
        Get
            Return New System.Guid("38223539-c588-4dd3-9256-e487d4b10a4c")
        End Get
    End Property

    Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
        Get
            If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table IsNot Me Then
                columnLastModifiedDate = FindColumn("LastModifiedDate", True)
            End If
            Return columnLastModifiedDate
        End Get
    End Property

    Public ReadOnly Property TenantMappingEmailSuffixColumn() As FENSALIXDataColumn
        Get
            Return columnTenantMappingEmailSuffix
        End Get
    End Property

    Public ReadOnly Property TenantMappingIDColumn() As FENSALIXDataColumn
        Get
            Return columnTenantMappingID
        End Get
    End Property

    Public ReadOnly Property UserDBSuffixColumn() As FENSALIXDataColumn
        Get
            Return columnUserDBSuffix
        End Get
    End Property

    Public ReadOnly Property UserTenantColumn() As FENSALIXDataColumn
        Get
            Return columnUserTenant
        End Get
    End Property

    Public ReadOnly Property WorkplaceRefColumn() As FENSALIXDataColumn
        Get
            If columnWorkplaceRef Is Nothing OrElse columnWorkplaceRef.Table IsNot Me Then
                columnWorkplaceRef = FindColumn("WorkplaceRef", True)
            End If
            Return columnWorkplaceRef
        End Get
    End Property

    Public Overrides Sub InitVars()
        If columnLastModifiedDate.Table IsNot Me Then
            columnLastModifiedDate = DirectCast(Columns("LastModifiedDate"), FENSALIXDataColumn)
            If columnLastModifiedDate IsNot Nothing Then
                columnLastModifiedDate.DataSourceColumnID = New System.Guid("012ae8aa-7a9e-4637-a461-334a3bf8f4e8")
                columnLastModifiedDate.ColumnType = ColumnType.DBColumn
                columnLastModifiedDate.DBIsRequired = False
            End If
            columnTenantMappingEmailSuffix = DirectCast(Columns("TenantMappingEmailSuffix"), FENSALIXDataColumn)
            If columnTenantMappingEmailSuffix IsNot Nothing Then
                columnTenantMappingEmailSuffix.DataSourceColumnID = New System.Guid("ef90d84a-b145-4de7-b4fa-e9654f350c84")
                columnTenantMappingEmailSuffix.ColumnType = ColumnType.DBColumn
                columnTenantMappingEmailSuffix.DBIsRequired = True
            End If
            columnTenantMappingID = DirectCast(Columns("TenantMappingID"), FENSALIXDataColumn)
            If columnTenantMappingID IsNot Nothing Then
                columnTenantMappingID.DataSourceColumnID = New System.Guid("1ebdac42-54f9-4787-bd85-615f7df3fcef")
                columnTenantMappingID.ColumnType = ColumnType.DBColumn
                columnTenantMappingID.DBIsRequired = True
            End If
            columnUserDBSuffix = DirectCast(Columns("UserDBSuffix"), FENSALIXDataColumn)
            If columnUserDBSuffix IsNot Nothing Then
                columnUserDBSuffix.DataSourceColumnID = New System.Guid("455e39d7-603f-4a60-b239-3aff4b9ddfca")
                columnUserDBSuffix.ColumnType = ColumnType.DBColumn
                columnUserDBSuffix.DBIsRequired = True
            End If
            columnUserTenant = DirectCast(Columns("UserTenant"), FENSALIXDataColumn)
            If columnUserTenant IsNot Nothing Then
                columnUserTenant.DataSourceColumnID = New System.Guid("0218d174-685d-4192-b91c-d23aff07bf4e")
                columnUserTenant.ColumnType = ColumnType.DBColumn
                columnUserTenant.DBIsRequired = True
            End If
            columnWorkplaceRef = DirectCast(Columns("WorkplaceRef"), FENSALIXDataColumn)
            If columnWorkplaceRef IsNot Nothing Then
                columnWorkplaceRef.DataSourceColumnID = New System.Guid("fd4a5c26-07e1-4451-9a60-761c249e1487")
                columnWorkplaceRef.ColumnType = ColumnType.DBColumn
                columnWorkplaceRef.DBIsRequired = False
            End If
        End If
    End Sub

    Private Sub InitClass()
        CanRemoveColumnsNotNeeded = True
        columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(Date), Nothing, System.Data.MappingType.Element, New System.Guid("012ae8aa-7a9e-4637-a461-334a3bf8f4e8"))
        Columns.Add(columnLastModifiedDate)
        columnLastModifiedDate.ColumnType = ColumnType.DBColumn
        columnLastModifiedDate.DBIsRequired = False
        columnTenantMappingEmailSuffix = New FENSALIXDataColumn("TenantMappingEmailSuffix", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("ef90d84a-b145-4de7-b4fa-e9654f350c84"))
        Columns.Add(columnTenantMappingEmailSuffix)
        columnTenantMappingEmailSuffix.ColumnType = ColumnType.DBColumn
        columnTenantMappingEmailSuffix.DBIsRequired = True
        columnTenantMappingEmailSuffix.MaxLength = 100
        columnTenantMappingID = New FENSALIXDataColumn("TenantMappingID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("1ebdac42-54f9-4787-bd85-615f7df3fcef"))
        Columns.Add(columnTenantMappingID)
        columnTenantMappingID.ColumnType = ColumnType.DBColumn
        columnTenantMappingID.DBIsRequired = True
        columnTenantMappingID.AutoIncrement = True
        columnTenantMappingID.AutoIncrementSeed = -1
        columnTenantMappingID.AutoIncrementStep = -1
        columnTenantMappingID.AllowDBNull = False
        columnUserDBSuffix = New FENSALIXDataColumn("UserDBSuffix", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("455e39d7-603f-4a60-b239-3aff4b9ddfca"))
        Columns.Add(columnUserDBSuffix)
        columnUserDBSuffix.ColumnType = ColumnType.DBColumn
        columnUserDBSuffix.DBIsRequired = True
        columnUserDBSuffix.MaxLength = 12
        columnUserTenant = New FENSALIXDataColumn("UserTenant", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("0218d174-685d-4192-b91c-d23aff07bf4e"))
        Columns.Add(columnUserTenant)
        columnUserTenant.ColumnType = ColumnType.DBColumn
        columnUserTenant.DBIsRequired = True
        columnWorkplaceRef = New FENSALIXDataColumn("WorkplaceRef", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("fd4a5c26-07e1-4451-9a60-761c249e1487"))
        Columns.Add(columnWorkplaceRef)
        columnWorkplaceRef.ColumnType = ColumnType.DBColumn
        columnWorkplaceRef.DBIsRequired = False
        columnWorkplaceRef.MaxLength = 200
        Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_TenantMapping", New System.Data.DataColumn() {columnTenantMappingID}, True))
        InitVars()
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New FENSALIX_TenantMappingRow(builder)
    End Function

    Public Function FindByTenantMappingID(ByVal TenantMappingID As Integer) As FENSALIX_TenantMappingRow
        Return DirectCast(Rows.Find(New Object() {TenantMappingID}), FENSALIX_TenantMappingRow)
    End Function

End Class

<System.Diagnostics.DebuggerStepThrough>
Partial Public Class FENSALIX_TenantMappingRow
    Inherits FENSALIXTypedDataRowBase(Of FENSALIX_TenantMappingDataTable)

    Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
        MyBase.New(rb)
    End Sub

    ''' <summary> Gets\sets the LastModifiedDate field of the Row </summary>
    Public Property LastModifiedDate() As Date?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Table.LastModifiedDateColumn))
        End Get
        Set(value As Date?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.LastModifiedDateColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the TenantMappingEmailSuffix field of the Row </summary>
    Public Property TenantMappingEmailSuffix() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.TenantMappingEmailSuffixColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TenantMappingEmailSuffixColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the TenantMappingID field of the Row </summary>
    Public Property TenantMappingID() As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.TenantMappingIDColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.TenantMappingIDColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the UserDBSuffix field of the Row </summary>
    Public Property UserDBSuffix() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.UserDBSuffixColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserDBSuffixColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the UserTenant field of the Row </summary>
    Public Property UserTenant() As Integer?
        Get
            Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Table.UserTenantColumn))
        End Get
        Set(value As Integer?)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.UserTenantColumn, value)
        End Set
    End Property

    ''' <summary> Gets\sets the WorkplaceRef field of the Row </summary>
    Public Property WorkplaceRef() As String
        Get
            Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Table.WorkplaceRefColumn))
        End Get
        Set(value As String)
            FENSALIXDataSetLibrary.SetRowItemData(Me, Table.WorkplaceRefColumn, value)
        End Set
    End Property

End Class
#End If
