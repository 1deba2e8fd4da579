Imports EvlaVan.TorbeRel.VallaDor.DataAccess
Imports Newtonsoft.Json

   '''<summary>
   '''Represents the strongly named DataTable class.
   '''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
   Public Class baseFENSALIX_DataSource_SnapshotDataTable
       Inherits FENSALIXTypedDataTableBase(Of FENSALIX_DataSource_SnapshotRow, FENSALIX_DataSource_SnapshotDataTableAdapter)


       Private columnCreatedBy As FENSALIXDataColumn
       Private columnCreatedDate As FENSALIXDataColumn
       Private columnDesc As FENSALIXDataColumn
       Private columnDescription As FENSALIXDataColumn
       Private columnLastModifiedBy As FENSALIXDataColumn
       Private columnLastModifiedDate As FENSALIXDataColumn
       Private columnSnapshotID As FENSALIXDataColumn
       Protected Overrides Sub OnColumnChanged(ByVal e As System.Data.DataColumnChangeEventArgs)

           MyBase.OnColumnChanged(e)
       End Sub

       Friend Sub New()
           MyBase.New("FENSALIX_DataSource_Snapshot")

           InitClass()
       End Sub
       
       Public Overrides ReadOnly Property DataSourceID() As System.Guid
           Get
               Return New System.Guid("87c88e66-57f9-46b3-9855-8c3c54b0e4dd")
           End Get
       End Property

       Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
           Get
               If ((Me.columnCreatedBy Is Nothing) OrElse (Me.columnCreatedBy.Table IsNot Me)) Then
                   Me.columnCreatedBy = Me.FindColumn("CreatedBy", True)
               End If
               Return Me.columnCreatedBy
           End Get
       End Property

       Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
           Get
               If ((Me.columnCreatedDate Is Nothing) OrElse (Me.columnCreatedDate.Table IsNot Me)) Then
                   Me.columnCreatedDate = Me.FindColumn("CreatedDate", True)
               End If
               Return Me.columnCreatedDate
           End Get
       End Property

       Public ReadOnly Property DescColumn() As FENSALIXDataColumn
           Get
               If ((Me.columnDesc Is Nothing) OrElse (Me.columnDesc.Table IsNot Me)) Then
                   Me.columnDesc = Me.FindColumn("Desc", True)
               End If
               Return Me.columnDesc
           End Get
       End Property

       Public ReadOnly Property DescriptionColumn() As FENSALIXDataColumn
           Get
               Return Me.columnDescription
           End Get
       End Property

       Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
           Get
               If ((Me.columnLastModifiedBy Is Nothing) OrElse (Me.columnLastModifiedBy.Table IsNot Me)) Then
                   Me.columnLastModifiedBy = Me.FindColumn("LastModifiedBy", True)
               End If
               Return Me.columnLastModifiedBy
           End Get
       End Property

       Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
           Get
               If ((Me.columnLastModifiedDate Is Nothing) OrElse (Me.columnLastModifiedDate.Table IsNot Me)) Then
                   Me.columnLastModifiedDate = Me.FindColumn("LastModifiedDate", True)
               End If
               Return Me.columnLastModifiedDate
           End Get
       End Property

       Public ReadOnly Property SnapshotIDColumn() As FENSALIXDataColumn
           Get
               Return Me.columnSnapshotID
           End Get
       End Property

       Public Overrides Sub InitVars()

           If Me.columnCreatedBy.Table IsNot Me Then
               Me.columnCreatedBy = CType(Me.Columns.Item("CreatedBy"), FENSALIXDataColumn)
               If Me.columnCreatedBy IsNot Nothing Then
                   Me.columnCreatedBy.DataSourceColumnID = New System.Guid("c206c14b-d952-4fd0-afa4-85f129c94e4b")
                   Me.columnCreatedBy.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnCreatedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
               End If
               Me.columnCreatedDate = CType(Me.Columns.Item("CreatedDate"), FENSALIXDataColumn)
               If Me.columnCreatedDate IsNot Nothing Then
                   Me.columnCreatedDate.DataSourceColumnID = New System.Guid("2415fce0-dfb8-48cf-98e3-9c41ee55fbeb")
                   Me.columnCreatedDate.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnCreatedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
               End If
               Me.columnDesc = CType(Me.Columns.Item("Desc"), FENSALIXDataColumn)
               If Me.columnDesc IsNot Nothing Then
                   Me.columnDesc.DataSourceColumnID = New System.Guid("2a0d331e-760e-45ab-8d70-0630a833f2fc")
                   Me.columnDesc.ColumnType = CType(5, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnDesc.DBIsRequired = CType(0, System.Nullable(Of Boolean))
               End If
               Me.columnDescription = CType(Me.Columns.Item("Description"), FENSALIXDataColumn)
               If Me.columnDescription IsNot Nothing Then
                   Me.columnDescription.DataSourceColumnID = New System.Guid("df4ee824-ce8a-443e-a708-61b90d07fa57")
                   Me.columnDescription.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnDescription.DBIsRequired = CType(1, System.Nullable(Of Boolean))
               End If
               Me.columnLastModifiedBy = CType(Me.Columns.Item("LastModifiedBy"), FENSALIXDataColumn)
               If Me.columnLastModifiedBy IsNot Nothing Then
                   Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("4a8f7dc7-3a16-40d2-9c4c-da3346aef059")
                   Me.columnLastModifiedBy.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnLastModifiedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
               End If
               Me.columnLastModifiedDate = CType(Me.Columns.Item("LastModifiedDate"), FENSALIXDataColumn)
               If Me.columnLastModifiedDate IsNot Nothing Then
                   Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("62d02df8-b3ba-4017-b037-dffdd5674222")
                   Me.columnLastModifiedDate.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnLastModifiedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
               End If
               Me.columnSnapshotID = CType(Me.Columns.Item("SnapshotID"), FENSALIXDataColumn)
               If Me.columnSnapshotID IsNot Nothing Then
                   Me.columnSnapshotID.DataSourceColumnID = New System.Guid("72239055-769d-47f0-857d-2a7791ac0953")
                   Me.columnSnapshotID.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
                   Me.columnSnapshotID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
               End If
           End If
       End Sub

       Private Sub InitClass()

           Me.CanRemoveColumnsNotNeeded = True
           Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("c206c14b-d952-4fd0-afa4-85f129c94e4b"))
           Me.Columns.Add(Me.columnCreatedBy)
           Me.columnCreatedBy.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnCreatedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
           Me.columnCreatedBy.MaxLength = 50
           Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("2415fce0-dfb8-48cf-98e3-9c41ee55fbeb"))
           Me.Columns.Add(Me.columnCreatedDate)
           Me.columnCreatedDate.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnCreatedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
           Me.columnDesc = New FENSALIXDataColumn("Desc", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("2a0d331e-760e-45ab-8d70-0630a833f2fc"))
           Me.Columns.Add(Me.columnDesc)
           Me.columnDesc.ColumnType = CType(5, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnDesc.DBIsRequired = CType(0, System.Nullable(Of Boolean))
           Me.columnDesc.MaxLength = 4000
           Me.columnDescription = New FENSALIXDataColumn("Description", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("df4ee824-ce8a-443e-a708-61b90d07fa57"))
           Me.Columns.Add(Me.columnDescription)
           Me.columnDescription.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnDescription.DBIsRequired = CType(1, System.Nullable(Of Boolean))
           Me.columnDescription.MaxLength = 20
           Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(String), Nothing, System.Data.MappingType.Element, New System.Guid("4a8f7dc7-3a16-40d2-9c4c-da3346aef059"))
           Me.Columns.Add(Me.columnLastModifiedBy)
           Me.columnLastModifiedBy.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnLastModifiedBy.DBIsRequired = CType(0, System.Nullable(Of Boolean))
           Me.columnLastModifiedBy.MaxLength = 50
           Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("62d02df8-b3ba-4017-b037-dffdd5674222"))
           Me.Columns.Add(Me.columnLastModifiedDate)
           Me.columnLastModifiedDate.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnLastModifiedDate.DBIsRequired = CType(0, System.Nullable(Of Boolean))
           Me.columnSnapshotID = New FENSALIXDataColumn("SnapshotID", GetType(Integer), Nothing, System.Data.MappingType.Element, New System.Guid("72239055-769d-47f0-857d-2a7791ac0953"))
           Me.Columns.Add(Me.columnSnapshotID)
           Me.columnSnapshotID.ColumnType = CType(1, EvlaVan.TorbeRel.VallaDor.ColumnType)
           Me.columnSnapshotID.DBIsRequired = CType(1, System.Nullable(Of Boolean))
           Me.columnSnapshotID.AutoIncrement = True
           Me.columnSnapshotID.AutoIncrementSeed = -1
           Me.columnSnapshotID.AutoIncrementStep = -1
           Me.columnSnapshotID.AllowDBNull = False
           Me.Constraints.Add(New System.Data.UniqueConstraint("PK_FENSALIX_DataSource_Snapshot", New System.Data.DataColumn() {Me.columnSnapshotID}, True))
           Me.InitVars()
       End Sub

       Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
           Return New FENSALIX_DataSource_SnapshotRow(builder)
       End Function

       Public Function FindBySnapshotID(ByVal SnapshotID As Integer) As FENSALIX_DataSource_SnapshotRow
           Return CType(Me.Rows.Find(New Object() {SnapshotID}), FENSALIX_DataSource_SnapshotRow)
       End Function
       Public Shared ReadOnly Property LinkFENSALIX_DataSource_OfflineInfoToFENSALIX_DataSource_Snapshot As Guid
           Get
               Return New Guid("af5efdf7-87cc-4521-b554-56505b8e6e2e")
           End Get
       End Property
   End Class

   '''<summary>
   '''Represents strongly named DataRow class.
   '''</summary>
