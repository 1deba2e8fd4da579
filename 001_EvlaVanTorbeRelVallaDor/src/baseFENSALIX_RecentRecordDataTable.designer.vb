  '''<summary>Provides a mechanism to store the most recently accessed records.</summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_RecentRecordDataTable
  Inherits EvlaVan.TorbeRel.VallaDor.FENSALIXTypedDataTableBase(Of FENSALIX_RecentRecordRow, FENSALIX_RecentRecordDataTableAdapter)
  
  Private columnDataSource As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnDataSourceID As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnLastAccessed As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnLastModifiedDate As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnPKKeyValue As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnRecentRecordID As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnRowDescription As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnSystemUserID As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Private columnSystemUserName As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
  
  Protected Overrides Sub OnColumnChanged(ByVal e As Global.System.Data.DataColumnChangeEventArgs)
      MyBase.OnColumnChanged(e)
  End Sub
  
  '''<summary>Initializes a new instance of the baseFENSALIX_RecentRecordDataTable class.</summary>
  Friend Sub New()
    MyBase.New("FENSALIX_RecentRecord")
    Me.InitClass
  End Sub
  
  '''<summary>Gets the DataSource ID for this table</summary>
  Public Overrides ReadOnly Property DataSourceID As Global.System.Guid
    Get
      Return New Global.System.Guid("b895c529-29d3-42ba-b43b-b934b9584641")
    End Get
  End Property
  
  '''<summary>Gets the DataSource column</summary>
  Public ReadOnly Property DataSourceColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      If (Me.columnDataSource Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnDataSource.Table, Me))) Then
        Me.columnDataSource = MyBase.FindColumn("DataSource", True)
      End If
      Return Me.columnDataSource
    End Get
  End Property
  
  '''<summary>Gets the DataSourceID column</summary>
  Public ReadOnly Property DataSourceIDColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      Return columnDataSourceID
    End Get
  End Property
  
  '''<summary>Gets the LastAccessed column</summary>
  Public ReadOnly Property LastAccessedColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      Return columnLastAccessed
    End Get
  End Property
  
  '''<summary>Gets the LastModifiedDate column</summary>
  Public ReadOnly Property LastModifiedDateColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      If (Me.columnLastModifiedDate Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnLastModifiedDate.Table, Me))) Then
        Me.columnLastModifiedDate = MyBase.FindColumn("LastModifiedDate", True)
      End If
      Return Me.columnLastModifiedDate
    End Get
  End Property
  
  '''<summary>Gets the PKKeyValue column</summary>
  Public ReadOnly Property PKKeyValueColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      If (Me.columnPKKeyValue Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnPKKeyValue.Table, Me))) Then
        Me.columnPKKeyValue = MyBase.FindColumn("PKKeyValue", True)
      End If
      Return Me.columnPKKeyValue
    End Get
  End Property
  
  '''<summary>Gets the RecentRecordID column</summary>
  Public ReadOnly Property RecentRecordIDColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      Return columnRecentRecordID
    End Get
  End Property
  
  '''<summary>Gets the RowDescription column</summary>
  Public ReadOnly Property RowDescriptionColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      Return columnRowDescription
    End Get
  End Property
  
  '''<summary>Gets the SystemUserID column</summary>
  Public ReadOnly Property SystemUserIDColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      Return columnSystemUserID
    End Get
  End Property
  
  '''<summary>Gets the SystemUserName column</summary>
  Public ReadOnly Property SystemUserNameColumn As EvlaVan.TorbeRel.VallaDor.CCCDataColumn
    Get
      If (Me.columnSystemUserName Is Nothing OrElse Not (Object.ReferenceEquals(Me.columnSystemUserName.Table, Me))) Then
        Me.columnSystemUserName = MyBase.FindColumn("SystemUserName", True)
      End If
      Return Me.columnSystemUserName
    End Get
  End Property
  
  '''<summary>Initializes columns</summary>
  Public Overrides Sub InitVars()
    If (Object.ReferenceEquals(Me.columnDataSource.Table, Me) = False) Then
      Me.columnDataSource = CType(Me.Columns("DataSource"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnDataSource) Is Nothing) Then
        Me.columnDataSource.DataSourceColumnID = New Global.System.Guid("339196ea-7652-4fff-be29-4dcd01dfc53a")
        Me.columnDataSource.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnDataSource.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnDataSourceID = CType(Me.Columns("DataSourceID"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnDataSourceID) Is Nothing) Then
        Me.columnDataSourceID.DataSourceColumnID = New Global.System.Guid("4442c2e3-0136-4fcc-a651-31b0cc1fa9ed")
        Me.columnDataSourceID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnDataSourceID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnLastAccessed = CType(Me.Columns("LastAccessed"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnLastAccessed) Is Nothing) Then
        Me.columnLastAccessed.DataSourceColumnID = New Global.System.Guid("f3c9700e-a0fb-41bc-b87b-b11a400d8ad2")
        Me.columnLastAccessed.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnLastAccessed.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnLastModifiedDate) Is Nothing) Then
        Me.columnLastModifiedDate.DataSourceColumnID = New Global.System.Guid("e215de4a-f094-4a9d-a163-d27585b23472")
        Me.columnLastModifiedDate.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnLastModifiedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnPKKeyValue = CType(Me.Columns("PKKeyValue"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnPKKeyValue) Is Nothing) Then
        Me.columnPKKeyValue.DataSourceColumnID = New Global.System.Guid("341543f8-6aea-4b53-87b5-8762ef98c329")
        Me.columnPKKeyValue.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnPKKeyValue.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnRecentRecordID = CType(Me.Columns("RecentRecordID"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnRecentRecordID) Is Nothing) Then
        Me.columnRecentRecordID.DataSourceColumnID = New Global.System.Guid("8586bf27-188d-48d9-8270-2a9d678499b4")
        Me.columnRecentRecordID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnRecentRecordID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnRowDescription = CType(Me.Columns("RowDescription"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnRowDescription) Is Nothing) Then
        Me.columnRowDescription.DataSourceColumnID = New Global.System.Guid("883a8934-b63a-488a-aed0-379adfcf0021")
        Me.columnRowDescription.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnRowDescription.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
      Me.columnSystemUserID = CType(Me.Columns("SystemUserID"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnSystemUserID) Is Nothing) Then
        Me.columnSystemUserID.DataSourceColumnID = New Global.System.Guid("dde529fd-3ba0-4b66-b2d3-fd81ae31676a")
        Me.columnSystemUserID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnSystemUserID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
      End If
      Me.columnSystemUserName = CType(Me.Columns("SystemUserName"),EvlaVan.TorbeRel.VallaDor.CCCDataColumn)
      If (Not (Me.columnSystemUserName) Is Nothing) Then
        Me.columnSystemUserName.DataSourceColumnID = New Global.System.Guid("b11a5461-9ae5-4321-9977-d7b289506aea")
        Me.columnSystemUserName.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
        Me.columnSystemUserName.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
      End If
    End If
  End Sub
  
  Private Sub InitClass()
    Me.CanRemoveColumnsNotNeeded = true
    Me.columnDataSource = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("DataSource", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("339196ea-7652-4fff-be29-4dcd01dfc53a"))
    MyBase.Columns.Add(Me.columnDataSource)
    Me.columnDataSource.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnDataSource.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnDataSource.MaxLength = 128
    Me.columnDataSourceID = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("DataSourceID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("4442c2e3-0136-4fcc-a651-31b0cc1fa9ed"))
    MyBase.Columns.Add(Me.columnDataSourceID)
    Me.columnDataSourceID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnDataSourceID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnLastAccessed = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("LastAccessed", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("f3c9700e-a0fb-41bc-b87b-b11a400d8ad2"))
    MyBase.Columns.Add(Me.columnLastAccessed)
    Me.columnLastAccessed.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnLastAccessed.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnLastModifiedDate = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("LastModifiedDate", GetType(Date), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("e215de4a-f094-4a9d-a163-d27585b23472"))
    MyBase.Columns.Add(Me.columnLastModifiedDate)
    Me.columnLastModifiedDate.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnLastModifiedDate.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnPKKeyValue = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("PKKeyValue", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("341543f8-6aea-4b53-87b5-8762ef98c329"))
    MyBase.Columns.Add(Me.columnPKKeyValue)
    Me.columnPKKeyValue.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnPKKeyValue.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnPKKeyValue.MaxLength = 255
    Me.columnRecentRecordID = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("RecentRecordID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("8586bf27-188d-48d9-8270-2a9d678499b4"))
    MyBase.Columns.Add(Me.columnRecentRecordID)
    Me.columnRecentRecordID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnRecentRecordID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnRecentRecordID.AllowDBNull = false
    Me.columnRowDescription = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("RowDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("883a8934-b63a-488a-aed0-379adfcf0021"))
    MyBase.Columns.Add(Me.columnRowDescription)
    Me.columnRowDescription.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnRowDescription.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnRowDescription.MaxLength = 255
    Me.columnSystemUserID = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("SystemUserID", GetType(Global.System.Guid), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("dde529fd-3ba0-4b66-b2d3-fd81ae31676a"))
    MyBase.Columns.Add(Me.columnSystemUserID)
    Me.columnSystemUserID.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.DBColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnSystemUserID.DBIsRequired = CType(true,Global.System.Nullable(Of Boolean))
    Me.columnSystemUserName = New EvlaVan.TorbeRel.VallaDor.CCCDataColumn("SystemUserName", GetType(String), Nothing, Global.System.Data.MappingType.Element, New Global.System.Guid("b11a5461-9ae5-4321-9977-d7b289506aea"))
    MyBase.Columns.Add(Me.columnSystemUserName)
    Me.columnSystemUserName.ColumnType = CType(EvlaVan.TorbeRel.VallaDor.ColumnType.LinkedColumn,Global.System.Nullable(Of EvlaVan.TorbeRel.VallaDor.ColumnType))
    Me.columnSystemUserName.DBIsRequired = CType(false,Global.System.Nullable(Of Boolean))
    Me.columnSystemUserName.MaxLength = 50
    Me.Constraints.Add(New Global.System.Data.UniqueConstraint("PK_FENSALIX_RecentRecord", New Global.System.Data.DataColumn() {Me.columnRecentRecordID}, true))
    Me.InitVars
  End Sub
  
  Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
    Return New FENSALIX_RecentRecordRow(builder)
  End Function
  
  '''<summary>Find the FENSALIX_RecentRecordRow by its primary key values</summary>
  Public Function FindByRecentRecordID(ByVal RecentRecordID As Global.System.Guid) As FENSALIX_RecentRecordRow
    Return CType(Me.Rows.Find(New Object() {RecentRecordID}),FENSALIX_RecentRecordRow)
  End Function
  
  '''<summary>This constant maps the FENSALIX_RecentRecord to it's parent record</summary>
  Public Shared ReadOnly Property LinkFENSALIX_RecentRecordToFENSALIX_DataSource As Global.System.Guid
    Get
      Return New Global.System.Guid("b0bf069a-254c-43ca-bb7b-3b22798de142")
    End Get
  End Property
  
  '''<summary>This constant maps the FENSALIX_RecentRecord to it's parent record</summary>
  Public Shared ReadOnly Property LinkFENSALIX_RecentRecordToFENSALIX_SystemUser As Global.System.Guid
    Get
      Return New Global.System.Guid("f1f27a95-1f98-4867-b21a-8d7e904c024b")
    End Get
  End Property
End Class
