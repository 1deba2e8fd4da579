' Defines the typed DataTable and DataRow for help topic files: fourteen columns with their types,
' data source column GUIDs, required flags and string lengths, plus a primary key on
' HelpTopicFileID. The constructor passes the table name to the base class and runs InitClass.
' InitClass adds the columns and the key, then calls InitVars, which rebinds the cached column
' fields by name only when they point at another table. Seven column properties return the cached
' field directly, while the other seven look the column up again by name when the field is Nothing
' or belongs to another table. Row properties read and write every value through these column
' properties.
Imports EvlaVan.TorbeRel.VallaDor.DataAccess

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class baseFENSALIX_HelpTopicFileDataTable
	Inherits FENSALIXTypedDataTableBase(Of FENSALIX_HelpTopicFileRow, FENSALIXDataTableAdapter)

	''' <summary>
	''' Cached column references. InitClass sets all fourteen. The getters for CreatedBy,
	''' CreatedDate, Folder, IsImageBeingUsedInHelpTopics, LastModifiedBy, LastModifiedDate and
	''' OriginalFileName may replace their fields later; the other seven change only through
	''' InitVars.
	''' </summary>
	Private columnCreatedBy As FENSALIXDataColumn
	Private columnCreatedDate As FENSALIXDataColumn
	Private columnFile As FENSALIXDataColumn
	Private columnFileCaption As FENSALIXDataColumn
	Private columnFolder As FENSALIXDataColumn
	Private columnHelpTopicFileID As FENSALIXDataColumn
	Private columnIsCAF As FENSALIXDataColumn
	Private columnIsCompressed As FENSALIXDataColumn
	Private columnIsDeleted As FENSALIXDataColumn
	Private columnIsFixed As FENSALIXDataColumn
	Private columnIsImageBeingUsedInHelpTopics As FENSALIXDataColumn
	Private columnLastModifiedBy As FENSALIXDataColumn
	Private columnLastModifiedDate As FENSALIXDataColumn
	Private columnOriginalFileName As FENSALIXDataColumn

	Protected Overrides Sub OnColumnChanged(ByVal e As DataColumnChangeEventArgs)
		MyBase.OnColumnChanged(e)
	End Sub

	''' <summary>
	''' Friend, so only code in this assembly can call it; the derived
	''' FENSALIX_HelpTopicFileDataTable calls it from both of its constructors. Columns and the key
	''' exist only after InitClass returns.
	''' </summary>
	Friend Sub New()
		MyBase.New("FENSALIX_HelpTopicFile")
		Me.InitClass()
	End Sub

	''' <summary>
	''' A fixed identifier for this table's data source. Each call parses a new but equal Guid from
	''' the same literal.
	''' </summary>
	Public Overrides ReadOnly Property DataSourceID() As System.Guid
		Get
			Return New System.Guid("810378e8-9bc4-4a19-9de0-70a394a7ae42")
		End Get
	End Property
	''' <summary>
	''' Lazy getter: when the cached field is Nothing or belongs to another table, it looks the
	''' column up again by name through FindColumn and caches the result, so the returned column
	''' belongs to this instance. The other lazy getters below follow the same pattern.
	''' </summary>
	Public ReadOnly Property CreatedByColumn() As FENSALIXDataColumn
		Get
			If columnCreatedBy Is Nothing OrElse columnCreatedBy.Table Is Me = False Then
				columnCreatedBy = FindColumn("CreatedBy", True)
			End If
			Return columnCreatedBy
		End Get
	End Property
	Public ReadOnly Property CreatedDateColumn() As FENSALIXDataColumn
		Get
			If columnCreatedDate Is Nothing OrElse columnCreatedDate.Table Is Me = False Then
				columnCreatedDate = FindColumn("CreatedDate", True)
			End If
			Return columnCreatedDate
		End Get
	End Property
	''' <summary>
	''' Returns the cached field as is, with no ownership check. It relies on InitClass or InitVars
	''' having bound it and is Nothing if InitVars found no column named File.
	''' </summary>
	Public ReadOnly Property FileColumn() As FENSALIXDataColumn
		Get
			Return Me.columnFile
		End Get
	End Property
	Public ReadOnly Property FileCaptionColumn() As FENSALIXDataColumn
		Get
			Return Me.columnFileCaption
		End Get
	End Property
	Public ReadOnly Property FolderColumn() As FENSALIXDataColumn
		Get
			If columnFolder Is Nothing OrElse columnFolder.Table Is Me = False Then
				columnFolder = FindColumn("Folder", True)
			End If
			Return columnFolder
		End Get
	End Property
	''' <summary>
	''' Direct field like FileColumn. This column carries the primary key that FindByHelpTopicFileID
	''' searches.
	''' </summary>
	Public ReadOnly Property HelpTopicFileIDColumn() As FENSALIXDataColumn
		Get
			Return Me.columnHelpTopicFileID
		End Get
	End Property
	Public ReadOnly Property IsCAFColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsCAF
		End Get
	End Property
	Public ReadOnly Property IsCompressedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsCompressed
		End Get
	End Property
	Public ReadOnly Property IsDeletedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsDeleted
		End Get
	End Property
	Public ReadOnly Property IsFixedColumn() As FENSALIXDataColumn
		Get
			Return Me.columnIsFixed
		End Get
	End Property
	Public ReadOnly Property IsImageBeingUsedInHelpTopicsColumn() As FENSALIXDataColumn
		Get
			If columnIsImageBeingUsedInHelpTopics Is Nothing OrElse columnIsImageBeingUsedInHelpTopics.Table Is Me = False Then
				columnIsImageBeingUsedInHelpTopics = FindColumn("IsImageBeingUsedInHelpTopics", True)
			End If
			Return columnIsImageBeingUsedInHelpTopics
		End Get
	End Property
	Public ReadOnly Property LastModifiedByColumn() As FENSALIXDataColumn
		Get
			If columnLastModifiedBy Is Nothing OrElse columnLastModifiedBy.Table Is Me = False Then
				columnLastModifiedBy = FindColumn("LastModifiedBy", True)
			End If
			Return columnLastModifiedBy
		End Get
	End Property
	Public ReadOnly Property LastModifiedDateColumn() As FENSALIXDataColumn
		Get
			If columnLastModifiedDate Is Nothing OrElse columnLastModifiedDate.Table Is Me = False Then
				columnLastModifiedDate = FindColumn("LastModifiedDate", True)
			End If
			Return columnLastModifiedDate
		End Get
	End Property
	Public ReadOnly Property OriginalFileNameColumn() As FENSALIXDataColumn
		Get
			If columnOriginalFileName Is Nothing OrElse columnOriginalFileName.Table Is Me = False Then
				columnOriginalFileName = FindColumn("OriginalFileName", True)
			End If
			Return columnOriginalFileName
		End Get
	End Property
	''' <summary>
	''' Rebinds every cached field to this table's column of the same name and reapplies its data
	''' source GUID, ColumnType and DBIsRequired flag. Whether it runs depends only on
	''' columnCreatedBy: when that field already belongs to this table, nothing happens, as when
	''' InitClass calls it. A name missing from Columns leaves its field Nothing and skips that
	''' column's settings, while the remaining columns still bind. MaxLength and AllowDBNull are not
	''' set here.
	''' </summary>
	Public Overrides Sub InitVars()
		'Only initialize once            
		If columnCreatedBy.Table Is Me = False Then
			' The Columns indexer returns Nothing for an unknown name, which the following If
			' guards against.
			Me.columnCreatedBy = CType(Me.Columns("CreatedBy"), FENSALIXDataColumn)
			If (Not (Me.columnCreatedBy) Is Nothing) Then
				' Each GUID here matches the one given to the same column in InitClass, so change
				' both together or the two paths will tag the column differently.
				Me.columnCreatedBy.DataSourceColumnID = New System.Guid("64ec2885-c429-429c-b686-c27f75c77f3d")
				Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
				Me.columnCreatedBy.DBIsRequired = False
			End If

			Me.columnCreatedDate = CType(Me.Columns("CreatedDate"), FENSALIXDataColumn)
			If (Not (Me.columnCreatedDate) Is Nothing) Then
				Me.columnCreatedDate.DataSourceColumnID = New System.Guid("7fb4eab6-b198-4640-87c1-95461c54a054")
				Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
				Me.columnCreatedDate.DBIsRequired = False
			End If

			Me.columnFile = CType(Me.Columns("File"), FENSALIXDataColumn)
			If (Not (Me.columnFile) Is Nothing) Then
				Me.columnFile.DataSourceColumnID = New System.Guid("4a3fff99-ac99-4a37-8227-66bee7fd90ce")
				Me.columnFile.ColumnType = ColumnType.DBColumn
				' The required columns here are File, HelpTopicFileID, IsCAF, IsCompressed,
				' IsDeleted and IsFixed, the same six as in InitClass. Of these,
				' CustomDefaultValues fills only the four Booleans.
				Me.columnFile.DBIsRequired = True
			End If

			Me.columnFileCaption = CType(Me.Columns("FileCaption"), FENSALIXDataColumn)
			If (Not (Me.columnFileCaption) Is Nothing) Then
				Me.columnFileCaption.DataSourceColumnID = New System.Guid("0b1c7594-971d-4215-8281-8915f82379c5")
				Me.columnFileCaption.ColumnType = ColumnType.DBColumn
				Me.columnFileCaption.DBIsRequired = False
			End If

			Me.columnFolder = CType(Me.Columns("Folder"), FENSALIXDataColumn)
			If (Not (Me.columnFolder) Is Nothing) Then
				Me.columnFolder.DataSourceColumnID = New System.Guid("b9110088-57f4-4a3b-b630-6e4aeef5b675")
				Me.columnFolder.ColumnType = ColumnType.DBColumn
				Me.columnFolder.DBIsRequired = False
			End If

			Me.columnHelpTopicFileID = CType(Me.Columns("HelpTopicFileID"), FENSALIXDataColumn)
			If (Not (Me.columnHelpTopicFileID) Is Nothing) Then
				Me.columnHelpTopicFileID.DataSourceColumnID = New System.Guid("e1fff56e-715f-4ab6-9dc1-a6db649ac2ab")
				Me.columnHelpTopicFileID.ColumnType = ColumnType.DBColumn
				Me.columnHelpTopicFileID.DBIsRequired = True
			End If

			Me.columnIsCAF = CType(Me.Columns("IsCAF"), FENSALIXDataColumn)
			If (Not (Me.columnIsCAF) Is Nothing) Then
				Me.columnIsCAF.DataSourceColumnID = New System.Guid("bcedb94d-8602-4617-9171-90ca978ebad9")
				Me.columnIsCAF.ColumnType = ColumnType.DBColumn
				Me.columnIsCAF.DBIsRequired = True
			End If

			Me.columnIsCompressed = CType(Me.Columns("IsCompressed"), FENSALIXDataColumn)
			If (Not (Me.columnIsCompressed) Is Nothing) Then
				Me.columnIsCompressed.DataSourceColumnID = New System.Guid("89fecfe0-5076-4b4a-a154-e7b7aa6901ea")
				Me.columnIsCompressed.ColumnType = ColumnType.DBColumn
				Me.columnIsCompressed.DBIsRequired = True
			End If

			Me.columnIsDeleted = CType(Me.Columns("IsDeleted"), FENSALIXDataColumn)
			If (Not (Me.columnIsDeleted) Is Nothing) Then
				Me.columnIsDeleted.DataSourceColumnID = New System.Guid("4a13646d-f203-47de-af3a-d4b419d3d0da")
				Me.columnIsDeleted.ColumnType = ColumnType.DBColumn
				Me.columnIsDeleted.DBIsRequired = True
			End If

			Me.columnIsFixed = CType(Me.Columns("IsFixed"), FENSALIXDataColumn)
			If (Not (Me.columnIsFixed) Is Nothing) Then
				Me.columnIsFixed.DataSourceColumnID = New System.Guid("4f046633-99d5-4a13-82b4-13c35e3e4a58")
				Me.columnIsFixed.ColumnType = ColumnType.DBColumn
				Me.columnIsFixed.DBIsRequired = True
			End If

			Me.columnIsImageBeingUsedInHelpTopics = CType(Me.Columns("IsImageBeingUsedInHelpTopics"), FENSALIXDataColumn)
			If (Not (Me.columnIsImageBeingUsedInHelpTopics) Is Nothing) Then
				Me.columnIsImageBeingUsedInHelpTopics.DataSourceColumnID = New System.Guid("653086c8-2265-440f-a140-817765e505e8")
				Me.columnIsImageBeingUsedInHelpTopics.ColumnType = ColumnType.DBColumn
				Me.columnIsImageBeingUsedInHelpTopics.DBIsRequired = False
			End If

			Me.columnLastModifiedBy = CType(Me.Columns("LastModifiedBy"), FENSALIXDataColumn)
			If (Not (Me.columnLastModifiedBy) Is Nothing) Then
				Me.columnLastModifiedBy.DataSourceColumnID = New System.Guid("e1872202-d0b9-458a-b1cc-3ec662572e68")
				Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedBy.DBIsRequired = False
			End If

			Me.columnLastModifiedDate = CType(Me.Columns("LastModifiedDate"), FENSALIXDataColumn)
			If (Not (Me.columnLastModifiedDate) Is Nothing) Then
				Me.columnLastModifiedDate.DataSourceColumnID = New System.Guid("194ec94f-e56e-4b91-bf67-2e2a0787b9d3")
				Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
				Me.columnLastModifiedDate.DBIsRequired = False
			End If

			Me.columnOriginalFileName = CType(Me.Columns("OriginalFileName"), FENSALIXDataColumn)
			If (Not (Me.columnOriginalFileName) Is Nothing) Then
				Me.columnOriginalFileName.DataSourceColumnID = New System.Guid("6349ec1e-8126-42bd-b547-66c98c0c67c0")
				Me.columnOriginalFileName.ColumnType = ColumnType.DBColumn
				Me.columnOriginalFileName.DBIsRequired = False
			End If

		End If
	End Sub

	''' <summary>
	''' Builds the schema in a fixed order. Each column is added with its name, .NET type, Element
	''' mapping and GUID, then its flags and length are set. Only after all columns exist is the
	''' primary key constraint added and InitVars called.
	''' </summary>
	Private Sub InitClass()
		Me.CanRemoveColumnsNotNeeded = True

		Me.columnCreatedBy = New FENSALIXDataColumn("CreatedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("64ec2885-c429-429c-b686-c27f75c77f3d"))
		Me.Columns.Add(Me.columnCreatedBy)
		Me.columnCreatedBy.ColumnType = ColumnType.DBColumn
		Me.columnCreatedBy.DBIsRequired = False
		' MaxLength limits string columns, and DataTable rejects a longer value with
		' ArgumentException. CreatedBy, FileCaption and LastModifiedBy hold at most 50 characters,
		' Folder 150 and OriginalFileName 255.
		Me.columnCreatedBy.MaxLength = 50
		Me.columnCreatedDate = New FENSALIXDataColumn("CreatedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("7fb4eab6-b198-4640-87c1-95461c54a054"))
		Me.Columns.Add(Me.columnCreatedDate)
		Me.columnCreatedDate.ColumnType = ColumnType.DBColumn
		Me.columnCreatedDate.DBIsRequired = False
		' Typed as Byte(), so the whole file content is held in the row.
		Me.columnFile = New FENSALIXDataColumn("File", GetType(System.Byte()), Nothing, System.Data.MappingType.Element, New System.Guid("4a3fff99-ac99-4a37-8227-66bee7fd90ce"))
		Me.Columns.Add(Me.columnFile)
		Me.columnFile.ColumnType = ColumnType.DBColumn
		Me.columnFile.DBIsRequired = True
		Me.columnFileCaption = New FENSALIXDataColumn("FileCaption", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("0b1c7594-971d-4215-8281-8915f82379c5"))
		Me.Columns.Add(Me.columnFileCaption)
		Me.columnFileCaption.ColumnType = ColumnType.DBColumn
		Me.columnFileCaption.DBIsRequired = False
		Me.columnFileCaption.MaxLength = 50
		Me.columnFolder = New FENSALIXDataColumn("Folder", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("b9110088-57f4-4a3b-b630-6e4aeef5b675"))
		Me.Columns.Add(Me.columnFolder)
		Me.columnFolder.ColumnType = ColumnType.DBColumn
		Me.columnFolder.DBIsRequired = False
		Me.columnFolder.MaxLength = 150
		Me.columnHelpTopicFileID = New FENSALIXDataColumn("HelpTopicFileID", GetType(System.Guid), Nothing, System.Data.MappingType.Element, New System.Guid("e1fff56e-715f-4ab6-9dc1-a6db649ac2ab"))
		Me.Columns.Add(Me.columnHelpTopicFileID)
		Me.columnHelpTopicFileID.ColumnType = ColumnType.DBColumn
		Me.columnHelpTopicFileID.DBIsRequired = True
		' The key column also rejects null, in addition to the unique constraint below.
		Me.columnHelpTopicFileID.AllowDBNull = False
		Me.columnIsCAF = New FENSALIXDataColumn("IsCAF", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("bcedb94d-8602-4617-9171-90ca978ebad9"))
		Me.Columns.Add(Me.columnIsCAF)
		Me.columnIsCAF.ColumnType = ColumnType.DBColumn
		Me.columnIsCAF.DBIsRequired = True
		Me.columnIsCompressed = New FENSALIXDataColumn("IsCompressed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("89fecfe0-5076-4b4a-a154-e7b7aa6901ea"))
		Me.Columns.Add(Me.columnIsCompressed)
		Me.columnIsCompressed.ColumnType = ColumnType.DBColumn
		Me.columnIsCompressed.DBIsRequired = True
		Me.columnIsDeleted = New FENSALIXDataColumn("IsDeleted", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4a13646d-f203-47de-af3a-d4b419d3d0da"))
		Me.Columns.Add(Me.columnIsDeleted)
		Me.columnIsDeleted.ColumnType = ColumnType.DBColumn
		Me.columnIsDeleted.DBIsRequired = True
		Me.columnIsFixed = New FENSALIXDataColumn("IsFixed", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("4f046633-99d5-4a13-82b4-13c35e3e4a58"))
		Me.Columns.Add(Me.columnIsFixed)
		Me.columnIsFixed.ColumnType = ColumnType.DBColumn
		Me.columnIsFixed.DBIsRequired = True
		Me.columnIsImageBeingUsedInHelpTopics = New FENSALIXDataColumn("IsImageBeingUsedInHelpTopics", GetType(System.Boolean), Nothing, System.Data.MappingType.Element, New System.Guid("653086c8-2265-440f-a140-817765e505e8"))
		Me.Columns.Add(Me.columnIsImageBeingUsedInHelpTopics)
		Me.columnIsImageBeingUsedInHelpTopics.ColumnType = ColumnType.DBColumn
		Me.columnIsImageBeingUsedInHelpTopics.DBIsRequired = False
		Me.columnLastModifiedBy = New FENSALIXDataColumn("LastModifiedBy", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("e1872202-d0b9-458a-b1cc-3ec662572e68"))
		Me.Columns.Add(Me.columnLastModifiedBy)
		Me.columnLastModifiedBy.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedBy.DBIsRequired = False
		Me.columnLastModifiedBy.MaxLength = 50
		Me.columnLastModifiedDate = New FENSALIXDataColumn("LastModifiedDate", GetType(System.DateTime), Nothing, System.Data.MappingType.Element, New System.Guid("194ec94f-e56e-4b91-bf67-2e2a0787b9d3"))
		Me.Columns.Add(Me.columnLastModifiedDate)
		Me.columnLastModifiedDate.ColumnType = ColumnType.DBColumn
		Me.columnLastModifiedDate.DBIsRequired = False
		Me.columnOriginalFileName = New FENSALIXDataColumn("OriginalFileName", GetType(System.String), Nothing, System.Data.MappingType.Element, New System.Guid("6349ec1e-8126-42bd-b547-66c98c0c67c0"))
		Me.Columns.Add(Me.columnOriginalFileName)
		Me.columnOriginalFileName.ColumnType = ColumnType.DBColumn
		Me.columnOriginalFileName.DBIsRequired = False
		Me.columnOriginalFileName.MaxLength = 255

		' The True argument makes this constraint the table's primary key. A duplicate
		' HelpTopicFileID raises ConstraintException, and Rows.Find in FindByHelpTopicFileID has a
		' key to search.
		Me.Constraints.Add(New UniqueConstraint("PK_FENSALIX_HelpTopicFile", New DataColumn() {Me.columnHelpTopicFileID}, True))

		' Every field was just created on this table, so the guard in InitVars is false and this
		' call changes nothing.
		Me.InitVars()
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
		' Makes new and loaded rows come out as FENSALIX_HelpTopicFileRow, which the typed
		' properties and casts elsewhere rely on.
		Return New FENSALIX_HelpTopicFileRow(builder)
	End Function

	''' <summary>
	''' New Object(0) is a one-element array, matching the single key column. Find returns Nothing
	''' when no row has that ID, and the cast then yields Nothing too.
	''' </summary>
	Public Function FindByHelpTopicFileID(ByVal HelpTopicFileID As System.Guid) As FENSALIX_HelpTopicFileRow
		Return CType(Me.Rows.Find(New Object(0) {HelpTopicFileID}), FENSALIX_HelpTopicFileRow)
	End Function

End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
<Global.System.Diagnostics.DebuggerStepThrough()> _
Public Class FENSALIX_HelpTopicFileRow
	Inherits FENSALIXTypedDataRowBase(Of FENSALIX_HelpTopicFileDataTable)

	''' <summary>
	''' Typed row over FENSALIX_HelpTopicFileDataTable. Getters read through
	''' FENSALIXDataTypeConverter and setters write through
	''' FENSALIXDataSetLibrary.SetRowItemData, not through the row indexer.
	''' </summary>
	Protected Friend Sub New(ByVal rb As DataRowBuilder)
		MyBase.New(rb)
	End Sub

	''' <summary>
	''' Limited to 50 characters by the column's MaxLength and not filled by CustomDefaultValues.
	''' </summary>
	Public Property CreatedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.CreatedByColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedByColumn, value)
		End Set
	End Property
	''' <summary>
	''' Nullable because the column is not required; CustomDefaultValues leaves it unset.
	''' </summary>
	Public Property CreatedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Me.Table.CreatedDateColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.DateTime))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.CreatedDateColumn, value)
		End Set
	End Property
	''' <summary>
	''' Raw file content. This is a required column that CustomDefaultValues does not fill.
	''' </summary>
	Public Property File() As Byte()
		Get
			Return FENSALIXDataTypeConverter.Convert(Of Byte())(GetItemData(Me.Table.FileColumn))
		End Get
		Set(ByVal value As Byte())
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FileColumn, value)
		End Set
	End Property
	Public Property FileCaption() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FileCaptionColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FileCaptionColumn, value)
		End Set
	End Property
	Public Property Folder() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.FolderColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.FolderColumn, value)
		End Set
	End Property
	''' <summary>
	''' Exposed as Nullable even though the column disallows null. It is the key used by
	''' FindByHelpTopicFileID and MarkRowAsDeleted and the first part of GetFileName.
	''' </summary>
	Public Property HelpTopicFileID() As System.Nullable(Of System.Guid)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.Guid))(GetItemData(Me.Table.HelpTopicFileIDColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.Guid))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.HelpTopicFileIDColumn, value)
		End Set
	End Property
	''' <summary>
	''' CustomDefaultValues sets this to False for new rows, as it does IsCompressed and IsDeleted.
	''' </summary>
	Public Property IsCAF() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsCAFColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsCAFColumn, value)
		End Set
	End Property
	Public Property IsCompressed() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsCompressedColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsCompressedColumn, value)
		End Set
	End Property
	''' <summary>
	''' MarkRowAsDeleted sets this to True both on the row passed in and on a freshly loaded copy
	''' that it saves.
	''' </summary>
	Public Property IsDeleted() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsDeletedColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsDeletedColumn, value)
		End Set
	End Property
	''' <summary>
	''' New rows take this value from FENSALIX_HelpTopicDataTable.AllowEditSystemHelp in
	''' CustomDefaultValues.
	''' </summary>
	Public Property IsFixed() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsFixedColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsFixedColumn, value)
		End Set
	End Property
	''' <summary>
	''' Neither required nor defaulted, so it can read back as null.
	''' </summary>
	Public Property IsImageBeingUsedInHelpTopics() As System.Nullable(Of Boolean)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of Boolean))(GetItemData(Me.Table.IsImageBeingUsedInHelpTopicsColumn))
		End Get
		Set(ByVal value As System.Nullable(Of Boolean))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.IsImageBeingUsedInHelpTopicsColumn, value)
		End Set
	End Property
	''' <summary>
	''' New rows get GetCurrentUserName() here, and the column caps the value at 50 characters.
	''' </summary>
	Public Property LastModifiedBy() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.LastModifiedByColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedByColumn, value)
		End Set
	End Property
	''' <summary>
	''' New rows get FENSALIXDateTimeLibrary.Now() here.
	''' </summary>
	Public Property LastModifiedDate() As System.Nullable(Of System.DateTime)
		Get
			Return FENSALIXDataTypeConverter.Convert(Of System.Nullable(Of System.DateTime))(GetItemData(Me.Table.LastModifiedDateColumn))
		End Get
		Set(ByVal value As System.Nullable(Of System.DateTime))
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.LastModifiedDateColumn, value)
		End Set
	End Property


	''' <summary>
	''' Up to 255 characters. GetFileName takes its extension from the last three characters of this
	''' value.
	''' </summary>
	Public Property OriginalFileName() As String
		Get
			Return FENSALIXDataTypeConverter.Convert(Of String)(GetItemData(Me.Table.OriginalFileNameColumn))
		End Get
		Set(ByVal value As String)
			FENSALIXDataSetLibrary.SetRowItemData(Me, Me.Table.OriginalFileNameColumn, value)
		End Set
	End Property

	''' <summary>
	''' Builds a name from the ID and the original extension. With OriginalFileName "logo.png",
	''' GetFileExtention returns ".png" and the result is the ID's hyphenated Guid text followed by
	''' ".png". An empty OriginalFileName gives just the ID text, and a null ID gives just the
	''' extension, since Nullable ToString returns an empty string.
	''' </summary>
	Public Function GetFileName() As String
		Dim FileExt As String
		Dim ToReturn As String
		FileExt = FENSALIX_HelpTopicFileDataTable.GetFileExtention(OriginalFileName, True)
		ToReturn = HelpTopicFileID.ToString + FileExt
		Return ToReturn
	End Function

End Class