<System.Diagnostics.DebuggerStepThrough()> _
   Public Class FENSALIX_DataSource_SnapshotRow
       Inherits FENSALIXTypedDataRowBase(Of FENSALIX_DataSource_SnapshotDataTable)


       Protected Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
           MyBase.New(rb)

       End Sub
       
       Public Property CreatedBy() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.CreatedByColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
           End Set
       End Property

       Public Property CreatedDate() As System.Nullable(Of Date)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.CreatedDateColumn))
           End Get
           Set(ByVal value As System.Nullable(Of Date))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
           End Set
       End Property

       Public Property Desc() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescColumn, value)
           End Set
       End Property

       Public Property Description() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.DescriptionColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.DescriptionColumn, value)
           End Set
       End Property

       Public Property LastModifiedBy() As String
           Get
               Return FENSALIXDataTypeConverter.Convert(Of String)(Me.GetItemData(Me.Table.LastModifiedByColumn))
           End Get
           Set(ByVal value As String)
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
           End Set
       End Property

       Public Property LastModifiedDate() As System.Nullable(Of Date)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Date))(Me.GetItemData(Me.Table.LastModifiedDateColumn))
           End Get
           Set(ByVal value As System.Nullable(Of Date))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
           End Set
       End Property

       Public Property SnapshotID() As System.Nullable(Of Integer)
           Get
               Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Integer))(Me.GetItemData(Me.Table.SnapshotIDColumn))
           End Get
           Set(ByVal value As System.Nullable(Of Integer))
               FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.SnapshotIDColumn, value)
           End Set
       End Property

   End Class
