Option Strict On
Option Explicit On

Imports System
Imports System.Data

''' <summary>
''' Typed table of the audit trail (_FENSALIX_AuditTrail) that FENSALIXAuditTrailWriter writes: one row per change to a row of another table. ChangeTypeDescription, WasUpdated and MissingRecords are worked out by the data source's SQL, not stored.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class baseFENSALIX_AuditTrailDataTable
  Inherits FENSALIXTypedDataTableBase(Of FENSALIX_AuditTrailRow, DataAccess.FENSALIXDataTableAdapter)

  Private columnAuditTrailID As FENSALIXDataColumn
  Private columnTableName As FENSALIXDataColumn
  Private columnWhereClause As FENSALIXDataColumn
  Private columnRowDescription As FENSALIXDataColumn
  Private columnChangeInfo As FENSALIXDataColumn
  Private columnChangeType As FENSALIXDataColumn
  Private columnChangeTypeDescription As FENSALIXDataColumn
  Private columnModifiedBy As FENSALIXDataColumn
  Private columnModifiedOn As FENSALIXDataColumn
  Private columnContext As FENSALIXDataColumn
  Private columnProductName As FENSALIXDataColumn
  Private columnAuditTrailAPILinkID As FENSALIXDataColumn
  Private columnWasUpdated As FENSALIXDataColumn
  Private columnMissingRecords As FENSALIXDataColumn
  Private columnDataSourceID As FENSALIXDataColumn

  Friend Sub New()
    MyBase.New("FENSALIX_AuditTrail")
    Me.InitClass()
  End Sub

  Public Overrides ReadOnly Property DataSourceID() As Guid
    Get
      Return New Guid("fb11a89d-258e-57ce-80c4-2afacc387d68")
    End Get
  End Property

  Public ReadOnly Property AuditTrailIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnAuditTrailID
    End Get
  End Property

  Public ReadOnly Property TableNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnTableName
    End Get
  End Property

  Public ReadOnly Property WhereClauseColumn() As FENSALIXDataColumn
    Get
      Return Me.columnWhereClause
    End Get
  End Property

  Public ReadOnly Property RowDescriptionColumn() As FENSALIXDataColumn
    Get
      Return Me.columnRowDescription
    End Get
  End Property

  Public ReadOnly Property ChangeInfoColumn() As FENSALIXDataColumn
    Get
      Return Me.columnChangeInfo
    End Get
  End Property

  Public ReadOnly Property ChangeTypeColumn() As FENSALIXDataColumn
    Get
      Return Me.columnChangeType
    End Get
  End Property

  Public ReadOnly Property ChangeTypeDescriptionColumn() As FENSALIXDataColumn
    Get
      Return Me.columnChangeTypeDescription
    End Get
  End Property

  Public ReadOnly Property ModifiedByColumn() As FENSALIXDataColumn
    Get
      Return Me.columnModifiedBy
    End Get
  End Property

  Public ReadOnly Property ModifiedOnColumn() As FENSALIXDataColumn
    Get
      Return Me.columnModifiedOn
    End Get
  End Property

  Public ReadOnly Property ContextColumn() As FENSALIXDataColumn
    Get
      Return Me.columnContext
    End Get
  End Property

  Public ReadOnly Property ProductNameColumn() As FENSALIXDataColumn
    Get
      Return Me.columnProductName
    End Get
  End Property

  Public ReadOnly Property AuditTrailAPILinkIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnAuditTrailAPILinkID
    End Get
  End Property

  Public ReadOnly Property WasUpdatedColumn() As FENSALIXDataColumn
    Get
      Return Me.columnWasUpdated
    End Get
  End Property

  Public ReadOnly Property MissingRecordsColumn() As FENSALIXDataColumn
    Get
      Return Me.columnMissingRecords
    End Get
  End Property

  ''' <summary>
  ''' The data source of the changed table, worked out by the data source's SQL from TableName;
  ''' each data-entry data source links to the audit trail through it and WhereClause.
  ''' </summary>
  Public ReadOnly Property DataSourceIDColumn() As FENSALIXDataColumn
    Get
      Return Me.columnDataSourceID
    End Get
  End Property

  Public Overrides Sub InitVars()
    If (Me.columnAuditTrailID.Table Is Me) = False Then
      Me.columnAuditTrailID = CType(MyBase.Columns("AuditTrailID"), FENSALIXDataColumn)
      If (Me.columnAuditTrailID IsNot Nothing) Then
        Me.columnAuditTrailID.DataSourceColumnID = New Guid("67ae383c-1b7b-58c9-8b8f-a3d0c757e363")
        Me.columnAuditTrailID.ColumnType = ColumnType.DBColumn
        Me.columnAuditTrailID.DBIsRequired = True
      End If
      Me.columnTableName = CType(MyBase.Columns("TableName"), FENSALIXDataColumn)
      If (Me.columnTableName IsNot Nothing) Then
        Me.columnTableName.DataSourceColumnID = New Guid("352ece5d-2320-560c-ace6-6d8cf8c5a30d")
        Me.columnTableName.ColumnType = ColumnType.DBColumn
        Me.columnTableName.DBIsRequired = True
      End If
      Me.columnWhereClause = CType(MyBase.Columns("WhereClause"), FENSALIXDataColumn)
      If (Me.columnWhereClause IsNot Nothing) Then
        Me.columnWhereClause.DataSourceColumnID = New Guid("87820699-18dd-5956-bc2d-633c819d28fc")
        Me.columnWhereClause.ColumnType = ColumnType.DBColumn
        Me.columnWhereClause.DBIsRequired = False
      End If
      Me.columnRowDescription = CType(MyBase.Columns("RowDescription"), FENSALIXDataColumn)
      If (Me.columnRowDescription IsNot Nothing) Then
        Me.columnRowDescription.DataSourceColumnID = New Guid("c16de67e-2b28-5085-b97c-e542aa6ecbab")
        Me.columnRowDescription.ColumnType = ColumnType.DBColumn
        Me.columnRowDescription.DBIsRequired = False
      End If
      Me.columnChangeInfo = CType(MyBase.Columns("ChangeInfo"), FENSALIXDataColumn)
      If (Me.columnChangeInfo IsNot Nothing) Then
        Me.columnChangeInfo.DataSourceColumnID = New Guid("a3bd9d91-8290-53e5-99e2-9f996adc756c")
        Me.columnChangeInfo.ColumnType = ColumnType.DBColumn
        Me.columnChangeInfo.DBIsRequired = False
      End If
      Me.columnChangeType = CType(MyBase.Columns("ChangeType"), FENSALIXDataColumn)
      If (Me.columnChangeType IsNot Nothing) Then
        Me.columnChangeType.DataSourceColumnID = New Guid("7fd39b54-87b3-560c-a8c4-b4f9f7441472")
        Me.columnChangeType.ColumnType = ColumnType.DBColumn
        Me.columnChangeType.DBIsRequired = True
      End If
      Me.columnChangeTypeDescription = CType(MyBase.Columns("ChangeTypeDescription"), FENSALIXDataColumn)
      If (Me.columnChangeTypeDescription IsNot Nothing) Then
        Me.columnChangeTypeDescription.DataSourceColumnID = New Guid("acfd52cc-29b0-5be5-ab98-289b9abdd3d1")
        Me.columnChangeTypeDescription.ColumnType = ColumnType.SQLOnlyExpressionColumn
        Me.columnChangeTypeDescription.DBIsRequired = False
      End If
      Me.columnModifiedBy = CType(MyBase.Columns("ModifiedBy"), FENSALIXDataColumn)
      If (Me.columnModifiedBy IsNot Nothing) Then
        Me.columnModifiedBy.DataSourceColumnID = New Guid("749212cf-d950-5a51-9d1a-2b2d2a1f9d1d")
        Me.columnModifiedBy.ColumnType = ColumnType.DBColumn
        Me.columnModifiedBy.DBIsRequired = False
      End If
      Me.columnModifiedOn = CType(MyBase.Columns("ModifiedOn"), FENSALIXDataColumn)
      If (Me.columnModifiedOn IsNot Nothing) Then
        Me.columnModifiedOn.DataSourceColumnID = New Guid("4898b63f-e77e-5670-8ffe-ff88a977a26c")
        Me.columnModifiedOn.ColumnType = ColumnType.DBColumn
        Me.columnModifiedOn.DBIsRequired = False
      End If
      Me.columnContext = CType(MyBase.Columns("Context"), FENSALIXDataColumn)
      If (Me.columnContext IsNot Nothing) Then
        Me.columnContext.DataSourceColumnID = New Guid("f7ad305b-500b-5cc8-a07b-d7cb637fab76")
        Me.columnContext.ColumnType = ColumnType.DBColumn
        Me.columnContext.DBIsRequired = False
      End If
      Me.columnProductName = CType(MyBase.Columns("ProductName"), FENSALIXDataColumn)
      If (Me.columnProductName IsNot Nothing) Then
        Me.columnProductName.DataSourceColumnID = New Guid("44fe418f-8fc5-5697-a526-80ad52213019")
        Me.columnProductName.ColumnType = ColumnType.DBColumn
        Me.columnProductName.DBIsRequired = False
      End If
      Me.columnAuditTrailAPILinkID = CType(MyBase.Columns("AuditTrailAPILinkID"), FENSALIXDataColumn)
      If (Me.columnAuditTrailAPILinkID IsNot Nothing) Then
        Me.columnAuditTrailAPILinkID.DataSourceColumnID = New Guid("a56585d0-ffa2-5eaa-bf2e-860167620d38")
        Me.columnAuditTrailAPILinkID.ColumnType = ColumnType.DBColumn
        Me.columnAuditTrailAPILinkID.DBIsRequired = False
      End If
      Me.columnWasUpdated = CType(MyBase.Columns("WasUpdated"), FENSALIXDataColumn)
      If (Me.columnWasUpdated IsNot Nothing) Then
        Me.columnWasUpdated.DataSourceColumnID = New Guid("509d43a3-a112-5bf9-ace9-7f8d8846ba9d")
        Me.columnWasUpdated.ColumnType = ColumnType.SQLOnlyExpressionColumn
        Me.columnWasUpdated.DBIsRequired = False
      End If
      Me.columnMissingRecords = CType(MyBase.Columns("MissingRecords"), FENSALIXDataColumn)
      If (Me.columnMissingRecords IsNot Nothing) Then
        Me.columnMissingRecords.DataSourceColumnID = New Guid("1417cfa7-e269-511a-aee1-74424bafb07b")
        Me.columnMissingRecords.ColumnType = ColumnType.SQLOnlyExpressionColumn
        Me.columnMissingRecords.DBIsRequired = False
      End If
      Me.columnDataSourceID = CType(MyBase.Columns("DataSourceID"), FENSALIXDataColumn)
      If (Me.columnDataSourceID IsNot Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Guid("a2a3a3b4-079b-570f-81dc-78c3a6289772")
        Me.columnDataSourceID.ColumnType = ColumnType.SQLOnlyExpressionColumn
        Me.columnDataSourceID.DBIsRequired = False
      End If
    End If
  End Sub

  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = True

    Me.columnAuditTrailID = MyBase.FindColumn("AuditTrailID", False)
    If (Me.columnAuditTrailID Is Nothing) Then
      Me.columnAuditTrailID = New FENSALIXDataColumn("AuditTrailID", GetType(Int32), Nothing, MappingType.Element, New Guid("67ae383c-1b7b-58c9-8b8f-a3d0c757e363"))
      MyBase.Columns.Add(Me.columnAuditTrailID)
      Me.columnAuditTrailID.ColumnType = ColumnType.DBColumn
      Me.columnAuditTrailID.DBIsRequired = True
      Me.columnAuditTrailID.AutoIncrement = True
      Me.columnAuditTrailID.AutoIncrementSeed = -1
      Me.columnAuditTrailID.AutoIncrementStep = -1
      Me.columnAuditTrailID.AllowDBNull = False
    End If

    Me.columnTableName = MyBase.FindColumn("TableName", False)
    If (Me.columnTableName Is Nothing) Then
      Me.columnTableName = New FENSALIXDataColumn("TableName", GetType(String), Nothing, MappingType.Element, New Guid("352ece5d-2320-560c-ace6-6d8cf8c5a30d"))
      MyBase.Columns.Add(Me.columnTableName)
      Me.columnTableName.ColumnType = ColumnType.DBColumn
      Me.columnTableName.DBIsRequired = True
      Me.columnTableName.MaxLength = 128
    End If

    Me.columnWhereClause = MyBase.FindColumn("WhereClause", False)
    If (Me.columnWhereClause Is Nothing) Then
      Me.columnWhereClause = New FENSALIXDataColumn("WhereClause", GetType(String), Nothing, MappingType.Element, New Guid("87820699-18dd-5956-bc2d-633c819d28fc"))
      MyBase.Columns.Add(Me.columnWhereClause)
      Me.columnWhereClause.ColumnType = ColumnType.DBColumn
      Me.columnWhereClause.DBIsRequired = False
      Me.columnWhereClause.MaxLength = 255
    End If

    Me.columnRowDescription = MyBase.FindColumn("RowDescription", False)
    If (Me.columnRowDescription Is Nothing) Then
      Me.columnRowDescription = New FENSALIXDataColumn("RowDescription", GetType(String), Nothing, MappingType.Element, New Guid("c16de67e-2b28-5085-b97c-e542aa6ecbab"))
      MyBase.Columns.Add(Me.columnRowDescription)
      Me.columnRowDescription.ColumnType = ColumnType.DBColumn
      Me.columnRowDescription.DBIsRequired = False
      Me.columnRowDescription.MaxLength = 255
    End If

    Me.columnChangeInfo = MyBase.FindColumn("ChangeInfo", False)
    If (Me.columnChangeInfo Is Nothing) Then
      Me.columnChangeInfo = New FENSALIXDataColumn("ChangeInfo", GetType(String), Nothing, MappingType.Element, New Guid("a3bd9d91-8290-53e5-99e2-9f996adc756c"))
      MyBase.Columns.Add(Me.columnChangeInfo)
      Me.columnChangeInfo.ColumnType = ColumnType.DBColumn
      Me.columnChangeInfo.DBIsRequired = False
    End If

    Me.columnChangeType = MyBase.FindColumn("ChangeType", False)
    If (Me.columnChangeType Is Nothing) Then
      Me.columnChangeType = New FENSALIXDataColumn("ChangeType", GetType(Int32), Nothing, MappingType.Element, New Guid("7fd39b54-87b3-560c-a8c4-b4f9f7441472"))
      MyBase.Columns.Add(Me.columnChangeType)
      Me.columnChangeType.ColumnType = ColumnType.DBColumn
      Me.columnChangeType.DBIsRequired = True
    End If

    Me.columnChangeTypeDescription = MyBase.FindColumn("ChangeTypeDescription", False)
    If (Me.columnChangeTypeDescription Is Nothing) Then
      Me.columnChangeTypeDescription = New FENSALIXDataColumn("ChangeTypeDescription", GetType(String), Nothing, MappingType.Element, New Guid("acfd52cc-29b0-5be5-ab98-289b9abdd3d1"))
      MyBase.Columns.Add(Me.columnChangeTypeDescription)
      Me.columnChangeTypeDescription.ColumnType = ColumnType.SQLOnlyExpressionColumn
      Me.columnChangeTypeDescription.DBIsRequired = False
      Me.columnChangeTypeDescription.MaxLength = 50
    End If

    Me.columnModifiedBy = MyBase.FindColumn("ModifiedBy", False)
    If (Me.columnModifiedBy Is Nothing) Then
      Me.columnModifiedBy = New FENSALIXDataColumn("ModifiedBy", GetType(String), Nothing, MappingType.Element, New Guid("749212cf-d950-5a51-9d1a-2b2d2a1f9d1d"))
      MyBase.Columns.Add(Me.columnModifiedBy)
      Me.columnModifiedBy.ColumnType = ColumnType.DBColumn
      Me.columnModifiedBy.DBIsRequired = False
      Me.columnModifiedBy.MaxLength = 50
    End If

    Me.columnModifiedOn = MyBase.FindColumn("ModifiedOn", False)
    If (Me.columnModifiedOn Is Nothing) Then
      Me.columnModifiedOn = New FENSALIXDataColumn("ModifiedOn", GetType(Date), Nothing, MappingType.Element, New Guid("4898b63f-e77e-5670-8ffe-ff88a977a26c"))
      MyBase.Columns.Add(Me.columnModifiedOn)
      Me.columnModifiedOn.ColumnType = ColumnType.DBColumn
      Me.columnModifiedOn.DBIsRequired = False
    End If

    Me.columnContext = MyBase.FindColumn("Context", False)
    If (Me.columnContext Is Nothing) Then
      Me.columnContext = New FENSALIXDataColumn("Context", GetType(String), Nothing, MappingType.Element, New Guid("f7ad305b-500b-5cc8-a07b-d7cb637fab76"))
      MyBase.Columns.Add(Me.columnContext)
      Me.columnContext.ColumnType = ColumnType.DBColumn
      Me.columnContext.DBIsRequired = False
      Me.columnContext.MaxLength = 100
    End If

    Me.columnProductName = MyBase.FindColumn("ProductName", False)
    If (Me.columnProductName Is Nothing) Then
      Me.columnProductName = New FENSALIXDataColumn("ProductName", GetType(String), Nothing, MappingType.Element, New Guid("44fe418f-8fc5-5697-a526-80ad52213019"))
      MyBase.Columns.Add(Me.columnProductName)
      Me.columnProductName.ColumnType = ColumnType.DBColumn
      Me.columnProductName.DBIsRequired = False
      Me.columnProductName.MaxLength = 100
    End If

    Me.columnAuditTrailAPILinkID = MyBase.FindColumn("AuditTrailAPILinkID", False)
    If (Me.columnAuditTrailAPILinkID Is Nothing) Then
      Me.columnAuditTrailAPILinkID = New FENSALIXDataColumn("AuditTrailAPILinkID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("a56585d0-ffa2-5eaa-bf2e-860167620d38"))
      MyBase.Columns.Add(Me.columnAuditTrailAPILinkID)
      Me.columnAuditTrailAPILinkID.ColumnType = ColumnType.DBColumn
      Me.columnAuditTrailAPILinkID.DBIsRequired = False
    End If

    Me.columnWasUpdated = MyBase.FindColumn("WasUpdated", False)
    If (Me.columnWasUpdated Is Nothing) Then
      Me.columnWasUpdated = New FENSALIXDataColumn("WasUpdated", GetType(Boolean), Nothing, MappingType.Element, New Guid("509d43a3-a112-5bf9-ace9-7f8d8846ba9d"))
      MyBase.Columns.Add(Me.columnWasUpdated)
      Me.columnWasUpdated.ColumnType = ColumnType.SQLOnlyExpressionColumn
      Me.columnWasUpdated.DBIsRequired = False
    End If

    Me.columnMissingRecords = MyBase.FindColumn("MissingRecords", False)
    If (Me.columnMissingRecords Is Nothing) Then
      Me.columnMissingRecords = New FENSALIXDataColumn("MissingRecords", GetType(Boolean), Nothing, MappingType.Element, New Guid("1417cfa7-e269-511a-aee1-74424bafb07b"))
      MyBase.Columns.Add(Me.columnMissingRecords)
      Me.columnMissingRecords.ColumnType = ColumnType.SQLOnlyExpressionColumn
      Me.columnMissingRecords.DBIsRequired = False
    End If

    Me.columnDataSourceID = MyBase.FindColumn("DataSourceID", False)
    If (Me.columnDataSourceID Is Nothing) Then
      Me.columnDataSourceID = New FENSALIXDataColumn("DataSourceID", GetType(System.Guid), Nothing, MappingType.Element, New Guid("a2a3a3b4-079b-570f-81dc-78c3a6289772"))
      MyBase.Columns.Add(Me.columnDataSourceID)
      Me.columnDataSourceID.ColumnType = ColumnType.SQLOnlyExpressionColumn
      Me.columnDataSourceID.DBIsRequired = False
    End If

    Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_AuditTrail", New DataColumn() {Me.columnAuditTrailID}, True))
    Me.InitVars()
  End Sub

  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New FENSALIX_AuditTrailRow(builder)
  End Function

  Public Function FindByAuditTrailID(ByVal AuditTrailID As Int32) As FENSALIX_AuditTrailRow
    Return CType(Me.Rows.Find(New Object() {AuditTrailID}), FENSALIX_AuditTrailRow)
  End Function

End Class

''' <summary>
''' One row of FENSALIX_AuditTrail.
''' </summary>
<System.Diagnostics.DebuggerStepThrough()>
Public Class FENSALIX_AuditTrailRow
  Inherits FENSALIXTypedDataRowBase(Of FENSALIX_AuditTrailDataTable)

  Protected Friend Sub New(ByVal rb As DataRowBuilder)
    MyBase.New(rb)
  End Sub

  Public Property AuditTrailID() As Integer?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Integer?)(GetItemData(Me.Table.AuditTrailIDColumn))
    End Get
    Set(ByVal Value As Integer?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AuditTrailIDColumn, Value)
    End Set
  End Property

  Public Property TableName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.TableNameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.TableNameColumn, Value)
    End Set
  End Property

  Public Property WhereClause() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.WhereClauseColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WhereClauseColumn, Value)
    End Set
  End Property

  Public Property RowDescription() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.RowDescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.RowDescriptionColumn, Value)
    End Set
  End Property

  Public Property ChangeInfo() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChangeInfoColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChangeInfoColumn, Value)
    End Set
  End Property

  Public Property ChangeType() As AuditTrailChangeType?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of AuditTrailChangeType?)(GetItemData(Me.Table.ChangeTypeColumn))
    End Get
    Set(ByVal Value As AuditTrailChangeType?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChangeTypeColumn, Value)
    End Set
  End Property

  Public Property ChangeTypeDescription() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ChangeTypeDescriptionColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ChangeTypeDescriptionColumn, Value)
    End Set
  End Property

  Public Property ModifiedBy() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ModifiedByColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ModifiedByColumn, Value)
    End Set
  End Property

  Public Property ModifiedOn() As Date?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Date?)(GetItemData(Me.Table.ModifiedOnColumn))
    End Get
    Set(ByVal Value As Date?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ModifiedOnColumn, Value)
    End Set
  End Property

  Public Property Context() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ContextColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ContextColumn, Value)
    End Set
  End Property

  Public Property ProductName() As String
    Get
      Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.ProductNameColumn))
    End Get
    Set(ByVal Value As String)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.ProductNameColumn, Value)
    End Set
  End Property

  Public Property AuditTrailAPILinkID() As Guid?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Guid?)(GetItemData(Me.Table.AuditTrailAPILinkIDColumn))
    End Get
    Set(ByVal Value As Guid?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.AuditTrailAPILinkIDColumn, Value)
    End Set
  End Property

  Public Property WasUpdated() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.WasUpdatedColumn))
    End Get
    Set(ByVal Value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.WasUpdatedColumn, Value)
    End Set
  End Property

  Public Property MissingRecords() As Boolean?
    Get
      Return FENSALIXDataTypeConverter.Convert(Of Boolean?)(GetItemData(Me.Table.MissingRecordsColumn))
    End Get
    Set(ByVal Value As Boolean?)
      FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.MissingRecordsColumn, Value)
    End Set
  End Property

End Class
